Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Private WithEvents AxFramerControl1 As AxDSOFramer.AxFramerControl
    Private WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Private WithEvents Tern1 As SubSystems.TE.Tern
    Public WriteOnly Property pForm() As System.Windows.Forms.Form
        Set(ByVal Value As System.Windows.Forms.Form)
            m_pForm = Value
        End Set
    End Property
    Public WriteOnly Property StartModule() As String
        Set(ByVal Value As String)
            m_StartModule = Value
        End Set
    End Property

    ''' <summary>
    ''' Closing this form ends the whole program through the navigation form rather than just hiding
    ''' this window.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim oldForm As NavScreen
        oldForm = m_pForm
        oldForm.ExitProgram()
    End Sub

    ''' <summary>
    ''' Runs in this order: offer to save the scorecard, then save the Tern1 editor content if it
    ''' changed, then remove the decrypted copy. Cancel in the save prompt stops here, so the form
    ''' stays open with its working copy.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If IsScoreCardModified Then

            Select Case (MessageBox.Show("Do you want to save the changes?", MyAppInfo.AppTitle, _
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1))

                ' Cancel sets e.Cancel so the form stays open. No leaves the changes unsaved and
                ' lets the close go ahead.
                Case System.Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    Exit Sub

                Case System.Windows.Forms.DialogResult.Yes
                    ' Yes reuses the Save menu handler, so closing saves exactly as the menu does.
                    SaveToolStripMenuItem_Click(sender, e)

            End Select

        End If

        ' The Tern1 editor's content is tracked and saved apart from the workbook, with its own
        ' modified flag.
        If Tern1.TerIsModified Then
            SaveTernWindow()
        End If

        ' Kill deletes the plain copy so it does not stay on disk after exit. The File.Exists
        ' guard avoids an error when no scorecard was ever opened.
        If File.Exists(Decrypted_DataFilePath) Then Kill(Decrypted_DataFilePath)

    End Sub

    ''' <summary>
    ''' Puts the form in its empty state: only the main table panel shows, and the scorecard views,
    ''' reports and import panels stay hidden until LoadScoreCard runs.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = MyAppInfo.AppTitle
        SaveAsExcelToolStripMenuItem.Visible = False

        ' The registration menu item is shown only when the copy is neither registered nor a demo.
        If (IsAlreadyRegistered = True) Or (IsDemoVersion = True) Then
            Me.ProductRegistrationToolStripMenuItem.Visible = False
        End If

        ' Removing the context menus leaves the workbook views with no right-click menu at all.
        WorkbookView1.ContextMenuStrip = Nothing
        WorkbookView2.ContextMenuStrip = Nothing

        ' The top panel holds the menu and both toolbars; its minimum height keeps the third row shown.
        ToolStripContainer1.TopToolStripPanel.MinimumSize = New Size(0, ToolStrip1.Bottom)

        SplitContainer1.Panel2Collapsed = True
        SplitContainer1.Panel2.BackColor = System.Drawing.Color.Gray
        ToolStripSeparator9.Visible = False
        CoachModeToolStripLabel.Visible = False
        CoachModeToolStripComboBox.Visible = False
        BulkDataToolStripComboBox.Visible = False
        MainPanel.Visible = False
        ReportGroupBox.Visible = False

        MainTableLayoutPanel.Visible = True 'to show the table and scorecard button
        ReportTableLayoutPanel.Visible = False
        ImportTableLayoutPanel.Visible = False
        ShowAllGrphsToolStripContainer.Visible = False

        MainTableLayoutPanel.Dock = DockStyle.Fill

        Me.FormulaBar1.Visible = False
        MainTableLayoutPanel.RowStyles.Item(0).Height = 0
        Me.FormulaBar2.Visible = False
        TableLayoutPanel1.RowStyles.Item(0).Height = 0
        SetFormulaBarToolStripMenuItemText()

        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Decrypts the scorecard at ScoreCardFilePath into Decrypted_FileDir, opens it in
    ''' WorkbookView1 and protects its sheets. It then either writes a new period's defaults
    ''' (IsFromNEW) or checks the page layout of a reopened file, syncs the toolbar and terms,
    ''' configures the charts and records the path as the last file. Exceptions are not caught here,
    ''' so they reach the caller after the Finally block releases the view locks.
    ''' </summary>
    Private Sub LoadScoreCard(ByVal ScoreCardFilePath As String, Optional ByVal IsFromNEW As Boolean = False)

        ' The global path is set first, so it holds the new path even if decryption or opening
        ' fails later.
        gbScoreCardFilePath = ScoreCardFilePath

        If File.Exists(Decrypted_DataFilePath) Then Kill(Decrypted_DataFilePath)

        ' Forced to True here, so every protect and unprotect branch below is taken. The menu text
        ' is set to match the sheets being protected.
        IsWorkSheetProtected = True
        Me.OnOffToolStripMenuItem.Text = "Turn Off"
        GraphPanelY = 20

        MainPanel.Visible = True
        MainTableLayoutPanel.Focus()
        ' Both views hold their workbook-set lock while the workbook is swapped and edited. The
        ' Finally block always releases them.
        WorkbookView1.GetLock()
        WorkbookView4.GetLock()

        Try
            MaxRange = "A1:F68"
            WorkbookView1.DisplayReference = MaxRange
            WorkbookView1.ExtraColor = System.Drawing.Color.Gray
            ' Keeps the original file name, so a scorecard named Q1.xls decrypts to Q1.xls inside
            ' Decrypted_FileDir.
            Decrypted_DataFilePath = Decrypted_FileDir + "\" + Path.GetFileName(gbScoreCardFilePath)
            clsCommonMod.DecryptFile(gbScoreCardFilePath, Decrypted_DataFilePath)
            workbook = Factory.GetWorkbook(Decrypted_DataFilePath, System.Globalization.CultureInfo.CurrentCulture)

            WorkbookView1.ActiveWorkbook = workbook

            WBWindowInfo = workbook.WindowInfo
            WBWindowInfo.DisplayWorkbookTabs = False
            ' Only these three sheets are protected. Every write to them below must unprotect
            ' first and protect again afterwards.
            If IsWorkSheetProtected Then
                workbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
                workbook.Worksheets("Setup").Protect("<sheet-password>")
                workbook.Worksheets("HistoricalData").Protect("<sheet-password>")
            End If

            ' A new scorecard unprotects just the two sheets it writes to. HistoricalData stays
            ' protected the whole time.
            If IsFromNEW = True Then
                Dim CurrentDateTime As Date = Date.Today
                If IsWorkSheetProtected Then
                    workbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
                    workbook.Worksheets("Setup").Unprotect("<sheet-password>")
                End If
                ' The indices are row and column numbers. With the current year Y, this cell gets
                ' Y-1 and the month cell below gets January.
                workbook.Worksheets("Setup").Cells(5, 23).Value = CurrentDateTime.Year - 1
                workbook.Worksheets("Setup").Cells(7, 23).Value = "January" 'Month Name

                ' Writes six consecutive years down one column: iSetup 0 gives Y-2 and iSetup 5
                ' gives Y+3, one year per row starting at row index 6.
                For iSetup As Integer = 0 To 5
                    workbook.Worksheets("ScorecardCurrent").Cells(iSetup + 6, 29).Value = CurrentDateTime.Year - 2 + iSetup
                Next
                workbook.Worksheets("Setup").Cells(38, 7).Value = "July"
                ' Uses a July start month. For any month from July to December the year is Y; from
                ' January to June it is Y-1. For example, March gives Y-1 and August gives Y.
                If CurrentDateTime.Month > 6 Then
                    workbook.Worksheets("Setup").Cells(41, 6).Value = CurrentDateTime.Year
                Else
                    workbook.Worksheets("Setup").Cells(41, 6).Value = CurrentDateTime.Year - 1
                End If

                'RESET TO DEFAULT VALUES
                workbook.Worksheets("ScorecardCurrent").Cells(2, 24).Value = 3 'ResetBestWorst ConditionalFormating
                ' The current month as a number from 1 to 12.
                workbook.Worksheets("ScorecardCurrent").Cells(5, 24).Value = CurrentDateTime.Month
                workbook.Worksheets("ScorecardCurrent").Cells("U2").Value = 1
                If IsWorkSheetProtected Then
                    workbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
                    workbook.Worksheets("Setup").Protect("<sheet-password>")
                End If
                ' The page layout is applied after the sheets are protected again. The modified
                ' flag then makes closing prompt for a save.
                WorkbookView1_PageSetup()

                IsScoreCardModified = True
            Else 'FROM MRU

                ' A reopened file starts clean. A non-empty Setup center header counts as an
                ' unformatted file. WorkbookView1_PageSetup clears that header and the file is
                ' saved straight away, so the check fails on every later reopen.
                IsScoreCardModified = False
                If Not String.IsNullOrEmpty(workbook.Worksheets("Setup").PageSetup.CenterHeader) Then
                    WorkbookView1_PageSetup()
                    IsScoreCardModified = True
                    SaveToolStripMenuItem_Click(Me, System.EventArgs.Empty)
                End If

            End If

            ' Only a value of 1 unchecks the button. Any other value, including an empty cell,
            ' checks it.
            If workbook.Worksheets("ScorecardCurrent").Cells("U2").Value = 1 Then
                TrafficFlagsToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                TrafficFlagsToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            WorkbookView4_PageSetup()

            ' CStr of an empty cell gives an empty string, so a blank M37 or M38 falls back to
            ' "Actual" or "Target".
            If String.IsNullOrEmpty(CStr(workbook.Worksheets("ScorecardCurrent").Cells("M37").Value)) Then
                TermActual = "Actual"
            Else
                TermActual = CStr(workbook.Worksheets("ScorecardCurrent").Cells("M37").Value)
            End If
            If String.IsNullOrEmpty(CStr(workbook.Worksheets("ScorecardCurrent").Cells("M38").Value)) Then
                TermTarget = "Target"
            Else
                TermTarget = CStr(workbook.Worksheets("ScorecardCurrent").Cells("M38").Value)
            End If

            PopulateComboBoxes()

            ' The collections are rebuilt rather than added to, so repeated loads never hold
            ' duplicate controls.
            ChartCol = New Collection
            ChartCol.Add(Chart2)
            ChartCol.Add(Chart3)
            ChartCol.Add(Chart4)
            ChartCol.Add(Chart5)
            ChartCol.Add(Chart6)

            GaugeConCol = New Collection
            GaugeConCol.Add(GaugeContainer1)

            SetCharts()
            SetGaugeContainers()
            SetFormulaBarToolStripMenuItemText()

            ' Reached only if everything above succeeded. A failed load is never recorded as the
            ' last file.
            SaveLastFile(gbScoreCardFilePath)

            ' The title shows the encrypted source path, not the decrypted copy.
            Me.Text = MyAppInfo.AppTitle & " [" & gbScoreCardFilePath & "]"

            ' Calling the handler directly switches the form to the data view as if the user had
            ' clicked the button.
            DataToolStripButton_Click(Me, System.EventArgs.Empty)

        Finally
            WorkbookView1.ReleaseLock()
            WorkbookView4.ReleaseLock()
        End Try

    End Sub

    Private Sub WorkbookView1_PageSetup()

        workbook.Worksheets("ScorecardCurrent").PageSetup.HeaderMargin = 0
        workbook.Worksheets("ScorecardCurrent").PageSetup.FooterMargin = 0
        workbook.Worksheets("ScorecardCurrent").PageSetup.TopMargin = 30
        workbook.Worksheets("ScorecardCurrent").PageSetup.BottomMargin = 30
        workbook.Worksheets("ScorecardCurrent").PageSetup.LeftMargin = 20
        workbook.Worksheets("ScorecardCurrent").PageSetup.RightMargin = 20
        workbook.Worksheets("ScorecardCurrent").PageSetup.CenterHeader = ""
        workbook.Worksheets("ScorecardCurrent").PageSetup.CenterFooter = ""
        workbook.Worksheets("ScorecardCurrent").PageSetup.CenterHorizontally = True
        workbook.Worksheets("ScorecardCurrent").PageSetup.CenterVertically = True
        workbook.Worksheets("ScorecardCurrent").PageSetup.FitToPages = True
        workbook.Worksheets("ScorecardCurrent").PageSetup.Orientation = PageOrientation.Landscape

        workbook.Worksheets("Setup").PageSetup.HeaderMargin = 0
        workbook.Worksheets("Setup").PageSetup.FooterMargin = 0
        workbook.Worksheets("Setup").PageSetup.TopMargin = 30
        workbook.Worksheets("Setup").PageSetup.BottomMargin = 30
        workbook.Worksheets("Setup").PageSetup.LeftMargin = 20
        workbook.Worksheets("Setup").PageSetup.RightMargin = 20
        workbook.Worksheets("Setup").PageSetup.CenterHeader = ""
        workbook.Worksheets("Setup").PageSetup.CenterFooter = ""
        workbook.Worksheets("Setup").PageSetup.CenterHorizontally = True
        workbook.Worksheets("Setup").PageSetup.CenterVertically = True
        workbook.Worksheets("Setup").PageSetup.FitToPages = True
        workbook.Worksheets("Setup").PageSetup.Orientation = PageOrientation.Portrait
        ' Builds a print area reference such as "[Q1.xls]Setup!A1:U75" from the workbook and sheet
        ' names, so it tracks either name if it changes.
        workbook.Worksheets("Setup").PageSetup.PrintArea = "[" & workbook.Name & "]" & workbook.Worksheets("Setup").Name & "!" & "A1:U75"

        workbook.Worksheets("HistoricalData").PageSetup.HeaderMargin = 0
        workbook.Worksheets("HistoricalData").PageSetup.FooterMargin = 0
        workbook.Worksheets("HistoricalData").PageSetup.TopMargin = 30
        workbook.Worksheets("HistoricalData").PageSetup.BottomMargin = 30
        workbook.Worksheets("HistoricalData").PageSetup.LeftMargin = 25
        workbook.Worksheets("HistoricalData").PageSetup.RightMargin = 25
        workbook.Worksheets("HistoricalData").PageSetup.CenterHeader = ""
        workbook.Worksheets("HistoricalData").PageSetup.CenterFooter = ""
        workbook.Worksheets("HistoricalData").PageSetup.CenterHorizontally = True
        workbook.Worksheets("HistoricalData").PageSetup.CenterVertically = False
        workbook.Worksheets("HistoricalData").PageSetup.Orientation = PageOrientation.Portrait

    End Sub

    ''' <summary>
    ''' Works on whichever sheet is active in WorkbookView4's own workbook, not on the workbook
    ''' field. WorkbookView4 must therefore have an active workbook when this runs. The layout is
    ''' landscape with 40-point top and bottom margins.
    ''' </summary>
    Private Sub WorkbookView4_PageSetup()

        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.HeaderMargin = 0
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.FooterMargin = 0
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.TopMargin = 40
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.BottomMargin = 40
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.LeftMargin = 25
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.RightMargin = 25
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.CenterHeader = ""
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.CenterFooter = ""
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.CenterHorizontally = True
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.CenterVertically = False
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.Orientation = PageOrientation.Landscape

        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.LeftMargin = 25
        WorkbookView4.ActiveWorkbook.ActiveWorksheet.PageSetup.RightMargin = 25

    End Sub

    ''' <summary>
    ''' Converts a 1-based column number into letters, for 1 to 702. For example, 3 gives "C". For
    ''' 28, (27 \ 26) = 1 gives "A" and 27 Mod 26 = 1 gives "B", so the result is "AB". For 702 both
    ''' parts give "Z", so the result is "ZZ".
    ''' </summary>
    Private Function ColumnToLetters(ByVal iColumn As Integer) As String
        Dim sFirstLetter As String
        Dim sSecondLetter As String

        If iColumn < 27 Then
            ColumnToLetters = Chr(64 + iColumn)
        Else
            sFirstLetter = Chr((iColumn - 1) \ 26 + 64)
            sSecondLetter = Chr((iColumn - 1) Mod 26 + 65)
            ColumnToLetters = sFirstLetter + sSecondLetter
        End If
    End Function

    ''' <summary>
    ''' Decrypts Settings.ini to a copy named after VersionCode, writes LastFilePath under the
    ''' Application section, encrypts it back over Settings.ini, then deletes the copy. Any error is
    ''' shown and swallowed, so a failure here does not stop the load.
    ''' </summary>
    Private Sub SaveLastFile(ByVal ScoreCardFilePath As String)

        Try
            clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")

            INIAcc.INIWrite(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "LastFilePath", ScoreCardFilePath)

            'ENCRYPT

            clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", Application.StartupPath & "\Settings.ini")

            'DELETE THE DECRYPTED FILE
            If File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveLastFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try


    End Sub

    ''' <summary>
    ''' AddPicture reads MemStreamG1_ADD and the two size fields, so they must hold the current
    ''' gauge image by this point. The position comes from fractional column and row numbers
    ''' converted to points, and the new picture starts hidden.
    ''' </summary>
    Private Sub CopyAndPasteGauges()

        PopulateMemStreamsWithGauges()
        If shapeG1 IsNot Nothing Then shapeG1.Delete()
        shapeG1 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStreamG1_ADD.GetBuffer, WindowInfo.ColumnToPoints(5.02), WindowInfo.RowToPoints(2.1), GaugeContainer1_ADD_Width, GaugeContainer1_ADD_Height)
        SetShapeG1Visibility(False)

    End Sub
    ''' <summary>
    ''' Requires CopyAndPasteGauges to have created shapeG1 first. Otherwise the call hits a Nothing
    ''' reference.
    ''' </summary>
    Private Sub SetShapeG1Visibility(ByVal shown As Boolean)
        shapeG1.Visible = shown
    End Sub
    ''' <summary>
    ''' Loops over GaugeConCol and matches containers by their Name property. For GaugeContainer1 it
    ''' moves the Default pointer to the value in AP26. An empty cell gives 0 through CDbl, while
    ''' non-numeric text raises an error that is caught and shown.
    ''' </summary>
    Private Sub UpdateGauges()

        Try
            Dim thisGaugeContainer As Dundas.Gauges.WinControl.GaugeContainer
            For iGauge As Integer = 1 To GaugeConCol.Count

                thisGaugeContainer = GaugeConCol(iGauge)
                Select Case thisGaugeContainer.Name

                    Case "GaugeContainer1"
                        thisGaugeContainer.LinearGauges.Item("Linear1Name").Pointers.Item("Default").Value = CDbl(WorkSheet.Cells("AP26").Value)

                End Select

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateGauges", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    Private Sub SetGaugeContainers()

    End Sub
    ''' <summary>
    ''' Chooses label settings by control name, so renaming a chart removes it from this setup. All
    ''' charts get Arial 7 labels with an X interval of 1 so every category is labelled. Chart2,
    ''' Chart3, Chart4 and Chart6 turn the X labels to vertical, while Chart5 turns the Y labels
    ''' instead.
    ''' </summary>
    Private Sub SetCharts()

        For iChart As Integer = 1 To ChartCol.Count
            Dim thisChart As Dundas.Charting.WinControl.Chart = CType(ChartCol(iChart), Dundas.Charting.WinControl.Chart)
            If (thisChart.Name = "Chart2") Or (thisChart.Name = "Chart3") Or (thisChart.Name = "Chart4") Then
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Interval = 1
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Font = New System.Drawing.Font("Arial", 7)
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.FontAngle = -90
                thisChart.ChartAreas(("Default")).AxisY.LabelStyle.Font = New System.Drawing.Font("Arial", 7)

            ElseIf thisChart.Name = "Chart5" Then
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Interval = 1
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Font = New System.Drawing.Font("Arial", 7)
                thisChart.ChartAreas(("Default")).AxisY.LabelStyle.Font = New System.Drawing.Font("Arial", 7)
                thisChart.ChartAreas(("Default")).AxisY.LabelStyle.FontAngle = -90
            ElseIf thisChart.Name = "Chart6" Then
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Interval = 1
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.Font = New System.Drawing.Font("Arial", 7)
                thisChart.ChartAreas(("Default")).AxisX.LabelStyle.FontAngle = -90
                thisChart.ChartAreas(("Default")).AxisY.LabelStyle.Font = New System.Drawing.Font("Arial", 7)
            End If
        Next
    End Sub

End Class
