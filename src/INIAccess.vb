''' <summary>
''' INI reader and writer with the meaning of the Windows profile functions: a missing file, section
''' or key gives the default, and a write creates the file, section or key when absent and keeps the
''' rest. Sections and keys match without regard to case. It reads .url files as well.
''' </summary>
Public Class INIAccess

    Public Function INIRead(ByVal iniFilePath As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        If Not IO.File.Exists(iniFilePath) Then
            Return defaultValue
        End If
        Dim inSection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(iniFilePath, System.Text.Encoding.Default)
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso t.Contains("=") Then
                If String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return t.Substring(t.IndexOf("=") + 1).Trim()
                End If
            End If
        Next
        Return defaultValue
    End Function

    Public Sub INIWrite(ByVal iniFilePath As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(iniFilePath) Then
            lines.AddRange(IO.File.ReadAllLines(iniFilePath, System.Text.Encoding.Default))
        End If
        Dim sectionEnd As Integer = -1
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If inSection Then Exit For
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection Then
                If t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = key & "=" & value
                    IO.File.WriteAllText(iniFilePath, String.Join(vbCrLf, lines) & vbCrLf, System.Text.Encoding.Default)
                    Exit Sub
                End If
                If t <> "" Then sectionEnd = i + 1
            End If
        Next
        If sectionEnd = -1 Then
            lines.Add("[" & section & "]")
            sectionEnd = lines.Count
        End If
        lines.Insert(sectionEnd, key & "=" & value)
        IO.File.WriteAllText(iniFilePath, String.Join(vbCrLf, lines) & vbCrLf, System.Text.Encoding.Default)
    End Sub
End Class
