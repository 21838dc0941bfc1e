Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Shows a hint for clicks on locked label cells, then runs the three update routines, passing
    ''' IsFromPaste on unchanged.
    ''' </summary>
    Private Sub RangeSelectionChanged(Optional ByVal IsFromPaste As Boolean = False)
        WorkbookView1.GetLock()
        Try
            ' The hint check runs only for a real click; the flag is cleared before any message
            ' box so a second event does not repeat it.
            If IsCellClicked Then
                IsCellClicked = False
                Dim column As Integer
                Dim row As Integer

                row = WorkbookView1.ActiveCell.Row
                column = WorkbookView1.ActiveCell.Column

                If WorkSheet.Name = "ScorecardCurrent" Then
                    If column = 0 Then
                        ' Zero-based rows 3 to 22 in column 0 hold the KPI names, the same rows
                        ' ShapeAction fills from the history sheet.
                        If row > 2 And row < 23 Then
                            MessageBox.Show("If you would like to change, add or delete any KPI's, click on the 'SETUP' icon on the toolbar at the top of your screen.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                        ' Only rows 45 and 46 match, since both bounds are exclusive.
                        If row > 44 And row < 47 Then
                            MessageBox.Show("To change your Financial Year select TOOLS OPTIONS from the menu.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    End If
                End If
            End If
            ' These run whether or not a cell was clicked, in this fixed order, all under the one
            ' lock taken above.
            UpdateScoreCard(IsFromPaste)
            UpdateSetup(IsFromPaste)
            UpdateHistoricalData(IsFromPaste)
        Catch ex As Exception
            ' Any error from the updates is shown in a box; the Finally block still releases the
            ' lock.
            MessageBox.Show(ex.Message, "Error in WorkbookView1_RangeSelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                    MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a numeric entry from scorecard columns 1 or 2 into HistoricalData, then refreshes
    ''' charts and gauges; other columns are ignored.
    ''' </summary>
    Private Sub UpdateData(Optional ByVal IsFromPaste As Boolean = False)
        WorkbookView1.GetLock()
        Try
            Dim val As Double
            Dim historyColumn, historyRow As Integer
            Dim NewCellValue As String

            Select Case theRow
                Case 3 To 22
                    If IsFromPaste Then
                        ' On paste the clipboard text is taken as the new value instead of the
                        ' cell's current content.
                        NewCellValue = My.Computer.Clipboard.GetText()
                    Else
                        NewCellValue = CStr(workbook.Worksheets("ScorecardCurrent").Cells(theRow, theCol).Value)
                    End If

                    ' Empty or non-numeric input is stored as 0, so text such as "n/a" becomes 0
                    ' in the history sheet.
                    If String.IsNullOrEmpty(NewCellValue) Then
                        val = 0
                    Else
                        If IsNumeric(NewCellValue) Then
                            val = CDbl(NewCellValue)
                        Else
                            val = 0
                        End If
                    End If
                    Select Case theCol
                        Case 1
                            ' The year index in HistoricalData cell (3,4) picks the row and the
                            ' scorecard row plus 2 picks the column; with an index of 7 and theRow
                            ' 5, column 1 writes to Cells(6, 7) and column 2 to Cells(7, 7).
                            historyRow = CInt(workbook.Worksheets("HistoricalData").Cells(3, 4).Value) 'This Year
                            ' Scorecard row 3 + n maps to history column 5 + n, the same column
                            ' ShapeAction reads back for that row.
                            historyColumn = theRow + 2
                            'As the values that are entered will always 
                            'go to the Historical Data, let the other worksheets
                            'be updated when required.
                            workbook.Worksheets("HistoricalData").Cells(historyRow - 1, historyColumn).Value = val
                            ' Charts and gauges are recalculated before they are copied, so the
                            ' pasted pictures show the new value.
                            UpdateCharts()
                            UpdateGauges()
                            CopyAndPasteCharts()
                            CopyAndPasteGauges()
                            IsScoreCardModified = True

                        ' Same mapping as column 1 but one history row further down, so the two
                        ' scorecard columns sit in adjacent rows of one history column.
                        Case 2
                            historyRow = CInt(workbook.Worksheets("HistoricalData").Cells(3, 4).Value)
                            historyColumn = theRow + 2
                            'As the values that are entered will always 
                            'go to the Historical Data, let the other worksheets
                            'be updated when required.
                            workbook.Worksheets("HistoricalData").Cells(historyRow, historyColumn).Value = val
                            UpdateCharts()
                            UpdateGauges()
                            CopyAndPasteCharts()
                            CopyAndPasteGauges()
                            IsScoreCardModified = True

                        Case Else
                    End Select

                Case Else

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateData", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                    MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Writes comment and plan text from scorecard columns 4 and 5 into TextComments or TextPlan;
    ''' cells outside the listed blocks are ignored.
    ''' </summary>
    Private Sub UpdateText(Optional ByVal IsFromPaste As Boolean = False)
        WorkbookView1.GetLock()
        Try
            Dim textColumn, textRow As Integer
            Dim NewCellValue As String

            If IsFromPaste Then
                NewCellValue = My.Computer.Clipboard.GetText()
            Else
                ' Uses the cell's displayed Text rather than its Value, so the stored text matches
                ' what the user sees.
                NewCellValue = workbook.Worksheets("ScorecardCurrent").Cells(theRow, theCol).Text
            End If

            Select Case theRow
                Case 3 To 22
                    Select Case theCol

                        Case 4
                            ' The index in cell (5,1) sets the target row as index + 14; with an
                            ' index of 2 and theRow 5, the comment lands at TextComments Cells(16,
                            ' 8).
                            textRow = CInt(workbook.Worksheets("TextComments").Cells(5, 1).Value) + 15
                            textColumn = theRow + 3
                            'As Comments only come from one source,
                            'update the data in the comments module
                            workbook.Worksheets("TextComments").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True
                    End Select

                ' Plan rows 24 and 25 fill TextPlan columns 6 and 7 from column 4 and columns 8
                ' and 9 from column 5, matching ShapeAction's plan loops.
                Case 24, 25
                    Select Case theCol

                        Case 4
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 18
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True

                        Case 5
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 16
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True
                    End Select

                ' This block maps column 4 to TextPlan columns 10 onward (theRow - 19) and column
                ' 5 to columns 17 onward (theRow - 12).
                Case 29 To 35
                    Select Case theCol

                        Case 4
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 19
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True

                        Case 5
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 12
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True

                    End Select

                ' The last block maps column 4 to TextPlan columns 24 to 30 and column 5 to
                ' columns 31 to 37, so all plan text sits in one row across columns 6 to 37.
                Case 38 To 44
                    Select Case theCol

                        Case 4
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 14
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True

                        Case 5
                            textRow = CInt(workbook.Worksheets("TextPlan").Cells(5, 1).Value) + 15
                            textColumn = theRow - 7
                            'As Plans only comes from one source,
                            'update the data in the plan module
                            workbook.Worksheets("TextPlan").Cells(textRow - 1, textColumn).Value = NewCellValue
                            IsScoreCardModified = True

                    End Select

                Case Else

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateText", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                    MessageBoxDefaultButton.Button1)

        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing goes through the normal form close path, the same as the window's close box.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles a change of the selected date: checks it against the history start, then copies
    ''' stored figures and text onto the scorecard and refreshes charts and gauges.
    ''' </summary>
    Private Sub ShapeAction(ByVal ShapeID As Integer)
        WorkbookView1.GetLock()
        Try
            Dim FYStartMonth, FYStartYear As String
            Dim curDate, FYStartDate, FirstHistoryDate, FYDayBeforeStartDate As Date
            Dim ctr As Integer
            Dim historyText, storedText As String
            Dim val As Double

            'Get the value of current date entered in Historical data module
            curDate = CDate(AlterDateString(Trim(workbook.Worksheets("HistoricalData").Cells(2, 3).Text)))
            'Get the value of financial year start day and month and convert them
            'to a date value
            With WorkbookView1.ActiveWorkbook.Worksheets("Setup")
                ' The two Setup cells are joined as "month-year", passed through AlterDateString
                ' and parsed with CDate to give the financial year start date.
                FYStartYear = .Cells(41, 6).Value.ToString
                FYStartMonth = .Cells(38, 7).Value.ToString
            End With
            FYStartDate = CDate(AlterDateString(FYStartMonth & "-" & FYStartYear))
            ' The month before the start month, one year later: a start in July 2023 gives June
            ' 2024, and a start in January 2023 gives December 2023.
            FYDayBeforeStartDate = FYStartDate.AddMonths(11)
            ' The first date of the history, in HistoricalData cell (11,3), is the earliest date
            ' the scorecard may show.
            FirstHistoryDate = CDate(AlterDateString(Trim(workbook.Worksheets("HistoricalData").Cells(11, 3).Text)))

            'Tests to see if the date entered is before the first date of the HD table
            'If it is, restore the dropdowns in scorecard and issue
            'a warning message
            If curDate < FirstHistoryDate Then
                ' A rejected date puts the saved dropdown values back into cells (2,24) and
                ' (5,24), and the charts are not refreshed.
                MessageBox.Show("Can't set the date to before the first entered date of data history", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                workbook.Worksheets("ScorecardCurrent").Cells(2, 24).Value = CurrYearComboIdx
                workbook.Worksheets("ScorecardCurrent").Cells(5, 24).Value = CurrMonthComboIdx
            Else
                ' An accepted date becomes the new fallback; the values are read from the active
                ' sheet.
                CurrYearComboIdx = CInt(WorkSheet.Cells(2, 24).Value)
                CurrMonthComboIdx = CInt(WorkSheet.Cells(5, 24).Value)

                ' Only sets the flag; the copy and refresh below run either way.
                If curDate < FYStartDate Or curDate > FYDayBeforeStartDate Then
                    IsCurDateOutOfFY = True
                Else
                    IsCurDateOutOfFY = False
                End If

                ' Only shape IDs 1025 and 1026 copy data back; any other ID just refreshes charts
                ' and gauges.
                If ShapeID = 1025 Or ShapeID = 1026 Then
                    ' Walks the 20 KPI rows; for ctr 0, scorecard row 3 takes HistoricalData row
                    ' 5, column 5, the cell UpdateData writes for that row.
                    For ctr = 0 To 19
                        If ((workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 0).Value).ToString = "") Then
                            ' Rows with no KPI name have both figure cells cleared, but only while
                            ' the scorecard is the active sheet.
                            If WorkSheet.Name = "ScorecardCurrent" Then
                                WorkSheet.Cells(4 + ctr - 1, 1, 4 + ctr - 1, 2).ClearContents()
                            End If
                        Else
                            historyText = CStr(workbook.Worksheets("HistoricalData").Cells(5, 6 + ctr - 1).Value)
                            ' Same parsing as UpdateData: empty or non-numeric history values show
                            ' as 0.
                            If String.IsNullOrEmpty(historyText) Then
                                val = 0
                            Else
                                If IsNumeric(historyText) Then
                                    val = CDbl(historyText)
                                Else
                                    val = 0
                                End If
                            End If
                            workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 1).Value = val

                        End If
                    Next

                    ' Second pass fills scorecard column 2 from HistoricalData row 6, skipping
                    ' unnamed KPI rows without clearing them.
                    For ctr = 0 To 19
                        If ((workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 0).Value).ToString = "") Then
                        Else
                            historyText = CStr(workbook.Worksheets("HistoricalData").Cells(6, 6 + ctr - 1).Value)
                            If String.IsNullOrEmpty(historyText) Then
                                val = 0
                            Else
                                If IsNumeric(historyText) Then
                                    val = CDbl(historyText)
                                Else
                                    val = 0
                                End If
                            End If
                            workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 2).Value = val
                        End If
                    Next

                    'LOOP TO COPY COMMENTS
                    For ctr = 0 To 19
                        ' Comments come from TextComments row 8, column 6 + ctr, the column
                        ' UpdateText uses for that scorecard row.
                        If (workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 0).Value).ToString = "" Then
                            If WorkSheet.Name = "ScorecardCurrent" Then
                                WorkSheet.Cells(4 + ctr - 1, 4, 4 + ctr - 1, 4).ClearContents()
                            End If
                        Else
                            storedText = CStr(workbook.Worksheets("TextComments").Cells(8, 7 + ctr - 1).Value)

                            ' A stored "0" is shown as an empty comment.
                            If storedText = "0" Then
                                workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 4).Value = ""
                            Else
                                workbook.Worksheets("ScorecardCurrent").Cells(4 + ctr - 1, 4).Value = storedText
                            End If
                        End If
                    Next

                    'LOOP TO COPY PLANS
                    For ctr = 0 To 1
                        ' Plan loops read TextPlan row 8 with the same column offsets UpdateText
                        ' writes; ctr 1 here copies column 7 into scorecard cell (25,4).
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 7 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(25 + ctr - 1, 4).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(25 + ctr - 1, 4).Value = storedText
                        End If
                    Next

                    For ctr = 0 To 1
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 9 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(25 + ctr - 1, 5).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(25 + ctr - 1, 5).Value = storedText
                        End If
                    Next

                    ' Seven rows, 29 to 35, are filled for each column of this block.
                    For ctr = 0 To 6
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 11 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(30 + ctr - 1, 4).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(30 + ctr - 1, 4).Value = storedText
                        End If
                    Next

                    For ctr = 0 To 6
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 18 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(30 + ctr - 1, 5).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(30 + ctr - 1, 5).Value = storedText
                        End If
                    Next

                    ' The last block fills scorecard rows 38 to 44 from TextPlan columns 24 to 37.
                    For ctr = 0 To 6
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 25 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(39 + ctr - 1, 4).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(39 + ctr - 1, 4).Value = storedText
                        End If
                    Next

                    For ctr = 0 To 6
                        storedText = CStr(workbook.Worksheets("TextPlan").Cells(8, 32 + ctr - 1).Value)

                        If storedText = "0" Then
                            workbook.Worksheets("ScorecardCurrent").Cells(39 + ctr - 1, 5).Value = ""
                        Else
                            workbook.Worksheets("ScorecardCurrent").Cells(39 + ctr - 1, 5).Value = storedText
                        End If
                    Next
                End If
                ' Runs for every accepted date, including shape IDs that copied nothing.
                UpdateCharts()
                UpdateGauges()
                CopyAndPasteCharts()
                CopyAndPasteGauges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ShapeAction", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub TrafficFlagsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrafficFlagsToolStripButton.Click
        WorkbookView1.GetLock()
        Try
            ' Cell U2 toggles between 0 and 1; under late binding an empty U2 compares equal to 0,
            ' so the first click sets it to 1.
            If workbook.Worksheets("ScorecardCurrent").Cells("U2").Value = 0 Then
                workbook.Worksheets("ScorecardCurrent").Cells("U2").Value = 1
                ' The button shows checked while U2 holds 0 and unchecked while it holds 1.
                TrafficFlagsToolStripButton.CheckState = CheckState.Unchecked
                IsScoreCardModified = True
            Else
                workbook.Worksheets("ScorecardCurrent").Cells("U2").Value = 0
                TrafficFlagsToolStripButton.CheckState = CheckState.Checked
                IsScoreCardModified = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TrafficFlagsToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)

        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub DollarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DollarToolStripButton.Click
        ' Each format button passes one of the three names ResetCellFormat recognises.
        ResetCellFormat("currency")

    End Sub

    Private Sub PercentToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PercentToolStripButton.Click
        ResetCellFormat("percent")
    End Sub

    Private Sub CommaToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommaToolStripButton.Click
        ResetCellFormat("number")

    End Sub

    ''' <summary>
    ''' Applies a currency, percent or number format to the selected rows of Setup column 3 and
    ''' records the type name and "0" in columns 5 and 6 of each row.
    ''' </summary>
    Private Sub ResetCellFormat(ByVal FormatType As String)
        WorkbookView1.GetLock()
        Try
            Dim rCount, lastRow, firstRow, firstColumn, lastColumn As Integer
            Dim Rng As SpreadsheetGear.IRange
            Dim Datatype As String
            Dim NumberType As String

            'possibilities 'DataType	NumberType
            '               currency        0
            '               percent         0
            '               number          0
            If WorkSheet.Name <> "Setup" Then
                ' On any other sheet the method returns after this message and changes nothing.
                MessageBox.Show("If you would like to change the format of a number, please proceed " & vbCrLf & _
                "to the SETUP window by clicking the SETUP ICON on the above toolbar.", MyAppInfo.AppTitle, _
                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If IsWorkSheetProtected Then
                ' The sheet is unprotected only while the format is written and protected again
                ' below.
                WorkSheet.Unprotect("<sheet-password>")
            End If
            Rng = WorkbookView1.RangeSelection
            firstRow = Rng.Row
            firstColumn = Rng.Column
            ' Last row and column are derived from the selection size; rows 5 to 9 give a RowCount
            ' of 5 and a last row of 9.
            lastRow = firstRow + Rng.RowCount - 1
            lastColumn = firstColumn + Rng.ColumnCount - 1

            Select Case FormatType
                Case "currency"
                    Formatstring = "$#,##0;($#,##0)"
                    Datatype = "currency"
                    NumberType = "0"
                Case "percent"
                    Formatstring = "0%;(0%)"
                    Datatype = "percent"
                    NumberType = "0"
                Case "number"
                    Formatstring = "#,##0;(#,##0)"
                    Datatype = "number"
                    NumberType = "0"
            End Select

            ' The selection must include column 3; selections wholly left or right of it change
            ' nothing.
            If firstColumn <= 3 And lastColumn >= 3 Then
                ' A selection starting in rows 2 to 21 is clipped at row 21, so rows 5 to 30
                ' format rows 5 to 21.
                If firstRow < 22 And firstRow > 1 Then
                    If lastRow > 21 Then
                        lastRow = 21
                    End If
                    For rCount = firstRow To lastRow
                        WorkSheet.Cells(rCount, 5).Value = Datatype
                        WorkSheet.Cells(rCount, 6).Value = NumberType
                        WorkSheet.Cells(rCount, 3).NumberFormat = Formatstring
                    Next
                    IsScoreCardModified = True
                ElseIf lastRow < 22 And lastRow > 1 Then
                    firstRow = 2
                    For rCount = firstRow To lastRow
                        WorkSheet.Cells(rCount, 5).Value = Datatype
                        WorkSheet.Cells(rCount, 6).Value = NumberType
                        WorkSheet.Cells(rCount, 3).NumberFormat = Formatstring
                    Next
                    IsScoreCardModified = True
                End If
            End If


            If IsWorkSheetProtected Then
                WorkSheet.Protect("<sheet-password>")
            End If


        Catch ex As Exception
            ' This title is shown whichever of the three format buttons was used.
            MessageBox.Show(ex.Message, "Error in DollarToolStripButton_Click", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the SpreadsheetGear format dialog on either the main or the report view, with the
    ''' active sheet unprotected while the dialog is open.
    ''' </summary>
    Private Sub ShowFormatDialog(ByVal categoryFlags As SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags, ByVal Title As String, Optional ByVal IsReportWBV As Boolean = False)
        WorkbookView1.GetLock()
        ' Both views are locked even though only one is used, and both are released in Finally.
        WorkbookView2.GetLock()

        Try
            Dim workbookSet As SpreadsheetGear.IWorkbookSet
            Dim dlg As SpreadsheetGear.Windows.Forms.RangeExplorer

            ' IsReportWBV selects which view's active sheet is unprotected and which workbook set
            ' the dialog edits.
            If Not IsReportWBV Then
                If IsWorkSheetProtected Then
                    WorkbookView1.ActiveWorksheet.Unprotect("<sheet-password>")
                End If
                workbookSet = WorkbookView1.ActiveWorkbookSet
            Else
                If IsWorkSheetProtected Then
                    WorkbookView2.ActiveWorksheet.Unprotect("<sheet-password>")
                End If
                workbookSet = WorkbookView2.ActiveWorkbookSet
            End If

            dlg = New SpreadsheetGear.Windows.Forms.RangeExplorer(workbookSet, categoryFlags)
            dlg.Text = Title

            If Not IsReportWBV Then
                ' The dialog is modal, so the sheet is protected again only after it closes.
                dlg.ShowDialog(WorkbookView1)
                If IsWorkSheetProtected Then
                    WorkbookView1.ActiveWorksheet.Protect("<sheet-password>")
                End If
            Else
                dlg.ShowDialog(WorkbookView2)
                If IsWorkSheetProtected Then
                    WorkbookView2.ActiveWorksheet.Protect("<sheet-password>")
                End If
            End If
            dlg.Dispose()
        Finally
            WorkbookView1.ReleaseLock()
            WorkbookView2.ReleaseLock()
        End Try
    End Sub


    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem.Click
        Dim categoryFlags As SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags = SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags.Font

        ' The dialog opens only when exactly one of the two panels is visible; only changes in the
        ' main panel raise the modified flag.
        If MainTableLayoutPanel.Visible And Not ReportTableLayoutPanel.Visible Then
            ShowFormatDialog(categoryFlags, "Font", False)
            IsScoreCardModified = True
        ElseIf Not MainTableLayoutPanel.Visible And ReportTableLayoutPanel.Visible Then

            ShowFormatDialog(categoryFlags, "Font", True)
        End If

    End Sub

    Private Sub AlignmentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignmentToolStripMenuItem.Click
        Dim categoryFlags As SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags = SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags.Alignment

        If MainTableLayoutPanel.Visible And Not ReportTableLayoutPanel.Visible Then
            ShowFormatDialog(categoryFlags, "Alignment", False)
            IsScoreCardModified = True
        ElseIf Not MainTableLayoutPanel.Visible And ReportTableLayoutPanel.Visible Then
            ShowFormatDialog(categoryFlags, "Alignment", True)

        End If

    End Sub

    Private Sub CellToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CellToolStripMenuItem.Click
        ' The Cell dialog combines the border, interior and protection pages in one window.
        Dim categoryFlags As SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags = SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags.Border Or SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags.Interior Or SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags.Protection

        If MainTableLayoutPanel.Visible And Not ReportTableLayoutPanel.Visible Then
            ShowFormatDialog(categoryFlags, "Cell", False)
            IsScoreCardModified = True
        ElseIf Not MainTableLayoutPanel.Visible And ReportTableLayoutPanel.Visible Then
            ShowFormatDialog(categoryFlags, "Cell", True)

        End If

    End Sub

    ''' <summary>
    ''' Cuts a single cell from the main view, or passes a cut command to the text editor when the
    ''' result panel shows it.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        WorkbookView1.GetLock()
        Try
            Dim CRng As SpreadsheetGear.IRange

            If MainTableLayoutPanel.Visible Then
                CRng = WorkbookView1.RangeSelection
                ' Cutting is refused on the Setup sheet and for any selection wider or taller than
                ' one cell.
                If WorkSheet.Name = "Setup" Then
                    MessageBox.Show("CUT is not allowed in SETUP module.", MyAppInfo.AppTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ElseIf CRng.RowCount > 1 Or CRng.ColumnCount > 1 Then
                    MessageBox.Show("Multiple cells cannot be cut and pasted at a time." & vbCrLf & _
                    "Please, try one cell at a time.", MyAppInfo.AppTitle, MessageBoxButtons.OK, _
                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    ' DetectChangeInWorksheets runs before the cut, and RangeSelectionChanged
                    ' afterwards, so the emptied cell goes through the normal update routines.
                    DetectChangeInWorksheets()
                    WorkbookView1.Cut()
                    RangeSelectionChanged(False)
                End If

            ElseIf ResPanel.Visible AndAlso ResPanel.Controls.Count > 0 Then
                ' Only while the notes editor is the shown child; the editor is then refreshed to
                ' redraw the cut.
                If Tern1.Visible Then
                    Tern1.TerCommand(628)
                    Tern1.Refresh()
                End If
            End If
        Finally
            WorkbookView1.ReleaseLock()

        End Try
    End Sub
End Class
