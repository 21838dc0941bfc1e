' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms): what the view reads from the workbook stand-in
' (NPOI cell styles and fonts, pictures) and the cell painting shared by the screen and the printer.
Imports NPOI.HSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear.Windows.Forms

    ''' <summary>A shown row or column: index, start and size in device units.</summary>
    Friend Structure Band
        Public I As Integer, P As Single, S As Single
        Public Sub New(i As Integer, p As Single, s As Single)
            Me.I = i : Me.P = p : Me.S = s
        End Sub
    End Structure

    Friend NotInheritable Class ViewCore

        Private Shared ReadOnly _fonts As New Dictionary(Of String, Font)

        Friend Shared Function StyleOf(ws As Worksheet, r As Integer, c As Integer) As HSSFCellStyle
            Return New Range(ws, r, c, r, c).StyleAt(r, c)
        End Function

        Friend Shared Function FontOf(ws As Worksheet, st As HSSFCellStyle, k As Single, unit As GraphicsUnit) As Font
            Dim f = st.GetFont(ws.Book.Book)
            ' Strikeout is not carried into the drawn font, so struck-out text is painted plain,
            ' while SpreadsheetGear, like Excel, draws the line through it.
            Dim fs = If(f.IsBold, FontStyle.Bold, FontStyle.Regular) Or If(f.IsItalic, FontStyle.Italic, FontStyle.Regular) Or
                     If(f.Underline <> SS.FontUnderlineType.None, FontStyle.Underline, FontStyle.Regular)
            Dim key = f.FontName & "|" & f.FontHeightInPoints * k & "|" & fs & "|" & unit
            Dim font As Font = Nothing
            If Not _fonts.TryGetValue(key, font) Then
                font = New Font(f.FontName, CSng(Math.Max(1, f.FontHeightInPoints * k)), fs, unit)
                _fonts(key) = font
            End If
            Return font
        End Function

        Private Shared Function IsEmpty(ws As Worksheet, r As Integer, c As Integer) As Boolean
            Dim row = ws.Sheet.GetRow(r)
            Dim cell = If(row Is Nothing, Nothing, row.GetCell(c))
            Return cell Is Nothing OrElse cell.CellType = SS.CellType.Blank
        End Function

        ''' <summary>Paints fills, gridlines, borders and formatted text of the given rows x columns.</summary>
        Friend Shared Sub DrawCells(g As Graphics, ws As Worksheet, rows As List(Of Band), cols As List(Of Band), k As Single,
                                    unit As GraphicsUnit, grid As Boolean, bw As Boolean)
            Dim book = ws.Book
            If book.Dirty Then book.Eval.ClearAllCachedResultValues() : book.Dirty = False
            Using gp As New Pen(Color.FromArgb(208, 215, 229), 0)
                For Each rb In rows
                    For Each cb In cols
                        Dim st = StyleOf(ws, rb.I, cb.I)
                        Dim fc = If(bw, Color.Empty, CondFill(ws, rb.I, cb.I))
                        ' Only a solid fill is painted; any other fill pattern leaves the cell
                        ' white here, where Excel draws the pattern in its two colours.
                        If fc.IsEmpty AndAlso Not bw AndAlso st.FillPattern = SS.FillPattern.SolidForeground Then fc = book.ToColor(st.FillForegroundColor)
                        If Not fc.IsEmpty Then
                            Using b As New SolidBrush(fc)
                                g.FillRectangle(b, cb.P, rb.P, cb.S, rb.S)
                            End Using
                        End If
                        If grid Then g.DrawRectangle(gp, cb.P, rb.P, cb.S, rb.S)
                    Next
                Next
            End Using
            For Each rb In rows
                For ci = 0 To cols.Count - 1
                    Dim cb = cols(ci), st = StyleOf(ws, rb.I, cb.I)
                    Edge(g, book, st.BorderTop, st.TopBorderColor, cb.P, rb.P, cb.P + cb.S, rb.P, k, bw)
                    Edge(g, book, st.BorderBottom, st.BottomBorderColor, cb.P, rb.P + rb.S, cb.P + cb.S, rb.P + rb.S, k, bw)
                    Edge(g, book, st.BorderLeft, st.LeftBorderColor, cb.P, rb.P, cb.P, rb.P + rb.S, k, bw)
                    Edge(g, book, st.BorderRight, st.RightBorderColor, cb.P + cb.S, rb.P, cb.P + cb.S, rb.P + rb.S, k, bw)
                    If IsEmpty(ws, rb.I, cb.I) Then Continue For
                    Dim rng = New Range(ws, rb.I, cb.I, rb.I, cb.I), t = rng.Text
                    If t = "" Then Continue For
                    ' Indent and text rotation in the style are not applied when drawing, unlike
                    ' Excel.
                    Dim font = FontOf(ws, st, k, unit), pad = 1.5F * k
                    Dim rect As New RectangleF(cb.P + pad, rb.P, cb.S - 2 * pad, rb.S)
                    Using sf As New StringFormat(If(st.WrapText, 0, StringFormatFlags.NoWrap))
                        Select Case st.Alignment
                            Case SS.HorizontalAlignment.Center, SS.HorizontalAlignment.CenterSelection : sf.Alignment = StringAlignment.Center
                            Case SS.HorizontalAlignment.Right : sf.Alignment = StringAlignment.Far
                            Case SS.HorizontalAlignment.General
                                Dim v = rng.Value
                                If TypeOf v Is Double Then sf.Alignment = StringAlignment.Far
                                If TypeOf v Is Boolean Then sf.Alignment = StringAlignment.Center
                        End Select
                        sf.LineAlignment = If(st.VerticalAlignment = SS.VerticalAlignment.Top, StringAlignment.Near,
                                              If(st.VerticalAlignment = SS.VerticalAlignment.Center, StringAlignment.Center, StringAlignment.Far))
                        ' Only text that ends up left-aligned spills over empty cells to its
                        ' right; in Excel right-aligned text also spills left and centred text to
                        ' both sides.
                        If sf.Alignment = StringAlignment.Near AndAlso Not st.WrapText AndAlso g.MeasureString(t, font).Width > rect.Width Then
                            For cj = ci + 1 To cols.Count - 1
                                If Not IsEmpty(ws, rb.I, cols(cj).I) Then Exit For
                                rect.Width += cols(cj).S
                            Next
                        End If
                        Dim fc = If(bw, Color.Empty, book.ToColor(st.GetFont(book.Book).Color))
                        Using b As New SolidBrush(If(fc.IsEmpty, Color.Black, fc))
                            g.DrawString(t, font, b, rect, sf)
                        End Using
                    End Using
                Next
            Next
        End Sub

        ''' <summary>Fill of the first formula rule of the sheet's conditional formats that holds for the cell, else Empty.</summary>
        Private Shared Function CondFill(ws As Worksheet, r As Integer, c As Integer) As Color
            Dim cf = ws.Sheet.SheetConditionalFormatting
            For i = 0 To cf.NumConditionalFormattings - 1
                Dim f = cf.GetConditionalFormattingAt(i)
                For Each reg In f.GetFormattingRanges()
                    If Not reg.IsInRange(r, c) Then Continue For
                    For j = 0 To f.NumberOfRules - 1
                        Dim rule = f.GetRule(j)
                        ' Only formula rules that carry a fill are evaluated, and only that fill
                        ' is used; cell-value rules and the font or border parts of a rule are
                        ' ignored here, though Excel applies them.
                        If rule.ConditionType.Id <> SS.ConditionType.Formula.Id OrElse rule.PatternFormatting Is Nothing Then Continue For
                        Dim fx = ws.Book.ShiftFormula(rule.Formula1, ws.Book.Book.GetSheetIndex(ws.Sheet), r - reg.FirstRow, c - reg.FirstColumn)
                        Dim v = ws.Book.Eval.GetWorkbookEvaluator().Evaluate(fx, New NPOI.SS.Util.CellReference(ws.Name, r, c, False, False))
                        If TypeOf v Is NPOI.SS.Formula.Eval.BoolEval AndAlso CType(v, NPOI.SS.Formula.Eval.BoolEval).BooleanValue Then Return ws.Book.ToColor(rule.PatternFormatting.FillBackgroundColor)
                    Next
                Next
            Next
            Return Color.Empty
        End Function

        Private Shared Sub Edge(g As Graphics, book As Workbook, style As SS.BorderStyle, colour As Short, x1 As Single, y1 As Single,
                                x2 As Single, y2 As Single, k As Single, bw As Boolean)
            If style = SS.BorderStyle.None Then Return
            Dim c = If(bw, Color.Empty, book.ToColor(colour))
            Dim w = If(style = SS.BorderStyle.Medium OrElse style = SS.BorderStyle.Thick, If(style = SS.BorderStyle.Thick, 2.25F, 1.5F) * k, 0)
            Using p As New Pen(If(c.IsEmpty, Color.Black, c), w)
                ' Dotted and dashed borders both come out dashed, and other line styles such as
                ' hair or dash-dot draw as thin solid lines, where Excel draws each distinctly.
                If style = SS.BorderStyle.Dashed OrElse style = SS.BorderStyle.Dotted Then p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                If style = SS.BorderStyle.Double Then
                    Dim dx = If(y1 = y2, 0, k), dy = If(y1 = y2, k, 0)
                    g.DrawLine(p, x1 - dx, y1 - dy, x2 - dx, y2 - dy)
                    g.DrawLine(p, x1 + dx, y1 + dy, x2 + dx, y2 + dy)
                Else
                    g.DrawLine(p, x1, y1, x2, y2)
                End If
            End Using
        End Sub

        ''' <summary>Visible pictures (image, place in points) of a sheet.</summary>
        Friend Shared Function Pictures(ws As Worksheet) As List(Of KeyValuePair(Of Image, RectangleF))
            Dim L As New List(Of KeyValuePair(Of Image, RectangleF))
            For Each s In ws.ShapeList.Items
                If s.Kind = 0 AndAlso s.Visible AndAlso s.Image IsNot Nothing Then
                    L.Add(New KeyValuePair(Of Image, RectangleF)(s.Image, New RectangleF(CSng(s.Left), CSng(s.Top), CSng(s.Width), CSng(s.Height))))
                End If
            Next
            Return L
        End Function
    End Class

End Namespace
