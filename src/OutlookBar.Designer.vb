<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleBar1
        '
        Me.TitleBar1.ArrowButton = Crownwood.DotNetMagic.Controls.ArrowButton.Down
        Me.TitleBar1.GradientColoring = Crownwood.DotNetMagic.Controls.GradientColoring.Normal
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(82, 23)
        Me.TitleBar1.TabIndex = 0
        Me.TitleBar1.Text = "TitleBar1"
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.VScrollBar1)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(306, 264)
        Me.MainPanel.TabIndex = 1
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(277, 19)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 89)
        Me.VScrollBar1.TabIndex = 0
        '
        'OutlookBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.TitleBar1)
        Me.Name = "OutlookBar"
        Me.Size = New System.Drawing.Size(306, 264)
        Me.MainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar

End Class
