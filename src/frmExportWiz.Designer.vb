<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportWiz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportWiz))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.FileLocationPanel = New System.Windows.Forms.Panel
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.SaveLocTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.BudgetActualPanel = New System.Windows.Forms.Panel
        Me.ActualCheckBox = New System.Windows.Forms.CheckBox
        Me.BudgetCheckBox = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PeriodPanel = New System.Windows.Forms.Panel
        Me.EndPeriodComboBox = New System.Windows.Forms.ComboBox
        Me.StartPeriodComboBox = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PeriodLabel = New System.Windows.Forms.Label
        Me.KPIPanel = New System.Windows.Forms.Panel
        Me.KPICheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.KPILabel = New System.Windows.Forms.Label
        Me.WelcomePanel = New System.Windows.Forms.Panel
        Me.WelcomeLabel = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FileLocationPanel.SuspendLayout()
        Me.BudgetActualPanel.SuspendLayout()
        Me.PeriodPanel.SuspendLayout()
        Me.KPIPanel.SuspendLayout()
        Me.WelcomePanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(507, 230)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'ToolStripContainer1.LeftToolStripPanel
        '
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        '
        'ToolStripContainer1.RightToolStripPanel
        '
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(507, 230)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(507, 230)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnFinish)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 191)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(497, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(420, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(349, 5)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(65, 26)
        Me.btnFinish.TabIndex = 2
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(227, 5)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(65, 26)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(156, 5)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(65, 26)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.FileLocationPanel)
        Me.Panel2.Controls.Add(Me.BudgetActualPanel)
        Me.Panel2.Controls.Add(Me.PeriodPanel)
        Me.Panel2.Controls.Add(Me.KPIPanel)
        Me.Panel2.Controls.Add(Me.WelcomePanel)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(497, 178)
        Me.Panel2.TabIndex = 1
        '
        'FileLocationPanel
        '
        Me.FileLocationPanel.Controls.Add(Me.btnBrowse)
        Me.FileLocationPanel.Controls.Add(Me.SaveLocTextBox)
        Me.FileLocationPanel.Controls.Add(Me.Label4)
        Me.FileLocationPanel.Location = New System.Drawing.Point(250, 391)
        Me.FileLocationPanel.Name = "FileLocationPanel"
        Me.FileLocationPanel.Size = New System.Drawing.Size(246, 161)
        Me.FileLocationPanel.TabIndex = 6
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(182, 90)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(59, 26)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'SaveLocTextBox
        '
        Me.SaveLocTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SaveLocTextBox.Location = New System.Drawing.Point(5, 60)
        Me.SaveLocTextBox.Name = "SaveLocTextBox"
        Me.SaveLocTextBox.ReadOnly = True
        Me.SaveLocTextBox.Size = New System.Drawing.Size(235, 20)
        Me.SaveLocTextBox.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(246, 14)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Please locate where the file is stored."
        '
        'BudgetActualPanel
        '
        Me.BudgetActualPanel.Controls.Add(Me.ActualCheckBox)
        Me.BudgetActualPanel.Controls.Add(Me.BudgetCheckBox)
        Me.BudgetActualPanel.Controls.Add(Me.Label3)
        Me.BudgetActualPanel.Location = New System.Drawing.Point(2, 391)
        Me.BudgetActualPanel.Name = "BudgetActualPanel"
        Me.BudgetActualPanel.Size = New System.Drawing.Size(246, 161)
        Me.BudgetActualPanel.TabIndex = 5
        '
        'ActualCheckBox
        '
        Me.ActualCheckBox.AutoSize = True
        Me.ActualCheckBox.Location = New System.Drawing.Point(81, 66)
        Me.ActualCheckBox.Name = "ActualCheckBox"
        Me.ActualCheckBox.Size = New System.Drawing.Size(56, 17)
        Me.ActualCheckBox.TabIndex = 2
        Me.ActualCheckBox.Text = "Actual"
        Me.ActualCheckBox.UseVisualStyleBackColor = True
        '
        'BudgetCheckBox
        '
        Me.BudgetCheckBox.AutoSize = True
        Me.BudgetCheckBox.Location = New System.Drawing.Point(81, 93)
        Me.BudgetCheckBox.Name = "BudgetCheckBox"
        Me.BudgetCheckBox.Size = New System.Drawing.Size(60, 17)
        Me.BudgetCheckBox.TabIndex = 1
        Me.BudgetCheckBox.Text = "Budget"
        Me.BudgetCheckBox.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(246, 29)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Select whether the input file to be generated is for Budget or Actual Figures."
        '
        'PeriodPanel
        '
        Me.PeriodPanel.Controls.Add(Me.EndPeriodComboBox)
        Me.PeriodPanel.Controls.Add(Me.StartPeriodComboBox)
        Me.PeriodPanel.Controls.Add(Me.Label2)
        Me.PeriodPanel.Controls.Add(Me.Label1)
        Me.PeriodPanel.Controls.Add(Me.PeriodLabel)
        Me.PeriodPanel.Location = New System.Drawing.Point(250, 203)
        Me.PeriodPanel.Name = "PeriodPanel"
        Me.PeriodPanel.Size = New System.Drawing.Size(246, 161)
        Me.PeriodPanel.TabIndex = 4
        '
        'EndPeriodComboBox
        '
        Me.EndPeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndPeriodComboBox.FormattingEnabled = True
        Me.EndPeriodComboBox.Location = New System.Drawing.Point(112, 92)
        Me.EndPeriodComboBox.Name = "EndPeriodComboBox"
        Me.EndPeriodComboBox.Size = New System.Drawing.Size(93, 21)
        Me.EndPeriodComboBox.TabIndex = 4
        '
        'StartPeriodComboBox
        '
        Me.StartPeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartPeriodComboBox.FormattingEnabled = True
        Me.StartPeriodComboBox.Location = New System.Drawing.Point(112, 65)
        Me.StartPeriodComboBox.Name = "StartPeriodComboBox"
        Me.StartPeriodComboBox.Size = New System.Drawing.Size(93, 21)
        Me.StartPeriodComboBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "End Period :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(35, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Start Period :"
        '
        'PeriodLabel
        '
        Me.PeriodLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PeriodLabel.Location = New System.Drawing.Point(0, 0)
        Me.PeriodLabel.Name = "PeriodLabel"
        Me.PeriodLabel.Size = New System.Drawing.Size(246, 29)
        Me.PeriodLabel.TabIndex = 0
        Me.PeriodLabel.Text = "Please select the dates you would like to include in the input file."
        '
        'KPIPanel
        '
        Me.KPIPanel.Controls.Add(Me.KPICheckedListBox)
        Me.KPIPanel.Controls.Add(Me.KPILabel)
        Me.KPIPanel.Location = New System.Drawing.Point(2, 203)
        Me.KPIPanel.Name = "KPIPanel"
        Me.KPIPanel.Size = New System.Drawing.Size(246, 161)
        Me.KPIPanel.TabIndex = 3
        '
        'KPICheckedListBox
        '
        Me.KPICheckedListBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KPICheckedListBox.FormattingEnabled = True
        Me.KPICheckedListBox.Location = New System.Drawing.Point(0, 52)
        Me.KPICheckedListBox.Name = "KPICheckedListBox"
        Me.KPICheckedListBox.Size = New System.Drawing.Size(246, 109)
        Me.KPICheckedListBox.TabIndex = 1
        '
        'KPILabel
        '
        Me.KPILabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.KPILabel.Location = New System.Drawing.Point(0, 0)
        Me.KPILabel.Name = "KPILabel"
        Me.KPILabel.Size = New System.Drawing.Size(246, 39)
        Me.KPILabel.TabIndex = 0
        Me.KPILabel.Text = "Please select which KPIs you would like to include from the list below. Please not" & _
            "e: Only KPIs that are data entry have been included in the list below."
        '
        'WelcomePanel
        '
        Me.WelcomePanel.Controls.Add(Me.WelcomeLabel)
        Me.WelcomePanel.Location = New System.Drawing.Point(242, 9)
        Me.WelcomePanel.Name = "WelcomePanel"
        Me.WelcomePanel.Size = New System.Drawing.Size(246, 161)
        Me.WelcomePanel.TabIndex = 2
        '
        'WelcomeLabel
        '
        Me.WelcomeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.WelcomeLabel.Location = New System.Drawing.Point(0, 0)
        Me.WelcomeLabel.Name = "WelcomeLabel"
        Me.WelcomeLabel.Size = New System.Drawing.Size(246, 116)
        Me.WelcomeLabel.TabIndex = 0
        Me.WelcomeLabel.Text = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(226, 168)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(13, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 133)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'frmExportWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 230)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportWiz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmExportWiz"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.FileLocationPanel.ResumeLayout(False)
        Me.FileLocationPanel.PerformLayout()
        Me.BudgetActualPanel.ResumeLayout(False)
        Me.BudgetActualPanel.PerformLayout()
        Me.PeriodPanel.ResumeLayout(False)
        Me.PeriodPanel.PerformLayout()
        Me.KPIPanel.ResumeLayout(False)
        Me.WelcomePanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents WelcomePanel As System.Windows.Forms.Panel
    Friend WithEvents WelcomeLabel As System.Windows.Forms.Label
    Friend WithEvents PeriodPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodLabel As System.Windows.Forms.Label
    Friend WithEvents KPIPanel As System.Windows.Forms.Panel
    Friend WithEvents KPICheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents KPILabel As System.Windows.Forms.Label
    Friend WithEvents BudgetActualPanel As System.Windows.Forms.Panel
    Friend WithEvents EndPeriodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StartPeriodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FileLocationPanel As System.Windows.Forms.Panel
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents SaveLocTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ActualCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BudgetCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
