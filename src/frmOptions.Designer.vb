<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TerminologyTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TargetTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ActualTextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CompanyNameTextBox = New System.Windows.Forms.TextBox
        Me.HeadingsTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.CommentTextBox6 = New System.Windows.Forms.TextBox
        Me.CommentTextBox5 = New System.Windows.Forms.TextBox
        Me.CommentTextBox4 = New System.Windows.Forms.TextBox
        Me.CommentTextBox3 = New System.Windows.Forms.TextBox
        Me.CommentTextBoxNextPlan = New System.Windows.Forms.TextBox
        Me.CommentTextBox2 = New System.Windows.Forms.TextBox
        Me.CommentTextBox1 = New System.Windows.Forms.TextBox
        Me.FYHDTermTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnHDWarning = New System.Windows.Forms.Button
        Me.HDYearComboBox = New System.Windows.Forms.ComboBox
        Me.HDMonthComboBox = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.VarianceComboBox = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FYYearComboBox = New System.Windows.Forms.ComboBox
        Me.FYMonthComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ScoreWeightTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.ExpScoreRichTextBox = New System.Windows.Forms.RichTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TotalTextBox = New System.Windows.Forms.TextBox
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ScrWPanel = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.UseDefaultCheckBox = New System.Windows.Forms.CheckBox
        Me.ColorScaleTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.YellowLTTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.YellowGTTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GreenGTTextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ExpColorRichTextBox = New System.Windows.Forms.RichTextBox
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TerminologyTabPage.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.HeadingsTabPage.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.FYHDTermTabPage.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ScoreWeightTabPage.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ColorScaleTabPage.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(393, 339)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(393, 339)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(393, 339)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 4
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(387, 293)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TerminologyTabPage, Me.HeadingsTabPage, Me.FYHDTermTabPage, Me.ScoreWeightTabPage, Me.ColorScaleTabPage})
        Me.TabControl1.TextTips = True
        '
        'TerminologyTabPage
        '
        Me.TerminologyTabPage.BackColor = System.Drawing.Color.White
        Me.TerminologyTabPage.Controls.Add(Me.GroupBox8)
        Me.TerminologyTabPage.Controls.Add(Me.GroupBox1)
        Me.TerminologyTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.Location = New System.Drawing.Point(1, 24)
        Me.TerminologyTabPage.Name = "TerminologyTabPage"
        Me.TerminologyTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.Selected = False
        Me.TerminologyTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.TerminologyTabPage.Size = New System.Drawing.Size(385, 268)
        Me.TerminologyTabPage.TabIndex = 7
        Me.TerminologyTabPage.Title = "Terminology"
        Me.TerminologyTabPage.ToolTip = "Terminology"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TargetTextBox)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.ActualTextBox)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 67)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(369, 90)
        Me.GroupBox8.TabIndex = 6
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Terminology"
        '
        'TargetTextBox
        '
        Me.TargetTextBox.Location = New System.Drawing.Point(75, 51)
        Me.TargetTextBox.Name = "TargetTextBox"
        Me.TargetTextBox.Size = New System.Drawing.Size(95, 21)
        Me.TargetTextBox.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Target:"
        '
        'ActualTextBox
        '
        Me.ActualTextBox.Location = New System.Drawing.Point(75, 24)
        Me.ActualTextBox.Name = "ActualTextBox"
        Me.ActualTextBox.Size = New System.Drawing.Size(95, 21)
        Me.ActualTextBox.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Actual:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CompanyNameTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 58)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Company Name"
        '
        'CompanyNameTextBox
        '
        Me.CompanyNameTextBox.Location = New System.Drawing.Point(16, 24)
        Me.CompanyNameTextBox.Name = "CompanyNameTextBox"
        Me.CompanyNameTextBox.Size = New System.Drawing.Size(337, 21)
        Me.CompanyNameTextBox.TabIndex = 4
        '
        'HeadingsTabPage
        '
        Me.HeadingsTabPage.BackColor = System.Drawing.Color.White
        Me.HeadingsTabPage.Controls.Add(Me.GroupBox5)
        Me.HeadingsTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.Location = New System.Drawing.Point(1, 24)
        Me.HeadingsTabPage.Name = "HeadingsTabPage"
        Me.HeadingsTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.Selected = False
        Me.HeadingsTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.HeadingsTabPage.Size = New System.Drawing.Size(385, 268)
        Me.HeadingsTabPage.TabIndex = 5
        Me.HeadingsTabPage.Title = "Headings"
        Me.HeadingsTabPage.ToolTip = "Headings"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox9)
        Me.GroupBox5.Controls.Add(Me.CommentTextBoxNextPlan)
        Me.GroupBox5.Controls.Add(Me.CommentTextBox2)
        Me.GroupBox5.Controls.Add(Me.CommentTextBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(369, 251)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Headings"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CommentTextBox6)
        Me.GroupBox9.Controls.Add(Me.CommentTextBox5)
        Me.GroupBox9.Controls.Add(Me.CommentTextBox4)
        Me.GroupBox9.Controls.Add(Me.CommentTextBox3)
        Me.GroupBox9.Location = New System.Drawing.Point(16, 105)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(339, 131)
        Me.GroupBox9.TabIndex = 12
        Me.GroupBox9.TabStop = False
        '
        'CommentTextBox6
        '
        Me.CommentTextBox6.Location = New System.Drawing.Point(15, 101)
        Me.CommentTextBox6.Name = "CommentTextBox6"
        Me.CommentTextBox6.Size = New System.Drawing.Size(309, 21)
        Me.CommentTextBox6.TabIndex = 14
        '
        'CommentTextBox5
        '
        Me.CommentTextBox5.Location = New System.Drawing.Point(15, 74)
        Me.CommentTextBox5.Name = "CommentTextBox5"
        Me.CommentTextBox5.Size = New System.Drawing.Size(309, 21)
        Me.CommentTextBox5.TabIndex = 13
        '
        'CommentTextBox4
        '
        Me.CommentTextBox4.Location = New System.Drawing.Point(15, 47)
        Me.CommentTextBox4.Name = "CommentTextBox4"
        Me.CommentTextBox4.Size = New System.Drawing.Size(309, 21)
        Me.CommentTextBox4.TabIndex = 12
        '
        'CommentTextBox3
        '
        Me.CommentTextBox3.Location = New System.Drawing.Point(15, 20)
        Me.CommentTextBox3.Name = "CommentTextBox3"
        Me.CommentTextBox3.Size = New System.Drawing.Size(309, 21)
        Me.CommentTextBox3.TabIndex = 11
        '
        'CommentTextBoxNextPlan
        '
        Me.CommentTextBoxNextPlan.Location = New System.Drawing.Point(16, 78)
        Me.CommentTextBoxNextPlan.Name = "CommentTextBoxNextPlan"
        Me.CommentTextBoxNextPlan.Size = New System.Drawing.Size(339, 21)
        Me.CommentTextBoxNextPlan.TabIndex = 11
        '
        'CommentTextBox2
        '
        Me.CommentTextBox2.Location = New System.Drawing.Point(16, 51)
        Me.CommentTextBox2.Name = "CommentTextBox2"
        Me.CommentTextBox2.Size = New System.Drawing.Size(339, 21)
        Me.CommentTextBox2.TabIndex = 2
        '
        'CommentTextBox1
        '
        Me.CommentTextBox1.Location = New System.Drawing.Point(16, 24)
        Me.CommentTextBox1.Name = "CommentTextBox1"
        Me.CommentTextBox1.Size = New System.Drawing.Size(339, 21)
        Me.CommentTextBox1.TabIndex = 0
        '
        'FYHDTermTabPage
        '
        Me.FYHDTermTabPage.BackColor = System.Drawing.Color.White
        Me.FYHDTermTabPage.Controls.Add(Me.GroupBox4)
        Me.FYHDTermTabPage.Controls.Add(Me.GroupBox3)
        Me.FYHDTermTabPage.Controls.Add(Me.GroupBox2)
        Me.FYHDTermTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.Location = New System.Drawing.Point(1, 24)
        Me.FYHDTermTabPage.Name = "FYHDTermTabPage"
        Me.FYHDTermTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.Selected = False
        Me.FYHDTermTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.FYHDTermTabPage.Size = New System.Drawing.Size(385, 268)
        Me.FYHDTermTabPage.TabIndex = 4
        Me.FYHDTermTabPage.Title = "FY/HD Term"
        Me.FYHDTermTabPage.ToolTip = "FY/HD Term"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnHDWarning)
        Me.GroupBox4.Controls.Add(Me.HDYearComboBox)
        Me.GroupBox4.Controls.Add(Me.HDMonthComboBox)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 190)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(369, 69)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Historical Data"
        '
        'btnHDWarning
        '
        Me.btnHDWarning.Image = CType(resources.GetObject("btnHDWarning.Image"), System.Drawing.Image)
        Me.btnHDWarning.Location = New System.Drawing.Point(222, 14)
        Me.btnHDWarning.Name = "btnHDWarning"
        Me.btnHDWarning.Size = New System.Drawing.Size(44, 46)
        Me.btnHDWarning.TabIndex = 3
        Me.btnHDWarning.UseVisualStyleBackColor = True
        '
        'HDYearComboBox
        '
        Me.HDYearComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HDYearComboBox.FormattingEnabled = True
        Me.HDYearComboBox.Location = New System.Drawing.Point(272, 39)
        Me.HDYearComboBox.Name = "HDYearComboBox"
        Me.HDYearComboBox.Size = New System.Drawing.Size(89, 21)
        Me.HDYearComboBox.TabIndex = 2
        '
        'HDMonthComboBox
        '
        Me.HDMonthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HDMonthComboBox.FormattingEnabled = True
        Me.HDMonthComboBox.Location = New System.Drawing.Point(272, 14)
        Me.HDMonthComboBox.Name = "HDMonthComboBox"
        Me.HDMonthComboBox.Size = New System.Drawing.Size(89, 21)
        Me.HDMonthComboBox.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(17, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 31)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "What is the starting year and month of your historical data?"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.VarianceComboBox)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 78)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(369, 106)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Terminology"
        '
        'VarianceComboBox
        '
        Me.VarianceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VarianceComboBox.FormattingEnabled = True
        Me.VarianceComboBox.Location = New System.Drawing.Point(272, 45)
        Me.VarianceComboBox.Name = "VarianceComboBox"
        Me.VarianceComboBox.Size = New System.Drawing.Size(89, 21)
        Me.VarianceComboBox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 80)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Do you wish to see the % of target that you achieved or the variance. i.e. If you" & _
            " had a target of 100 and you achieved 100 then the % of target would equate to 1" & _
            "00% but variance would equal 0%."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FYYearComboBox)
        Me.GroupBox2.Controls.Add(Me.FYMonthComboBox)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(369, 69)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Financial Year"
        '
        'FYYearComboBox
        '
        Me.FYYearComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FYYearComboBox.FormattingEnabled = True
        Me.FYYearComboBox.Location = New System.Drawing.Point(272, 40)
        Me.FYYearComboBox.Name = "FYYearComboBox"
        Me.FYYearComboBox.Size = New System.Drawing.Size(89, 21)
        Me.FYYearComboBox.TabIndex = 2
        '
        'FYMonthComboBox
        '
        Me.FYMonthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FYMonthComboBox.FormattingEnabled = True
        Me.FYMonthComboBox.Location = New System.Drawing.Point(272, 15)
        Me.FYMonthComboBox.Name = "FYMonthComboBox"
        Me.FYMonthComboBox.Size = New System.Drawing.Size(89, 21)
        Me.FYMonthComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(254, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "What is the starting month of your financial year? This will affect your year to d" & _
            "ate calculations."
        '
        'ScoreWeightTabPage
        '
        Me.ScoreWeightTabPage.BackColor = System.Drawing.Color.White
        Me.ScoreWeightTabPage.Controls.Add(Me.ExpScoreRichTextBox)
        Me.ScoreWeightTabPage.Controls.Add(Me.Label4)
        Me.ScoreWeightTabPage.Controls.Add(Me.TotalTextBox)
        Me.ScoreWeightTabPage.Controls.Add(Me.MainPanel)
        Me.ScoreWeightTabPage.Controls.Add(Me.UseDefaultCheckBox)
        Me.ScoreWeightTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.Location = New System.Drawing.Point(1, 24)
        Me.ScoreWeightTabPage.Name = "ScoreWeightTabPage"
        Me.ScoreWeightTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.Selected = False
        Me.ScoreWeightTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.ScoreWeightTabPage.Size = New System.Drawing.Size(385, 268)
        Me.ScoreWeightTabPage.TabIndex = 6
        Me.ScoreWeightTabPage.Title = "Score Weight"
        Me.ScoreWeightTabPage.ToolTip = "Score Weight"
        '
        'ExpScoreRichTextBox
        '
        Me.ExpScoreRichTextBox.Location = New System.Drawing.Point(8, 142)
        Me.ExpScoreRichTextBox.Name = "ExpScoreRichTextBox"
        Me.ExpScoreRichTextBox.Size = New System.Drawing.Size(369, 123)
        Me.ExpScoreRichTextBox.TabIndex = 4
        Me.ExpScoreRichTextBox.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(301, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Total:"
        '
        'TotalTextBox
        '
        Me.TotalTextBox.BackColor = System.Drawing.Color.White
        Me.TotalTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TotalTextBox.Location = New System.Drawing.Point(341, 9)
        Me.TotalTextBox.Name = "TotalTextBox"
        Me.TotalTextBox.Size = New System.Drawing.Size(35, 21)
        Me.TotalTextBox.TabIndex = 2
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ScrWPanel)
        Me.MainPanel.Controls.Add(Me.VScrollBar1)
        Me.MainPanel.Location = New System.Drawing.Point(8, 36)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(369, 100)
        Me.MainPanel.TabIndex = 1
        '
        'ScrWPanel
        '
        Me.ScrWPanel.Location = New System.Drawing.Point(39, 18)
        Me.ScrWPanel.Name = "ScrWPanel"
        Me.ScrWPanel.Size = New System.Drawing.Size(270, 178)
        Me.ScrWPanel.TabIndex = 1
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(348, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(19, 98)
        Me.VScrollBar1.TabIndex = 0
        '
        'UseDefaultCheckBox
        '
        Me.UseDefaultCheckBox.AutoSize = True
        Me.UseDefaultCheckBox.Location = New System.Drawing.Point(17, 13)
        Me.UseDefaultCheckBox.Name = "UseDefaultCheckBox"
        Me.UseDefaultCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.UseDefaultCheckBox.TabIndex = 0
        Me.UseDefaultCheckBox.Text = "DEFAULT"
        Me.UseDefaultCheckBox.UseVisualStyleBackColor = True
        '
        'ColorScaleTabPage
        '
        Me.ColorScaleTabPage.BackColor = System.Drawing.Color.White
        Me.ColorScaleTabPage.Controls.Add(Me.GroupBox6)
        Me.ColorScaleTabPage.Controls.Add(Me.ExpColorRichTextBox)
        Me.ColorScaleTabPage.Controls.Add(Me.WarningLabel)
        Me.ColorScaleTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.Location = New System.Drawing.Point(1, 24)
        Me.ColorScaleTabPage.Name = "ColorScaleTabPage"
        Me.ColorScaleTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.ColorScaleTabPage.Size = New System.Drawing.Size(385, 268)
        Me.ColorScaleTabPage.TabIndex = 8
        Me.ColorScaleTabPage.Title = "Colour Scale"
        Me.ColorScaleTabPage.ToolTip = "Color Scale"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.GroupBox10)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(369, 132)
        Me.GroupBox6.TabIndex = 14
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "GroupBox6"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.YellowLTTextBox)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.YellowGTTextBox)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 74)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(344, 48)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Yellow"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(302, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 13)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "%"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(152, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "%"
        '
        'YellowLTTextBox
        '
        Me.YellowLTTextBox.Location = New System.Drawing.Point(257, 18)
        Me.YellowLTTextBox.Name = "YellowLTTextBox"
        Me.YellowLTTextBox.ReadOnly = True
        Me.YellowLTTextBox.Size = New System.Drawing.Size(39, 21)
        Me.YellowLTTextBox.TabIndex = 24
        Me.YellowLTTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(198, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Less than"
        '
        'YellowGTTextBox
        '
        Me.YellowGTTextBox.Location = New System.Drawing.Point(107, 18)
        Me.YellowGTTextBox.Name = "YellowGTTextBox"
        Me.YellowGTTextBox.Size = New System.Drawing.Size(39, 21)
        Me.YellowGTTextBox.TabIndex = 22
        Me.YellowGTTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(32, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Greater than"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.GreenGTTextBox)
        Me.GroupBox10.Controls.Add(Me.Label6)
        Me.GroupBox10.Location = New System.Drawing.Point(12, 20)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(344, 48)
        Me.GroupBox10.TabIndex = 12
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Green"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(152, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "%"
        '
        'GreenGTTextBox
        '
        Me.GreenGTTextBox.Location = New System.Drawing.Point(107, 18)
        Me.GreenGTTextBox.Name = "GreenGTTextBox"
        Me.GreenGTTextBox.Size = New System.Drawing.Size(39, 21)
        Me.GreenGTTextBox.TabIndex = 12
        Me.GreenGTTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(32, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Greater than"
        '
        'ExpColorRichTextBox
        '
        Me.ExpColorRichTextBox.Location = New System.Drawing.Point(8, 141)
        Me.ExpColorRichTextBox.Name = "ExpColorRichTextBox"
        Me.ExpColorRichTextBox.Size = New System.Drawing.Size(369, 102)
        Me.ExpColorRichTextBox.TabIndex = 13
        Me.ExpColorRichTextBox.Text = ""
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Red
        Me.WarningLabel.Location = New System.Drawing.Point(8, 246)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Size = New System.Drawing.Size(369, 21)
        Me.WarningLabel.TabIndex = 12
        Me.WarningLabel.Text = "Warning..."
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WarningLabel.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 302)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(387, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(325, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(53, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(266, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(53, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 339)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmOptions"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TerminologyTabPage.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.HeadingsTabPage.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.FYHDTermTabPage.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ScoreWeightTabPage.ResumeLayout(False)
        Me.ScoreWeightTabPage.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.ColorScaleTabPage.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents FYHDTermTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FYMonthComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HDYearComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HDMonthComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VarianceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FYYearComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents btnHDWarning As System.Windows.Forms.Button
    Friend WithEvents HeadingsTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CommentTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ScoreWeightTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TerminologyTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CompanyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UseDefaultCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents ScrWPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColorScaleTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents ExpColorRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ExpScoreRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TargetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ActualTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CommentTextBoxNextPlan As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CommentTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents YellowLTTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents YellowGTTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GreenGTTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
