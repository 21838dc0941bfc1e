' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms.WorkbookView): layout and painting on screen.
Namespace SpreadsheetGear.Windows.Forms

    Partial Class WorkbookView
        ''' <summary>Screen pixels per point (96 dpi, 100 %).</summary>
        Friend Const K As Single = 96.0F / 72.0F
        Private _rows As New List(Of Band), _cols As New List(Of Band)
        Private _fr, _fc, _sr, _sc, _hx, _hy As Integer

        Private Function GridWidth() As Integer
            Return ClientSize.Width - If(_vs.Visible, _vs.Width, 0)
        End Function

        Private Function GridHeight() As Integer
            Return ClientSize.Height - If(_hs.Visible, _hs.Height, 0)
        End Function

        ''' <summary>Works out the shown rows and columns (frozen ones, then from the scroll position) and the scroll bars.</summary>
        Private Sub DoLayout()
            Dim ws = Cur, wi = ws.WindowInfo
            _hx = If(wi.DisplayHeadings, 40, 0) : _hy = If(wi.DisplayHeadings, 20, 0)
            _fr = 0 : _fc = 0
            ' Panes come only from frozen splits; an unfrozen split gives a single pane here,
            ' whereas SpreadsheetGear shows separately scrolling panes.
            If wi.FreezePanes Then _fr = wi.SplitRows : _fc = wi.SplitColumns
            _sr = Math.Max(_fr, wi.ActivePane.ScrollRow) : _sc = Math.Max(_fc, wi.ActivePane.ScrollColumn)
            Dim hsb = _book.WindowInfo.DisplayHorizontalScrollBar
            If _hs.Visible <> hsb Then _hs.Visible = hsb
            Dim mr = MaxRow, mc = MaxCol
            _rows = Bands(True, _fr, _sr, _hy, GridHeight(), mr)
            _cols = Bands(False, _fc, _sc, _hx, GridWidth(), mc)
            SetBar(_vs, _fr, mr, _rows.Count - _fr, _sr)
            SetBar(_hs, _fc, mc, _cols.Count - _fc, _sc)
        End Sub

        Private Shared Sub SetBar(b As ScrollBar, min As Integer, max As Integer, page As Integer, value As Integer)
            b.Minimum = 0
            b.Maximum = Math.Max(min, max)
            b.Minimum = min
            b.LargeChange = Math.Max(1, page)
            b.Value = Math.Max(min, Math.Min(value, b.Maximum))
        End Sub

        Private Function Bands(isRow As Boolean, frozen As Integer, first As Integer, start As Single, limit As Single, last As Integer) As List(Of Band)
            Dim L As New List(Of Band), p = start, ws = Cur, i = 0
            While p < limit
                If i >= frozen AndAlso i < first Then i = first
                If i > last Then Exit While
                ' Sizes are scaled by the fixed K alone, so the sheet's zoom and the screen's DPI
                ' have no effect, unlike SpreadsheetGear's view, which scales by the window's
                ' zoom.
                Dim s = CSng(Extent(ws, isRow, i)) * K
                If s > 0 Then L.Add(New Band(i, p, s)) : p += s
                i += 1
            End While
            Return L
        End Function

        ''' <summary>Height of row i or width of column i in points.</summary>
        Private Shared Function Extent(ws As Worksheet, isRow As Boolean, i As Integer) As Double
            Return If(isRow, ws.RowHeightPoints(i), ws.ColumnWidthPoints(i))
        End Function

        Private Function FrozenPx(isRow As Boolean) As Single
            Dim p = 0.0F
            For Each b In If(isRow, _rows, _cols)
                If b.I < If(isRow, _fr, _fc) Then p += b.S
            Next
            Return p
        End Function

        Private Shared Function FindBand(bands As List(Of Band), i As Integer) As Band
            For Each b In bands
                If b.I = i Then Return b
            Next
            Return New Band(i, 0, 0)
        End Function

        ''' <summary>Screen x of a distance in points from the left of column A.</summary>
        Private Function MapX(x As Double) As Single
            Dim wi = Cur.WindowInfo, fz = wi.ColumnToPoints(_fc)
            Return CSng(_hx + If(x < fz, x, x - wi.ColumnToPoints(_sc) + fz) * K)
        End Function

        Private Function MapY(y As Double) As Single
            Dim wi = Cur.WindowInfo, fz = wi.RowToPoints(_fr)
            Return CSng(_hy + If(y < fz, y, y - wi.RowToPoints(_sr) + fz) * K)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _book Is Nothing Then Return
            DoLayout()
            Dim g = e.Graphics, ws = Cur, gw = GridWidth(), gh = GridHeight()
            g.Clear(Color.White)
            ViewCore.DrawCells(g, ws, _rows, _cols, K, GraphicsUnit.Pixel, ws.WindowInfo.DisplayGridlines, False)
            g.SetClip(New Rectangle(_hx, _hy, gw - _hx, gh - _hy))
            For Each p In ViewCore.Pictures(ws)
                g.DrawImage(p.Key, MapX(p.Value.X), MapY(p.Value.Y), p.Value.Width * K, p.Value.Height * K)
            Next
            g.ResetClip()
            ' Outside the display reference.
            Using b As New SolidBrush(ExtraColor)
                Dim x0 = EndOf(_cols, _hx), y0 = EndOf(_rows, _hy)
                If x0 < gw Then g.FillRectangle(b, x0, 0, gw - x0, gh)
                If y0 < gh Then g.FillRectangle(b, 0, y0, gw, gh - y0)
            End Using
            ' Selection.
            Dim s = Sel()
            Dim sr = Span(_rows, s(0), s(2)), sc = Span(_cols, s(1), s(3))
            If sr.Width > 0 AndAlso sc.Width > 0 Then
                Dim rc As New RectangleF(sc.X, sr.X, sc.Width, sr.Width)
                If s(0) <> s(2) OrElse s(1) <> s(3) Then
                    Using b As New SolidBrush(Color.FromArgb(48, 51, 102, 204))
                        g.FillRectangle(b, rc)
                    End Using
                End If
                Using p As New Pen(Color.FromArgb(33, 115, 70), 2)
                    g.DrawRectangle(p, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                End Using
            End If
            If _hx > 0 Then
                g.FillRectangle(SystemBrushes.Control, 0, 0, gw, _hy)
                g.FillRectangle(SystemBrushes.Control, 0, 0, _hx, gh)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    For Each b In _cols
                        g.DrawRectangle(SystemPens.ControlDark, b.P, 0, b.S, _hy)
                        g.DrawString(ColName(b.I), Font, Brushes.Black, New RectangleF(b.P, 0, b.S, _hy), sf)
                    Next
                    For Each b In _rows
                        g.DrawRectangle(SystemPens.ControlDark, 0, b.P, _hx, b.S)
                        g.DrawString((b.I + 1).ToString(), Font, Brushes.Black, New RectangleF(0, b.P, _hx, b.S), sf)
                    Next
                End Using
            End If
            MyBase.OnPaint(e)
            If Bar IsNot Nothing Then Bar.RefreshBar()
        End Sub

        ''' <summary>Where the last band ends, or start when there is none.</summary>
        Private Shared Function EndOf(bands As List(Of Band), start As Single) As Single
            Return If(bands.Count = 0, start, bands(bands.Count - 1).P + bands(bands.Count - 1).S)
        End Function

        ''' <summary>Start (X) and length (Width) on screen of the shown part of rows or columns i1..i2.</summary>
        Private Shared Function Span(bands As List(Of Band), i1 As Integer, i2 As Integer) As RectangleF
            Dim a = Single.MaxValue, z = Single.MinValue
            For Each b In bands
                If b.I >= i1 AndAlso b.I <= i2 Then a = Math.Min(a, b.P) : z = Math.Max(z, b.P + b.S)
            Next
            Return If(z > a, New RectangleF(a, 0, z - a, 0), RectangleF.Empty)
        End Function

        Friend Shared Function ColName(c As Integer) As String
            Dim s = ""
            c += 1
            While c > 0
                s = ChrW(65 + (c - 1) Mod 26) & s
                c = (c - 1) \ 26
            End While
            Return s
        End Function
    End Class

End Namespace
