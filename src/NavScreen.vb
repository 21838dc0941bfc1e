''' <summary>
''' Start-up navigation screen: it owns the message loop (Module1.Main runs it), opens frmMain in
''' the chosen module and hides itself. frmMain calls ExitProgram when it closes.
''' </summary>
Public Class NavScreen

    Private Sub NavScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MyAppInfo.AppTitle
    End Sub

    Private Sub btnScorecard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScorecard.Click
        OpenModule("Scorecard")
    End Sub

    Private Sub btnResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResources.Click
        OpenModule("Resources")
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' StartModule must be set before Show, because frmMain's first timer tick reads it.
    ''' </summary>
    Private Sub OpenModule(ByVal moduleName As String)
        Dim MainForm As New frmMain
        MainForm.pForm = Me
        MainForm.StartModule = moduleName
        MainForm.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Called from frmMain's FormClosed, after its save prompt. Closing this form ends
    ''' Application.Run and so the program.
    ''' </summary>
    Public Sub ExitProgram()
        Me.Close()
    End Sub
End Class
