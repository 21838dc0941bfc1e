' Stand-in for the SubSystems TE (Tern) rich-text editor, built on RichTextBox.
' Merge fields are written in the document text as «FieldName» (in RTF source: \'abFieldName\'bb).

Namespace SubSystems.TE

    Public Class Tern
        Inherits RichTextBox

        ' Kept here, because Mono's RichTextBox does not set Modified on edits.
        Private _modified As Boolean

        ''' <summary>Any key is taken.</summary>
        Public Shared Sub TerSetLicenseKey(ByVal key As String)
        End Sub

        ''' <summary>628 cut, 629 copy, 630 paste; other commands are ignored.</summary>
        Public Function TerCommand(ByVal id As Integer) As Boolean
            Select Case id
                Case 628 : Cut()
                Case 629 : Copy()
                Case 630 : Paste()
                Case Else : Return False
            End Select
            Return True
        End Function

        Public Sub TerSetZoom(ByVal percent As Integer)
            ZoomFactor = percent / 100.0F
        End Sub

        ''' <summary>Puts the caret at the start of the document.</summary>
        Public Sub TerSetPagePos(ByVal page As Integer, ByVal line As Integer)
            [Select](0, 0)
            ScrollToCaret()
        End Sub

        Public Sub TerSetModify(ByVal value As Boolean)
            _modified = value
        End Sub

        Public Function TerIsModified() As Boolean
            Return _modified
        End Function

        ''' <summary>Loads an .rtf file (plain text if it is not RTF).</summary>
        Public Function ReadTerFile(ByVal path As String) As Boolean
            Try
                LoadFile(path, If(IO.File.ReadAllText(path).TrimStart().StartsWith("{\rtf"), RichTextBoxStreamType.RichText, RichTextBoxStreamType.PlainText))
                _modified = False
                Return True
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                Return False
            End Try
        End Function

        ''' <summary>Saves as RTF; a saved document is no longer modified.</summary>
        Public Function SaveTerFile(ByVal path As String) As Boolean
            Try
                SaveFile(path, RichTextBoxStreamType.RichText)
                _modified = False
                Return True
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return False
            End Try
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            _modified = True
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>Replaces every «name» in the text by value.</summary>
        Public Function TerMergeFields(ByVal name As String, ByVal value As String, ByVal refresh As Boolean) As Boolean
            Dim field = "«" & name & "»"
            Dim at = Find(field, 0, RichTextBoxFinds.None)
            Dim found = at >= 0
            While at >= 0
                [Select](at, field.Length)
                SelectedText = value
                at = If(at + value.Length < TextLength, Find(field, at + value.Length, RichTextBoxFinds.None), -1)
            End While
            Return found
        End Function

    End Class

End Namespace
