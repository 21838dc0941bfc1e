Public Class cDebug
    ''' <summary>
    ''' File.Create empties any existing debug.log, so each run starts a fresh log; closing the
    ''' stream at once releases the file.
    ''' </summary>
    Public Shared Sub InitializeDebug()
        Dim debugfile As IO.FileStream
        debugfile = IO.File.Create(Application.StartupPath & "\debug.log")
        debugfile.Close()
        debugfile = Nothing
    End Sub

    ''' <summary>
    ''' Each message reopens, appends to and closes the log, so no handle stays open between calls.
    ''' </summary>
    Public Shared Sub WriteLine(ByVal msg As String)
        Dim debugfile As IO.StreamWriter
        debugfile = IO.File.AppendText(Application.StartupPath & "\debug.log")
        debugfile.WriteLine(msg)
        debugfile.Flush()
        debugfile.Close()
        debugfile = Nothing
    End Sub

End Class
