' Stand-in for the DSOFramer ActiveX document host (AxDSOFramer.AxFramerControl and its enums).
' It embeds no Office program: it shows the name of the open document.

Namespace DSOFramer

    Public Enum dsoBorderStyle
        dsoBorderNone
    End Enum

    Public Enum dsoFrameHookPolicy
        dsoSetOnFirstOpen
    End Enum

    Public Enum dsoFileCommandType
        dsoFileNew
        dsoFileOpen
    End Enum

End Namespace

Namespace AxDSOFramer

    Public Class AxFramerControl
        Inherits Control

        Public Property BorderStyle As DSOFramer.dsoBorderStyle
        Public Property FrameHookPolicy As DSOFramer.dsoFrameHookPolicy
        Public Property Titlebar As Boolean
        Public Property Menubar As Boolean
        ''' <summary>The open document, Nothing when none.</summary>
        Public ReadOnly Property DocumentFullName As String

        ''' <summary>Ignored: the stand-in has no file commands.</summary>
        Public Sub set_EnableFileCommand(ByVal cmd As DSOFramer.dsoFileCommandType, ByVal enable As Boolean)
        End Sub

        Public Sub Open(ByVal document As Object)
            _DocumentFullName = CStr(document)
            Text = _DocumentFullName.Substring(_DocumentFullName.LastIndexOfAny({"/"c, "\"c}) + 1)
            Invalidate()
        End Sub

        Public Sub Close()
            _DocumentFullName = Nothing
            Text = ""
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If DocumentFullName IsNot Nothing Then
                TextRenderer.DrawText(e.Graphics, "Document: " & Text & vbCrLf & "(shown without Office)", Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

    End Class

End Namespace
