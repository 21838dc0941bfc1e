Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Exports a plain Excel copy without touching the open scorecard: the workbook is saved to a
    ''' temp file, reopened as a separate workbook, trimmed of its controls and extra sheets, and
    ''' saved under the chosen name.
    ''' </summary>
    Private Sub SaveAsExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsExcelToolStripMenuItem.Click
        Dim TemWorkbookView As New SpreadsheetGear.Windows.Forms.WorkbookView
        ' Both views stay locked until the Finally block, so background work cannot change the
        ' workbook while it is being saved and copied.
        WorkbookView1.GetLock()
        TemWorkbookView.GetLock()

        Try
            With SaveFileDialog1
                .Title = "Save As Excel"
                ' The dialog opens in the folder of the current scorecard file.
                .InitialDirectory = System.IO.Path.GetDirectoryName(gbScoreCardFilePath)
                .Filter = MyAppInfo.AppTitle + " File (*.xls)|*.xls"
                .FileName = ""
            End With

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim TemWorkBook As SpreadsheetGear.IWorkbook
                Dim i As Integer

                'Receate the workbook to prevent file loss.
                workbook.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp + "\TempXXXSC.tem", SpreadsheetGear.FileFormat.Excel8)
                ' The export is edited as a fresh workbook loaded from the temp copy, so hiding
                ' sheets and deleting shapes below never changes the live workbook.
                TemWorkBook = SpreadsheetGear.Factory.GetWorkbook((My.Computer.FileSystem.SpecialDirectories.Temp + "\TempXXXSC.tem"), System.Globalization.CultureInfo.CurrentCulture)
                ' The working file is rewritten with the live workbook at the same time, so it
                ' matches what was exported.
                workbook.SaveAs(Decrypted_DataFilePath, SpreadsheetGear.FileFormat.Excel8)
                ' Worksheet indexes are zero-based, so this makes the sheets at indexes 1 through
                ' 7 VeryHidden, which cannot be unhidden from Excel's normal Unhide menu; the
                ' sheet at index 0 keeps its visibility.
                For i = 1 To 7
                    TemWorkBook.Worksheets(i).Visible = SpreadsheetGear.SheetVisibility.VeryHidden
                Next
                ' A protected sheet refuses shape and column changes, so protection is lifted
                ' first and put back afterwards only when IsWorkSheetProtected is set.
                If IsWorkSheetProtected Then TemWorkBook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
                ' The five named combo shapes are deleted by name; if any of them is missing, the
                ' call throws and the Catch reports it, so no export is written.
                TemWorkBook.Worksheets("ScorecardCurrent").Shapes("StartYearCombo").Delete()
                TemWorkBook.Worksheets("ScorecardCurrent").Shapes("MonthCombo").Delete()
                TemWorkBook.Worksheets("ScorecardCurrent").Shapes("KPICombo").Delete()
                TemWorkBook.Worksheets("ScorecardCurrent").Shapes("KPI2Combo").Delete()
                TemWorkBook.Worksheets("ScorecardCurrent").Shapes("KPI3Combo").Delete()
                ' Every shape that remains after the deletions is made visible in the exported
                ' copy.
                For i = 0 To TemWorkBook.Worksheets("ScorecardCurrent").Shapes.Count - 1
                    TemWorkBook.Worksheets("ScorecardCurrent").Shapes(i).Visible = True
                Next
                ' Columns G through AT are hidden across the whole sheet.
                TemWorkBook.Worksheets("ScorecardCurrent").Cells("G1:AT1").EntireColumn.Hidden = True
                If IsWorkSheetProtected Then TemWorkBook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")

                ' The export is written in the Excel 97-2003 format to match the .xls filter.
                TemWorkBook.SaveAs(SaveFileDialog1.FileName, SpreadsheetGear.FileFormat.Excel8)

                ' The temp copy is deleted only on this success path; if an earlier step throws,
                ' the file stays until the next export overwrites it.
                If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp + "\TempXXXSC.tem") Then Kill(My.Computer.FileSystem.SpecialDirectories.Temp + "\TempXXXSC.tem")
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in SaveAsExcelToolStripMenuItem_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
            TemWorkbookView.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the scorecard encrypted under a new name, reloads it from there, and, for one edition,
    ''' counts each scorecard created and refuses once the count is over the limit.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click

        WorkbookView1.GetLock()

        Try
            Dim intUsrDfnScCrd As Integer

            ' The limit applies only when VersionCode equals PB016 in any letter case; every other
            ' edition skips straight to the dialog.
            If UCase(VersionCode) = "PB016" Then
                clsCommonMod.DecryptFile(Application.StartupPath & "\" & "Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                ' The counter is read from a decrypted temporary copy of Settings.ini; a missing
                ' or blank entry counts as 0, and a non-numeric entry makes CInt throw, which the
                ' Catch reports.
                If String.IsNullOrEmpty(Trim(INIAcc.INIRead(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", ""))) = False Then
                    intUsrDfnScCrd = CInt(Trim(INIAcc.INIRead(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", "")))
                Else
                    intUsrDfnScCrd = 0
                End If
                ' The decrypted settings copy is removed as soon as the count has been read,
                ' before any dialog is shown.
                If System.IO.File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                ' The check is strictly greater than 3, so a stored count of 3 still lets this
                ' save through and a count of 4 blocks it.
                If intUsrDfnScCrd > 3 Then
                    MessageBox.Show("You have exceeded the number of files that you are allowed to create in this version." _
                    + ControlChars.NewLine + "Please upgrade to the Enterprise or Consultants version to create more scorecards." _
                    + ControlChars.NewLine _
                    + ControlChars.NewLine + "Contact Details:" _
                    + ControlChars.NewLine _
                    + ControlChars.NewLine + "        Web: www.vendor.example" _
                    + ControlChars.NewLine + "        Email: team@vendor.example" _
                    + ControlChars.NewLine + "        Phone: (02) 5550 1000" _
                    + ControlChars.NewLine + "        International: (+612) 5550 1000" _
                    + ControlChars.NewLine + "        Fax: (02) 5550 1001", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Exit Sub inside Try still runs the Finally block, so WorkbookView1's lock is
                    ' released on this early return.
                    Exit Sub
                End If
            End If

            With SaveFileDialog1
                .Title = "Save As"
                .InitialDirectory = System.IO.Path.GetDirectoryName(gbScoreCardFilePath)
                .Filter = MyAppInfo.AppTitle + " File (*.rat)|*.rat"
                .FileName = ""
            End With

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Workbook tabs are hidden before the save, and the same setting is applied again
                ' after the file is encrypted.
                WBWindowInfo.DisplayWorkbookTabs = False
                ' The save must finish before EncryptFile reads Decrypted_DataFilePath; otherwise
                ' the encrypted file would hold older data.
                workbook.Save()
                clsCommonMod.EncryptFile(Decrypted_DataFilePath, SaveFileDialog1.FileName)
                ' After encryption, only the encrypted file at the chosen path holds the saved
                ' data.
                If System.IO.File.Exists(Decrypted_DataFilePath) Then Kill(Decrypted_DataFilePath)
                WBWindowInfo.DisplayWorkbookTabs = False

                ' The form reloads from the new encrypted file, so later saves go to that file.
                LoadScoreCard(SaveFileDialog1.FileName, False)

                ' BackUpCurScoreCard runs after the reload, so it works on the newly saved
                ' scorecard.
                BackUpCurScoreCard()

                ' The count is raised only after a save that did not throw; cancelling the dialog
                ' or a failed save leaves it unchanged. Settings.ini is decrypted, updated and
                ' re-encrypted, and then the plain copy is deleted.
                If UCase(VersionCode) = "PB016" Then
                    clsCommonMod.DecryptFile(Application.StartupPath & "\" & "Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", CType((intUsrDfnScCrd + 1), String))
                    clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", Application.StartupPath & "\" & "Settings.ini")
                    If System.IO.File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                End If
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in SaveAsToolStripMenuItem_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Writes pending changes back to the current encrypted scorecard file and then backs it up;
    ''' PageSetupToolStripMenuItem_Click also calls it.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        WorkbookView1.GetLock()

        Try
            ' Nothing is written when IsScoreCardModified is False, so a save with no tracked
            ' edits does nothing.
            If IsScoreCardModified = True Then

                WBWindowInfo.DisplayWorkbookTabs = False
                workbook.Save()
                ' The encrypted file at gbScoreCardFilePath is rebuilt from the working file that
                ' the previous line has just saved.
                clsCommonMod.EncryptFile(Decrypted_DataFilePath, gbScoreCardFilePath)
                WBWindowInfo.DisplayWorkbookTabs = False

                ' The flag is cleared only after encryption succeeds; if that throws, the
                ' scorecard stays marked as modified.
                IsScoreCardModified = False

                BackUpCurScoreCard()
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in SaveToolStripMenuItem_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Shows a preview of whichever panel is visible: the scorecard, the report (with fitted
    ''' orientation, zoom and print area), or the KPI charts. Shapes are shown only for the preview
    ''' and hidden again afterwards.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click, PrintPreviewToolStripButton.Click
        WorkbookView1.GetLock()
        WorkbookView2.GetLock()
        WorkbookView4.GetLock()
        Try

            ' The panels are tested in this order, so if several are visible, the scorecard wins;
            ' if none is visible, nothing is previewed.
            If MainTableLayoutPanel.Visible = True Then
                ' Shapes are made visible just for the preview; the Finally block hides every
                ' group again, even when the preview throws.
                SetShapeVisibility(True)
                SetShapeG1Visibility(True)
                WorkbookView1.PrintPreview()
            ElseIf ReportTableLayoutPanel.Visible = True Then
                ' Page-break rows are stripped of their divider borders for the preview and
                ' restored after it returns.
                SetRepShapeVisibility(True)
                'Removing the page break lines
                RemoveAllPageBreakLines()
                'End Removing the page break lines
                If EndColOfReport = 0 Then
                    ' With no report columns, a fixed portrait page of A1:N23 at 100% is used.
                    WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Portrait
                    WorkSheet2.PageSetup.Zoom = 100
                    WorkSheet2.PageSetup.PrintArea = "[" + workbook2.Name + "]" + WorkSheet2.Name + "!A1:" + "N23"
                Else
                    ' Wider reports get smaller zoom, always in landscape: 38 or more gives 35%,
                    ' 31–37 gives 40%, 26–30 gives 50%, 22–25 gives 60%, and 4–21 gives 70%; for
                    ' example, an EndColOfReport of 33 prints at 40%.
                    If EndColOfReport >= 38 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 35
                    ElseIf EndColOfReport >= 31 And EndColOfReport < 38 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 40
                    ElseIf EndColOfReport >= 26 And EndColOfReport < 31 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 50
                    ElseIf EndColOfReport >= 22 And EndColOfReport < 26 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 60
                    ElseIf EndColOfReport >= 4 And EndColOfReport < 22 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 70
                    Else
                        ' EndColOfReport values of 1 to 3, or negative values, fall through to
                        ' landscape at 100%.
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 100
                    End If
                    ' This raises the field itself, so the print area and later calls see at least
                    ' 20 columns; for example, a value of 12 keeps the 70% zoom but prints through
                    ' column 20.
                    If EndColOfReport < 20 Then EndColOfReport = 20
                    ' The reference reads "[workbook]sheet!A1:" plus the letters ColumnToLetters
                    ' gives for the column number, plus the last row number.
                    WorkSheet2.PageSetup.PrintArea = "[" + workbook2.Name + "]" + WorkSheet2.Name + "!A1:" + ColumnToLetters(EndColOfReport) + CType(EndRowOfReport, String)
                End If
                ' The preview runs while the divider borders are removed, and the Finally block
                ' puts them back, even if the preview throws.
                WorkbookView2.PrintPreview()
            ElseIf ShowAllGrphsToolStripContainer.Visible = True Then
                SetKPIChartShapeVisibility(True)
                ' The KPI chart print area is built from its stored extents; no zoom or
                ' orientation is set here.
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.PrintArea = "[" + WorkbookView4.ActiveWorkbook.Name + "]" + WorkbookView4.ActiveWorkbook.ActiveWorksheet.Name + "!A1:" + ColumnToLetters(EndColOfKPIChart) + CType(EndRowOfKPIChart, String)
                WorkbookView4.PrintPreview()
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in PrintPreviewToolStripMenuItem_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            'Restoring the page break lines
            If ReportTableLayoutPanel.Visible = True Then RestoreAllPageBreakLines()
            ' All four shape groups are hidden no matter which panel was printed, so none stays
            ' visible after a preview.
            SetShapeVisibility(False)
            SetShapeG1Visibility(False)
            SetRepShapeVisibility(False)
            SetKPIChartShapeVisibility(False)
            WorkbookView1.ReleaseLock()
            WorkbookView2.ReleaseLock()
            WorkbookView4.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the top border on every report row marked "PB" in any letter case in column
    ''' index 1, so page-break marker lines do not print.
    ''' </summary>
    Private Sub RemoveAllPageBreakLines()
        Dim intRow As Integer
        WorkSheet2.Unprotect("<sheet-password>")
        ' The loop variable walks the zero-based rows 0 through EndRowOfReport minus 1; a count of
        ' 0 or less does nothing.
        For intRow = 0 To EndRowOfReport - 1
            If UCase(WorkSheet2.Cells(intRow, 1).Value) = "PB" Then
                WorkSheet2.Cells(intRow, 1).EntireRow.Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.None
            End If
        Next intRow
        ' The sheet is protected again with the same password, so it ends protected even if it
        ' started unprotected.
        WorkSheet2.Protect("<sheet-password>")
    End Sub

    ''' <summary>
    ''' Mirror of RemoveAllPageBreakLines: marked rows get a continuous top border, and
    ''' the sheet is left protected.
    ''' </summary>
    Private Sub RestoreAllPageBreakLines()
        Dim intRow As Integer
        WorkSheet2.Unprotect("<sheet-password>")
        For intRow = 0 To EndRowOfReport - 1
            If UCase(WorkSheet2.Cells(intRow, 1).Value) = "PB" Then
                WorkSheet2.Cells(intRow, 1).EntireRow.Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
            End If
        Next intRow
        WorkSheet2.Protect("<sheet-password>")
    End Sub

    ''' <summary>
    ''' Sends the visible panel to the printer with the same shape, zoom and print-area rules as the
    ''' preview handler.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click
        WorkbookView1.GetLock()
        WorkbookView2.GetLock()
        WorkbookView4.GetLock()
        Try
            If MainTableLayoutPanel.Visible = True Then
                SetShapeVisibility(True)
                SetShapeG1Visibility(True)
                WorkbookView1.Print(True)
            ElseIf ReportTableLayoutPanel.Visible = True Then
                SetRepShapeVisibility(True)
                'Removing the page break lines
                RemoveAllPageBreakLines()
                'End Removing the page break lines
                If EndColOfReport = 0 Then
                    WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Portrait
                    WorkSheet2.PageSetup.Zoom = 100
                    WorkSheet2.PageSetup.PrintArea = "[" + workbook2.Name + "]" + WorkSheet2.Name + "!A1:" + "N23"
                Else
                    If EndColOfReport >= 38 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 35
                    ElseIf EndColOfReport >= 31 And EndColOfReport < 38 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 40
                    ElseIf EndColOfReport >= 26 And EndColOfReport < 31 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 50
                    ElseIf EndColOfReport >= 22 And EndColOfReport < 26 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 60
                    ElseIf EndColOfReport >= 4 And EndColOfReport < 22 Then
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 70
                    Else
                        WorkSheet2.PageSetup.Orientation = SpreadsheetGear.PageOrientation.Landscape
                        WorkSheet2.PageSetup.Zoom = 100
                    End If
                    ' As in the preview, this permanently raises EndColOfReport to at least 20.
                    If EndColOfReport < 20 Then EndColOfReport = 20
                    WorkSheet2.PageSetup.PrintArea = "[" + workbook2.Name + "]" + WorkSheet2.Name + "!A1:" + ColumnToLetters(EndColOfReport) + CType(EndRowOfReport, String)
                End If
                ' The divider borders are put back in the Finally block, even if printing
                ' throws.
                WorkbookView2.Print(True)
            ElseIf ShowAllGrphsToolStripContainer.Visible = True Then
                SetKPIChartShapeVisibility(True)
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.PrintArea = "[" + WorkbookView4.ActiveWorkbook.Name + "]" + WorkbookView4.ActiveWorkbook.ActiveWorksheet.Name + "!A1:" + ColumnToLetters(EndColOfKPIChart) + CType(EndRowOfKPIChart, String)
                WorkbookView4.Print(True)
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in PrintToolStripMenuItem_Click", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            'Restoring the page break lines
            If ReportTableLayoutPanel.Visible = True Then RestoreAllPageBreakLines()
            SetShapeVisibility(False)
            SetShapeG1Visibility(False)
            SetRepShapeVisibility(False)
            SetKPIChartShapeVisibility(False)
            WorkbookView1.ReleaseLock()
            WorkbookView2.ReleaseLock()
            WorkbookView4.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the page setup dialog for the view on the visible panel and saves the scorecard when
    ''' it closes with OK.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        Dim myPageSetup As New frmPageSetup()

        ' A view is assigned only when exactly one panel is visible; otherwise CurWorkBookView is
        ' left unset.
        If MainTableLayoutPanel.Visible = True And ReportTableLayoutPanel.Visible = False And ShowAllGrphsToolStripContainer.Visible = False Then
            myPageSetup.CurWorkBookView = WorkbookView1
        ElseIf MainTableLayoutPanel.Visible = False And ReportTableLayoutPanel.Visible = True And ShowAllGrphsToolStripContainer.Visible = False Then
            myPageSetup.CurWorkBookView = WorkbookView2
        ElseIf MainTableLayoutPanel.Visible = False And ReportTableLayoutPanel.Visible = False And ShowAllGrphsToolStripContainer.Visible = True Then
            myPageSetup.CurWorkBookView = WorkbookView4
        End If
        ' The save handler is called with the same sender and event arguments; it writes only when
        ' IsScoreCardModified is True.
        If myPageSetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Records the active cell and its current value, and flags which kind of change it is, so that
    ''' a later Update routine can compare the value after the edit; cells outside the tracked areas
    ''' set no flag.
    ''' </summary>
    Private Sub DetectChangeInWorksheets()
        WorkbookView1.GetLock()
        Try
            ' Row and column are zero-based; for example, row 3 and column 1 are cell B4 in Excel
            ' terms.
            theRow = WorkbookView1.ActiveCell.Row
            theCol = WorkbookView1.ActiveCell.Column

            If WorkSheet.Name = "ScorecardCurrent" Then
                ' On ScorecardCurrent, rows 3–22 track columns 1 and 2 as data and column 4 as
                ' text; rows 24–44 treat every column as text, and row 23 is not tracked.
                Select Case theRow
                    Case 3 To 22
                        Select Case theCol
                            Case 1  'Update data
                                Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                                IsDataChanged = True
                            Case 2
                                Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                                IsDataChanged = True
                            Case 4
                                Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                                IsTextChanged = True
                        End Select

                    ' In this row band, the column does not matter; every cell counts as text.
                    Case 24 To 44 'Update text
                        Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                        IsTextChanged = True

                End Select

            ElseIf WorkSheet.Name = "Setup" Then

                Select Case theRow
                    ' On Setup, only column 1 of rows 2–21 and columns 9, 11 and 13 of rows 53–72
                    ' are tracked.
                    Case 2 To 21
                        If theCol = 1 Then
                            Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                            IsSetupTextChanged = True
                        End If

                    Case 53 To 72
                        If theCol = 9 Or theCol = 11 Or theCol = 13 Then
                            Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                            IsSetupTextChanged = True
                        End If

                End Select
            ElseIf WorkSheet.Name = "HistoricalData" Then
                ' On HistoricalData, the tracked block is rows 11–298 and columns 5–25, all
                ' zero-based, since both bounds are strict.
                If (theRow > 10 And theRow < 299) And (theCol > 4 And theCol < 26) Then
                    Cellvalue = WorkSheet.Cells(theRow, theCol).Value
                    IsHistoricalDataChanged = True
                End If
            End If

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in DetectChangeInWorksheets", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the scorecard as modified when a tracked Setup cell now differs from the value
    ''' captured by DetectChangeInWorksheets.
    ''' </summary>
    Private Sub UpdateSetup(Optional ByVal IsFromPaste As Boolean = False)
        Dim sText As String
        Dim bTextChanged As Boolean

        If IsSetupTextChanged Then
            If IsFromPaste Then
                ' For a paste, the clipboard text stands in for the new value, because the
                ' comparison is made against what was pasted.
                sText = My.Computer.Clipboard.GetText()
            Else
                sText = WorkSheet.Cells(theRow, theCol).Value
            End If
            bTextChanged = False
            ' A value that is unchanged, for example retyping "10" over "10", clears the flag
            ' without marking the scorecard as modified.
            If Cellvalue <> sText Then
                bTextChanged = True
            End If
            If bTextChanged = True Then
                IsScoreCardModified = True
            End If
            ' The flag and the captured value are reset even when nothing changed, so a stale
            ' value is never compared again.
            IsSetupTextChanged = False
            Cellvalue = ""
        End If

    End Sub

    ''' <summary>
    ''' Same comparison as UpdateSetup, for the HistoricalData block; a difference only sets
    ''' IsScoreCardModified.
    ''' </summary>
    Private Sub UpdateHistoricalData(Optional ByVal IsFromPaste As Boolean = False)
        Dim sText As String
        Dim bTextChanged As Boolean

        If IsHistoricalDataChanged Then

            If IsFromPaste Then
                sText = My.Computer.Clipboard.GetText()
            Else
                sText = WorkSheet.Cells(theRow, theCol).Value
            End If
            bTextChanged = False
            If Cellvalue <> sText Then
                bTextChanged = True
            End If

            If bTextChanged = True Then
                IsScoreCardModified = True
            End If
            IsHistoricalDataChanged = False
            Cellvalue = ""

        End If

    End Sub

    ''' <summary>
    ''' Handles both ScorecardCurrent flags: a changed data cell goes to UpdateData, and a changed
    ''' text cell goes to UpdateText, each given the paste flag.
    ''' </summary>
    Private Sub UpdateScoreCard(Optional ByVal IsFromPaste As Boolean = False)
        Dim sText As String
        Dim bTextChanged As Boolean

        If IsDataChanged Then
            If IsFromPaste Then
                sText = My.Computer.Clipboard.GetText()
            Else
                sText = WorkSheet.Cells(theRow, theCol).Value
            End If
            bTextChanged = False
            If Cellvalue <> sText Then
                bTextChanged = True
            End If

            If bTextChanged = True Then
                ' UpdateData runs only when the value really differs, so re-entering the same
                ' number triggers no update.
                UpdateData(IsFromPaste)
            End If
            IsDataChanged = False
            Cellvalue = ""

        End If

        ' Cellvalue may already be reset by the data block above; DetectChangeInWorksheets never
        ' sets both flags for the same cell.
        If IsTextChanged Then
            Dim theRange As SpreadsheetGear.IRange = WorkSheet.Cells(theRow, theCol)

            If IsFromPaste Then
                sText = My.Computer.Clipboard.GetText()
            Else
                sText = WorkSheet.Cells(theRow, theCol).Value
            End If
            bTextChanged = False
            If Cellvalue <> sText Then
                bTextChanged = True
            End If

            If bTextChanged = True Then
                UpdateText(IsFromPaste)
            End If
            IsTextChanged = False
            Cellvalue = ""

        End If

    End Sub

#Region " Designer Generated Code "

#End Region

End Class
