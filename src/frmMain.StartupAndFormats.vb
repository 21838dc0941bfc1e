Option Strict Off
Option Explicit On
Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Charts
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports AxWMPLib
Imports System.Drawing.Drawing2D
Imports System.Security
Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' BkDirCapacity is set before InitializeComponent, so it is already in place while the
    ''' designer-created controls are built.
    ''' </summary>
    Public Sub New()
        BkDirCapacity = 30000000L

        InitializeComponent()

        SubSystems.TE.Tern.TerSetLicenseKey("<tern-license-key>")

        ' The DockingManager and relevant controls should have been created in designer
        ' but the DotNetMagic Designer is currently removed from MSVS.NET releases. So 
        ' this code shows how to initialize them manually.

        ' Create manager
        dockingManager = New DockingManager(MainPanel, VisualStyle.IDE2005)

        ' Specify the control that will become the remaining Document area after the Content are added
        dockingManager.InnerControl = ResPanel

        InitOutlookBar()

        ' The viewer controls are created in code, hidden and stacked in ResPanel with
        ' DockStyle.Fill, so only one needs to be made visible at a time; their Tag holds the
        ' control's own name.
        AxFramerControl1 = New AxDSOFramer.AxFramerControl()
        AxFramerControl1.Tag = "AxFramerControl1"
        AxFramerControl1.Visible = False
        ResPanel.Controls.Add(AxFramerControl1)

        Tern1 = New SubSystems.TE.Tern()
        Tern1.Tag = "Tern1"
        Tern1.Dock = DockStyle.Fill
        Tern1.TerCommand(744)
        Tern1.TerSetZoom(100)
        Tern1.TerSetPagePos(0, 0)
        Tern1.Visible = False
        ResPanel.Controls.Add(Tern1)

        WebBrowser1 = New WebBrowser()
        WebBrowser1.Tag = "WebBrowser1"
        WebBrowser1.Dock = DockStyle.Fill
        WebBrowser1.Visible = False
        ResPanel.Controls.Add(WebBrowser1)

        ' ResPanel starts hidden along with all three viewers inside it.
        ResPanel.Dock = DockStyle.Fill
        ResPanel.Visible = False

        ' The gauge and charts are hidden first and then parented to WorkbookView1, so they sit
        ' over the spreadsheet view without showing at startup.
        SetDataChartsVisibility(False)

        WorkbookView1.Controls.Add(GaugeContainer1)
        WorkbookView1.Controls.Add(Chart5)
        WorkbookView1.Controls.Add(Chart2)
        WorkbookView1.Controls.Add(Chart3)
        WorkbookView1.Controls.Add(Chart4)
        WorkbookView1.Controls.Add(Chart6)
    End Sub

    ''' <summary>
    ''' Docks the Resources panel on the left at a fixed width of 220, then hides it, so the form
    ''' opens with the panel out of sight; because CloseButton is off, the user can only hide or
    ''' show it, not close it.
    ''' </summary>
    Private Sub InitOutlookBar()

        ' resourcesContent is a form-level field, not a local, so the Content object stays
        ' reachable after this method returns.
        resourcesContent = CreateResourcesContent()
        resourcesContent.DisplaySize = New Size(220, 0)
        resourcesContent.FloatingSize = New Size(220, 600)
        resourcesContent.AutoHideSize = New Size(220, 0)
        resourcesContent.CaptionBar = True
        resourcesContent.CloseButton = False
        dockingManager.AddContentWithState(resourcesContent, State.DockLeft)

        ' Hide all the contents so they are all fixed
        dockingManager.HideAllContents()

    End Sub

    ''' <summary>
    ''' Wraps OutlookbarPanel in a docking Content captioned "Resources"; it needs dockingManager to
    ''' exist already.
    ''' </summary>
    Private Function CreateResourcesContent() As Content
        Return dockingManager.Contents.Add(OutlookbarPanel, "Resources")
    End Function


    ''' <summary>
    ''' Reads the text of SETTINGS/sNodeName relative to the document, so SETTINGS must be the root
    ''' element; a missing node or any exception, such as a name that is not valid XPath, yields
    ''' vbNullString instead of an error.
    ''' </summary>
    Private Function GetXMLNodeText(ByVal sNodeName As String, ByVal DOM As System.Xml.XmlDocument) As String
        Dim ndSettings As System.Xml.XmlNode
        Dim exErr As Exception

        Try
            ndSettings = DOM.SelectSingleNode("SETTINGS/" & sNodeName)
            If Not ndSettings Is Nothing Then
                GetXMLNodeText = ndSettings.InnerText
            Else
                GetXMLNodeText = vbNullString
            End If

        Catch exErr
            GetXMLNodeText = vbNullString
        End Try

    End Function

    ''' <summary>
    ''' Sets an existing node's text and saves the whole DOM to Vidsettings.nml in the startup
    ''' folder on every successful call; a missing node is not created and returns False, and a
    ''' failed save also returns False.
    ''' </summary>
    Private Function SetXMLNodeText(ByVal sNodeName As String, ByVal DOM As System.Xml.XmlDocument, ByVal sValue As String) As Boolean
        Dim ndSettings As System.Xml.XmlNode
        Dim exErr As Exception

        Try
            ndSettings = DOM.SelectSingleNode("SETTINGS/" & sNodeName)
            If Not ndSettings Is Nothing Then
                ndSettings.InnerText = sValue
                DOM.Save(Application.StartupPath & "\Vidsettings.nml")
                SetXMLNodeText = True
            Else
                SetXMLNodeText = False
            End If

        Catch exErr
            SetXMLNodeText = False
        End Try

    End Function

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click
        ' Yes saves and then continues, No continues and discards the changes, and Cancel leaves
        ' the current scorecard open.
        If IsScoreCardModified Then
            Dim dResult As DialogResult
            dResult = MessageBox.Show("Do you want to save the changes?", MyAppInfo.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dResult = System.Windows.Forms.DialogResult.Yes Then
                SaveToolStripMenuItem_Click(sender, e)
            ElseIf dResult = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        OpenFileDialog1.Title = "Open ScoreCard"
        ' The dialog opens in the folder of the current scorecard path, and FileName is cleared so
        ' no earlier name is offered.
        OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(gbScoreCardFilePath)
        OpenFileDialog1.Filter = MyAppInfo.AppTitle & " File (*.rat)|*.rat"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            LoadScoreCard(OpenFileDialog1.FileName, False)
        End If

    End Sub

    ''' <summary>
    ''' Creates a scorecard by copying the template newxx2.tem to the chosen path, loading it and
    ''' saving it; when VersionCode is PB016 the creation count is checked first and raised
    ''' afterwards.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click
        Dim intNumberOfScordcardCreated As Integer

        Try
            If IsScoreCardModified Then
                Dim dResult As DialogResult
                dResult = MessageBox.Show("Do you want to save the changes?", MyAppInfo.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If dResult = System.Windows.Forms.DialogResult.Yes Then
                    SaveToolStripMenuItem_Click(sender, e)
                ElseIf dResult = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' The count lives in the encrypted Settings.ini; it is decrypted to a temporary copy,
            ' read, and the copy is deleted straight away. A blank value counts as 0, and a
            ' non-numeric one makes CInt throw, which the outer Catch reports.
            If UCase(VersionCode) = "PB016" Then
                clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                If String.IsNullOrEmpty(Trim(INIAcc.INIRead(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", ""))) Then
                    intNumberOfScordcardCreated = 0
                Else
                    intNumberOfScordcardCreated = CInt(Trim(INIAcc.INIRead(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", "")))
                End If
                If File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                ' Creation is blocked only once the stored count is above 3: with 3 stored the
                ' check passes and 4 is written back, so the next attempt is refused.
                If intNumberOfScordcardCreated > 3 Then
                    MessageBox.Show("You have exceeded the number of files that you are allowed to create in this version." & vbCrLf & "Please upgrade to the Enterprise or Consultants version to create more scorecards." & vbCrLf & vbCrLf & _
                                    "Contact Details:" & vbCrLf & vbCrLf & _
                                    "        Web: www.scorecard-vendor.example" & vbCrLf & _
                                    "        Email: team@scorecard-vendor.example" & vbCrLf & _
                                    "        Phone: (02) 5550 1000" & vbCrLf & _
                                    "        International: (+612) 5550 1000" & vbCrLf & _
                                    "        Fax: (02) 5550 1099", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            SaveFileDialog1.Title = "Create New ScoreCard"
            SaveFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(gbScoreCardFilePath)
            SaveFileDialog1.Filter = MyAppInfo.AppTitle & " File (*.rat)|*.rat"
            SaveFileDialog1.FileName = "My Scorecard"
            If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The template is checked only after a path is chosen; if it is missing, nothing
                ' is copied and the count is left unchanged.
                If Not File.Exists(Application.StartupPath & "\newxx2.tem") Then
                    MessageBox.Show("Program file is corrupted or missing.", MyAppInfo.AppTitle, MessageBoxButtons.OK, _
                   MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                IsLastfileNull = False
                ' Overwrite is True, so choosing an existing .rat file replaces it with a fresh
                ' template copy.
                File.Copy(Application.StartupPath & "\newxx2.tem", SaveFileDialog1.FileName, True)
                LoadScoreCard(SaveFileDialog1.FileName, True)
                SaveToolStripMenuItem_Click(sender, e)

                ' The count is raised only after a successful copy, load and save; the settings
                ' file is decrypted again, updated, re-encrypted over Settings.ini and the plain
                ' copy deleted.
                If UCase(VersionCode) = "PB016" Then
                    clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "NumberOfScordcardCreated", (intNumberOfScordcardCreated + 1).ToString)
                    clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", Application.StartupPath & "\Settings.ini")
                    If File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
                End If
            Else
                ' When startup found no usable last file, cancelling the dialog reopens it by
                ' recursion, and this repeats until the user picks a file; IsLastfileNull is
                ' cleared only on OK.
                If IsLastfileNull Then

                    NewToolStripMenuItem_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NewToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' The timer disables itself first, so this start-up step runs once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' The module name is compared in upper case, so any casing of "Scorecard" loads the last
        ' file, or starts a new scorecard if there is no last file or it no longer exists.
        If UCase(m_StartModule) = "SCORECARD" Then
            If String.IsNullOrEmpty(MyAppInfo.LastFilePath) Then
                IsLastfileNull = True
                NewToolStripMenuItem_Click(Me, EventArgs.Empty)
            Else
                If File.Exists(MyAppInfo.LastFilePath) Then
                    LoadScoreCard(MyAppInfo.LastFilePath, False)
                Else
                    IsLastfileNull = True
                    NewToolStripMenuItem_Click(Me, EventArgs.Empty)
                End If
            End If

        Else
            ' Otherwise the module is switched to "Scorecard", and only the Data menu item and
            ' button are left enabled.
            m_StartModule = "Scorecard"
            MainPanel.Visible = True
            ResourcesToolStripButton_Click(Me, EventArgs.Empty)

            DataToolStripMenuItem.Enabled = True
            SetupToolStripMenuItem.Enabled = False
            ReportToolStripMenuItem.Enabled = False
            BulkToolStripMenuItem.Enabled = False

            DataToolStripButton.Enabled = True
            SetupToolStripButton.Enabled = False
            ReportToolStripButton.Enabled = False
            BulkToolStripButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The caption reflects visibility, so it must be called after the bars' Visible values change.
    ''' </summary>
    Private Sub SetFormulaBarToolStripMenuItemText()
        If FormulaBar1.Visible Or FormulaBar2.Visible Then
            ShowHideFormulaBarToolStripMenuItem.Text = "Hide Formula Bar"
        Else
            ShowHideFormulaBarToolStripMenuItem.Text = "Show Formula Bar"
        End If
    End Sub

    Private Sub ShowHideFormulaBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideFormulaBarToolStripMenuItem.Click

        ' The two formula bars are always toggled together: if either is visible both are hidden
        ' and their rows set to height 0, otherwise both are shown with 27-pixel rows.
        If FormulaBar1.Visible Or FormulaBar2.Visible Then
            FormulaBar1.Visible = False
            MainTableLayoutPanel.RowStyles(0).Height = 0.0!
            FormulaBar2.Visible = False
            TableLayoutPanel1.RowStyles(0).Height = 0.0!
            SetFormulaBarToolStripMenuItemText()
        Else
            FormulaBar1.Visible = True
            MainTableLayoutPanel.RowStyles(0).Height = 27.0!
            FormulaBar2.Visible = True
            TableLayoutPanel1.RowStyles(0).Height = 27.0!
            SetFormulaBarToolStripMenuItemText()
        End If

    End Sub

    ''' <summary>
    ''' Applies a number format to each named range KPI_1 to KPI_20 from that KPI's type and decimal
    ''' places on the Setup sheet; every one of those names must exist in the workbook.
    ''' </summary>
    Private Sub Formatcells()

        ' The view lock is held for the whole batch of edits and released in Finally even when a
        ' step throws.
        WorkbookView1.GetLock()
        Try
            ' The active sheet is unprotected only when IsWorkSheetProtected is set, and protected
            ' again after the loop.
            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Unprotect("<sheet-password>")
            Dim a As Integer
            For a = 1 To 20
                ' Cells are zero-based, so KPI a reads row index a+1, columns 5 and 6; for KPI 3
                ' that is row index 4, which is spreadsheet row 5, in columns F and G.
                Dim NumType As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 5).Value, String)
                Dim NumDP As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 6).Value, String)
                WorkBook.Names("KPI_" & a).RefersToRange.Select()
                ' The type match is exact and case-sensitive: anything but "currency" or
                ' "percent", including a blank cell, gets the plain number format.
                Select Case NumType
                    Case "currency"

                        ' Decimal places are compared as text, so only "2" and "1" add decimals,
                        ' and any other value, such as "0", "3" or blank, gives whole numbers.
                        If NumDP = "2" Then
                            ' The section after the semicolon formats negatives in parentheses
                            ' without a minus sign, so -1234.5 shows as ($1,234.50).
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "$#,##0.00;($#,##0.00)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "$#,##0.0;($#,##0.0)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "$#,##0;($#,##0)"
                        End If
                    Case "percent"

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "0.00%;(0.00%)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "0.0%;(0.0%)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "0%;(0%)"
                        End If
                    Case Else

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "#,##0.00;(#,##0.00)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "#,##0.0;(#,##0.0)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a).NumberFormat = "#,##0;(#,##0)"
                        End If
                End Select

            Next

            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Protect("<sheet-password>")
        Finally
            WorkbookView1.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Same loop as Formatcells over the KPI_n_Setup names, but only currency KPIs are reformatted;
    ''' percent and other types keep whatever format the cells already had.
    ''' </summary>
    Private Sub Formatcells_Setup()
        WorkbookView1.GetLock()
        Try
            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Unprotect("<sheet-password>")
            Dim a As Integer
            For a = 1 To 20
                Dim NumType As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 5).Value, String)
                Dim NumDP As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 6).Value, String)
                WorkBook.Names("KPI_" & a & "_Setup").RefersToRange.Select()
                Select Case NumType
                    Case "currency"

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_Setup").NumberFormat = "$#,##0.00;($#,##0.00)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_Setup").NumberFormat = "$#,##0.0;($#,##0.0)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_Setup").NumberFormat = "$#,##0;($#,##0)"
                        End If
                End Select
            Next
            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Protect("<sheet-password>")
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Same type and decimal rules as Formatcells applied to the KPI_n_bulk names; those ranges are
    ''' fetched without being selected.
    ''' </summary>
    Private Sub FormatcellsBulk()

        WorkbookView1.GetLock()
        Try
            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Unprotect("<sheet-password>")
            Dim BulkRange As IRange
            Dim a As Integer
            For a = 1 To 20
                Dim NumType As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 5).Value, String)
                Dim NumDP As String = CType(WorkBook.Worksheets("Setup").Cells(a + 1, 6).Value, String)
                ' BulkRange is fetched for every KPI, but only the whole-number plain format below
                ' writes through it.
                BulkRange = WorkBook.Names("KPI_" & a & "_bulk").RefersToRange

                Select Case NumType
                    Case "currency"

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "$#,##0.00;($#,##0.00)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "$#,##0.0;($#,##0.0)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "$#,##0;($#,##0)"
                        End If
                    Case "percent"

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "0.00%;(0.00%)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "0.0%;(0.0%)"
                        Else
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "0%;(0%)"
                        End If
                    Case Else

                        If NumDP = "2" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "#,##0.00;(#,##0.00)"
                        ElseIf NumDP = "1" Then
                            WorkBook.ActiveWorksheet.Range("KPI_" & a & "_bulk").NumberFormat = "#,##0.0;(#,##0.0)"
                        Else
                            BulkRange.NumberFormat = "#,##0;(#,##0)"
                        End If
                End Select

            Next

            If IsWorkSheetProtected Then WorkBook.ActiveWorksheet.Protect("<sheet-password>")
        Finally
            WorkbookView1.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the report option lists; both period lists come from the HistoricalData sheet, and the
    ''' two loaded flags are set only after both are filled and selected.
    ''' </summary>
    Public Sub PopulateComboBoxesOfReport()
        WorkbookView1.GetLock()
        Try
            TypeComboBox.Items.Clear()
            With TypeComboBox
                .Items.Add(TermActual & " & " & TermTarget)
                .Items.Add(TermActual)
                .Items.Add(TermTarget)
                .Items.Add(TermActual & " & Last Year")
            End With
            TypeComboBox.SelectedIndex = 0

            GraphsComboBox.Items.Clear()
            With GraphsComboBox
                .Items.Add("Include Graphs")
                .Items.Add("No Graphs")
            End With
            GraphsComboBox.SelectedIndex = 0

            Dim lastPeriodRow, currentPeriodIndex, periodRow As Integer
            Dim thedate As String
            ' The stored value at row index 3, column 4 bounds the period loop as the last index
            ' to read.
            lastPeriodRow = CType(WorkBook.Worksheets("HistoricalData").Cells(3, 4).Value, Integer)

            StartPeriodComboBox.Items.Clear()
            ' Periods are read from every fourth row starting at index 11, taking the displayed
            ' text in column 3; with a stored value of 23 the rows are 11, 15, 19 and 23, giving
            ' four periods. A value below 11 adds none, and then setting SelectedIndex to 0
            ' throws.
            For periodRow = 11 To lastPeriodRow Step 4
                thedate = WorkBook.Worksheets("HistoricalData").Cells(periodRow, 3).Text
                StartPeriodComboBox.Items.Add(thedate)
            Next periodRow
            StartPeriodComboBox.SelectedIndex = 0

            EndPeriodComboBox.Items.Clear()
            For periodRow = 11 To lastPeriodRow Step 4
                thedate = WorkBook.Worksheets("HistoricalData").Cells(periodRow, 3).Text
                EndPeriodComboBox.Items.Add(thedate)
            Next periodRow

            currentPeriodIndex = CType(WorkBook.Worksheets("HistoricalData").Cells(3, 4).Value, Integer)
            ' The division gives a fraction that is rounded when stored in an Integer: 23 gives
            ' 11/4 = 2.75, which rounds to 3, selecting the fourth of four periods. 11 gives
            ' -0.25, which rounds to 0, and that fails the > 0 test, so the last item is used.
            currentPeriodIndex = (currentPeriodIndex - 12) / 4
            If currentPeriodIndex > 0 And currentPeriodIndex < EndPeriodComboBox.Items.Count Then
                EndPeriodComboBox.SelectedIndex = currentPeriodIndex
            Else
                EndPeriodComboBox.SelectedIndex = EndPeriodComboBox.Items.Count - 1
            End If

            IsStartPeriodComboBoxLoaded = True
            IsEndPeriodComboBoxLoaded = True
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the KPI names from ScorecardCurrent rows 3 to 22 in column 0 after a leading "Select
    ''' All" entry; blank names are skipped, so KPINumbers keeps the KPI number of each listed name.
    ''' </summary>
    Private Sub PopulateKPICheckedListBox()

        WorkbookView1.GetLock()
        Try
            Dim a As Integer
            Dim str As String

            KPICheckedListBox.Items.Clear()
            KPINumbers.Clear()

            KPICheckedListBox.Items.Add("Select All")
            For a = 3 To 22

                str = CType(WorkBook.Worksheets("ScorecardCurrent").Cells(a, 0).Value, String)

                If Not String.IsNullOrEmpty(str) Then
                    KPICheckedListBox.Items.Add(str)
                    KPINumbers.Add(a - 2)
                End If
            Next
            ' Only "Select All" starts checked; the KPI entries are added unchecked.
            KPICheckedListBox.SetItemChecked(0, True)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub PopulateGraphTypeCheckedListBox()
        GraphTypeCheckedListBox.Items.Clear()
        GraphTypeCheckedListBox.Items.Add("Line Graph")
        GraphTypeCheckedListBox.Items.Add("Column Graph")
        GraphTypeCheckedListBox.Items.Add("Area Graph")
        GraphTypeCheckedListBox.Items.Add("Default Graph")
    End Sub

    Private Sub PopulateExportCheckedListBox()
        ExportCheckedListBox.Items.Clear()
        ExportCheckedListBox.Items.Add("Power Point")
        ExportCheckedListBox.Items.Add("Excel")
        ' PowerPoint is checked by default and Excel is not.
        ExportCheckedListBox.SetItemChecked(0, True)
    End Sub

    ''' <summary>
    ''' Reloads actbud.rt from the startup folder on every call, replacing Workbook2 and the cached
    ''' WorkSheet2 and WindowInfo2, and ends with the sheet protected.
    ''' </summary>
    Private Sub LoadTemplateToSpread()
        TableLayoutPanel1.Focus()

        WorkbookView2.GetLock()
        Try
            Workbook2 = Factory.GetWorkbook(Application.StartupPath & "\actbud.rt", System.Globalization.CultureInfo.CurrentCulture)
            WorkbookView2.ActiveWorkbook = Workbook2
            Workbook2.WindowInfo.DisplayWorkbookTabs = False
            WorkbookView2.ActiveWorksheet = Workbook2.Worksheets(0)
            WorkSheet2 = WorkbookView2.ActiveWorksheet
            With WorkSheet2.PageSetup
                .HeaderMargin = 0
                .FooterMargin = 0
                .TopMargin = 40
                .BottomMargin = 30
                .LeftMargin = 25
                .RightMargin = 25
                ' The header is the scorecard file name without folder or extension, so
                ' "C:\Data\My Scorecard.rat" prints as "My Scorecard".
                .CenterHeader = IO.Path.GetFileNameWithoutExtension(gbScoreCardFilePath)
                .PrintGridlines = False
                .CenterHorizontally = False
                .CenterVertically = False
            End With
            WindowInfo2 = WorkSheet2.WindowInfo
            ' The stored first row and column are reset to 0 to match the freshly loaded workbook.
            RepOldFirRow = 0
            RepOldFirCol = 0

            WorkSheet2.Protect("<sheet-password>")


        Finally
            WorkbookView2.ReleaseLock()
        End Try

    End Sub

End Class
