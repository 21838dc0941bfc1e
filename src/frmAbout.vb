''' <summary>
''' About box shown modally from Help > About: the application title and version.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & MyAppInfo.AppTitle
        lblTitle.Text = MyAppInfo.AppTitle
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub
End Class
