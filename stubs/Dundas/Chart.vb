' Stand-in for the Dundas Chart for Windows Forms library (Dundas.Charting.WinControl), written from the
' program's call sites. A chart paints its titles, axes, legend and the points of its enabled series, and
' SaveAsImage writes that same drawing as a BMP at the control's size, also off-screen.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Namespace Dundas.Charting.WinControl

    Public Enum GradientType : TopBottom : DiagonalLeft : End Enum
    Public Enum ChartDashStyle : Solid : Dot : Dash : End Enum
    Public Enum ChartColorPalette : Misty : BrightPastel : Dundas : End Enum
    Public Enum AntiAliasing : Graphics : End Enum
    Public Enum MarkerStyle : Circle : End Enum
    Public Enum LightStyle : Realistic : End Enum
    Public Enum DateTimeIntervalType : Auto : End Enum
    Public Enum BorderSkinStyle : Emboss : End Enum
    Public Enum LegendDocking : Bottom : End Enum
    Public Enum ChartImageFormat : Bmp : End Enum
    Public Enum SeriesChartType : Column : Line : Area : End Enum

    ''' <summary>An item of a chart or gauge collection, found by its name.</summary>
    Public MustInherit Class NamedElement
        Public Property Name As String
    End Class

    ''' <summary>Items kept in order; adding an item whose name is taken replaces the old one.</summary>
    Public Class ElementCollection(Of T As {NamedElement, New})
        Friend ReadOnly List As New List(Of T)

        Public Sub Add(item As T)
            Dim i = If(item.Name Is Nothing, -1, List.FindIndex(Function(x) x.Name = item.Name))
            If i >= 0 Then List(i) = item Else List.Add(item)
        End Sub

        Public Function Add(name As String) As T
            Dim item As New T With {.Name = name}
            Add(item)
            Return item
        End Function

        Default Public ReadOnly Property Item(name As String) As T
            Get
                Dim found = List.Find(Function(x) x.Name = name)
                If found Is Nothing Then Throw New ArgumentException("No element named '" & name & "'.")
                Return found
            End Get
        End Property
    End Class

    ''' <summary>Base of Chart and GaugeContainer: Draw paints the control, on screen and into a BMP.</summary>
    Public MustInherit Class DrawnControl
        Inherits Control
        Implements ISupportInitialize

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Sub SaveBmp(stream As Stream)
            Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height), PixelFormat.Format24bppRgb)
                Using g = Graphics.FromImage(bmp)
                    Draw(g, bmp.Width, bmp.Height)
                End Using
                bmp.Save(stream, ImageFormat.Bmp)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Draw(e.Graphics, Width, Height)
        End Sub

        ''' <summary>Draws the whole control into a w by h area at the origin of g.</summary>
        Protected MustOverride Sub Draw(g As Graphics, w As Integer, h As Integer)
    End Class

    Public Class Chart
        Inherits DrawnControl

        Private Shared ReadOnly PaletteColors As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65),
            Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191)}

        Public Property AntiAliasing As AntiAliasing
        Public Property BackGradientEndColor As Color
        Public Property BackGradientType As GradientType
        Public Property BorderLineColor As Color
        Public Property BorderLineWidth As Integer = 1
        Public Property BorderLineStyle As ChartDashStyle
        Public Property BorderStyle As ChartDashStyle
        Public Property Palette As ChartColorPalette
        Public ReadOnly Property BorderSkin As New BorderSkinAttributes
        Public ReadOnly Property ChartAreas As New ElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As New ElementCollection(Of Legend)
        Public ReadOnly Property Series As New ElementCollection(Of Series)
        Public ReadOnly Property Titles As New ElementCollection(Of Title)

        Public Sub New()
            Legends.Add("Default")
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(300, 300)
            End Get
        End Property

        Public Sub SaveAsImage(stream As Stream, format As ChartImageFormat)
            SaveBmp(stream)
        End Sub

        ''' <summary>Through a FileStream, so the program's Windows path (backslashes) is mapped under Mono.</summary>
        Public Sub SaveAsImage(fileName As String, format As ChartImageFormat)
            Using f = File.Create(fileName)
                SaveAsImage(f, format)
            End Using
        End Sub

        ''' <summary>
        ''' Palette, the back gradient, BorderSkin, Area3DStyle, grid and tick-mark settings,
        ''' markers, shadows, CustomAttributes and axis Reverse are stored but never read here, so
        ''' the picture ignores them, unlike the library, which renders all of these.
        ''' </summary>
        Protected Overrides Sub Draw(g As Graphics, w As Integer, h As Integer)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.Clear(If(BackColor.A = 0, Color.White, BackColor))
            If BorderLineWidth > 0 AndAlso Not BorderLineColor.IsEmpty Then
                Using p As New Pen(BorderLineColor) : g.DrawRectangle(p, 0, 0, w - 1, h - 1) : End Using
            End If
            Dim top As Single = 4, bottom As Single = h - 4
            Using tf As New Font(Font.FontFamily, 9, FontStyle.Bold), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                For Each t In Titles.List
                    If String.IsNullOrEmpty(t.Text) Then Continue For
                    g.DrawString(t.Text, tf, Brushes.Black, New RectangleF(0, top, w, tf.Height), sf)
                    top += tf.Height + 2
                Next
            End Using

            Dim shown = Series.List.FindAll(Function(s) s.Enabled)
            ' Only the legend named Default is drawn, and it is always drawn as one centred row at
            ' the bottom in black text; its Docking, Alignment and colour properties are not read,
            ' as they are by the library.
            Dim lg = Legends.List.Find(Function(l) l.Name = "Default")
            If shown.Count > 0 AndAlso lg IsNot Nothing AndAlso lg.Enabled Then
                bottom -= Font.Height + 4
                Dim texts = shown.ConvertAll(Function(s) If(s.LegendText, s.Name))
                Dim total As Single = 0
                For Each s In texts : total += g.MeasureString(s, Font).Width + 18 : Next
                Dim x = CSng(Math.Max(2, (w - total) / 2))
                For i = 0 To shown.Count - 1
                    Using b As New SolidBrush(SeriesColor(shown(i)))
                        g.FillRectangle(b, x, bottom + 4 + (Font.Height - 10) / 2.0F, 10, 10)
                    End Using
                    g.DrawString(texts(i), Font, Brushes.Black, x + 13, bottom + 4)
                    x += g.MeasureString(texts(i), Font).Width + 18
                Next
            End If

            Dim area = If(ChartAreas.List.Count > 0, ChartAreas.List(0), New ChartArea)
            Dim horizontal = shown.Exists(Function(s) String.Equals(s.ChartType, "Bar", StringComparison.OrdinalIgnoreCase))
            Dim catAxis = area.AxisX, valAxis = area.AxisY

            ' Value range, widened to whole steps and to include zero.
            Dim n = 0, vMin = 0.0, vMax = 0.0
            Dim cats As List(Of String) = Nothing
            For Each s In shown
                For Each pt In s.Points.List
                    vMin = Math.Min(vMin, pt.Value) : vMax = Math.Max(vMax, pt.Value)
                Next
                If s.Points.List.Count > n Then n = s.Points.List.Count : cats = s.Points.List.ConvertAll(Function(pt) pt.Key)
            Next
            If vMax = vMin Then vMax = vMin + 1
            Dim raw = (vMax - vMin) / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw))), r = raw / mag
            Dim stepV = mag * If(r <= 1, 1, If(r <= 2, 2, If(r <= 5, 5, 10)))
            vMin = Math.Floor(vMin / stepV) * stepV : vMax = Math.Ceiling(vMax / stepV) * stepV
            Dim ticks As New List(Of Double), valLabels As New List(Of String)
            For k = 0 To CInt(Math.Round((vMax - vMin) / stepV))
                ticks.Add(vMin + k * stepV)
                valLabels.Add(FormatValue(vMin + k * stepV, valAxis.LabelStyle.Format))
            Next

            Dim vFont = If(valAxis.LabelStyle.Font, Font), cFont = If(catAxis.LabelStyle.Font, Font)
            Dim rotated = catAxis.LabelStyle.FontAngle <> 0 AndAlso Not horizontal
            Dim valExt As Single = 0, catExt As Single = 0
            For Each s In valLabels : valExt = Math.Max(valExt, g.MeasureString(s, vFont).Width) : Next
            If cats IsNot Nothing Then
                For Each s In cats : catExt = Math.Max(catExt, g.MeasureString(s, cFont).Width) : Next
            End If
            Dim left As Single, plotBottom As Single
            If horizontal Then
                left = 6 + Math.Min(catExt, w / 3.0F)
                plotBottom = bottom - vFont.Height - 4
            Else
                left = 6 + valExt
                plotBottom = bottom - 4 - If(rotated, Math.Min(catExt, (bottom - top) / 3), cFont.Height)
            End If
            Dim right As Single = w - 10 - If(horizontal, valExt / 2, 0), plotTop = top + 6
            If right - left < 4 OrElse plotBottom - plotTop < 4 Then Return
            Dim pw = right - left, ph = plotBottom - plotTop, nc = Math.Max(n, 1)

            ' Category c (0-based, may be fractional) and value v to a point of the plot.
            Dim At = Function(c As Double, v As Double) As PointF
                        Dim pos = (c + 0.5) / nc, f = (v - vMin) / (vMax - vMin)
                        If horizontal Then Return New PointF(CSng(left + f * pw), CSng(plotBottom - pos * ph))
                        Return New PointF(CSng(left + pos * pw), CSng(plotBottom - f * ph))
                    End Function

            Using fill As New SolidBrush(If(area.BackColor.A = 0, Color.Transparent, area.BackColor))
                g.FillRectangle(fill, left, plotTop, pw, ph)
            End Using
            Dim near As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Dim mid As New StringFormat With {.Alignment = StringAlignment.Center}
            For k = 0 To ticks.Count - 1
                Dim a = At(-0.5, ticks(k)), b = At(nc - 0.5, ticks(k))
                g.DrawLine(Pens.LightGray, a, b)
                If horizontal Then
                    g.DrawString(valLabels(k), vFont, Brushes.Black, a.X, plotBottom + 2, mid)
                Else
                    g.DrawString(valLabels(k), vFont, Brushes.Black, left - 2, a.Y, near)
                End If
            Next
            If cats IsNot Nothing Then
                Dim room = If(horizontal, ph, pw) / nc, need = If(rotated OrElse horizontal, cFont.Height, catExt + 4)
                Dim every = Math.Max(1, CInt(Math.Ceiling(need / Math.Max(room, 1))))
                For i = 0 To n - 1 Step every
                    Dim a = At(i, vMin)
                    If horizontal Then
                        g.DrawString(cats(i), cFont, Brushes.Black, left - 2, a.Y, near)
                    ElseIf rotated Then
                        g.TranslateTransform(a.X, plotBottom + 2)
                        g.RotateTransform(-90)
                        g.DrawString(cats(i), cFont, Brushes.Black, 0, 0, near)
                        g.ResetTransform()
                    Else
                        g.DrawString(cats(i), cFont, Brushes.Black, a.X, plotBottom + 2, mid)
                    End If
                Next
            End If

            Dim baseV = Math.Min(Math.Max(0, vMin), vMax)
            Dim bars = shown.FindAll(Function(s) IsBar(s.ChartType))
            For Each s In shown
                Dim pts As New List(Of PointF)
                For i = 0 To s.Points.List.Count - 1 : pts.Add(At(i, s.Points.List(i).Value)) : Next
                If pts.Count = 0 Then Continue For
                Dim kind = If(s.ChartType, "").ToLowerInvariant()
                Using b As New SolidBrush(SeriesColor(s)), pen As New Pen(SeriesColor(s), 2)
                    If IsBar(kind) Then
                        Dim k = bars.IndexOf(s), wd = 0.8 / bars.Count
                        For i = 0 To pts.Count - 1
                            Dim c0 = i - 0.4 + k * wd
                            Dim a = At(c0, baseV), z = At(c0 + wd, s.Points.List(i).Value)
                            Dim rc = RectangleF.FromLTRB(Math.Min(a.X, z.X), Math.Min(a.Y, z.Y), Math.Max(a.X, z.X), Math.Max(a.Y, z.Y))
                            g.FillRectangle(b, rc)
                        Next
                    ElseIf kind = "area" Then
                        Dim poly As New List(Of PointF)(pts)
                        poly.Insert(0, At(0, baseV)) : poly.Add(At(pts.Count - 1, baseV))
                        Using ab As New SolidBrush(Color.FromArgb(190, SeriesColor(s))) : g.FillPolygon(ab, poly.ToArray()) : End Using
                    ElseIf pts.Count = 1 Then
                        g.FillEllipse(b, pts(0).X - 3, pts(0).Y - 3, 6, 6)
                    ElseIf kind = "spline" Then
                        g.DrawCurve(pen, pts.ToArray())
                    Else
                        g.DrawLines(pen, pts.ToArray())
                    End If
                End Using
            Next
            g.DrawLine(Pens.Black, At(-0.5, vMin), At(-0.5, vMax))
            g.DrawLine(Pens.Black, At(-0.5, baseV), At(nc - 0.5, baseV))
        End Sub

        Private Shared Function IsBar(kind As String) As Boolean
            Return kind Is Nothing OrElse kind = "" OrElse String.Equals(kind, "Column", StringComparison.OrdinalIgnoreCase) OrElse
                String.Equals(kind, "Bar", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function SeriesColor(s As Series) As Color
            Return PaletteColors(Math.Max(0, Series.List.IndexOf(s)) Mod PaletteColors.Length)
        End Function

        Private Shared Function FormatValue(v As Double, fmt As String) As String
            Try
                Return v.ToString(If(String.IsNullOrEmpty(fmt), "G", fmt))
            Catch ex As FormatException
                Return v.ToString()
            End Try
        End Function
    End Class

    Public Class BorderSkinAttributes
        Public Property FrameBackColor As Color
        Public Property FrameBackGradientEndColor As Color
        Public Property FrameBorderColor As Color
        Public Property FrameBorderWidth As Integer
        Public Property PageColor As Color
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class ChartArea
        Inherits NamedElement
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property BorderStyle As ChartDashStyle
        Public Property ShadowOffset As Integer
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
    End Class

    Public Class ChartArea3DStyle
        Public Property Clustered As Boolean
        Public Property Enable3D As Boolean
        Public Property Light As LightStyle
        Public Property WallWidth As Integer
    End Class

    Public Class Axis
        Public Property LineColor As Color
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public Property LabelsAutoFit As Boolean
        Public Property Reverse As Boolean
    End Class

    Public Class Grid
        Public Property Enabled As Boolean
        Public Property LineColor As Color
        Public Property LineStyle As ChartDashStyle
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffsetType As DateTimeIntervalType
    End Class

    Public Class TickMark
        Public Property LineColor As Color
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffsetType As DateTimeIntervalType
        Public Property Size As Single
    End Class

    Public Class LabelStyle
        Public Property Format As String
        Public Property Font As Font
        Public Property FontAngle As Integer
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffsetType As DateTimeIntervalType
    End Class

    Public Class Legend
        Inherits NamedElement
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public Property FontColor As Color
        Public Property ShadowColor As Color
        Public Property Enabled As Boolean = True
        Public Property ShadowOffset As Integer
        Public Property Alignment As StringAlignment
        Public Property Docking As LegendDocking
    End Class

    Public Class Series
        Inherits NamedElement
        Public Property ChartType As String = "Column"
        Public Property CustomAttributes As String
        Public Property LegendText As String
        Public Property Enabled As Boolean = True
        Public Property BorderColor As Color
        Public Property BackGradientEndColor As Color
        Public Property BorderWidth As Integer
        Public Property MarkerSize As Integer
        Public Property ShadowOffset As Integer
        Public Property MarkerStyle As MarkerStyle
        Public Property Font As Font
        Public ReadOnly Property Points As New DataPointCollection

        Public WriteOnly Property [Type] As SeriesChartType
            Set(value As SeriesChartType)
                ChartType = value.ToString()
            End Set
        End Property
    End Class

    ''' <summary>The points of a series: a category label and one Y value each.</summary>
    Public Class DataPointCollection
        Friend ReadOnly List As New List(Of KeyValuePair(Of String, Double))

        Public Sub Clear()
            List.Clear()
        End Sub

        ''' <summary>Adds a point; a missing X throws, as the real library does.</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            If xValue Is Nothing Then Throw New ArgumentNullException("xValue")
            ' The X value becomes category text through CStr and only the first Y value is kept,
            ' so points are placed by their index rather than by their X value, and any further Y
            ' values are dropped, unlike the library, which keeps numeric X and all Y values.
            List.Add(New KeyValuePair(Of String, Double)(CStr(xValue), If(yValue.Length > 0, CDbl(yValue(0)), 0)))
            Return List.Count - 1
        End Function
    End Class

    Public Class Title
        Inherits NamedElement
        Public Property Text As String
    End Class

End Namespace

Namespace Dundas.Charting.Wizard

    ''' <summary>Only compiled: the program reaches it from dead code.</summary>
    Public Class DundasChartWizardForm
        Inherits Form

        ''' <summary>
        ''' The body is empty and the form has no pages, so neither the chart nor the apply flag is
        ''' used, whereas the library's wizard edits the chart it is given.
        ''' </summary>
        Public Sub SetChartControl(chart As Global.Dundas.Charting.WinControl.Chart, apply As Boolean)
        End Sub
    End Class

End Namespace
