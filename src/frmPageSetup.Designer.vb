<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPageSetup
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
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.PageSetupTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.FitToPagesTallTextBox = New System.Windows.Forms.TextBox
        Me.FitToPagesWideTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.FitToPagesCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CenVertlyCheckBox = New System.Windows.Forms.CheckBox
        Me.CenHorztlyCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.OverThenDownRadioButton = New System.Windows.Forms.RadioButton
        Me.DownThenOverRadioButton = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.HeadingsCheckBox = New System.Windows.Forms.CheckBox
        Me.BlackAndWhiteCheckBox = New System.Windows.Forms.CheckBox
        Me.GridLinesCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.FooterMarginTextBox = New System.Windows.Forms.TextBox
        Me.HeaderMarginTextBox = New System.Windows.Forms.TextBox
        Me.RightMarginTextBox = New System.Windows.Forms.TextBox
        Me.BottomMarginTextBox = New System.Windows.Forms.TextBox
        Me.LeftMarginTextBox = New System.Windows.Forms.TextBox
        Me.TopMarginTextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FooterTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.HeaderTextBox = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.PageSetupTabPage.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(490, 401)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(490, 401)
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(490, 401)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(484, 345)
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.PageSetupTabPage})
        Me.TabControl1.TextTips = True
        '
        'PageSetupTabPage
        '
        Me.PageSetupTabPage.BackColor = System.Drawing.Color.Transparent
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox7)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox6)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox5)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox4)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox3)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox2)
        Me.PageSetupTabPage.Controls.Add(Me.GroupBox1)
        Me.PageSetupTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.Location = New System.Drawing.Point(1, 24)
        Me.PageSetupTabPage.Name = "PageSetupTabPage"
        Me.PageSetupTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.PageSetupTabPage.Size = New System.Drawing.Size(482, 320)
        Me.PageSetupTabPage.TabIndex = 4
        Me.PageSetupTabPage.Title = "Page Setup"
        Me.PageSetupTabPage.ToolTip = "Page Setup"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.FitToPagesTallTextBox)
        Me.GroupBox7.Controls.Add(Me.FitToPagesWideTextBox)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.FitToPagesCheckBox)
        Me.GroupBox7.Location = New System.Drawing.Point(335, 169)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(140, 145)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Scale"
        '
        'FitToPagesTallTextBox
        '
        Me.FitToPagesTallTextBox.Location = New System.Drawing.Point(12, 99)
        Me.FitToPagesTallTextBox.Name = "FitToPagesTallTextBox"
        Me.FitToPagesTallTextBox.Size = New System.Drawing.Size(45, 21)
        Me.FitToPagesTallTextBox.TabIndex = 11
        '
        'FitToPagesWideTextBox
        '
        Me.FitToPagesWideTextBox.Location = New System.Drawing.Point(12, 59)
        Me.FitToPagesWideTextBox.Name = "FitToPagesWideTextBox"
        Me.FitToPagesWideTextBox.Size = New System.Drawing.Size(45, 21)
        Me.FitToPagesWideTextBox.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Pages High"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Pages Wide"
        '
        'FitToPagesCheckBox
        '
        Me.FitToPagesCheckBox.AutoSize = True
        Me.FitToPagesCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.FitToPagesCheckBox.Name = "FitToPagesCheckBox"
        Me.FitToPagesCheckBox.Size = New System.Drawing.Size(85, 17)
        Me.FitToPagesCheckBox.TabIndex = 0
        Me.FitToPagesCheckBox.Text = "Fit To Pages"
        Me.FitToPagesCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CenVertlyCheckBox)
        Me.GroupBox6.Controls.Add(Me.CenHorztlyCheckBox)
        Me.GroupBox6.Location = New System.Drawing.Point(335, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(140, 77)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Center"
        '
        'CenVertlyCheckBox
        '
        Me.CenVertlyCheckBox.AutoSize = True
        Me.CenVertlyCheckBox.Location = New System.Drawing.Point(12, 45)
        Me.CenVertlyCheckBox.Name = "CenVertlyCheckBox"
        Me.CenVertlyCheckBox.Size = New System.Drawing.Size(105, 17)
        Me.CenVertlyCheckBox.TabIndex = 1
        Me.CenVertlyCheckBox.Text = "Center Vertically"
        Me.CenVertlyCheckBox.UseVisualStyleBackColor = True
        '
        'CenHorztlyCheckBox
        '
        Me.CenHorztlyCheckBox.AutoSize = True
        Me.CenHorztlyCheckBox.Location = New System.Drawing.Point(12, 22)
        Me.CenHorztlyCheckBox.Name = "CenHorztlyCheckBox"
        Me.CenHorztlyCheckBox.Size = New System.Drawing.Size(118, 17)
        Me.CenHorztlyCheckBox.TabIndex = 0
        Me.CenHorztlyCheckBox.Text = "Center Horizontally"
        Me.CenHorztlyCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.OverThenDownRadioButton)
        Me.GroupBox5.Controls.Add(Me.DownThenOverRadioButton)
        Me.GroupBox5.Location = New System.Drawing.Point(335, 86)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(140, 77)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Page Order"
        '
        'OverThenDownRadioButton
        '
        Me.OverThenDownRadioButton.AutoSize = True
        Me.OverThenDownRadioButton.Location = New System.Drawing.Point(12, 45)
        Me.OverThenDownRadioButton.Name = "OverThenDownRadioButton"
        Me.OverThenDownRadioButton.Size = New System.Drawing.Size(106, 17)
        Me.OverThenDownRadioButton.TabIndex = 1
        Me.OverThenDownRadioButton.TabStop = True
        Me.OverThenDownRadioButton.Text = "Over Then Down"
        Me.OverThenDownRadioButton.UseVisualStyleBackColor = True
        '
        'DownThenOverRadioButton
        '
        Me.DownThenOverRadioButton.AutoSize = True
        Me.DownThenOverRadioButton.Location = New System.Drawing.Point(12, 22)
        Me.DownThenOverRadioButton.Name = "DownThenOverRadioButton"
        Me.DownThenOverRadioButton.Size = New System.Drawing.Size(106, 17)
        Me.DownThenOverRadioButton.TabIndex = 0
        Me.DownThenOverRadioButton.TabStop = True
        Me.DownThenOverRadioButton.Text = "Down Then Over"
        Me.DownThenOverRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.HeadingsCheckBox)
        Me.GroupBox4.Controls.Add(Me.BlackAndWhiteCheckBox)
        Me.GroupBox4.Controls.Add(Me.GridLinesCheckBox)
        Me.GroupBox4.Location = New System.Drawing.Point(143, 169)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(186, 145)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Print Options"
        '
        'HeadingsCheckBox
        '
        Me.HeadingsCheckBox.AutoSize = True
        Me.HeadingsCheckBox.Location = New System.Drawing.Point(12, 66)
        Me.HeadingsCheckBox.Name = "HeadingsCheckBox"
        Me.HeadingsCheckBox.Size = New System.Drawing.Size(153, 17)
        Me.HeadingsCheckBox.TabIndex = 2
        Me.HeadingsCheckBox.Text = "Row and Column Headings"
        Me.HeadingsCheckBox.UseVisualStyleBackColor = True
        '
        'BlackAndWhiteCheckBox
        '
        Me.BlackAndWhiteCheckBox.AutoSize = True
        Me.BlackAndWhiteCheckBox.Location = New System.Drawing.Point(12, 43)
        Me.BlackAndWhiteCheckBox.Name = "BlackAndWhiteCheckBox"
        Me.BlackAndWhiteCheckBox.Size = New System.Drawing.Size(102, 17)
        Me.BlackAndWhiteCheckBox.TabIndex = 1
        Me.BlackAndWhiteCheckBox.Text = "Black and White"
        Me.BlackAndWhiteCheckBox.UseVisualStyleBackColor = True
        '
        'GridLinesCheckBox
        '
        Me.GridLinesCheckBox.AutoSize = True
        Me.GridLinesCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.GridLinesCheckBox.Name = "GridLinesCheckBox"
        Me.GridLinesCheckBox.Size = New System.Drawing.Size(72, 17)
        Me.GridLinesCheckBox.TabIndex = 0
        Me.GridLinesCheckBox.Text = "Grid Lines"
        Me.GridLinesCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.FooterMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.HeaderMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.RightMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.BottomMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.LeftMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.TopMarginTextBox)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 169)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(129, 145)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Margin"
        '
        'FooterMarginTextBox
        '
        Me.FooterMarginTextBox.Location = New System.Drawing.Point(72, 113)
        Me.FooterMarginTextBox.Name = "FooterMarginTextBox"
        Me.FooterMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.FooterMarginTextBox.TabIndex = 5
        '
        'HeaderMarginTextBox
        '
        Me.HeaderMarginTextBox.Location = New System.Drawing.Point(12, 113)
        Me.HeaderMarginTextBox.Name = "HeaderMarginTextBox"
        Me.HeaderMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.HeaderMarginTextBox.TabIndex = 4
        '
        'RightMarginTextBox
        '
        Me.RightMarginTextBox.Location = New System.Drawing.Point(72, 73)
        Me.RightMarginTextBox.Name = "RightMarginTextBox"
        Me.RightMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.RightMarginTextBox.TabIndex = 3
        '
        'BottomMarginTextBox
        '
        Me.BottomMarginTextBox.Location = New System.Drawing.Point(72, 33)
        Me.BottomMarginTextBox.Name = "BottomMarginTextBox"
        Me.BottomMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.BottomMarginTextBox.TabIndex = 1
        '
        'LeftMarginTextBox
        '
        Me.LeftMarginTextBox.Location = New System.Drawing.Point(12, 73)
        Me.LeftMarginTextBox.Name = "LeftMarginTextBox"
        Me.LeftMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.LeftMarginTextBox.TabIndex = 2
        '
        'TopMarginTextBox
        '
        Me.TopMarginTextBox.Location = New System.Drawing.Point(12, 33)
        Me.TopMarginTextBox.Name = "TopMarginTextBox"
        Me.TopMarginTextBox.Size = New System.Drawing.Size(45, 21)
        Me.TopMarginTextBox.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(69, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Footer"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Header"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(69, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Right"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(69, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Bottom"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Left"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Top"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FooterTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 86)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(321, 77)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Footer"
        '
        'FooterTextBox
        '
        Me.FooterTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterTextBox.Location = New System.Drawing.Point(12, 20)
        Me.FooterTextBox.Multiline = True
        Me.FooterTextBox.Name = "FooterTextBox"
        Me.FooterTextBox.Size = New System.Drawing.Size(297, 45)
        Me.FooterTextBox.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.HeaderTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(321, 77)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'HeaderTextBox
        '
        Me.HeaderTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderTextBox.Location = New System.Drawing.Point(12, 19)
        Me.HeaderTextBox.Multiline = True
        Me.HeaderTextBox.Name = "HeaderTextBox"
        Me.HeaderTextBox.Size = New System.Drawing.Size(297, 45)
        Me.HeaderTextBox.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 354)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 44)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(423, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(53, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(364, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(53, 26)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmPageSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 401)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPageSetup"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.PageSetupTabPage.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents PageSetupTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FooterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FooterMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RightMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BottomMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TopMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents HeadingsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BlackAndWhiteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GridLinesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents OverThenDownRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DownThenOverRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents FitToPagesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CenVertlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CenHorztlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FitToPagesTallTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FitToPagesWideTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
