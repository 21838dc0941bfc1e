' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms.WorkbookView): printing of the active sheet with
' its page setup through System.Drawing.Printing.
Imports System.Drawing.Printing

Namespace SpreadsheetGear.Windows.Forms

    Partial Class WorkbookView
        Private _pages As List(Of Integer()), _page As Integer, _scale As Single

        Public Sub Print(showPrintDialog As Boolean)
            Using doc = MakeDoc()
                If showPrintDialog Then
                    Using dlg As New PrintDialog With {.Document = doc}
                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                    End Using
                End If
                doc.Print()
            End Using
        End Sub

        ''' <summary>Draws the pages on 100 dpi bitmaps (no printer needed) and shows them in a modal window.</summary>
        Public Sub PrintPreview()
            Dim w = 827, h = 1169, pages As New List(Of Image), more = True
            Try
                Dim ps = New PrinterSettings().DefaultPageSettings.PaperSize
                w = ps.Width : h = ps.Height
            Catch ex As Exception
            End Try
            If Cur.PageSetup.Orientation = PageOrientation.Landscape Then
                Dim t = w : w = h : h = t
            End If
            _page = 0
            While more
                Dim b As New Bitmap(w, h)
                b.SetResolution(100, 100)
                Using g = Graphics.FromImage(b)
                    g.Clear(Color.White)
                    Dim e As New PrintPageEventArgs(g, Rectangle.Empty, New Rectangle(0, 0, w, h), Nothing)
                    PrintPage(Me, e)
                    more = e.HasMorePages
                End Using
                pages.Add(b)
            End While
            Using dlg As New Form With {.Text = "Print Preview", .Width = 900, .Height = 700, .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False}
                Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = Color.Gray}
                For Each img In pages
                    flow.Controls.Add(New PictureBox With {.Image = img, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(10)})
                Next
                dlg.Controls.Add(flow)
                dlg.ShowDialog(Me)
            End Using
            For Each img In pages
                img.Dispose()
            Next
        End Sub

        Private Function MakeDoc() As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = _book.Name}
            Try
                doc.DefaultPageSettings.Landscape = Cur.PageSetup.Orientation = PageOrientation.Landscape
            Catch ex As Exception
            End Try
            AddHandler doc.BeginPrint, Sub(s, e) _page = 0
            AddHandler doc.PrintPage, AddressOf PrintPage
            Return doc
        End Function

        ''' <summary>Splits the print area into pages (zoom or fit to pages, manual row breaks, page order).</summary>
        Private Sub Paginate(ws As Worksheet, w As Single, h As Single, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Dim ps = ws.PageSetup
            _scale = If(ps.Zoom >= 10, ps.Zoom / 100.0F, 1)
            If ps.FitToPages Then
                Dim tw = ws.WindowInfo.ColumnToPoints(c2 + 1) - ws.WindowInfo.ColumnToPoints(c1)
                Dim th = ws.WindowInfo.RowToPoints(r2 + 1) - ws.WindowInfo.RowToPoints(r1)
                _scale = 1
                If ps.FitToPagesWide > 0 AndAlso tw > 0 Then _scale = CSng(Math.Min(_scale, ps.FitToPagesWide * w / tw))
                If ps.FitToPagesTall > 0 AndAlso th > 0 Then _scale = CSng(Math.Min(_scale, ps.FitToPagesTall * h / th))
            End If
            Dim breaks = ws.Sheet.RowBreaks
            Dim rs = Blocks(r1, r2, h / _scale, Function(i) ws.RowHeightPoints(i), Function(i) Array.IndexOf(breaks, i) >= 0)
            Dim cs = Blocks(c1, c2, w / _scale, Function(i) ws.ColumnWidthPoints(i), Function(i) False)
            _pages = New List(Of Integer())
            Dim downFirst = ps.Order = Order.DownThenOver
            For Each a In If(downFirst, cs, rs)
                For Each b In If(downFirst, rs, cs)
                    Dim rr = If(downFirst, b, a), cc = If(downFirst, a, b)
                    _pages.Add({rr(0), cc(0), rr(1), cc(1)})
                Next
            Next
        End Sub

        Private Shared Function Blocks(i1 As Integer, i2 As Integer, room As Single, size As Func(Of Integer, Double),
                                       breakBefore As Func(Of Integer, Boolean)) As List(Of Integer())
            Dim L As New List(Of Integer()), start = i1, acc = 0.0
            For i = i1 To i2
                Dim s = size(i)
                If i > start AndAlso (acc + s > room OrElse breakBefore(i)) Then L.Add({start, i - 1}) : start = i : acc = 0
                acc += s
            Next
            L.Add({start, i2})
            Return L
        End Function

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim ws = Cur, ps = ws.PageSetup, g = e.Graphics
            ' Drawn in points through a scale, with fonts in world units: libgdiplus lays out text in
            ' Point page units with pixel line heights, which pushes bottom-aligned text out of its row.
            g.PageUnit = GraphicsUnit.Pixel
            g.ScaleTransform(g.DpiX / 72, g.DpiY / 72)
            Dim pw = e.PageBounds.Width * 0.72F, ph = e.PageBounds.Height * 0.72F
            Dim lm = CSng(ps.LeftMargin), tm = CSng(ps.TopMargin)
            Dim w = pw - lm - CSng(ps.RightMargin), h = ph - tm - CSng(ps.BottomMargin)
            If _page = 0 Then
                Dim a = ps.PrintArea, r As IRange = Nothing
                If Not String.IsNullOrEmpty(a) Then r = ws.Cells(a)
                If r Is Nothing Then
                    Dim lr, lc As Integer
                    ws.UsedExtent(lr, lc)
                    r = ws.Cells(0, 0, Math.Max(0, lr), Math.Max(0, lc))
                End If
                Paginate(ws, w, h, r.Row, r.Column, r.Row + r.RowCount - 1, r.Column + r.ColumnCount - 1)
            End If
            Dim pg = _pages(_page), s = _scale
            Dim rows = PageBands(pg(0), pg(2), True, ws, s), cols = PageBands(pg(1), pg(3), False, ws, s)
            Dim cw = EndOf(cols, 0), ch = EndOf(rows, 0)
            Dim ox = lm + If(ps.CenterHorizontally, Math.Max(0, (w - cw) / 2), 0)
            Dim oy = tm + If(ps.CenterVertically, Math.Max(0, (h - ch) / 2), 0)
            g.TranslateTransform(ox, oy)
            ViewCore.DrawCells(g, ws, rows, cols, s, GraphicsUnit.Pixel, ps.PrintGridlines, ps.BlackAndWhite)
            g.SetClip(New RectangleF(0, 0, cw, ch))
            Dim x0 = ws.WindowInfo.ColumnToPoints(pg(1)), y0 = ws.WindowInfo.RowToPoints(pg(0))
            For Each p In ViewCore.Pictures(ws)
                g.DrawImage(p.Key, CSng(p.Value.X - x0) * s, CSng(p.Value.Y - y0) * s, p.Value.Width * s, p.Value.Height * s)
            Next
            g.ResetClip()
            g.TranslateTransform(-ox, -oy)
            Using f As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                ' Only the centre header and footer are printed here, in a fixed small Arial font.
                ' The left and right sections of the page setup are ignored, unlike
                ' SpreadsheetGear, which prints all three header and footer sections.
                g.DrawString(HeaderText(ps.CenterHeader, ws), f, Brushes.Black, pw / 2, CSng(ps.HeaderMargin), sf)
                g.DrawString(HeaderText(ps.CenterFooter, ws), f, Brushes.Black, pw / 2, ph - CSng(ps.FooterMargin) - f.GetHeight(g), sf)
            End Using
            _page += 1
            e.HasMorePages = _page < _pages.Count
            If Not e.HasMorePages Then _page = 0
        End Sub

        Private Function PageBands(i1 As Integer, i2 As Integer, isRow As Boolean, ws As Worksheet, s As Single) As List(Of Band)
            Dim L As New List(Of Band), p = 0.0F
            For i = i1 To i2
                Dim z = CSng(Extent(ws, isRow, i)) * s
                If z > 0 Then L.Add(New Band(i, p, z)) : p += z
            Next
            Return L
        End Function

        ''' <summary>Header / footer codes: &amp;P page, &amp;N pages, &amp;D date, &amp;T time, &amp;A sheet, &amp;F file; others dropped.</summary>
        Private Function HeaderText(t As String, ws As Worksheet) As String
            If String.IsNullOrEmpty(t) Then Return ""
            Dim sb As New System.Text.StringBuilder, i = 0
            While i < t.Length
                If t(i) = "&"c AndAlso i + 1 < t.Length Then
                    i += 1
                    Select Case Char.ToUpperInvariant(t(i))
                        Case "P"c : sb.Append(_page + 1)
                        Case "N"c : sb.Append(_pages.Count)
                        Case "D"c : sb.Append(Date.Today.ToShortDateString())
                        Case "T"c : sb.Append(Date.Now.ToShortTimeString())
                        Case "A"c : sb.Append(ws.Name)
                        Case "F"c : sb.Append(_book.Name)
                        Case "&"c : sb.Append("&"c)
                        Case """"c : i = t.IndexOf(""""c, i + 1) : If i < 0 Then i = t.Length
                        Case Else
                            ' Font-size digits are skipped, and a font name in quotes is skipped
                            ' by the case above, rather than applied as SpreadsheetGear applies
                            ' them. So &"Arial,Bold"&12Page &P of &N gives "Page 1 of 3" on the
                            ' first of three pages.
                            While i + 1 < t.Length AndAlso Char.IsDigit(t(i + 1))
                                i += 1
                            End While
                    End Select
                Else
                    sb.Append(t(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Class

End Namespace
