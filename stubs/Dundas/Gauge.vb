' Stand-in for the Dundas Gauge for Windows Forms library (Dundas.Gauges.WinControl), written from the
' program's call sites. A container paints its linear gauges (scale and bar pointer at its value) and
' SaveAsImage writes that same drawing as a BMP at the control's size, also off-screen.
Imports System.IO
Imports Dundas.Charting.WinControl

Namespace Dundas.Gauges.WinControl

    Public Enum GradientType : None : TopBottom : End Enum
    Public Enum BackFrameShape : Rectangular : RoundedRectangular : End Enum
    Public Enum BackFrameStyle : Simple : Edged : End Enum
    Public Enum ResizeMode : AutoFit : End Enum
    Public Enum Placement : Outside : Cross : End Enum
    Public Enum ThermometerStyle : Flask : End Enum
    Public Enum LinearPointerType : Bar : End Enum
    Public Enum GaugeImageFormat : Bmp : End Enum

    Public Class GaugeContainer
        Inherits DrawnControl

        Public Property AutoLayout As Boolean
        Public Property InternalBackgroundPaint As Boolean
        Public ReadOnly Property BackFrame As New BackFrame
        Public ReadOnly Property Labels As New ElementCollection(Of GaugeLabel)
        Public ReadOnly Property LinearGauges As New ElementCollection(Of LinearGauge)
        Public ReadOnly Property Values As New ElementCollection(Of InputValue)

        ''' <summary>
        ''' The format argument is ignored and a BMP is always written, unlike Dundas, where
        ''' SaveAsImage writes the image format that is asked for.
        ''' </summary>
        Public Sub SaveAsImage(stream As Stream, format As GaugeImageFormat)
            SaveBmp(stream)
        End Sub

        ''' <summary>Gauge places and sizes are percentages of the w by h area.</summary>
        Protected Overrides Sub Draw(g As Graphics, w As Integer, h As Integer)
            ' Only the back colors are painted here; frame shape, style, width, border and
            ' gradients are ignored, unlike Dundas, which draws the back frame with them.
            g.Clear(If(BackFrame.BackColor.A > 0, BackFrame.BackColor, If(BackColor.A > 0, BackColor, Color.White)))
            For Each lg In LinearGauges.List
                Dim r As New RectangleF(lg.Location.X * w / 100, lg.Location.Y * h / 100, lg.Size.Width * w / 100, lg.Size.Height * h / 100)
                Dim across = r.Width >= r.Height, len = If(across, r.Width, r.Height), thick = If(across, r.Height, r.Width)
                ' Only the first scale is drawn, and pointer type, placement, width and
                ' thermometer settings are ignored; Dundas draws every scale and each pointer with
                ' its own settings.
                Dim sc = If(lg.Scales.List.Count > 0, lg.Scales.List(0), New LinearScale)
                Dim span = If(sc.Maximum > sc.Minimum, sc.Maximum - sc.Minimum, 1)
                ' Value v to its place along the scale, and a band from a to b (fractions of the thickness).
                Dim along = Function(v As Double) CSng(0.06 * len + Math.Min(Math.Max((v - sc.Minimum) / span, 0), 1) * 0.88 * len)
                Dim band = Function(p0 As Single, p1 As Single, a As Single, b As Single) As RectangleF
                               If across Then Return RectangleF.FromLTRB(r.X + p0, r.Y + a * thick, r.X + p1, r.Y + b * thick)
                               Return RectangleF.FromLTRB(r.X + a * thick, r.Bottom - p1, r.X + b * thick, r.Bottom - p0)
                           End Function
                Dim track = band(along(sc.Minimum), along(sc.Maximum), 0.4, 0.75)
                g.FillRectangle(Brushes.Gainsboro, track)
                For Each pt In lg.Pointers.List
                    Using b As New SolidBrush(If(pt.FillColor.IsEmpty, Color.Red, pt.FillColor))
                        g.FillRectangle(b, band(along(sc.Minimum), along(pt.Value), 0.4, 0.75))
                    End Using
                Next
                g.DrawRectangle(Pens.Gray, track.X, track.Y, track.Width, track.Height)
                Dim fg = If(sc.LabelStyle.TextColor.IsEmpty, Color.Black, sc.LabelStyle.TextColor)
                Using pen As New Pen(fg), br As New SolidBrush(fg), f As New Font(FontFamily.GenericSansSerif, Math.Max(5, Math.Min(10, thick * 0.3F)), GraphicsUnit.Pixel),
                      sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    For k = 0 To 4
                        Dim v = sc.Minimum + k * span / 4, x = along(v), t = band(x, x, 0.75, 0.9)
                        g.DrawLine(pen, t.Left, t.Top, t.Right, t.Bottom)
                        Dim lb = band(x - 20, x + 20, 0.02, 0.4)
                        g.DrawString(v.ToString("G"), f, br, lb, sf)
                    Next
                End Using
            Next
            For Each lb In Labels.List
                If String.IsNullOrEmpty(lb.Text) Then Continue For
                Using br As New SolidBrush(If(lb.TextColor.IsEmpty, Color.Black, lb.TextColor))
                    g.DrawString(lb.Text, Font, br, lb.Location.X * w / 100, lb.Location.Y * h / 100)
                End Using
            Next
        End Sub
    End Class

    Public Class BackFrame
        Public Property BackColor As Color
        Public Property BackGradientEndColor As Color
        Public Property FrameColor As Color
        Public Property BorderColor As Color
        Public Property BackGradientType As GradientType
        Public Property FrameGradientType As GradientType
        Public Property FrameShape As BackFrameShape
        Public Property FrameStyle As BackFrameStyle
        Public Property FrameWidth As Single
        Public Property BorderWidth As Integer
    End Class

    Public Class GaugeLocation
        Public Property X As Single
        Public Property Y As Single
    End Class

    Public Class GaugeSize
        Public Property Width As Single = 100
        Public Property Height As Single = 100
    End Class

    Public Class GaugeLabel
        Inherits NamedElement
        Public Property Parent As String
        Public Property Text As String
        Public Property BackColor As Color
        Public Property BackGradientEndColor As Color
        Public Property TextColor As Color
        Public Property ResizeMode As ResizeMode
        Public ReadOnly Property Location As New GaugeLocation
        Public ReadOnly Property Size As New GaugeSize
    End Class

    Public Class LinearGauge
        Inherits NamedElement
        Public ReadOnly Property BackFrame As New BackFrame
        Public ReadOnly Property Location As New GaugeLocation
        Public ReadOnly Property Size As New GaugeSize
        Public ReadOnly Property Pointers As New ElementCollection(Of LinearPointer)
        Public ReadOnly Property Scales As New ElementCollection(Of LinearScale)
    End Class

    Public Class LinearPointer
        Inherits NamedElement
        Public Property FillColor As Color
        Public Property ThermometerBackColor As Color
        Public Property ThermometerBackGradientEndColor As Color
        Public Property Placement As Placement
        Public Property ThermometerStyle As ThermometerStyle
        Public Property [Type] As LinearPointerType
        Public Property Width As Single
        Public Property Value As Double
    End Class

    Public Class LinearScale
        Inherits NamedElement
        Public Property FillColor As Color
        Public ReadOnly Property LabelStyle As New LinearLabelStyle
        Public ReadOnly Property MajorTickMark As New LinearMajorTickMark
        Public Property Minimum As Double
        Public Property Maximum As Double = 100
        Public Property Position As Single
        Public Property Width As Single
    End Class

    Public Class LinearLabelStyle
        Public Property DistanceFromScale As Single
        Public Property Font As Font
        Public Property Placement As Placement
        Public Property TextColor As Color
    End Class

    Public Class LinearMajorTickMark
        Public Property Length As Single
        Public Property Width As Single
    End Class

    Public Class InputValue
        Inherits NamedElement
    End Class

End Namespace
