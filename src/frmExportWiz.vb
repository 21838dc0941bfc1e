Option Strict Off
Option Explicit On

Imports SpreadsheetGear.Charts
Imports SpreadsheetGear.Drawing
Imports SpreadsheetGear


''' <summary>
''' Runs a five-step wizard in which every step is a panel moved to one shared position, with Next
''' and Back changing StepCounter and switching which panel is visible. On load it reads KPI names
''' from the scorecard workbook held by WorkbookView1 and period labels from its HistoricalData
''' sheet. Finish replaces the first sheet of the workbook held by WorkbookView3 with a protected
''' template. The template has one block per chosen KPI: a row of period dates, then one or two
''' unlocked value rows copied from the historical figures and formatted from the KPI's Setup row.
''' It then saves the file as .xls, records the path in the encrypted settings file and opens it.
''' Both workbook views must be assigned through their write-only properties before the form loads,
''' because Load reads WorkbookView1 at once.
''' </summary>
Public Class frmExportWiz

    ''' <summary>
    ''' Current wizard step from 1 to 5 (welcome, KPI list, periods, actual/target, file location);
    ''' only btnNext_Click and btnBack_Click change it, and each panel shown depends on its exact
    ''' value.
    ''' </summary>
    Private StepCounter As Integer
    ''' <summary>
    ''' The one location every step panel is moved to when it becomes visible, set in Load to the
    ''' designer position of WelcomePanel.
    ''' </summary>
    Private LocX, LocY As Integer
    ''' <summary>
    ''' Stay False while PopulateComboBoxesOfReport fills and preselects both lists, so the
    ''' range-clamping SelectedIndexChanged handlers do nothing until both lists have a selection.
    ''' </summary>
    Private IsStartPeriodComboBoxLoaded As Boolean
    Private IsEndPeriodComboBoxLoaded As Boolean
    ''' <summary>
    ''' The output workbook and sheet, assigned by LoadTemplateToSpread and written by
    ''' btnFinish_Click.
    ''' </summary>
    Private workbook3 As SpreadsheetGear.IWorkbook
    Private WorkSheet3 As SpreadsheetGear.IWorksheet
    ''' <summary>
    ''' All reset at the start of Finish; KPIID is the KPI number of the list item in hand and the
    ''' input getformat reads, rowpos is the 1-based row of the current KPI's header, and
    ''' reporttype is 0 for both figures, 1 for actual only, 2 for target only.
    ''' </summary>
    Private addrowODD, AddRowEven, NumberofCharts, rowpos, KPIID, reporttype As Integer
    ''' <summary>
    ''' The KPI number of each name in the list after "Select All", in list order, so a blank name
    ''' between two KPIs does not shift the KPIID of the later ones.
    ''' </summary>
    Private KPINumbers As New List(Of Integer)
    ''' <summary>
    ''' Number format chosen by getformat for the KPI in KPIID and applied to that KPI's value
    ''' cells.
    ''' </summary>
    Private Formatstring As String
    ''' <summary>
    ''' Copies of the chosen period indexes, and after each KPI EndColOfReport holds one past the
    ''' last written column counted from 1 (three periods leave it at 6).
    ''' </summary>
    Private SelectedIndexOfStartPeriod, SelectedIndexOfEndPeriod, EndRowOfReport, EndColOfReport As Integer

    ''' <summary>
    ''' WorkbookView1 supplies the source scorecard workbook; WorkbookView3 holds the workbook whose
    ''' first sheet becomes the export.
    ''' </summary>
    Private m_WorkbookView1 As SpreadsheetGear.Windows.Forms.WorkbookView
    Private m_WorkbookView3 As SpreadsheetGear.Windows.Forms.WorkbookView

    ''' <summary>
    ''' Must be set before the form is shown, since frmExportWiz_Load fills both step lists from
    ''' this view.
    ''' </summary>
    Public WriteOnly Property WorkbookView1() As SpreadsheetGear.Windows.Forms.WorkbookView
        Set(ByVal value As SpreadsheetGear.Windows.Forms.WorkbookView)
            m_WorkbookView1 = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before Finish, whose template sheet replaces the first sheet of this view's
    ''' workbook.
    ''' </summary>
    Public WriteOnly Property WorkbookView3() As SpreadsheetGear.Windows.Forms.WorkbookView
        Set(ByVal value As SpreadsheetGear.Windows.Forms.WorkbookView)
            m_WorkbookView3 = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares step 1 with the other panels hidden, fills the KPI and period lists, then handles
    ''' the settings file.
    ''' </summary>
    Private Sub frmExportWiz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export Wizard"

        ' The checkbox captions use the configurable TermActual and TermTarget, the same terms
        ' written as row labels in the exported sheet.
        ActualCheckBox.Text = TermActual
        BudgetCheckBox.Text = TermTarget

        WelcomePanel.Visible = True
        KPIPanel.Visible = False
        PeriodPanel.Visible = False
        BudgetActualPanel.Visible = False
        FileLocationPanel.Visible = False

        LocX = 242 : LocY = 9
        WelcomePanel.Location = New Point(LocX, LocY)

        WelcomeLabel.Text = "Welcome to the " & Module1.MyAppInfo.AppTitle & " Export Wizard. This wizard enables you to prepare a data template for the specified data range. You can save it to disk to access it at a later date, or email it as an attachment. Click Next to proceed."

        btnBack.Enabled = False : btnFinish.Enabled = False
        ' Fixed dialog size that shows the picture group on the left and one 246-wide step panel
        ' at LocX.
        Me.Width = 513
        Me.Height = 255

        StepCounter = 1

        ' Both calls read m_WorkbookView1, so a missing WorkbookView1 fails here during Load.
        PopulateKPICheckedListBox()
        PopulateComboBoxesOfReport()

        ' The settings are decrypted into a per-version copy, and that copy is then deleted if
        ' present, so after Load only the encrypted Settings.ini remains on disk.
        clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")

        If System.IO.File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") = True Then
            Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
        End If
    End Sub

    ''' <summary>
    ''' Item 0 is "Select All", followed by each non-empty name in column A of ScorecardCurrent rows
    ''' 4 to 23. KPINumbers keeps each name's KPI number, which btnFinish_Click takes as its KPIID
    ''' to read the historical column and Setup row.
    ''' </summary>
    Private Sub PopulateKPICheckedListBox()

        ' The view lock is taken before reading its workbook and released in Finally even if a
        ' read throws.
        m_WorkbookView1.GetLock() : Dim Row_Index As Integer : Dim KPIName As String

        Try
            KPICheckedListBox.Items.Clear()
            KPICheckedListBox.Items.Add("Select All")

            For Row_Index = 3 To 22
                KPIName = m_WorkbookView1.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(Row_Index, 0).Value

                If Not String.IsNullOrEmpty(KPIName) Then
                    KPICheckedListBox.Items.Add(KPIName)
                    KPINumbers.Add(Row_Index - 2)
                End If
            Next

            ' Export defaults to every KPI, because Select All starts checked.
            KPICheckedListBox.SetItemChecked(0, True)
        Finally
            m_WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' The value in E4 of HistoricalData is a 0-based row index. Periods sit four
    ''' rows apart from row index 11, and each label is read from column D. For example, a value of
    ''' 23 gives rows 11, 15, 19 and 23, so four periods with indexes 0 to 3. List index k always
    ''' means historical row 11 + 4k, which Finish relies on.
    ''' </summary>
    Private Sub PopulateComboBoxesOfReport()

        m_WorkbookView1.GetLock() : Dim i, LastPeriodRow As Integer : Dim CurrentPeriodIndex As Integer

        Try
            LastPeriodRow = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(3, 4).Value

            StartPeriodComboBox.Items.Clear()

            For i = 11 To LastPeriodRow Step 4
                StartPeriodComboBox.Items.Add(m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(i, 3).Text)
            Next
            ' Start defaults to the earliest period.
            StartPeriodComboBox.SelectedIndex = 0

            EndPeriodComboBox.Items.Clear()

            For i = 11 To LastPeriodRow Step 4
                EndPeriodComboBox.Items.Add(m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(i, 3).Text)
            Next

            ' The end selection is derived from the same cell: (value - 12) / 4 is a Double
            ' rounded on assignment to Integer. A value of 11 + 4k gives k - 0.25, which rounds to
            ' k, the period on that row; for example, 23 gives 2.75, which becomes 3.
            CurrentPeriodIndex = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(3, 4).Value
            CurrentPeriodIndex = (CurrentPeriodIndex - 12) / 4

            ' An index of 0 or one outside the list falls back to the last period, so the end list
            ' always gets a selection when it has items.
            If CurrentPeriodIndex > 0 And CurrentPeriodIndex < EndPeriodComboBox.Items.Count Then
                EndPeriodComboBox.SelectedIndex = CurrentPeriodIndex
            Else
                EndPeriodComboBox.SelectedIndex = EndPeriodComboBox.Items.Count - 1
            End If

            ' Set only now, so the programmatic selections above are not clamped against a list
            ' that is still half filled.
            IsStartPeriodComboBoxLoaded = True
            IsEndPeriodComboBoxLoaded = True
        Finally
            m_WorkbookView1.ReleaseLock()
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves forward one step and shows that step's panel. Only the step-5 entry is validated: with
    ''' neither figure type ticked, btnBack_Click returns to step 4. Reaching step 5 disables Next
    ''' and enables Finish, so StepCounter never goes above 5.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        btnBack.Enabled = True : StepCounter = StepCounter + 1

        If StepCounter = 2 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = True : PeriodPanel.Visible = False : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = False
            KPIPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 3 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = True : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = False
            PeriodPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 4 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = False : BudgetActualPanel.Visible = True : FileLocationPanel.Visible = False
            BudgetActualPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 5 Then
            ' And is evaluated fully here, but both operands are plain checkbox reads, so nothing
            ' is skipped or repeated.
            If BudgetCheckBox.Checked = False And ActualCheckBox.Checked = False Then
                MessageBox.Show("You must select either Budget and\or Actual to proceed.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                btnBack_Click(sender, e)
                Exit Sub
            End If

            btnNext.Enabled = False : btnFinish.Enabled = True
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = False : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = True
            FileLocationPanel.Location = New Point(LocX, LocY)
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Any backward move re-enables Next and disables Finish, so Finish can only be clicked on
        ' step 5 after the figure-type check has passed.
        btnNext.Enabled = True : btnFinish.Enabled = False : StepCounter = StepCounter - 1

        If StepCounter = 1 Then
            btnBack.Enabled = False
            WelcomePanel.Visible = True : KPIPanel.Visible = False : PeriodPanel.Visible = False : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = False
            WelcomePanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 2 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = True : PeriodPanel.Visible = False : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = False
            KPIPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 3 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = True : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = False
            PeriodPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 4 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = False : BudgetActualPanel.Visible = True : FileLocationPanel.Visible = False
            BudgetActualPanel.Location = New Point(LocX, LocY)
        ElseIf StepCounter = 5 Then
            WelcomePanel.Visible = False : KPIPanel.Visible = False : PeriodPanel.Visible = False : BudgetActualPanel.Visible = False : FileLocationPanel.Visible = True
            FileLocationPanel.Location = New Point(LocX, LocY)
        End If
    End Sub

    ''' <summary>
    ''' The click handler checks and unchecks items itself. "Select All" and individual KPIs exclude
    ''' each other, and at least one item always stays checked. Clicking an unchecked Select All
    ''' clears every KPI, while clicking it when checked does nothing. Checking a KPI clears Select
    ''' All, and unchecking the last KPI re-checks Select All. The row is then deselected so only
    ''' the check marks show the choice.
    ''' </summary>
    Private Sub KPICheckedListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KPICheckedListBox.Click
        Dim i As Integer

        If KPICheckedListBox.SelectedIndex >= 0 Then
            If KPICheckedListBox.GetItemChecked(KPICheckedListBox.SelectedIndex) Then
                If Not KPICheckedListBox.SelectedIndex = 0 Then
                    KPICheckedListBox.SetItemChecked(KPICheckedListBox.SelectedIndex, False)

                    If KPICheckedListBox.CheckedItems.Count = 0 Then KPICheckedListBox.SetItemChecked(0, True)
                End If
            Else
                KPICheckedListBox.SetItemChecked(KPICheckedListBox.SelectedIndex, True)

                If KPICheckedListBox.SelectedIndex = 0 Then
                    For i = 1 To KPICheckedListBox.Items.Count - 1 : KPICheckedListBox.SetItemChecked(i, False) : Next
                Else
                    KPICheckedListBox.SetItemChecked(0, False)
                End If
            End If

            KPICheckedListBox.SetSelected(KPICheckedListBox.SelectedIndex, False)
        End If
    End Sub

    ''' <summary>
    ''' Keeps start at or before end: a start chosen after the end snaps to the end. That assignment
    ''' raises this event again, but the condition is then false, so it does not loop.
    ''' </summary>
    Private Sub StartPeriodComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartPeriodComboBox.SelectedIndexChanged
        If IsStartPeriodComboBoxLoaded Then
            If StartPeriodComboBox.SelectedIndex > EndPeriodComboBox.SelectedIndex Then StartPeriodComboBox.SelectedIndex = EndPeriodComboBox.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The mirror rule: an end chosen before the start snaps to the start.
    ''' </summary>
    Private Sub EndPeriodComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndPeriodComboBox.SelectedIndexChanged
        If IsEndPeriodComboBoxLoaded Then
            If EndPeriodComboBox.SelectedIndex < StartPeriodComboBox.SelectedIndex Then EndPeriodComboBox.SelectedIndex = StartPeriodComboBox.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Builds, saves and opens the template. Both view locks are held from here to Finally, which
    ''' also closes the form. That means an early Exit Sub inside the Try, or any error, still
    ''' releases the locks and ends the wizard.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' The path box is read-only, so only btnBrowse_Click can fill it; this check runs before
        ' any workbook is touched.
        If String.IsNullOrEmpty(SaveLocTextBox.Text) Then
            MessageBox.Show("Please, select the file directory by clicking Browse button in the above.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        m_WorkbookView1.GetLock()
        m_WorkbookView3.GetLock()

        Try
            addrowODD = 0
            AddRowEven = 0
            NumberofCharts = 0
            rowpos = 0
            KPIID = 0 : Dim selectallkpi As Boolean

            If KPICheckedListBox.CheckedItems.Count = 0 Then MessageBox.Show("You must select at least one KPI.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) : Exit Sub

            Dim kpiname As String

            Dim startpos As Long : Dim start As Integer

            ' Must run before any WorkSheet3 access because it assigns workbook3 and WorkSheet3;
            ' it leaves the sheet protected, so it is unprotected here for writing.
            LoadTemplateToSpread()

            WorkSheet3.Unprotect("MELDALIO")

            ' Column A carries tags in white font, such as this marker, the KPIID and
            ' "Actual"/"Target", so they are invisible on the gridless sheet while column B holds
            ' the visible labels.
            WorkSheet3.Cells(0, 0).Value = "KPISC"
            WorkSheet3.Cells(0, 0).Font.Color = System.Drawing.Color.White
            ' The title in B1 copies the text of A1 on ScorecardCurrent and is underlined in blue
            ' across B to L.
            WorkSheet3.Cells(0, 1).Value = m_WorkbookView1.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("A1").Text
            WorkSheet3.Cells(0, 1).Font.Size = 20
            WorkSheet3.Cells(0, 1).Font.Color = System.Drawing.Color.Blue
            WorkSheet3.Cells("B1:L1").Borders(SpreadsheetGear.BordersIndex.EdgeBottom).Color = System.Drawing.Color.Blue

            ' The first KPI header goes on 0-based row 3, which is Excel row 4, leaving rows 2 and
            ' 3 empty below the title.
            rowpos = 4

            ' The step-5 check guarantees at least one box is ticked, so one of these branches
            ' always sets reporttype.
            If BudgetCheckBox.Checked = True And ActualCheckBox.Checked = True Then
                'Group of Budget and Actual
                reporttype = 0
            ElseIf BudgetCheckBox.Checked = False And ActualCheckBox.Checked = True Then
                'Actual
                reporttype = 1
            ElseIf BudgetCheckBox.Checked = True And ActualCheckBox.Checked = False Then
                'Budget
                reporttype = 2
            End If

            ' With Select All checked, every KPI in the list is exported regardless of its own
            ' check mark.
            If KPICheckedListBox.GetItemChecked(0) = True Then selectallkpi = True Else selectallkpi = False

            ' KPIID is a field, not a local, because getformat reads it to find the matching Setup
            ' row.
            For ItemIndex = 1 To KPICheckedListBox.Items.Count - 1
                If KPICheckedListBox.GetItemChecked(ItemIndex) = True Or selectallkpi = True Then
                    kpiname = KPICheckedListBox.Items(ItemIndex).ToString
                    KPIID = KPINumbers(ItemIndex - 1)

                    getformat()

                    WorkSheet3.Cells(rowpos - 1, 0).Value = KPIID
                    WorkSheet3.Cells(rowpos - 1, 0).Font.Color = System.Drawing.Color.White
                    WorkSheet3.Cells(rowpos - 1, 1).Value = kpiname
                    WorkSheet3.Cells(rowpos - 1, 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                    WorkSheet3.Cells(rowpos - 1, 1).Font.Size = 8
                    WorkSheet3.Cells(rowpos - 1, 1).Font.Bold = True
                    WorkSheet3.Cells(rowpos - 1, 1).Font.Color = System.Drawing.Color.White

                    ' The period range is the same for every KPI and is re-read on each pass.
                    SelectedIndexOfStartPeriod = StartPeriodComboBox.SelectedIndex
                    SelectedIndexOfEndPeriod = EndPeriodComboBox.SelectedIndex

                    ' startpos is 1-based, so the first period goes into 0-based column 2 (C) and
                    ' each later period one column further right.
                    startpos = 3

                    ' Period index k maps to historical row 11 + 4k, which holds the date in
                    ' column D and actual figures, while row 12 + 4k holds targets. KPI n is read
                    ' from column 4 + n. For example, k = 2 and KPIID = 3 read the date from D20,
                    ' the actual from H20 and the target from H21.
                    For start = SelectedIndexOfStartPeriod To SelectedIndexOfEndPeriod
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).Value = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(12 + start * 4 - 1, 3).Value
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).NumberFormat = "mmm-yy"
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).Font.Size = 8
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).Font.Bold = True
                        WorkSheet3.Cells(rowpos - 1, startpos - 1).Font.Color = System.Drawing.Color.White

                        ' With both types, Actual goes on the row under the header and Target on
                        ' the row below that; every value cell is unlocked, so after protection
                        ' only these cells can be edited.
                        If reporttype = 0 Then
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Value = "Actual"
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Font.Color = System.Drawing.Color.White
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Value = "  " & TermActual
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Size = 8
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Color = System.Drawing.Color.White

                            Dim data As Double

                            ' The cell value is coerced to Double, so an empty historical cell is
                            ' written as 0.
                            data = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(12 + start * 4 - 1, (5 + KPIID) - 1).Value
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Value = data
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Locked = False
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).NumberFormat = Formatstring
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Interior.Color = System.Drawing.Color.FromArgb(192, 192, 255)
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Font.Size = 8

                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).ColumnWidth = 10

                            WorkSheet3.Cells(rowpos + 2 - 1, 0).Value = "Target"
                            WorkSheet3.Cells(rowpos + 2 - 1, 0).Font.Color = System.Drawing.Color.White
                            WorkSheet3.Cells(rowpos + 2 - 1, 1).Value = "  " & TermTarget
                            WorkSheet3.Cells(rowpos + 2 - 1, 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                            WorkSheet3.Cells(rowpos + 2 - 1, 1).Font.Color = System.Drawing.Color.White
                            WorkSheet3.Cells(rowpos + 2 - 1, 1).Font.Size = 8

                            data = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells((12 + 1) + start * 4 - 1, (5 + KPIID) - 1).Value
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Value = data
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Locked = False
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).NumberFormat = Formatstring
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Interior.Color = System.Drawing.Color.FromArgb(192, 192, 255)
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Font.Size = 8

                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 2 - 1, startpos - 1).ColumnWidth = 10
                        ElseIf reporttype = 1 Then
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Value = "Actual"
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Font.Color = System.Drawing.Color.White
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Value = "  " & TermActual
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Size = 8
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Color = System.Drawing.Color.White

                            Dim data As Double

                            data = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(12 + start * 4 - 1, (5 + KPIID) - 1).Value
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Value = data
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Locked = False
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).NumberFormat = Formatstring
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Interior.Color = System.Drawing.Color.FromArgb(192, 192, 255)
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Font.Size = 8

                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).ColumnWidth = 10
                        ElseIf reporttype = 2 Then
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Value = "Target"
                            WorkSheet3.Cells(rowpos + 1 - 1, 0).Font.Color = System.Drawing.Color.White
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Value = "  " & TermTarget
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Interior.Color = System.Drawing.Color.FromArgb(96, 0, 128)
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Size = 8
                            WorkSheet3.Cells(rowpos + 1 - 1, 1).Font.Color = System.Drawing.Color.White

                            Dim data As Double

                            data = m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells((12 + 1) + start * 4 - 1, (5 + KPIID) - 1).Value
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Value = data
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Locked = False
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).NumberFormat = Formatstring
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Interior.Color = System.Drawing.Color.FromArgb(192, 192, 255)
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Font.Size = 8

                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeBottom).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeLeft).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeRight).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Continuous
                            WorkSheet3.Cells(rowpos + 1 - 1, startpos - 1).ColumnWidth = 10
                        End If

                        startpos = startpos + 1
                    Next start

                    EndColOfReport = startpos
                    ' Each KPI block takes five rows whatever the report type, so headers fall on
                    ' Excel rows 4, 9, 14 and so on.
                    rowpos = rowpos + 5
                End If
            Next ItemIndex

            ' Sizes the label column B from row index 3 to one row past the next unused header,
            ' covering every written block.
            WorkSheet3.Cells(3, 1, rowpos + 2 - 1, 1).Rows.AutoFit()
            WorkSheet3.Cells(3, 1, rowpos + 2 - 1, 1).Columns.AutoFit()
            ' B1 is selected so the saved file opens at the title.
            WorkSheet3.Cells(0, 1).Select()
            ' Re-protecting locks every cell except the value cells unlocked above.
            WorkSheet3.Protect("MELDALIO")
            ' Excel8 writes the 97-2003 .xls format offered by the save dialog filter.
            workbook3.SaveAs(SaveLocTextBox.Text, FileFormat.Excel8)

            ' The settings file is decrypted to a temporary copy, LastExportedXLSFilePath is
            ' written under [Application], the copy is encrypted back over Settings.ini, and the
            ' plain copy is deleted.
            clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
            INIAcc.INIWrite(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "LastExportedXLSFilePath", SaveLocTextBox.Text)
            clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", Application.StartupPath & "\Settings.ini")

            If System.IO.File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") = True Then
                Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
            End If

            MessageBox.Show("Exported successfully!", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Opens the saved file with its associated application; a failure here raises
            ' Win32Exception after the file and settings have already been written.
            System.Diagnostics.Process.Start(SaveLocTextBox.Text)
        Catch ex As System.ComponentModel.Win32Exception
            ' The path is shown with the message so the user can find the file that was saved but
            ' could not be opened.
            MessageBox.Show(ex.Message & vbNewLine & "[" & SaveLocTextBox.Text & "]", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnFinish_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Releases both locks and always closes the form, on success, on error, or after the
            ' no-KPI exit above.
            m_WorkbookView1.ReleaseLock()
            m_WorkbookView3.ReleaseLock()
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads Setup columns F (type) and G (decimals) on 0-based row KPIID + 1. For example, KPIID 2
    ''' reads F4 and G4; with "percent" and "1" the result is "0.0%;(0.0%)", which shows negatives
    ''' in brackets. A decimals value other than "1" or "2" gives none, and any type other than
    ''' "currency" or "percent", including an empty cell, gives a plain number format.
    ''' </summary>
    Private Sub getformat()
        m_WorkbookView1.GetLock()

        Dim TypeData, KPIFormat As String

        Try
            TypeData = m_WorkbookView1.ActiveWorkbook.Worksheets("Setup").Cells((KPIID + 1), 5).Value
            KPIFormat = m_WorkbookView1.ActiveWorkbook.Worksheets("Setup").Cells((KPIID + 1), 6).Value

            Select Case TypeData
                Case "currency"
                    If KPIFormat = "2" Then
                        Formatstring = "$#,##0.00;($#,##0.00)"
                    ElseIf KPIFormat = "1" Then
                        Formatstring = "$#,##0.0;($#,##0.0)"
                    Else
                        Formatstring = "$#,##0;($#,##0)"
                    End If
                Case "percent"
                    If KPIFormat = "2" Then
                        Formatstring = "0.00%;(0.00%)"
                    ElseIf KPIFormat = "1" Then
                        Formatstring = "0.0%;(0.0%)"
                    Else
                        Formatstring = "0%;(0%)"
                    End If
                Case Else
                    If KPIFormat = "2" Then
                        Formatstring = "#,##0.00;(#,##0.00)"
                    ElseIf KPIFormat = "1" Then
                        Formatstring = "#,##0.0;(#,##0.0)"
                    Else
                        Formatstring = "#,##0;(#,##0)"
                    End If
            End Select
        Finally
            m_WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a sheet before deleting sheet 0, so the workbook never drops to zero sheets; a workbook
    ''' that starts with one sheet ends with only the new blank sheet.
    ''' </summary>
    Private Sub LoadTemplateToSpread()
        m_WorkbookView3.GetLock()

        Try
            workbook3 = m_WorkbookView3.ActiveWorkbook
            workbook3.Worksheets.Add()
            workbook3.Worksheets(0).Delete()

            ' The remaining first sheet becomes the active sheet of the view and the WorkSheet3
            ' that Finish writes to.
            m_WorkbookView3.ActiveWorksheet = workbook3.Worksheets(0)
            WorkSheet3 = m_WorkbookView3.ActiveWorksheet

            WorkSheet3.WindowInfo.DisplayGridlines = False
            ' Protected at once; btnFinish_Click unprotects it before writing and protects it
            ' again before saving.
            WorkSheet3.Protect("MELDALIO")
        Finally
            m_WorkbookView3.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens in the folder of the current scorecard file and suggests a name made from
    ''' the start label, an underscore and the end label; the chosen path is only stored here and is
    ''' written in Finish.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        SaveFileDialog1.Title = "Export to Excel"
        SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(gbScoreCardFilePath)
        SaveFileDialog1.Filter = MyAppInfo.AppTitle & " File (*.xls)|*.xls"
        SaveFileDialog1.FileName = StartPeriodComboBox.SelectedItem & "_" & EndPeriodComboBox.SelectedItem

        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            SaveLocTextBox.Text = SaveFileDialog1.FileName
        End If
    End Sub

End Class
