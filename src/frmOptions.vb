Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' Options dialog: Load reads the current settings from the ScorecardCurrent and Setup worksheets
''' of the workbook behind m_WorkbookView into five tab pages. btnOK_Click validates the edits and
''' writes back only the cells whose value differs, setting the shared IsScoreCardModified flag for
''' each change. Both WorkbookView and pForm must be assigned before the form is shown. Every block
''' of workbook access is bracketed by GetLock and a ReleaseLock in Finally.
''' </summary>
Public Class frmOptions
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm
    ''' <summary>
    ''' Assigned through the WorkbookView property. Load and every handler that touches cells use
    ''' it, so it must be set before the form loads.
    ''' </summary>
    Private m_WorkbookView As WorkbookView
    ''' <summary>
    ''' Read from Setup at load. It is replaced whenever the FY year combo changes and again from
    ''' the combos in btnOK_Click.
    ''' </summary>
    Private CurFYStartDate As Date
    ''' <summary>
    ''' Read from Setup at load. It is replaced by the HD year combo handler and again from the
    ''' combos in btnOK_Click.
    ''' </summary>
    Private CurHDStartDate As Date
    ''' <summary>
    ''' Earliest allowed historical-data start: the FY start month with a year five earlier.
    ''' UpdateHDComboBox builds its year list from it, and btnOK_Click rejects any HD start before
    ''' it.
    ''' </summary>
    Private HDComboStartDate As Date
    ''' <summary>
    ''' Re-entry guard between the two year-combo handlers. The handler that starts a rebuild sets
    ''' its own flag. The other handler, raised by that rebuild, sees the flag, clears it and skips
    ''' its own rebuild, so the two combos never update each other in a loop.
    ''' </summary>
    Private IsFromFYComboBox As Boolean
    Private IsFromHDComboBox As Boolean
    ''' <summary>
    ''' Resting top of ScrWPanel inside MainPanel. The scroll handler subtracts the scrollbar value
    ''' from it to place the panel.
    ''' </summary>
    Private ScrWPanelY As Integer
    ''' <summary>
    ''' Cast to frmMain in btnOK_Click to reload the data page and repopulate its combo boxes, so it
    ''' must hold that form.
    ''' </summary>
    Private m_pForm As Form
    ''' <summary>
    ''' Height of a generated weight textbox, captured while building the rows. Row pitch everywhere
    ''' is this height plus 10.
    ''' </summary>
    Private KPIWeightTextBox_Height As Integer
    Private ArrListWeight As ArrayList
    ''' <summary>
    ''' Stays False until InitializeColorScalePanel has filled the three colour textboxes. Until
    ''' then their TextChanged handlers skip validation and warnings during loading.
    ''' </summary>
    Private ColorScaleDefaultSets As Boolean

    ''' <summary>
    ''' Must be a frmMain, because btnOK_Click casts it to that type before calling into it.
    ''' </summary>
    Public WriteOnly Property pForm() As Form
        Set(ByVal value As Form)
            m_pForm = value
        End Set
    End Property

    Public WriteOnly Property WorkbookView() As WorkbookView
        Set(ByVal value As WorkbookView)
            m_WorkbookView = value
        End Set
    End Property

    ''' <summary>
    ''' Index into TabControl1.TabPages in the order Terminology, Headings, FY/HD Term, Score
    ''' Weight, Colour Scale. For example, 3 opens Score Weight. Setting it replaces the
    ''' SelectedIndex the layout gives.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal value As Integer)
            TabControl1.SelectedTab = TabControl1.TabPages.Item(value)
        End Set
    End Property

    ''' <summary>
    ''' The order here matters. The comboboxes are filled after both dates are read.
    ''' InitializeScoreWeightPanel must create the weight textboxes before SetScoreWeightMode, whose
    ''' checkbox change fills them. Any exception is shown in a message box, and the form still
    ''' opens with whatever was loaded.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_WorkbookView.GetLock()
        Try
            Me.Text = "Options"
            ' Cells(row, column) is zero-based, so this is the top-left cell. Text is its
            ' displayed string, trimmed the same way btnOK_Click trims before comparing.
            Me.CompanyNameTextBox.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(0, 0).Text)
            InitializeTextBoxes()
            ' The historical-data pickers stay hidden until btnHDWarning_Click has shown its
            ' warning.
            Me.HDMonthComboBox.Visible = False
            Me.HDYearComboBox.Visible = False
            InitializeComboBoxes()
            InitializeScoreWeightPanel()
            SetScoreWeightMode()
            InitializeColorScalePanel()
            InitializeActualAndTarget()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmTools_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' M37 and M38 hold the words used for Actual and Target. btnOK_Click refuses blanks and writes
    ''' both back to the same cells.
    ''' </summary>
    Private Sub InitializeActualAndTarget()
        m_WorkbookView.GetLock()
        Try
            ActualTextBox.Text = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M37").Value)
            TargetTextBox.Text = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M38").Value)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitializeActualAndTarget", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Thresholds are stored as fractions and shown as percentages, so 0.9 in J37 shows as 90.
    ''' Yellow's read-only upper bound is filled from the same cell as Green's lower bound, and
    ''' GreenGTTextBox_TextChanged keeps the two equal afterwards.
    ''' </summary>
    Private Sub InitializeColorScalePanel()
        m_WorkbookView.GetLock()
        Try
            ' Uses the global TermTarget, so the Target word must already be loaded when the form
            ' opens.
            Me.GroupBox6.Text = "% of " & TermTarget
            Me.GreenGTTextBox.Text = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J37").Value * 100)
            Me.YellowGTTextBox.Text = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J38").Value * 100)
            Me.YellowLTTextBox.Text = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J37").Value * 100)
            ' Set only after the three boxes are filled, so assigning them above did not trigger
            ' warnings.
            ColorScaleDefaultSets = True
            ExpColorRichTextBox.BackColor = Color.LightYellow
            ExpColorRichTextBox.Text = "These assumptions dictate the colour that appears when the TRAFFIC LIGHTS button is selected in the DATA window. Modify so that the KPI’s are coloured Green, Red or Yellow depending on your preferences." & vbNewLine & vbNewLine & _
                "How to handle expense KPI's:" & vbNewLine & _
                vbNewLine & _
                "Please note that if you have indicated in the SETUP window that the KPI (Key performance indicator) is an Expense then the program will automatically ignore the above colour setting assumptions and assign any KPI greater than budget (100%) as red and anything below this level as green."
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitializeColorScale", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Scans sheet rows 3 to 22 (offsets 0 to 19) and adds a label and a weight textbox for each
    ''' row flagged 1 in column 37. It stacks the visible rows with no gaps and sizes ScrWPanel to
    ''' fit them. It shows VScrollBar1 only when that panel is taller than MainPanel.
    ''' </summary>
    Private Sub InitializeScoreWeightPanel()
        Dim ctrl As Control
        Dim i, iValue As Integer
        Dim j As Integer
        Dim lblText As Label
        Dim txtWeight As TextBox


        m_WorkbookView.GetLock()
        Try

            ArrListWeight = New ArrayList(20)

            ' MainPanel is 369 wide, which makes this panel 329. The panel is centred 20 in from
            ' the left, leaving room for the scrollbar docked on the right.
            ScrWPanel.Width = MainPanel.Width - 40
            For i = 0 To 19
                'check whether the program is on particular row
                If CInt(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + i, 37).Value) = 1 Then ' i.e. this row is visible
                    ' j counts only visible rows, so a hidden KPI row leaves no gap. Visible row k
                    ' has its top at 10 + (k - 1) * (height + 10).
                    j += 1
                    'adding textbox
                    txtWeight = New TextBox
                    ' The tag is the text "TextBox" followed by the row offset, for example
                    ' "TextBox12". Later code strips the 7-character prefix and adds 3 to find
                    ' sheet row 15. Any change to this format must also be made in btnOK_Click and
                    ' UseDefaultCheckBox_CheckedChanged.
                    txtWeight.Tag = "TextBox" + i.ToString
                    KPIWeightTextBox_Height = txtWeight.Height
                    txtWeight.TextAlign = HorizontalAlignment.Center
                    txtWeight.Width = 35
                    'adding labels for KPIs
                    lblText = New Label
                    lblText.Tag = "Label" + i.ToString
                    lblText.AutoSize = False
                    lblText.BorderStyle = BorderStyle.FixedSingle
                    ' Column 37 flags the row and column 35 gives the KPI name shown beside its
                    ' weight.
                    lblText.Text = m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + i, 35).Value
                    lblText.TextAlign = ContentAlignment.MiddleLeft
                    lblText.Width = 180
                    lblText.Height = KPIWeightTextBox_Height
                    ' With a textbox height of 21 the pitch is 31, so the third visible row's
                    ' label and textbox both sit at y 72.
                    lblText.Location = New Point(30, 10 + (j - 1) * (KPIWeightTextBox_Height + 10))
                    txtWeight.Location = New Point(260, 10 + (j - 1) * (KPIWeightTextBox_Height + 10))


                    ' Wired per textbox, so the total is recomputed after any edit, including the
                    ' fills made by UseDefaultCheckBox_CheckedChanged.
                    AddHandler txtWeight.TextChanged, AddressOf KPIWeightTextBox_TextChanged
                    ScrWPanel.Controls.Add(lblText)
                    ScrWPanel.Controls.Add(txtWeight)

                End If

            Next


            ' The new textboxes are still empty here. The total therefore becomes "0" when at
            ' least one KPI row exists and stays blank when none does. The real total arrives once
            ' the weights are filled.
            For i = 0 To ScrWPanel.Controls.Count - 1
                ctrl = ScrWPanel.Controls.Item(i)
                If ctrl.Tag.StartsWith("TextBox") Then
                    If String.IsNullOrEmpty(ctrl.Text) Then
                        iValue = 0
                    Else
                        iValue = CInt(ctrl.Text)
                    End If
                    If String.IsNullOrEmpty(TotalTextBox.Text) Then
                        TotalTextBox.Text = CStr(0 + iValue)
                    Else
                        TotalTextBox.Text = CStr(CInt(TotalTextBox.Text) + iValue)
                    End If
                End If
            Next

            ScrWPanelY = 0
            ScrWPanel.Location = New Point((MainPanel.Width - ScrWPanel.Width) / 2, ScrWPanelY)
            ' The height covers every row plus the top margin. For example, 5 visible rows at
            ' pitch 31 give 10 + 5 * 31 = 165.
            ScrWPanel.Size = New Size(ScrWPanel.Width, 10 + j * (KPIWeightTextBox_Height + 10))

            If ScrWPanel.Height > MainPanel.Height Then
                ' Maximum is chosen so that the highest value a user can scroll to, Maximum -
                ' LargeChange + 1, brings the last row into view. For 5 rows at pitch 31 in the
                ' 100-high MainPanel: 31 * (6 - 100 / 31) + 10 = 96, the reachable value is 66,
                ' and the panel spans -66 to 99.
                VScrollBar1.Maximum = (KPIWeightTextBox_Height + 10) * (j - MainPanel.Height / (KPIWeightTextBox_Height + 10) + 1) + 10
                VScrollBar1.LargeChange = KPIWeightTextBox_Height + 10
                VScrollBar1.SmallChange = KPIWeightTextBox_Height + 10
                VScrollBar1.Visible = True
            Else
                VScrollBar1.Visible = False
            End If

            ExpScoreRichTextBox.BackColor = Color.LightYellow
            ExpScoreRichTextBox.Text = "The total score is made up of the sum of all the KPI’s (Key Performance Indicator) multiplied by the % of target. If you leave the DEFAULT check box ticked then it will assign an equal value to all KPI’s. In many cases however you may have a dominant KPI that if achieved represents a more significant achievement than any other KPI. If you wish to change the weighting so this is taken into account. Untick the DEFAULT check box and change the weighting for each of the KPI’s. Please note that the total score needs to equal 100." & vbCrLf & _
                 vbCrLf & _
                 "How to handle expense KPI's:" & vbNewLine & _
                 vbNewLine & _
                 "The total score calculation does not take into account any preferential treatment for an expense KPI. If you wish to remove the inclusion of an expense KPI set the weighting to 0."

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitializeScoreWeightPanel", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the total from scratch over every weight textbox on each change, so the order of
    ''' edits never matters. Any total other than exactly 100 is shown in red.
    ''' </summary>
    Private Sub KPIWeightTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrl As Control
        Dim i, iValue As Integer
        Dim total As Integer
        Me.TotalTextBox.Text = "" ' To avoid duplication

        For i = 0 To Me.ScrWPanel.Controls.Count - 1
            ctrl = Me.ScrWPanel.Controls.Item(i)
            If ctrl.Tag.StartsWith("TextBox") Then
                If String.IsNullOrEmpty(ctrl.Text) Then
                    iValue = 0
                Else
                    If IsNumeric(ctrl.Text) Then
                        iValue = CInt(ctrl.Text)
                    Else
                        MessageBox.Show("Please, Enter a numeric value.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        ' Clearing the box raises this handler again. The outer pass then finishes
                        ' and writes its own total last.
                        ctrl.Text = ""
                        iValue = 0
                    End If
                End If
                total += iValue
            End If
        Next
        Me.TotalTextBox.Text = CStr(total)
        If total = 100 Then
            Me.TotalTextBox.BackColor = Color.White
        Else
            Me.TotalTextBox.BackColor = Color.Red
        End If
    End Sub
    ''' <summary>
    ''' AR1 holds 1 for default weights; btnOK_Click writes 2 for custom weights. Setting Checked
    ''' raises UseDefaultCheckBox_CheckedChanged only when the state actually changes from
    ''' unchecked, so for custom weights that handler, which fills the weight textboxes, is called
    ''' directly.
    ''' </summary>
    Private Sub SetScoreWeightMode()
        m_WorkbookView.GetLock()
        Try
            If CInt(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("AR1").Value) = 1 Then
                Me.UseDefaultCheckBox.Checked = True
            Else
                Me.UseDefaultCheckBox.Checked = False
                UseDefaultCheckBox_CheckedChanged(Me.UseDefaultCheckBox, EventArgs.Empty)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateScoreWeight", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Both dates must be read before UpdateFYComboBox selects the FY year. That selection raises
    ''' FYYearComboBox_SelectedIndexChanged, which builds the hidden HD pickers and
    ''' HDComboStartDate.
    ''' </summary>
    Private Sub InitializeComboBoxes()
        GetCurFYStartDate()
        GetCurHDStartDate()
        UpdateFYComboBox()
        UpdateVarianceComboBox()
    End Sub
    ''' <summary>
    ''' Each heading box maps to one cell. btnOK_Click compares against and writes to exactly these
    ''' cells.
    ''' </summary>
    Private Sub InitializeTextBoxes()
        m_WorkbookView.GetLock()
        Try

            'Populate the Comment text boxes
            CommentTextBox1.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E24").Text)
            CommentTextBox2.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F24").Text)
            CommentTextBoxNextPlan.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E28").Text)
            CommentTextBox3.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E29").Text)
            CommentTextBox4.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F29").Text)
            CommentTextBox5.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E38").Text)
            CommentTextBox6.Text = Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F38").Text)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitializeTextBoxes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Joins the two Setup cell values as strMonth, a hyphen and strYear, then hands the string to
    ''' AlterDateString. On any failure the message is shown and CurFYStartDate keeps its previous
    ''' value.
    ''' </summary>
    Private Sub GetCurFYStartDate()
        m_WorkbookView.GetLock()
        Try
            Dim strMonth As String
            Dim strYear As String

            With m_WorkbookView.ActiveWorkbook.Worksheets("Setup")
                strYear = (.Cells(41, 6).Value).ToString
                strMonth = (.Cells(38, 7).Value).ToString
            End With


            Me.CurFYStartDate = AlterDateString(strMonth & "-" & strYear)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetCurFYDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as GetCurFYStartDate, using two Setup cells in column 23.
    ''' </summary>
    Private Sub GetCurHDStartDate()
        m_WorkbookView.GetLock()
        Try
            Dim strMonth As String
            Dim strYear As String

            With m_WorkbookView.ActiveWorkbook.Worksheets("Setup")
                strYear = (.Cells(5, 23).Value).ToString
                strMonth = (.Cells(7, 23).Value).ToString
            End With


            Me.CurHDStartDate = AlterDateString(strMonth & "-" & strYear)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetCurHDDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both FY lists. The year list runs for six years from the HD start year, so an HD
    ''' start in 2010 offers 2010 to 2015.
    ''' </summary>
    Private Sub UpdateFYComboBox()
        Dim i As Integer
        With Me.FYMonthComboBox
            .Items.Clear()
            .Items.Add("January")
            .Items.Add("February")
            .Items.Add("March")
            .Items.Add("April")
            .Items.Add("May")
            .Items.Add("June")
            .Items.Add("July")
            .Items.Add("August")
            .Items.Add("September")
            .Items.Add("October")
            .Items.Add("November")
            .Items.Add("December")
        End With
        With Me.FYYearComboBox
            .Items.Clear()
            For i = 0 To 5
                .Items.Add((Me.CurHDStartDate.Year + i).ToString())
            Next
        End With
        ' Month index 0 is January, hence the minus 1.
        Me.FYMonthComboBox.SelectedIndex = Me.CurFYStartDate.Month - 1
        ' Selection is matched by year text. A change raises FYYearComboBox_SelectedIndexChanged
        ' unless IsFromHDComboBox is set.
        Me.FYYearComboBox.SelectedItem = Me.CurFYStartDate.Year.ToString()
    End Sub
    ''' <summary>
    ''' Index 0 means "% of" plus the current Target word, and index 1 means Variance. The index
    ''' itself is what is stored in the Setup sheet.
    ''' </summary>
    Private Sub UpdateVarianceComboBox()
        m_WorkbookView.GetLock()

        Try
            With Me.VarianceComboBox
                .Items.Clear()
                .Items.Add("% of " & TermTarget)
                .Items.Add("Variance")
            End With
            With m_WorkbookView.ActiveWorkbook.Worksheets("Setup")
                VarianceComboBox.SelectedIndex = CInt((.Cells(46, 7).Value).ToString)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateVarianceComboBox", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' HD lists span six years ending at the FY year. This keeps any pick within the range
    ''' btnOK_Click accepts from HDComboStartDate.
    ''' </summary>
    Private Sub UpdateHDComboBox()
        Dim i As Integer
        With Me.HDMonthComboBox
            .Items.Clear()
            .Items.Add("January")
            .Items.Add("February")
            .Items.Add("March")
            .Items.Add("April")
            .Items.Add("May")
            .Items.Add("June")
            .Items.Add("July")
            .Items.Add("August")
            .Items.Add("September")
            .Items.Add("October")
            .Items.Add("November")
            .Items.Add("December")
        End With

        ' The "month-year" string is implicitly converted to a Date. With an FY year of 2012 the
        ' string carries 2007, and the list below then starts at that year.
        Me.HDComboStartDate = CStr(Me.CurFYStartDate.Month) & "-" & CStr(Me.CurFYStartDate.Year - 5)
        With Me.HDYearComboBox
            .Items.Clear()
            For i = 0 To 5
                .Items.Add((Me.HDComboStartDate.Year + i).ToString())
            Next
        End With
        ' Selecting here raises HDYearComboBox_SelectedIndexChanged. Because IsFromFYComboBox is
        ' set, that handler only clears the flag.
        Me.HDMonthComboBox.SelectedIndex = Me.CurHDStartDate.Month - 1
        Me.HDYearComboBox.SelectedItem = CStr(Me.CurHDStartDate.Year)
    End Sub

    ''' <summary>
    ''' Saves in a fixed order: company name, headings, dates and variance, weights, colour scale,
    ''' terminology. Each failed check shows a message and returns with the dialog still open, but
    ''' cells written by earlier sections stay written. Finally releases the lock on every path, and
    ''' only a complete pass reaches Close.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strMonth As String
        Dim strYear As String
        Dim CurDate As Date
        m_WorkbookView.GetLock()
        Try
            'Company Name
            If String.IsNullOrEmpty(Trim(Me.CompanyNameTextBox.Text)) Then
                MessageBox.Show("Please, enter the company name in the above box.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            ' Both sides are trimmed, so changes only in leading or trailing spaces count as no
            ' change.
            If Trim(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(0, 0).Text) <> Trim(Me.CompanyNameTextBox.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(0, 0).Value = Trim(Me.CompanyNameTextBox.Text)
                IsScoreCardModified = True
            End If

            ' The heading cells below are written while protection is lifted, and protection is
            ' restored right after them.
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
            'Heading Comment Text
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E24").Text <> Trim(Me.CommentTextBox1.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E24").Value = Trim(Me.CommentTextBox1.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F24").Text <> Trim(Me.CommentTextBox2.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F24").Value = Trim(Me.CommentTextBox2.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E28").Text <> Trim(Me.CommentTextBoxNextPlan.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E28").Value = Trim(Me.CommentTextBoxNextPlan.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E29").Text <> Trim(Me.CommentTextBox3.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E29").Value = Trim(Me.CommentTextBox3.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F29").Text <> Trim(Me.CommentTextBox4.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F29").Value = Trim(Me.CommentTextBox4.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E38").Text <> Trim(Me.CommentTextBox5.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("E38").Value = Trim(Me.CommentTextBox5.Text)
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F38").Text <> Trim(Me.CommentTextBox6.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("F38").Value = Trim(Me.CommentTextBox6.Text)
                IsScoreCardModified = True
            End If
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")

            'Finanacial Year & Historical Data
            strMonth = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(5, 23).Value)
            ' The current data-sheet date is built month-first from two ScorecardCurrent cells in
            ' column 23 and passed to AlterDateString.
            strYear = CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(2, 23).Value)
            CurDate = AlterDateString(strMonth & "-" & strYear)
            ' The combo texts form strings such as "April-2012" for CDate. The HD pickers always
            ' have a selection because loading the FY year built them.
            Me.CurFYStartDate = CDate(Me.FYMonthComboBox.SelectedItem.ToString() & "-" & FYYearComboBox.SelectedItem.ToString())
            Me.CurHDStartDate = CDate(Me.HDMonthComboBox.SelectedItem.ToString() & "-" & HDYearComboBox.SelectedItem.ToString())
            ' Same month, five years after the HD start. For example, January 2010 gives an end
            ' year of 2015.
            Dim HDEndDate As Date = CStr(Me.CurHDStartDate.Month) & "-" & CStr(Me.CurHDStartDate.Year + 5)

            ' Four ordering rules follow: HD start is not after the FY start, HD start is not
            ' after the current date, HD start is not before HDComboStartDate, and the FY start is
            ' not after HDEndDate. For example, an HD start of January 2010 with an FY start of
            ' April 2015 fails the last rule.
            If Me.CurFYStartDate < Me.CurHDStartDate Then
                MessageBox.Show("The Financial Year start date can not be less than the start date for your historical data", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If CurDate < Me.CurHDStartDate Then
                MessageBox.Show("The Current date in the data sheet can not be less than the start date for your historical data", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If Me.CurHDStartDate < Me.HDComboStartDate Then
                MessageBox.Show("The currenly selected date for Historical Data should be greater than " & Me.HDComboStartDate.ToShortDateString, MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If Me.CurFYStartDate > HDEndDate Then
                MessageBox.Show("The currenly selected date for Financial Year should be less than " & HDEndDate.ToShortDateString, MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            Dim i As Integer
            Dim iDiff As Integer = 0
            Dim IsVarianceModified As Boolean
            Dim oFrm As frmMain
            If IsWorkSheetProtected Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
                m_WorkbookView.ActiveWorkbook.Worksheets("Setup").Unprotect("<sheet-password>")
            End If
            With m_WorkbookView.ActiveWorkbook.Worksheets("Setup")
                ' Each Setup cell is written only when it differs, so IsScoreCardModified stays
                ' false for an unchanged setting.
                If .Cells(38, 7).Value <> Me.FYMonthComboBox.SelectedItem Then
                    .Cells(38, 7).Value = Me.FYMonthComboBox.SelectedItem
                    IsScoreCardModified = True
                End If
                If .Cells(41, 6).Value <> Me.FYYearComboBox.SelectedItem Then
                    .Cells(41, 6).Value = Me.FYYearComboBox.SelectedItem
                    IsScoreCardModified = True
                End If
                If .Cells(7, 23).Value <> Me.HDMonthComboBox.SelectedItem Then
                    .Cells(7, 23).Value = Me.HDMonthComboBox.SelectedItem
                    IsScoreCardModified = True
                End If
                If .Cells(5, 23).Value <> Me.HDYearComboBox.SelectedItem Then
                    .Cells(5, 23).Value = Me.HDYearComboBox.SelectedItem
                    IsScoreCardModified = True
                End If
                ' Writes the six years from the HD start into rows 6 to 11 of column 29. iDiff
                ' records which of them matches the current date's year, and stays 0 when none
                ' does.
                For i = 0 To 5
                    If (Me.CurHDStartDate.Year + i) = CurDate.Year Then
                        iDiff = i
                    End If
                    m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(i + 6, 29).Value = Me.CurHDStartDate.Year + i
                Next

                ' Stored 1-based. For example, an HD start of 2010 and a current year of 2013 give
                ' 4.
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(2, 24).Value = iDiff + 1
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(5, 24).Value = CurDate.Month

                If .Cells(46, 7).Value <> VarianceComboBox.SelectedIndex Then
                    .Cells(46, 7).Value = VarianceComboBox.SelectedIndex
                    IsScoreCardModified = True
                    IsVarianceModified = True
                End If


            End With
            If IsWorkSheetProtected Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
                m_WorkbookView.ActiveWorkbook.Worksheets("Setup").Protect("<sheet-password>")
            End If

            ' Runs after protection is restored, so the main form reloads its data page from the
            ' saved variance choice.
            If IsVarianceModified Then
                oFrm = m_pForm
                oFrm.Reload_DataPage()
            End If

            'Score Weight
            Dim ctrl As Control
            If UseDefaultCheckBox.Checked = False Then
                ' Custom weights must total exactly 100. TotalTextBox is trusted here because
                ' every weight edit recomputes it.
                If CInt(Me.TotalTextBox.Text) <> 100 Then      'Total of weights must equals 100
                    MessageBox.Show("Total of weights must equal 100." & vbNewLine & "Please, re-enter weights.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return
                End If

                If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
                ' 2 marks custom weights, and SetScoreWeightMode reads anything other than 1 as
                ' custom.
                If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("AR1").Value <> 2 Then
                    m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("AR1").Value = 2
                    IsScoreCardModified = True
                End If

                Dim iValue As Integer
                Dim KPIRow As Integer

                For i = 0 To ScrWPanel.Controls.Count - 1
                    ctrl = ScrWPanel.Controls.Item(i)
                    Dim strCtrlTag As String = CStr(ctrl.Tag)
                    If strCtrlTag.StartsWith("TextBox") Then
                        If String.IsNullOrEmpty(ctrl.Text) Then
                            iValue = 0
                        Else
                            iValue = CInt(ctrl.Text)
                        End If
                        ' Recovers the sheet row from the tag. "TextBox12" gives 3 + 12 = 15, and
                        ' the weight goes into column 38 of that row.
                        KPIRow = 3 + CInt(strCtrlTag.Substring(7, strCtrlTag.Length - 7))

                        ' An empty weight box is saved as 0, which drops that KPI from the total
                        ' score.
                        If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(KPIRow, 38).Value <> iValue Then
                            m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(KPIRow, 38).Value = iValue
                            IsScoreCardModified = True
                        End If
                    End If
                Next

                If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
            Else    'Use Default
                ' In default mode only the AR1 flag is written. The column 41 defaults shown in
                ' the boxes are not copied into column 38.
                If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
                If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("AR1").Value <> 1 Then
                    m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("AR1").Value = 1
                    IsScoreCardModified = True
                End If
                If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
            End If

            'Color Scale
            Dim intGreat As Integer
            Dim intLess As Integer
            ' A blank threshold counts as 0.
            If String.IsNullOrEmpty(Me.GreenGTTextBox.Text) Then
                intGreat = 0
            Else
                intGreat = CInt(Me.GreenGTTextBox.Text)
            End If
            If String.IsNullOrEmpty(Me.YellowGTTextBox.Text) Then
                intLess = 0
            Else
                intLess = CInt(Me.YellowGTTextBox.Text)
            End If

            ' Only these two yellow rules stop the save. A green value above 100 is shown only as
            ' a warning label by the TextChanged handler.
            If intLess > intGreat Then
                MessageBox.Show("The scale for Yellow cannot exceed the scale for Green.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If intLess < 0 Then
                MessageBox.Show("The scale for Yellow cannot be less than 0.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
            ' Stored as a fraction. The / operator yields a Double, so 90 becomes 0.9.
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J37").Value <> intGreat / 100 Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J37").Value = intGreat / 100
                IsScoreCardModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J38").Value <> intLess / 100 Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("J38").Value = intLess / 100
                IsScoreCardModified = True
            End If
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")


            'Actual & Target
            Dim IsActualAndTargetModified As Boolean
            ' Blank terminology is rejected here, after the earlier sections have already been
            ' saved.
            If String.IsNullOrEmpty(Trim(ActualTextBox.Text)) Then
                MessageBox.Show("The terminology for Actual is blank." & vbNewLine & "Please, enter a word for Actual.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If String.IsNullOrEmpty(Trim(TargetTextBox.Text)) Then
                MessageBox.Show("The terminology for Target is blank." & vbNewLine & "Please, enter a word for Target.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            End If
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Unprotect("<sheet-password>")
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M37").Value <> Trim(ActualTextBox.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M37").Value = Trim(ActualTextBox.Text)
                IsScoreCardModified = True
                IsActualAndTargetModified = True
            End If
            If m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M38").Value <> Trim(TargetTextBox.Text) Then
                m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M38").Value = Trim(TargetTextBox.Text)
                IsScoreCardModified = True
                IsActualAndTargetModified = True
            End If
            If IsWorkSheetProtected Then m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Protect("<sheet-password>")
            ' The globals are refreshed from the cells before the main form repopulates its combo
            ' boxes, which read the new words. Its chart and bulk-data selections are then reset
            ' to fixed indices.
            If IsActualAndTargetModified Then
                TermActual = m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M37").Value
                TermTarget = m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells("M38").Value
                Dim oMainForm As frmMain
                oMainForm = m_pForm
                oMainForm.PopulateComboBoxes()
                oMainForm.PopulateComboBoxesOfReport()
                oMainForm.ShowKPIChartsToolStripComboBox.SelectedIndex = 3
                oMainForm.ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0
                oMainForm.BulkDataToolStripComboBox.SelectedIndex = 0
            End If

            ' Closes without setting DialogResult. Only Cancel sets it explicitly.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Sub

    Private Sub SaveTerminologyOptions()
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveTerminologyOptions", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Writes nothing itself. Cells saved by an earlier OK that stopped at a later check remain
    ''' saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The HD pickers are shown only after this warning, since they start hidden on Load.
    ''' </summary>
    Private Sub btnHDWarning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHDWarning.Click
        MessageBox.Show("Do not change this date if you have already entered any data into the program." & vbCrLf & " Changing this date will displace any data that you already have entered.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Me.HDMonthComboBox.Visible = True
        Me.HDYearComboBox.Visible = True
    End Sub
    ''' <summary>
    ''' A user or load-time change of FY year sets the new FY start and rebuilds the HD range around
    ''' it. The Else branch runs when UpdateFYComboBox was called from the HD handler, and it only
    ''' consumes that handler's flag.
    ''' </summary>
    Private Sub FYYearComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FYYearComboBox.SelectedIndexChanged
        If Me.IsFromHDComboBox = False Then
            Me.CurFYStartDate = CDate(Me.FYMonthComboBox.SelectedItem.ToString() & "-" & FYYearComboBox.SelectedItem.ToString())
            IsFromFYComboBox = True
            UpdateHDComboBox()
        Else
            IsFromHDComboBox = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the FY handler. An HD year change rebuilds the FY year list so it starts at the
    ''' new HD year.
    ''' </summary>
    Private Sub HDYearComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDYearComboBox.SelectedIndexChanged
        If Me.IsFromFYComboBox = False Then
            Me.CurHDStartDate = CDate(Me.HDMonthComboBox.SelectedItem.ToString() & "-" & HDYearComboBox.SelectedItem.ToString())
            IsFromHDComboBox = True
            UpdateFYComboBox()
        Else
            IsFromFYComboBox = False
        End If
    End Sub
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        ' ScrWPanelY is 0, so the panel's top is simply minus the scroll value. For example, a
        ' value of 66 puts it at -66.
        Dim newYPosition As Integer = Me.ScrWPanelY - e.NewValue
        Me.ScrWPanel.Location = New Point((Me.MainPanel.Width - Me.ScrWPanel.Width) / 2, newYPosition)
    End Sub

    Private Sub MainPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPanel.Click
        ' Focus makes MainPanel the control that receives MouseWheel events. A click on ScrWPanel
        ' does the same.
        Me.MainPanel.Focus()
    End Sub

    ''' <summary>
    ''' Each wheel notch moves one row pitch, clamped between Minimum and Maximum minus one pitch
    ''' (96 - 31 = 65 in the five-row example). Setting Value does not raise the Scroll event, so
    ''' the scroll handler is called directly with built arguments.
    ''' </summary>
    Private Sub MainPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainPanel.MouseWheel
        If Me.VScrollBar1.Visible Then
            Dim newValue As Integer
            If e.Delta < 0 Then
                newValue = Me.VScrollBar1.Value + (KPIWeightTextBox_Height + 10)
                If newValue > Me.VScrollBar1.Maximum - (KPIWeightTextBox_Height + 10) Then newValue = Me.VScrollBar1.Maximum - (KPIWeightTextBox_Height + 10)
            Else
                newValue = Me.VScrollBar1.Value - (KPIWeightTextBox_Height + 10)
                If newValue < Me.VScrollBar1.Minimum Then newValue = Me.VScrollBar1.Minimum
            End If
            Me.VScrollBar1.Value = newValue
            Dim e1 As New ScrollEventArgs(ScrollEventType.SmallIncrement, newValue, ScrollOrientation.VerticalScroll)
            VScrollBar1_Scroll(Me.VScrollBar1, e1)
        End If

    End Sub

    Private Sub ScrWPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrWPanel.Click
        Me.MainPanel.Focus()
    End Sub

    ''' <summary>
    ''' When checked, fills each weight box from column 41 as read-only defaults. When unchecked,
    ''' fills each box from the saved custom weight in column 38 and lets the user edit it. Each
    ''' fill raises KPIWeightTextBox_TextChanged and recomputes the total.
    ''' </summary>
    Private Sub UseDefaultCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseDefaultCheckBox.CheckedChanged

        m_WorkbookView.GetLock()
        Try
            Dim ctrl As Control
            Dim i As Integer

            If Me.UseDefaultCheckBox.Checked Then
                Me.TotalTextBox.Enabled = False
            Else
                Me.TotalTextBox.Enabled = True
            End If


            For i = 0 To Me.ScrWPanel.Controls.Count - 1
                ctrl = Me.ScrWPanel.Controls.Item(i)
                If ctrl.Tag.StartsWith("TextBox") Then
                    If Me.UseDefaultCheckBox.Checked Then
                        ' The row comes from the tag the same way as in btnOK_Click. An empty cell
                        ' becomes 0.
                        If String.IsNullOrEmpty(CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + CInt(ctrl.Tag.Substring(7, ctrl.Tag.Length - 7)), 41).Value)) Then
                            ctrl.Text = CStr(0)
                        Else
                            ctrl.Text = CStr(CInt(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + CInt(ctrl.Tag.Substring(7, ctrl.Tag.Length - 7)), 41).Value))
                        End If

                        ctrl.Enabled = False
                    Else
                        If String.IsNullOrEmpty(CStr(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + CInt(ctrl.Tag.Substring(7, ctrl.Tag.Length - 7)), 38).Value)) Then
                            ctrl.Text = CStr(0)
                        Else
                            ctrl.Text = CStr(CInt(m_WorkbookView.ActiveWorkbook.Worksheets("ScorecardCurrent").Cells(3 + CInt(ctrl.Tag.Substring(7, ctrl.Tag.Length - 7)), 38).Value))

                        End If

                        ctrl.Enabled = True
                    End If
                End If
            Next

            ' In default mode the total shown is fixed at 100, whatever the default cells add up
            ' to.
            If Me.UseDefaultCheckBox.Checked Then
                Me.TotalTextBox.Text = CStr(100)
                Me.TotalTextBox.BackColor = Color.White
            End If

        Finally
            m_WorkbookView.ReleaseLock()
        End Try

    End Sub

    Private Sub TotalTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalTextBox.GotFocus
        ' Moves focus straight off the box, so the total can only be changed by code.
        Me.MainPanel.Focus()
    End Sub

    
    Private Sub GreenLTTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.GroupBox6.Focus()
    End Sub


    Private Sub GreenGTTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GreenGTTextBox.TextChanged

        ' Ignored while loading. Afterwards a non-numeric entry is cleared, which raises this
        ' handler again with empty text treated as 0.
        If ColorScaleDefaultSets = True Then
            Dim intGreat As Integer
            Dim intLess As Integer

            If String.IsNullOrEmpty(Me.GreenGTTextBox.Text) = False Then
                If IsNumeric(Me.GreenGTTextBox.Text) = False Then
                    MessageBox.Show("Please, Enter a numeric value.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.GreenGTTextBox.Text = ""
                End If
            End If
            ' Keeps Yellow's upper bound equal to Green's lower bound, so the two bands always
            ' meet.
            Me.YellowLTTextBox.Text = Me.GreenGTTextBox.Text
            If String.IsNullOrEmpty(Me.GreenGTTextBox.Text) Then
                intGreat = 0
            Else
                intGreat = CInt(Me.GreenGTTextBox.Text)
            End If
            If String.IsNullOrEmpty(Me.YellowGTTextBox.Text) Then
                intLess = 0
            Else
                intLess = CInt(YellowGTTextBox.Text)
            End If
            ' A green value above 100 is reported first, ahead of the ordering check. These are
            ' warnings only, and btnOK_Click does its own checks.
            If intGreat > 100 Then
                WarningLabel.Text = "The scale for Green cannot exceed 100%."
                WarningLabel.Visible = True
            ElseIf intGreat < intLess Then
                WarningLabel.Text = "The scale for Yellow cannot exceed the scale for Green."
                WarningLabel.Visible = True
            Else
                WarningLabel.Text = ""
                WarningLabel.Visible = False
            End If
        End If

    End Sub

    Private Sub YellowGTTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YellowGTTextBox.TextChanged
        ' Same pattern as the green handler, but warns when yellow exceeds green or falls below 0.
        ' These warnings block nothing, and the real checks are repeated in btnOK_Click.
        If ColorScaleDefaultSets = True Then
            Dim intGreat As Integer
            Dim intLess As Integer

            If String.IsNullOrEmpty(Me.YellowGTTextBox.Text) = False Then
                If IsNumeric(Me.YellowGTTextBox.Text) = False Then
                    MessageBox.Show("Please, Enter a numeric value.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.YellowGTTextBox.Text = ""
                End If
            End If
            If String.IsNullOrEmpty(Me.GreenGTTextBox.Text) Then
                intGreat = 0
            Else
                intGreat = CInt(Me.GreenGTTextBox.Text)
            End If
            If String.IsNullOrEmpty(Me.YellowGTTextBox.Text) Then
                intLess = 0
            Else
                intLess = CInt(Me.YellowGTTextBox.Text)
            End If
            If intLess > intGreat Then
                WarningLabel.Text = "The scale for Yellow cannot exceed the scale for Green"
                WarningLabel.Visible = True
            ElseIf intLess < 0 Then
                WarningLabel.Text = "The scale for Yellow cannot be less than 0."
                WarningLabel.Visible = True
            Else
                WarningLabel.Text = ""
                WarningLabel.Visible = False
            End If
        End If
    End Sub

End Class
