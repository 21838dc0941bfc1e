<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasteSpecial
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.PasteTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.ValidationRadioButton = New System.Windows.Forms.RadioButton
        Me.CommentsRadioButton = New System.Windows.Forms.RadioButton
        Me.ColumnWidthsRadioButton = New System.Windows.Forms.RadioButton
        Me.FormatsRadioButton = New System.Windows.Forms.RadioButton
        Me.FormulasAndNumberFormatsRadioButton = New System.Windows.Forms.RadioButton
        Me.FormulasRadioButton = New System.Windows.Forms.RadioButton
        Me.ValuesAndNumberFormatsRadioButton = New System.Windows.Forms.RadioButton
        Me.ValuesRadioButton = New System.Windows.Forms.RadioButton
        Me.AllExceptBordersRadioButton = New System.Windows.Forms.RadioButton
        Me.AllRadioButton = New System.Windows.Forms.RadioButton
        Me.OptionsTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TransposeCellsCheckBox = New System.Windows.Forms.CheckBox
        Me.SkipBlankCellsCheckBox = New System.Windows.Forms.CheckBox
        Me.OperationComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.PasteTabPage.SuspendLayout()
        Me.OptionsTabPage.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(311, 218)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(311, 218)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(311, 218)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 171)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(305, 44)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(241, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(53, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(182, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(53, 26)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Paste"
        Me.btnOK.UseVisualStyleBackColor = True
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
        Me.TabControl1.Size = New System.Drawing.Size(305, 162)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.PasteTabPage, Me.OptionsTabPage})
        Me.TabControl1.TextTips = True
        '
        'PasteTabPage
        '
        Me.PasteTabPage.BackColor = System.Drawing.Color.Transparent
        Me.PasteTabPage.Controls.Add(Me.ValidationRadioButton)
        Me.PasteTabPage.Controls.Add(Me.CommentsRadioButton)
        Me.PasteTabPage.Controls.Add(Me.ColumnWidthsRadioButton)
        Me.PasteTabPage.Controls.Add(Me.FormatsRadioButton)
        Me.PasteTabPage.Controls.Add(Me.FormulasAndNumberFormatsRadioButton)
        Me.PasteTabPage.Controls.Add(Me.FormulasRadioButton)
        Me.PasteTabPage.Controls.Add(Me.ValuesAndNumberFormatsRadioButton)
        Me.PasteTabPage.Controls.Add(Me.ValuesRadioButton)
        Me.PasteTabPage.Controls.Add(Me.AllExceptBordersRadioButton)
        Me.PasteTabPage.Controls.Add(Me.AllRadioButton)
        Me.PasteTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.PasteTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.PasteTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.PasteTabPage.Location = New System.Drawing.Point(1, 24)
        Me.PasteTabPage.Name = "PasteTabPage"
        Me.PasteTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.PasteTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.PasteTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.PasteTabPage.Size = New System.Drawing.Size(303, 137)
        Me.PasteTabPage.TabIndex = 4
        Me.PasteTabPage.Title = "Paste"
        Me.PasteTabPage.ToolTip = "Paste"
        '
        'ValidationRadioButton
        '
        Me.ValidationRadioButton.AutoSize = True
        Me.ValidationRadioButton.Location = New System.Drawing.Point(117, 107)
        Me.ValidationRadioButton.Name = "ValidationRadioButton"
        Me.ValidationRadioButton.Size = New System.Drawing.Size(71, 17)
        Me.ValidationRadioButton.TabIndex = 9
        Me.ValidationRadioButton.TabStop = True
        Me.ValidationRadioButton.Text = "Validation"
        Me.ValidationRadioButton.UseVisualStyleBackColor = True
        '
        'CommentsRadioButton
        '
        Me.CommentsRadioButton.AutoSize = True
        Me.CommentsRadioButton.Location = New System.Drawing.Point(18, 107)
        Me.CommentsRadioButton.Name = "CommentsRadioButton"
        Me.CommentsRadioButton.Size = New System.Drawing.Size(75, 17)
        Me.CommentsRadioButton.TabIndex = 8
        Me.CommentsRadioButton.TabStop = True
        Me.CommentsRadioButton.Text = "Comments"
        Me.CommentsRadioButton.UseVisualStyleBackColor = True
        '
        'ColumnWidthsRadioButton
        '
        Me.ColumnWidthsRadioButton.AutoSize = True
        Me.ColumnWidthsRadioButton.Location = New System.Drawing.Point(117, 84)
        Me.ColumnWidthsRadioButton.Name = "ColumnWidthsRadioButton"
        Me.ColumnWidthsRadioButton.Size = New System.Drawing.Size(96, 17)
        Me.ColumnWidthsRadioButton.TabIndex = 7
        Me.ColumnWidthsRadioButton.TabStop = True
        Me.ColumnWidthsRadioButton.Text = "Column Widths"
        Me.ColumnWidthsRadioButton.UseVisualStyleBackColor = True
        '
        'FormatsRadioButton
        '
        Me.FormatsRadioButton.AutoSize = True
        Me.FormatsRadioButton.Location = New System.Drawing.Point(18, 84)
        Me.FormatsRadioButton.Name = "FormatsRadioButton"
        Me.FormatsRadioButton.Size = New System.Drawing.Size(64, 17)
        Me.FormatsRadioButton.TabIndex = 6
        Me.FormatsRadioButton.TabStop = True
        Me.FormatsRadioButton.Text = "Formats"
        Me.FormatsRadioButton.UseVisualStyleBackColor = True
        '
        'FormulasAndNumberFormatsRadioButton
        '
        Me.FormulasAndNumberFormatsRadioButton.AutoSize = True
        Me.FormulasAndNumberFormatsRadioButton.Location = New System.Drawing.Point(117, 61)
        Me.FormulasAndNumberFormatsRadioButton.Name = "FormulasAndNumberFormatsRadioButton"
        Me.FormulasAndNumberFormatsRadioButton.Size = New System.Drawing.Size(172, 17)
        Me.FormulasAndNumberFormatsRadioButton.TabIndex = 5
        Me.FormulasAndNumberFormatsRadioButton.TabStop = True
        Me.FormulasAndNumberFormatsRadioButton.Text = "Formulas And Number Formats"
        Me.FormulasAndNumberFormatsRadioButton.UseVisualStyleBackColor = True
        '
        'FormulasRadioButton
        '
        Me.FormulasRadioButton.AutoSize = True
        Me.FormulasRadioButton.Location = New System.Drawing.Point(18, 61)
        Me.FormulasRadioButton.Name = "FormulasRadioButton"
        Me.FormulasRadioButton.Size = New System.Drawing.Size(68, 17)
        Me.FormulasRadioButton.TabIndex = 4
        Me.FormulasRadioButton.TabStop = True
        Me.FormulasRadioButton.Text = "Formulas"
        Me.FormulasRadioButton.UseVisualStyleBackColor = True
        '
        'ValuesAndNumberFormatsRadioButton
        '
        Me.ValuesAndNumberFormatsRadioButton.AutoSize = True
        Me.ValuesAndNumberFormatsRadioButton.Location = New System.Drawing.Point(117, 38)
        Me.ValuesAndNumberFormatsRadioButton.Name = "ValuesAndNumberFormatsRadioButton"
        Me.ValuesAndNumberFormatsRadioButton.Size = New System.Drawing.Size(160, 17)
        Me.ValuesAndNumberFormatsRadioButton.TabIndex = 3
        Me.ValuesAndNumberFormatsRadioButton.TabStop = True
        Me.ValuesAndNumberFormatsRadioButton.Text = "Values And Number Formats"
        Me.ValuesAndNumberFormatsRadioButton.UseVisualStyleBackColor = True
        '
        'ValuesRadioButton
        '
        Me.ValuesRadioButton.AutoSize = True
        Me.ValuesRadioButton.Location = New System.Drawing.Point(18, 38)
        Me.ValuesRadioButton.Name = "ValuesRadioButton"
        Me.ValuesRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.ValuesRadioButton.TabIndex = 2
        Me.ValuesRadioButton.TabStop = True
        Me.ValuesRadioButton.Text = "Values"
        Me.ValuesRadioButton.UseVisualStyleBackColor = True
        '
        'AllExceptBordersRadioButton
        '
        Me.AllExceptBordersRadioButton.AutoSize = True
        Me.AllExceptBordersRadioButton.Location = New System.Drawing.Point(117, 15)
        Me.AllExceptBordersRadioButton.Name = "AllExceptBordersRadioButton"
        Me.AllExceptBordersRadioButton.Size = New System.Drawing.Size(112, 17)
        Me.AllExceptBordersRadioButton.TabIndex = 1
        Me.AllExceptBordersRadioButton.TabStop = True
        Me.AllExceptBordersRadioButton.Text = "All Except Borders"
        Me.AllExceptBordersRadioButton.UseVisualStyleBackColor = True
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(18, 15)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(36, 17)
        Me.AllRadioButton.TabIndex = 0
        Me.AllRadioButton.TabStop = True
        Me.AllRadioButton.Text = "All"
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'OptionsTabPage
        '
        Me.OptionsTabPage.BackColor = System.Drawing.Color.Transparent
        Me.OptionsTabPage.Controls.Add(Me.TransposeCellsCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.SkipBlankCellsCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.OperationComboBox)
        Me.OptionsTabPage.Controls.Add(Me.Label1)
        Me.OptionsTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.Location = New System.Drawing.Point(1, 24)
        Me.OptionsTabPage.Name = "OptionsTabPage"
        Me.OptionsTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.Selected = False
        Me.OptionsTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.OptionsTabPage.Size = New System.Drawing.Size(303, 137)
        Me.OptionsTabPage.TabIndex = 5
        Me.OptionsTabPage.Title = "Options"
        Me.OptionsTabPage.ToolTip = "Options"
        '
        'TransposeCellsCheckBox
        '
        Me.TransposeCellsCheckBox.AutoSize = True
        Me.TransposeCellsCheckBox.Location = New System.Drawing.Point(21, 62)
        Me.TransposeCellsCheckBox.Name = "TransposeCellsCheckBox"
        Me.TransposeCellsCheckBox.Size = New System.Drawing.Size(101, 17)
        Me.TransposeCellsCheckBox.TabIndex = 3
        Me.TransposeCellsCheckBox.Text = "Transpose Cells"
        Me.TransposeCellsCheckBox.UseVisualStyleBackColor = True
        '
        'SkipBlankCellsCheckBox
        '
        Me.SkipBlankCellsCheckBox.AutoSize = True
        Me.SkipBlankCellsCheckBox.Location = New System.Drawing.Point(21, 39)
        Me.SkipBlankCellsCheckBox.Name = "SkipBlankCellsCheckBox"
        Me.SkipBlankCellsCheckBox.Size = New System.Drawing.Size(98, 17)
        Me.SkipBlankCellsCheckBox.TabIndex = 2
        Me.SkipBlankCellsCheckBox.Text = "Skip Blank Cells"
        Me.SkipBlankCellsCheckBox.UseVisualStyleBackColor = True
        '
        'OperationComboBox
        '
        Me.OperationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OperationComboBox.FormattingEnabled = True
        Me.OperationComboBox.Location = New System.Drawing.Point(83, 12)
        Me.OperationComboBox.Name = "OperationComboBox"
        Me.OperationComboBox.Size = New System.Drawing.Size(109, 21)
        Me.OperationComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Operation:"
        '
        'frmPasteSpecial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 218)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPasteSpecial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPasteSpecial"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.PasteTabPage.ResumeLayout(False)
        Me.PasteTabPage.PerformLayout()
        Me.OptionsTabPage.ResumeLayout(False)
        Me.OptionsTabPage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents PasteTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents OptionsTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ValidationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CommentsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnWidthsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FormatsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FormulasAndNumberFormatsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FormulasRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ValuesAndNumberFormatsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ValuesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AllExceptBordersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TransposeCellsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SkipBlankCellsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OperationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
