<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavScreen
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnScorecard = New System.Windows.Forms.Button
        Me.btnResources = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnScorecard
        '
        Me.btnScorecard.Location = New System.Drawing.Point(20, 20)
        Me.btnScorecard.Name = "btnScorecard"
        Me.btnScorecard.Size = New System.Drawing.Size(200, 30)
        Me.btnScorecard.TabIndex = 0
        Me.btnScorecard.Text = "KPI &Scorecard"
        '
        'btnResources
        '
        Me.btnResources.Location = New System.Drawing.Point(20, 60)
        Me.btnResources.Name = "btnResources"
        Me.btnResources.Size = New System.Drawing.Size(200, 30)
        Me.btnResources.TabIndex = 1
        Me.btnResources.Text = "&Resources"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(20, 100)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(200, 30)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "E&xit"
        '
        'NavScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(240, 150)
        Me.Controls.Add(Me.btnScorecard)
        Me.Controls.Add(Me.btnResources)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "NavScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnScorecard As System.Windows.Forms.Button
    Friend WithEvents btnResources As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
