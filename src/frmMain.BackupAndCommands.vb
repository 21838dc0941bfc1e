Option Strict Off
Option Explicit On
Imports System.IO
Imports SpreadsheetGear
Imports Microsoft.Win32
Imports System.Security
Imports System.Threading

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    ''' <summary>
    ''' Replaces the caption of spreadsheet error messages with the application title; the event
    ''' args are changed under the view's lock.
    ''' </summary>
    Private Sub WorkbookView1_ShowError(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShowErrorEventArgs) Handles WorkbookView1.ShowError
        WorkbookView1.GetLock()
        Try
            e.Caption = MyAppInfo.AppTitle
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub



    ''' <summary>
    ''' Writes an encrypted copy of Decrypted_DataFilePath to BackUp\&lt;scorecard
    ''' name&gt;\yyyyMMdd_HHmmss.sbk under the startup folder, then trims that folder to
    ''' BkDirCapacity.
    ''' </summary>
    Private Sub BackUpCurScoreCard()
        Dim BkUpFileDir As String
        Dim BkUpFilePath As String
        Dim dt As DateTime = DateTime.Now
        Dim tmpDayStr As String
        Dim tmpMonthStr As String
        Dim tmpHourStr As String
        Dim tmpMinuteStr As String
        Dim tmpSecondStr As String

        WorkbookView1.GetLock()
        Try
            ' One folder per scorecard, named after the scorecard file without its extension, so
            ' backups of different scorecards never prune each other.
            BkUpFileDir = Application.StartupPath & "\BackUp\" & System.IO.Path.GetFileNameWithoutExtension(gbScoreCardFilePath)
            If Not System.IO.Directory.Exists(BkUpFileDir) Then
                System.IO.Directory.CreateDirectory(BkUpFileDir)
            End If

            ' Each date part is zero-padded to two digits, for example month 3 becomes "03" and
            ' second 7 becomes "07", so names have a fixed width and sort by time as text.
            If dt.Month() < 10 Then
                tmpMonthStr = "0" & dt.Month().ToString()
            Else
                tmpMonthStr = dt.Month().ToString()
            End If

            If dt.Day() < 10 Then
                tmpDayStr = "0" & dt.Day().ToString()
            Else
                tmpDayStr = dt.Day().ToString()
            End If

            If dt.Hour() < 10 Then
                tmpHourStr = "0" & dt.Hour().ToString()
            Else
                tmpHourStr = dt.Hour().ToString()
            End If

            If dt.Minute() < 10 Then
                tmpMinuteStr = "0" & dt.Minute().ToString()
            Else
                tmpMinuteStr = dt.Minute().ToString()
            End If

            If dt.Second() < 10 Then
                tmpSecondStr = "0" & dt.Second().ToString()
            Else
                tmpSecondStr = dt.Second().ToString()
            End If

            ' One backup per second at most: a second backup taken in the same second gets the
            ' same name.
            BkUpFilePath = BkUpFileDir & "\" & dt.Year().ToString & tmpMonthStr & tmpDayStr & "_" & tmpHourStr & tmpMinuteStr & tmpSecondStr & ".sbk"

            clsCommonMod.EncryptFile(Decrypted_DataFilePath, BkUpFilePath)

            ' Pruning runs after the new file is written, so the size check includes it.
            AdjustBackupDirSize(BkUpFileDir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in BackupTheFileToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub


    ''' <summary>
    ''' Deletes .sbk backups one at a time until the folder size is within BkDirCapacity or no
    ''' backups remain. An off-screen ListView with a ListViewColumnSorter puts the files in order
    ''' before deletion.
    ''' </summary>
    Private Sub AdjustBackupDirSize(ByVal BkUpFileDir As String)
        Dim lv As ListView
        Dim itmX As ListViewItem
        Dim lvwColumnSorter As ListViewColumnSorter
        Dim dInfo As DirectoryInfo
        Dim fInfo As FileInfo
        Dim fInfoItems As FileInfo()
        Dim idx As Integer
        Dim fName As String

        ' Nothing is listed or deleted while the folder is within capacity.
        If GetBkDirSize(BkUpFileDir) > BkDirCapacity Then
            ' The ListView is never shown. It only holds the file name, size and creation time,
            ' and the sorter orders those rows.
            lv = New ListView
            ' A ListView sorts only once it has a window handle; this one is never shown.
            lv.CreateControl()
            lvwColumnSorter = New ListViewColumnSorter()
            lv.ListViewItemSorter = lvwColumnSorter
            lv.Sorting = SortOrder.Ascending
            lv.AutoArrange = True
            With lv
                .View = System.Windows.Forms.View.Details 'View the ListView in Detail mode

                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False
                'Headers should be "Name", same as File explorer..
                .Columns.Add("Name", 170, HorizontalAlignment.Left)
                .Columns.Add("Size", 100, HorizontalAlignment.Left)
                .Columns.Add("Date Created", 150, HorizontalAlignment.Left)
            End With
            'create a new object of System.IO.DirectoryInfo
            dInfo = New DirectoryInfo(BkUpFileDir)
            'gives you all the files in "fInfoItems"
            fInfoItems = dInfo.GetFiles()
            'loop through all the files present in directory
            For idx = 0 To fInfoItems.Length - 1
                'get the current file as object
                fInfo = fInfoItems.GetValue(idx)
                'list the file only if the extension is of Backup type..
                If LCase(fInfo.Extension) = ".sbk" Then
                    fName = Path.GetFileNameWithoutExtension(fInfo.FullName)
                    itmX = lv.Items.Add(fName, 1)
                    'make and Item with the name of the file and fill name, size and creation date in Subitem
                    With itmX
                        .SubItems.Add(fInfo.Length)
                        .SubItems.Add(fInfo.CreationTime)
                        'and full path of comming file in Tag so it can used to create filename when read
                        .Tag = fInfo.FullName
                    End With
                End If
            Next
            ' Sorts on the third column, the creation time, ascending, so deletion starts at the
            ' front of that order.
            lvwColumnSorter.SortColumn = 2
            lvwColumnSorter.SortOrder = SortOrder.Ascending
            lv.Sort()

            idx = 0
            ' Size is measured again after every delete. For example, with a capacity of 1000 and
            ' three 400-byte backups, the total of 1200 drops to 800 after the first delete and
            ' the loop stops.
            Do While GetBkDirSize(BkUpFileDir) > BkDirCapacity
                fInfo = New FileInfo(lv.Items(idx).Tag)
                fInfo.Delete()
                idx += 1
                If idx >= lv.Items.Count Then
                    'avoid idx > idx of last items if lesser count delete files
                    Exit Do
                End If
            Loop
        End If
    End Sub


    ''' <summary>
    ''' Sums the lengths of all files directly in the folder, of any extension and without
    ''' subfolders. The function name is the accumulator, starting at 0, so an empty folder gives 0.
    ''' The folder must exist, or GetFiles throws.
    ''' </summary>
    Private Function GetBkDirSize(ByVal BkUpFileDir As String) As Long
        Dim itemFInfo As FileInfo
        Dim fInfoItems As FileInfo()
        Dim dInfo As DirectoryInfo
        Dim idx As Integer

        dInfo = New DirectoryInfo(BkUpFileDir)
        'gives you all the files in "fInfoItems"
        fInfoItems = dInfo.GetFiles()
        For idx = 0 To fInfoItems.Length - 1
            'get the current file as object
            itemFInfo = fInfoItems.GetValue(idx)
            GetBkDirSize += itemFInfo.Length
        Next
    End Function



    ''' <summary>
    ''' Overwrites the current scorecard file with the backup picked in frmBackUpFileList, then
    ''' reloads it. Nothing changes if the dialog is not confirmed with OK.
    ''' </summary>
    Private Sub RestoreScoreCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreScoreCardToolStripMenuItem.Click
        Dim dlg As frmBackUpFileList
        dlg = New frmBackUpFileList
        dlg.CurScorecardFilePath = gbScoreCardFilePath

        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            IO.File.Copy(dlg.BkFilePath, gbScoreCardFilePath, True)
            LoadScoreCard(gbScoreCardFilePath, False)
        End If
    End Sub

    ''' <summary>
    ''' Opens the options dialog on tab page 4, bound to this form and WorkbookView1.
    ''' </summary>
    Private Sub ColorScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorScaleToolStripMenuItem.Click
        Dim dlg As frmOptions

        dlg = New frmOptions

        Try
            dlg.pForm = Me
            dlg.WorkbookView = WorkbookView1
            dlg.InitTabPageIndex = 4

            dlg.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ColorScaleToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The export wizard reads from both the main view and WorkbookView3.
    ''' </summary>
    Private Sub ExportBulkDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportBulkDataToolStripMenuItem.Click
        Dim dlg As New frmExportWiz

        dlg.WorkbookView1 = WorkbookView1
        dlg.WorkbookView3 = WorkbookView3

        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' After a confirmed import the data view is rebuilt, but only if it is the current mode, so
    ''' the other views are left as they are.
    ''' </summary>
    Private Sub ImportBulkDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportBulkDataToolStripMenuItem.Click
        Dim dlg As New frmImportWiz

        dlg.WorkbookView1 = WorkbookView1
        dlg.WorkbookView3 = WorkbookView3

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If gbProMode = ProgramMode.DATA Then
                DataToolStripButton_Click(sender, EventArgs.Empty)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Builds the data view: shows ScorecardCurrent!A1:F68, reads the current year and month
    ''' indexes, formats cells, refreshes and places the charts and gauges, and resets the scroll
    ''' position.
    ''' </summary>
    Private Sub DataToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataToolStripButton.Click, DataToolStripMenuItem.Click
        ' With no scorecard path loaded there is nothing to show, so Timer1 is enabled in place of
        ' building the view.
        If String.IsNullOrEmpty(gbScoreCardFilePath) Then
            Timer1.Enabled = True
            Exit Sub
        End If

        ConfigMainForm(ProgramMode.DATA)
        ' The KPI chart combos go back to index 3 and index 0 each time a view is entered.
        ShowKPIChartsToolStripComboBox.SelectedIndex = 3
        ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0

        WorkbookView1.GetLock()
        Try
            WBWindowInfo.DisplayHorizontalScrollBar = False
            MaxRange = "A1:F68"
            WorkbookView1.DisplayReference = "[" & workbook.Name & "]ScorecardCurrent!" & MaxRange
            WorkbookView1.ExtraColor = System.Drawing.Color.Gray
            WorkbookView1.ActiveWorksheet = workbook.Worksheets("ScorecardCurrent")
            WorkSheet = workbook.ActiveWorksheet
            ' Zero-based indexes, so these read cells Y3 and Y6 of ScorecardCurrent.
            CurrYearComboIdx = CInt(WorkSheet.Cells(2, 24).Value)
            CurrMonthComboIdx = CInt(WorkSheet.Cells(5, 24).Value)

            WindowInfo = WorkSheet.WindowInfo
            WindowInfo.DisplayHeadings = False
            Formatcells()

            ShapeAction(1025)

            ' Charts and gauges are refreshed before they are copied and pasted, so the copies
            ' show the current values.
            UpdateCharts()
            UpdateGauges()

            CopyAndPasteCharts()
            CopyAndPasteGauges()

            WorkSheet.Cells(0, 0).Select()

            ' Reset to the origin to match the selection of A1 just above.
            OldFirRow = 0
            OldFirCol = 0


            '*************************************************************
            '   Adjust Scroll Position
            '*************************************************************
            ' If this segment of codes is put after activesheet setting
            ' the last sheet is shift and displayed on top of sheet tab
            ' strips and some portions of spreadsheet can not be seen by
            ' the user
            WorkbookView1_Scroll()

            ' Data is the only view that shows the charts and the gauge container. The other views
            ' call this with False.
            SetDataChartsVisibility(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DataToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub


    ''' <summary>
    ''' Shows or hides the gauge container and the five data charts together.
    ''' </summary>
    Private Sub SetDataChartsVisibility(ByVal bShow As Boolean)
        GaugeContainer1.Visible = bShow
        Chart5.Visible = bShow
        Chart2.Visible = bShow
        Chart3.Visible = bShow
        Chart4.Visible = bShow
        Chart6.Visible = bShow
    End Sub

    ''' <summary>
    ''' Builds the setup view on Setup!A1:U75 with headings and the horizontal scroll bar hidden.
    ''' Unlike the data view, errors here are not caught and go to the caller.
    ''' </summary>
    Private Sub SetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripButton.Click, SetupToolStripMenuItem.Click
        ConfigMainForm(ProgramMode.SETUP)
        ShowKPIChartsToolStripComboBox.SelectedIndex = 3
        ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0

        WorkbookView1.GetLock()
        Try
            WBWindowInfo.DisplayHorizontalScrollBar = False
            MaxRange = "A1:U75"
            WorkbookView1.DisplayReference = "[" & workbook.Name & "]Setup!" & MaxRange
            WorkbookView1.ExtraColor = System.Drawing.Color.Gray
            WorkbookView1.ActiveWorksheet = workbook.Worksheets("Setup")
            WorkSheet = workbook.ActiveWorksheet
            WindowInfo = WorkSheet.WindowInfo
            WindowInfo.DisplayHeadings = False
            Formatcells_Setup()

            WorkSheet.Cells(0, 0).Select()

            SetDataChartsVisibility(False)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report view: fills the period combos and the KPI, graph type and export lists,
    ''' loads the template into the spreadsheet, and then checks a graph type item.
    ''' </summary>
    Private Sub ReportToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportToolStripButton.Click, ReportToolStripMenuItem.Click
        ConfigMainForm(ProgramMode.REPORT)
        ShowKPIChartsToolStripComboBox.SelectedIndex = 3
        ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0

        WorkbookView1.GetLock()
        Try
            PopulateComboBoxesOfReport()
            PopulateKPICheckedListBox()
            PopulateGraphTypeCheckedListBox()
            PopulateExportCheckedListBox()

            LoadTemplateToSpread()
            ' With the constant 3 the first branch is the one taken, so the first
            ' GraphTypeCheckedListBox entry is checked.
            Select Case 3
                Case 3
                    GraphTypeCheckedListBox.SetItemChecked(0, True)

                Case 1
                    GraphTypeCheckedListBox.SetItemChecked(1, True)

                Case 5
                    GraphTypeCheckedListBox.SetItemChecked(2, True)

                Case Else
                    GraphTypeCheckedListBox.SetItemChecked(4, True)
            End Select
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the bulk-entry view on HistoricalData. The visible width and print zoom follow the
    ''' column count stored in Setup, and the top 11 rows are frozen.
    ''' </summary>
    Private Sub BulkToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BulkToolStripButton.Click, BulkToolStripMenuItem.Click
        Dim tmpColCount As Integer

        ConfigMainForm(ProgramMode.BULK)
        ShowKPIChartsToolStripComboBox.SelectedIndex = 3
        ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0

        WorkbookView1.GetLock()
        Try
            ' Zero-based, so this reads Setup!V23. That value is used as a column count.
            tmpColCount = CInt(workbook.Worksheets("Setup").Cells(22, 21).Value)

            ' Range always runs down to row 299 and extends 5 columns past the stored count.
            MaxRange = "A1:" & ColumnToLetters(tmpColCount + 5) & "299"
            WorkbookView1.DisplayReference = "[" & workbook.Name & "]HistoricalData!" & MaxRange
            WorkbookView1.ExtraColor = System.Drawing.Color.Gray
            WorkbookView1.ActiveWorksheet = workbook.Worksheets("HistoricalData")
            WorkSheet = workbook.ActiveWorksheet

            WorkSheet.PageSetup.PrintArea = "[" & workbook.Name & "]" & workbook.Worksheets("HistoricalData").Name & "!" & MaxRange

            ' Wider sheets print smaller and get a horizontal scroll bar. For example, a count of
            ' 15 gives zoom 70 with a scroll bar, 11 gives 90, and 10 or less gives 100 with no
            ' scroll bar.
            If tmpColCount >= 20 Then
                WBWindowInfo.DisplayHorizontalScrollBar = True
                WorkSheet.PageSetup.Zoom = 55
            ElseIf (tmpColCount >= 17 And tmpColCount < 20) Then
                WBWindowInfo.DisplayHorizontalScrollBar = True
                WorkSheet.PageSetup.Zoom = 60
            ElseIf (tmpColCount >= 14 And tmpColCount < 17) Then
                WBWindowInfo.DisplayHorizontalScrollBar = True
                WorkSheet.PageSetup.Zoom = 70
            ElseIf (tmpColCount >= 12 And tmpColCount < 14) Then
                WBWindowInfo.DisplayHorizontalScrollBar = True
                WorkSheet.PageSetup.Zoom = 80
            ElseIf (tmpColCount >= 11 And tmpColCount < 12) Then
                WBWindowInfo.DisplayHorizontalScrollBar = True
                WorkSheet.PageSetup.Zoom = 90
            Else
                WBWindowInfo.DisplayHorizontalScrollBar = False
                WorkSheet.PageSetup.Zoom = 100
            End If

            WindowInfo = WorkSheet.WindowInfo
            WindowInfo.DisplayHeadings = False

            WindowInfo.ScrollRow = 0
            WindowInfo.ScrollColumn = 0
            ' Freezes the first 11 rows so the headers above the data blocks stay visible while
            ' scrolling.
            WindowInfo.SplitRows = 11
            WindowInfo.FreezePanes = True

            FormatcellsBulk()
            ' Writes back a stored index of 0 into the combo box. The handler is then called
            ' directly so the row filter is applied even when the index did not change and no
            ' event fired.
            If BulkDataComboBoxSelIndex = 0 Then
                BulkDataToolStripComboBox.SelectedIndex = BulkDataComboBoxSelIndex
            End If
            BulkDataToolStripComboBox_SelectedIndexChanged(sender, e)

            SetDataChartsVisibility(False)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Switches to resources mode and fills the Outlook-style bar; no spreadsheet range is set.
    ''' </summary>
    Private Sub ResourcesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResourcesToolStripButton.Click, ResourcesToolStripMenuItem.Click
        ConfigMainForm(ProgramMode.RESOURCES)
        PopulateOutlookBar()
    End Sub


    ''' <summary>
    ''' Toggles the KPI chart display, using the button text as its state. Hiding returns to
    ''' whichever view button is still checked.
    ''' </summary>
    Private Sub ShowKPIChartsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowKPIChartsToolStripButton.Click, ShowKPIChartsToolStripMenuItem.Click
        If ShowKPIChartsToolStripButton.Text = "Show KPI Charts" Then
            ShowKPIChartsToolStripButton.Text = "Hide KPI Charts"
            ShowKPIChartsToolStripMenuItem.Text = "Hide KPI Charts"

            ConfigMainForm(ProgramMode.SHOW_ALL_KPI_CHARTS)

            GenKPICharts()

        ElseIf ShowKPIChartsToolStripButton.Text = "Hide KPI Charts" Then
            ' Text is changed before the combo boxes are reset, so their SelectedIndexChanged
            ' handlers see "Show KPI Charts" and do not regenerate the charts.
            ShowKPIChartsToolStripButton.Text = "Show KPI Charts"
            ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

            ShowKPIChartsToolStripComboBox.SelectedIndex = 3
            ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0

            If DataToolStripButton.CheckState = CheckState.Checked Then
                ' ConfigMainForm runs again only if the mode recorded in gbProMode differs from
                ' the checked button's view.
                If Not (gbProMode = ProgramMode.DATA) Then
                    ConfigMainForm(ProgramMode.DATA)
                End If
            ElseIf SetupToolStripButton.CheckState = CheckState.Checked Then
                If Not (gbProMode = ProgramMode.SETUP) Then
                    ConfigMainForm(ProgramMode.SETUP)
                End If
            ElseIf ReportToolStripButton.CheckState = CheckState.Checked Then
                If Not (gbProMode = ProgramMode.REPORT) Then
                    ConfigMainForm(ProgramMode.REPORT)
                End If
            ElseIf BulkToolStripButton.CheckState = CheckState.Checked Then
                If Not (gbProMode = ProgramMode.BULK) Then
                    ConfigMainForm(ProgramMode.BULK)
                End If
            ElseIf ResourcesToolStripButton.CheckState = CheckState.Checked Then
                If Not (gbProMode = ProgramMode.RESOURCES) Then
                    ConfigMainForm(ProgramMode.RESOURCES)
                End If


            End If

        End If

        ToolStrip.Focus()
    End Sub

    ''' <summary>
    ''' A change in chart selection redraws the charts only while they are displayed; otherwise only
    ''' focus moves back to the toolbar.
    ''' </summary>
    Private Sub ShowKPIChartsToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowKPIChartsToolStripComboBox.SelectedIndexChanged
        If ShowKPIChartsToolStripButton.Text = "Hide KPI Charts" Then
            ConfigMainForm(ProgramMode.SHOW_ALL_KPI_CHARTS)

            GenKPICharts()
        End If

        ToolStrip.Focus()
    End Sub

    ''' <summary>
    ''' Same as the chart selection handler, for the chart mode combo box.
    ''' </summary>
    Private Sub ShowKPIChartsModeToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowKPIChartsModeToolStripComboBox.SelectedIndexChanged
        If ShowKPIChartsToolStripButton.Text = "Hide KPI Charts" Then
            ConfigMainForm(ProgramMode.SHOW_ALL_KPI_CHARTS)

            GenKPICharts()
        End If

        ToolStrip.Focus()
    End Sub

    Private Sub WorkbookView2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WorkbookView2.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Opens the report context menu, with the page break items, at the click point,
            ' relative to WorkbookView2.
            ReportContextMenuStrip.Show(WorkbookView2, e.Location.X, e.Location.Y)
        End If
    End Sub

    Private Sub WorkbookView2_ScrollPositionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ScrollPositionChangedEventArgs) Handles WorkbookView2.ScrollPositionChanged
        WorkbookView2_Scroll()
    End Sub

    Private Sub WorkbookView2_ShowError(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShowErrorEventArgs) Handles WorkbookView2.ShowError
        WorkbookView2.GetLock()
        Try
            e.Caption = MyAppInfo.AppTitle
        Finally
            WorkbookView2.ReleaseLock()
        End Try
    End Sub

    Private Sub WorkbookView4_ScrollPositionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ScrollPositionChangedEventArgs) Handles WorkbookView4.ScrollPositionChanged
        WorkbookView4_Scroll()
    End Sub


    Private Sub WorkbookView4_ShowError(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShowErrorEventArgs) Handles WorkbookView4.ShowError
        WorkbookView4.GetLock()
        Try
            e.Caption = MyAppInfo.AppTitle
        Finally
            WorkbookView4.ReleaseLock()
        End Try
    End Sub


    Private Sub TerminologyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminologyToolStripMenuItem.Click
        Dim dlg As frmOptions

        dlg = New frmOptions

        Try
            dlg.pForm = Me
            dlg.WorkbookView = WorkbookView1
            dlg.InitTabPageIndex = 0

            dlg.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CompanyNameToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the start period from moving past the end. For example, with the end at index 4,
    ''' choosing start 6 snaps the start back to 4. The re-raised event then finds them equal and
    ''' stops.
    ''' </summary>
    Private Sub StartPeriodComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartPeriodComboBox.SelectedIndexChanged
        If IsStartPeriodComboBoxLoaded AndAlso StartPeriodComboBox.SelectedIndex > EndPeriodComboBox.SelectedIndex Then
            StartPeriodComboBox.SelectedIndex = EndPeriodComboBox.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the start rule: an end chosen before the start is moved up to the start.
    ''' </summary>
    Private Sub EndPeriodComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndPeriodComboBox.SelectedIndexChanged

        If IsEndPeriodComboBoxLoaded AndAlso EndPeriodComboBox.SelectedIndex < StartPeriodComboBox.SelectedIndex Then
            EndPeriodComboBox.SelectedIndex = StartPeriodComboBox.SelectedIndex

        End If
    End Sub

    ''' <summary>
    ''' Filters the HistoricalData rows in blocks of four, one-based rows 12 to 299: index 0 shows
    ''' only the first row of each block, index 1 only the second row, and index 2 shows all rows.
    ''' It does nothing unless the current sheet is HistoricalData.
    ''' </summary>
    Private Sub BulkDataToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BulkDataToolStripComboBox.SelectedIndexChanged

        Dim tmpRange As String
        Dim i, j, k, m As Integer

        WorkbookView1.GetLock()
        Try
            If Not (WorkSheet Is Nothing) Then
                If WorkSheet.Name = "HistoricalData" Then

                    ' The sheet is unprotected around the row changes and protected again at the
                    ' end, both only when IsWorkSheetProtected is set.
                    If IsWorkSheetProtected Then WorkSheet.Unprotect("<sheet-password>")

                    BulkDataComboBoxSelIndex = BulkDataToolStripComboBox.SelectedIndex
                    Select Case BulkDataToolStripComboBox.SelectedIndex
                        Case 0
                            i = 12
                            ' Blocks start at rows 12, 16, 20 and so on. The last block starts at
                            ' 296 and hides 297 to 299.
                            Do
                                tmpRange = "D" & i.ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = False


                                tmpRange = "D" & (i + 1).ToString & ":D" & (i + 3).ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = True

                                i = i + 4
                            Loop While i <= 299
                        Case 1
                            j = 12
                            Do
                                tmpRange = "D" & j.ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = True


                                tmpRange = "D" & (j + 1).ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = False

                                tmpRange = "D" & (j + 2).ToString & ":D" & (j + 3).ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = True

                                j = j + 4
                            Loop While j <= 299
                        Case 2
                            k = 12
                            Do
                                tmpRange = "D" & k.ToString
                                WorkSheet.Cells(tmpRange).Rows.Hidden = False
                                k = k + 1
                            Loop While k <= 299

                            ' Zero-based rows m and m+1, columns 5 to 25, are the third and fourth
                            ' rows of each block in columns F to Z. For m = 13 that is one-based
                            ' rows 14 and 15. The last pass, at m = 297, reaches row 299.
                            m = 13
                            Do
                                WorkSheet.Cells(m, 5, m + 1, 25).NumberFormat = "0%;(0%)"
                                m = m + 4
                            Loop While m <= 298

                    End Select

                    If IsWorkSheetProtected Then WorkSheet.Protect("<sheet-password>")
                End If
            End If
        Finally

            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Sets a page break on the active cell's row in the report sheet and marks it with a
    ''' double-line border and a white-font "PB" in column B, so the marker cannot be seen on the
    ''' white sheet.
    ''' </summary>
    Private Sub InsertPageBreakToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertPageBreakToolStripMenuItem.Click, InsertPageBreakToolStripMenuItem1.Click
        Dim tmpRowIdx, tmpColIdx As Integer

        WorkbookView2.GetLock()
        Try
            tmpRowIdx = WorkbookView2.ActiveCell.Row
            tmpColIdx = WorkbookView2.ActiveCell.Column

            ' The break is applied to the whole row, so the active column does not matter.
            WorkSheet2.Cells(tmpRowIdx, tmpColIdx).EntireRow.PageBreak = PageBreak.Manual
            WorkSheet2.Unprotect("<sheet-password>")
            WorkSheet2.Cells(tmpRowIdx, 1).Font.Color = Color.White
            WorkSheet2.Cells(tmpRowIdx, 1).Value = "PB"
            WorkSheet2.Cells(tmpRowIdx, tmpColIdx).EntireRow.Borders(BordersIndex.EdgeTop).LineStyle = LineStyle.Double
            WorkSheet2.Protect("<sheet-password>")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsertPageBreakToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView2.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Removes a page break only from rows that carry the "PB" marker in column B, so rows not
    ''' marked by the insert handler are left alone. It clears the marker, the break and the border
    ''' line.
    ''' </summary>
    Private Sub RemovePageBreakToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemovePageBreakToolStripMenuItem.Click, RemovePageBreakToolStripMenuItem1.Click
        Dim tmpRowIdx, tmpColIdx As Integer

        WorkbookView2.GetLock()
        Try
            Try
                tmpRowIdx = WorkbookView2.ActiveCell.Row
                tmpColIdx = WorkbookView2.ActiveCell.Column

                If UCase(WorkSheet2.Cells(tmpRowIdx, 1).Value) = "PB" Then
                    WorkSheet2.Cells(tmpRowIdx, tmpColIdx).EntireRow.PageBreak = PageBreak.None
                    WorkSheet2.Unprotect("<sheet-password>")
                    WorkSheet2.Cells(tmpRowIdx, 1).Font.Color = Color.White
                    WorkSheet2.Cells(tmpRowIdx, 1).Value = ""
                    WorkSheet2.Cells(tmpRowIdx, tmpColIdx).EntireRow.Borders(BordersIndex.EdgeTop).LineStyle = LineStyle.None
                    WorkSheet2.Protect("<sheet-password>")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in RemovePageBreakToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        Finally
            WorkbookView2.ReleaseLock()
        End Try
    End Sub


    ''' <summary>
    ''' Public entry that rebuilds the data view, only while in data mode.
    ''' </summary>
    Public Sub Reload_DataPage()
        If gbProMode = ProgramMode.DATA Then
            DataToolStripButton_Click(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Each help item plays a video file from the Help folder under the startup path.
    ''' </summary>
    Private Sub OverviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverviewToolStripMenuItem.Click
        LoadVideo(Application.StartupPath + "\Help\datmodule_help.wmv")

    End Sub

    Private Sub SetupModuleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupModuleToolStripMenuItem.Click
        LoadVideo(Application.StartupPath + "\Help\SETUP_HELP.wmv")

    End Sub

    Private Sub ReportModuleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportModuleToolStripMenuItem.Click
        LoadVideo(Application.StartupPath + "\Help\ReportModule_Help.wmv")

    End Sub

    Private Sub BulkModuleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BulkModuleToolStripMenuItem.Click
        LoadVideo(Application.StartupPath + "\Help\BulkEntryModule_help.wmv")

    End Sub

End Class
