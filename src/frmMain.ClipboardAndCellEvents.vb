Imports SubSystems.Utils
Imports SubSystems.TE
Imports KPIScorecard.Module1
Imports SpreadsheetGear
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Copies from the sheet or from the editor panel. The grid path is used whenever
    ''' MainTableLayoutPanel is visible; otherwise the request goes to Tern1, but only when the
    ''' first control in ResPanel is tagged "Tern1".
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Holds the workbook lock for the whole handler, and Finally always releases it, so a
        ' failed check or copy cannot leave the view locked.
        WorkbookView1.GetLock()
        Try
            If MainTableLayoutPanel.Visible Then
                Dim r As IRange = WorkbookView1.RangeSelection
                If WorkSheet.Name = "Setup" Then
                    ' On Setup the selection must be one column wide, in column 1, start in rows 2
                    ' to 21, and end before row 22. A selection starting at row 5 with 10 rows
                    ' gives 5+10=15 and is allowed; one starting at row 15 with 8 rows gives 23
                    ' and is refused.
                    If r.Row >= 2 And r.Row <= 21 And r.Column = 1 And (r.RowCount + r.Row) <= 22 And r.ColumnCount = 1 Then
                        WorkbookView1.Copy()
                    Else
                        MessageBox.Show("COPY is only allowed in the area of KPI name.", MyAppInfo.AppTitle, _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    ' On other sheets any selection larger than one cell is refused, so only a
                    ' single cell is ever copied from there.
                    If r.RowCount > 1 Or r.ColumnCount > 1 Then
                        MessageBox.Show("Multiple cells cannot be copied and pasted at a time." & vbCrLf & _
                        "Please, try one cell at a time.", MyAppInfo.AppTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        WorkbookView1.Copy()
                    End If
                End If
            Else
                If ResPanel.Visible Then
                    If ResPanel.Controls.Count > 0 Then
                        ' Only while the notes editor is the shown child of ResPanel.
                        If Tern1.Visible Then
                            Tern1.TerCommand(629)
                        End If
                    End If
                End If
            End If
        Finally
            WorkbookView1.ReleaseLock()
        End Try

    End Sub
    ''' <summary>
    ''' Pastes with the same split as copy: the grid when MainTableLayoutPanel is visible, otherwise
    ''' Tern1 inside ResPanel. Only the Setup sheet restricts the target area here. On other sheets
    ''' any selection is accepted.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        WorkbookView1.GetLock()
        Try
            If MainTableLayoutPanel.Visible Then
                Dim r As IRange = WorkbookView1.RangeSelection
                If WorkSheet.Name = "Setup" Then
                    ' Same Setup window as copy: column 1, one column wide, starting in rows 2 to
                    ' 21 and ending no later than row 21.
                    If r.Row >= 2 And r.Row <= 21 And r.Column = 1 And (r.RowCount + r.Row) <= 22 And r.ColumnCount = 1 Then
                        ' DetectChangeInWorksheets runs before the paste and
                        ' RangeSelectionChanged(True) after it, so both see the sheet on each side
                        ' of the change. The same order is used on every paste path.
                        DetectChangeInWorksheets()
                        WorkbookView1.Paste()
                        RangeSelectionChanged(True)
                    Else
                        MessageBox.Show("PASTE is only allowed in the area of KPI name." & vbCrLf & _
                        "Please, try KPI names only.", MyAppInfo.AppTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    DetectChangeInWorksheets()
                    WorkbookView1.Paste()
                    RangeSelectionChanged(True)
                End If
            Else
                If ResPanel.Visible Then
                    If ResPanel.Controls.Count > 0 Then
                        If Tern1.Visible Then
                            Tern1.TerCommand(630)
                        End If
                    End If
                End If
            End If
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Offers paste special only on the grid and only when the clipboard holds text; otherwise it
    ''' does nothing and shows no message.
    ''' </summary>
    Private Sub PasteSpecialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteSpecialToolStripMenuItem.Click
        ' The dialog is created before the lock is taken, but it is shown only inside the lock, so
        ' the workbook stays locked while the user picks options.
        Dim frm As New frmPasteSpecial
        WorkbookView1.GetLock()
        Try
            If MainTableLayoutPanel.Visible Then
                If Clipboard.ContainsText Then
                    ' Cancelling the dialog leaves the sheet untouched. The paste, and the calls
                    ' around it, run only on OK.
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        DetectChangeInWorksheets()
                        ' PasteType, Operation, SkipBlankCells and TransposeCells are used as they
                        ' stand once the dialog closes with OK.
                        WorkbookView1.PasteSpecial(PasteType, Operation, SkipBlankCells, TransposeCells)
                        RangeSelectionChanged()
                    End If
                End If
            End If
        Finally
            frm.Dispose()
            WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' The menu caption doubles as the toggle state. "Turn Off" means the sheets are protected, so
    ''' clicking it clears IsWorkSheetProtected; "Turn On" sets it. Any other caption leaves the
    ''' flag as it is and only reapplies the current state.
    ''' </summary>
    Private Sub OnOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnOffToolStripMenuItem.Click
        If OnOffToolStripMenuItem.Text = "Turn Off" Then
            IsWorkSheetProtected = False
        ElseIf OnOffToolStripMenuItem.Text = "Turn On" Then
            IsWorkSheetProtected = True
        End If
        ApplyProtectionToAllWorkSheets()
    End Sub
    ''' <summary>
    ''' Applies IsWorkSheetProtected to ScorecardCurrent, Setup and HistoricalData only; every other
    ''' sheet in the workbook is left alone. Each change also updates the menu caption, so the
    ''' caption ends up showing the action that undoes the state just applied.
    ''' </summary>
    Private Sub ApplyProtectionToAllWorkSheets()
        WorkbookView1.GetLock()
        Try
            Dim i As Integer
            Dim ws As IWorksheet
            For i = 0 To workbook.Worksheets.Count - 1
                ws = workbook.Worksheets(i)
                If ws.Name = "ScorecardCurrent" Or ws.Name = "Setup" Or ws.Name = "HistoricalData" Then
                    If IsWorkSheetProtected Then
                        ws.Protect("<sheet-password>")
                        OnOffToolStripMenuItem.Text = "Turn Off"
                    Else
                        ' Unprotect is called only on sheets that are protected. If none of the
                        ' three is protected, the caption stays as it was.
                        If ws.ProtectContents = True Then
                            ws.Unprotect("<sheet-password>")
                            OnOffToolStripMenuItem.Text = "Turn On"
                        End If
                    End If
                End If
            Next
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' While a cell is being edited, every navigation, chart, file and print command is disabled,
    ''' so the user cannot switch views, save or print in the middle of an edit. CellCancelEdit and
    ''' CellEndEdit turn the same list back on. Any control added here must be added to both of
    ''' them, or it stays disabled.
    ''' </summary>
    Private Sub WorkbookView1_CellBeginEdit(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.CellBeginEditEventArgs) Handles WorkbookView1.CellBeginEdit
        DataToolStripButton.Enabled = False
        DataToolStripMenuItem.Enabled = False
        SetupToolStripButton.Enabled = False
        SetupToolStripMenuItem.Enabled = False
        ReportToolStripButton.Enabled = False
        ReportToolStripMenuItem.Enabled = False
        BulkToolStripButton.Enabled = False
        BulkToolStripMenuItem.Enabled = False
        ResourcesToolStripButton.Enabled = False
        ResourcesToolStripMenuItem.Enabled = False

        ShowKPIChartsToolStripButton.Enabled = False
        ShowKPIChartsToolStripComboBox.Enabled = False
        ShowKPIChartsModeToolStripComboBox.Enabled = False
        ShowKPIChartsToolStripMenuItem.Enabled = False

        NewToolStripButton.Enabled = False
        NewToolStripMenuItem.Enabled = False
        OpenToolStripButton.Enabled = False
        OpenToolStripMenuItem.Enabled = False
        SaveToolStripButton.Enabled = False
        SaveToolStripMenuItem.Enabled = False
        PrintToolStripButton.Enabled = False
        PrintToolStripMenuItem.Enabled = False
        PrintPreviewToolStripButton.Enabled = False
        PrintPreviewToolStripMenuItem.Enabled = False
        SaveAsToolStripMenuItem.Enabled = False
        SaveAsExcelToolStripMenuItem.Enabled = False

        ' DetectChangeInWorksheets is called after the toolbar is locked, at the start of each
        ' edit.
        DetectChangeInWorksheets()
    End Sub
    ''' <summary>
    ''' Undoes CellBeginEdit for an abandoned edit. It re-enables the same controls and does nothing
    ''' else.
    ''' </summary>
    Private Sub WorkbookView1_CellCancelEdit(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.CellCancelEditEventArgs) Handles WorkbookView1.CellCancelEdit
        DataToolStripButton.Enabled = True
        DataToolStripMenuItem.Enabled = True
        SetupToolStripButton.Enabled = True
        SetupToolStripMenuItem.Enabled = True
        ReportToolStripButton.Enabled = True
        ReportToolStripMenuItem.Enabled = True
        BulkToolStripButton.Enabled = True
        BulkToolStripMenuItem.Enabled = True
        ResourcesToolStripButton.Enabled = True
        ResourcesToolStripMenuItem.Enabled = True

        ShowKPIChartsToolStripButton.Enabled = True
        ShowKPIChartsToolStripComboBox.Enabled = True
        ShowKPIChartsModeToolStripComboBox.Enabled = True
        ShowKPIChartsToolStripMenuItem.Enabled = True

        NewToolStripButton.Enabled = True
        NewToolStripMenuItem.Enabled = True
        OpenToolStripButton.Enabled = True
        OpenToolStripMenuItem.Enabled = True
        SaveToolStripButton.Enabled = True
        SaveToolStripMenuItem.Enabled = True
        PrintToolStripButton.Enabled = True
        PrintToolStripMenuItem.Enabled = True
        PrintPreviewToolStripButton.Enabled = True
        PrintPreviewToolStripMenuItem.Enabled = True
        SaveAsToolStripMenuItem.Enabled = True
        SaveAsExcelToolStripMenuItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Re-enables the controls disabled in CellBeginEdit, then checks the Setup sheet against
    ''' theRow and theCol. Those hold the position of the last Delete keystroke, not necessarily the
    ''' cell just edited.
    ''' </summary>
    Private Sub WorkbookView1_CellEndEdit(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.CellEndEditEventArgs) Handles WorkbookView1.CellEndEdit
        DataToolStripButton.Enabled = True
        DataToolStripMenuItem.Enabled = True
        SetupToolStripButton.Enabled = True
        SetupToolStripMenuItem.Enabled = True
        ReportToolStripButton.Enabled = True
        ReportToolStripMenuItem.Enabled = True
        BulkToolStripButton.Enabled = True
        BulkToolStripMenuItem.Enabled = True
        ResourcesToolStripButton.Enabled = True
        ResourcesToolStripMenuItem.Enabled = True

        ShowKPIChartsToolStripButton.Enabled = True
        ShowKPIChartsToolStripComboBox.Enabled = True
        ShowKPIChartsModeToolStripComboBox.Enabled = True
        ShowKPIChartsToolStripMenuItem.Enabled = True

        NewToolStripButton.Enabled = True
        NewToolStripMenuItem.Enabled = True
        OpenToolStripButton.Enabled = True
        OpenToolStripMenuItem.Enabled = True
        SaveToolStripButton.Enabled = True
        SaveToolStripMenuItem.Enabled = True
        PrintToolStripButton.Enabled = True
        PrintToolStripMenuItem.Enabled = True
        PrintPreviewToolStripButton.Enabled = True
        PrintPreviewToolStripMenuItem.Enabled = True
        SaveAsToolStripMenuItem.Enabled = True
        SaveAsExcelToolStripMenuItem.Enabled = True

        ' Errors raised while the lock is held are shown in a message box instead of propagating,
        ' and the lock is still released.
        WorkbookView1.GetLock()
        Try
            If WorkSheet.Name = "Setup" Then
                If theCol = 3 Then
                    If theRow > 1 And theRow < 22 Then
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WorkbookView1_CellEndEdit", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub WorkbookView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorkbookView1.Click
        IsCellClicked = True
    End Sub
    ''' <summary>
    ''' On Delete, records the active cell's position and its current value, then sets the change
    ''' flag for the sheet area it lies in. Only the active cell is looked at, even when several
    ''' cells are selected. Cells outside the listed areas leave Cellvalue and the flags unchanged.
    ''' </summary>
    Private Sub WorkbookView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WorkbookView1.KeyDown
        WorkbookView1.GetLock()
        Try
            If e.KeyCode = Keys.Delete Then
                theRow = WorkbookView1.ActiveCell.Row
                theCol = WorkbookView1.ActiveCell.Column

                Select Case WorkSheet.Name
                    Case "ScorecardCurrent"
                        ' On ScorecardCurrent, rows 3 to 22 count only in columns 1, 2 and 4; rows
                        ' 24 to 44 count in any column. Row 23 never sets a flag. For example,
                        ' Delete at row 10, column 4 records that text and sets IsTextChanged,
                        ' while row 10, column 3 records nothing.
                        Select Case theRow
                            Case 3 To 22
                                Select Case theCol
                                    Case 1 'name
                                        Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                        IsDataChanged = True
                                    Case 2 'pool
                                        Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                        IsDataChanged = True
                                    Case 4 'comment
                                        Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                        IsTextChanged = True
                                    Case Else
                                End Select
                            Case 24 To 44 'text
                                Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                IsTextChanged = True
                        End Select
                    Case "Setup"
                        ' On Setup, rows 2 to 21 count only in column 1, and rows 53 to 72 only in
                        ' columns 9, 11 and 13.
                        Select Case theRow
                            Case 2 To 21 'name
                                If theCol = 1 Then
                                    Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                    IsSetupTextChanged = True
                                End If
                            Case 53 To 72 'text
                                If theCol = 9 Or theCol = 11 Or theCol = 13 Then
                                    Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                    IsSetupTextChanged = True
                                End If
                        End Select
                    Case "HistoricalData"
                        ' On HistoricalData the strict bounds allow rows 11 to 298 and columns 5
                        ' to 25.
                        If theRow > 10 And theRow < 299 Then
                            If theCol > 4 And theCol < 26 Then
                                Cellvalue = CType(WorkSheet.Cells(theRow, theCol).Value, String)
                                IsHistoricalDataChanged = True
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WorkbookView1_KeyDown", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the three update passes once the Delete key is released, after KeyDown has recorded the
    ''' value and set the flags. All three run on every Delete, whichever sheet is active, each with
    ''' False.
    ''' </summary>
    Private Sub WorkbookView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WorkbookView1.KeyUp
        WorkbookView1.GetLock()
        Try
            If e.KeyCode = Keys.Delete Then
                UpdateScoreCard(False)
                UpdateSetup(False)
                UpdateHistoricalData(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WorkbookView1_KeyUp", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Selection changes made by the user pass False. The paste handlers call the same method with
    ''' True after they change the sheet.
    ''' </summary>
    Private Sub WorkbookView1_RangeSelectionChanged(ByVal sender As System.Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs) Handles WorkbookView1.RangeSelectionChanged
        RangeSelectionChanged(False)
    End Sub
    ''' <summary>
    ''' Every scroll of the view goes to WorkbookView1_Scroll, with no arguments passed on.
    ''' </summary>
    Private Sub WorkbookView1_ScrollPositionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ScrollPositionChangedEventArgs) Handles WorkbookView1.ScrollPositionChanged
        WorkbookView1_Scroll()
    End Sub
End Class
