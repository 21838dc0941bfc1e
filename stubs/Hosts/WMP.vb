' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer).
' It plays nothing: it shows which video it was given.

Namespace AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private _url As String

        Public Property OcxState As AxHost.State

        ''' <summary>The video to play; its file name is shown.</summary>
        Public Property URL As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                _url = value
                Text = If(value, "").Substring(If(value, "").LastIndexOfAny({"/"c, "\"c}) + 1)
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not String.IsNullOrEmpty(_url) Then
                TextRenderer.DrawText(e.Graphics, "Video: " & Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            End If
        End Sub

    End Class

End Namespace
