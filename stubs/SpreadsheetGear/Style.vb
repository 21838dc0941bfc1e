' Stand-in for the SpreadsheetGear library: cell-format sharing, colours and formula shifting over NPOI HSSF.
' A .xls holds at most ~4000 formats, so a changed format is looked up among the existing ones before one is made.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Formula.PTG
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear

    Partial Friend Class Workbook
        ' Format fields compared and copied (see Props).
        Friend Const FMT = 0, FONT = 1, PATTERN = 2, FILLFG = 3, FILLBG = 4, BTOP = 5, BBOTTOM = 6, BLEFT = 7, BRIGHT = 8,
            CTOP = 9, CBOTTOM = 10, CLEFT = 11, CRIGHT = 12, ALIGN = 13, VALIGN = 14, LOCKED = 15, WRAP = 16, INDENT = 17, ROTATION = 18, HIDDEN = 19
        Private _styles As Dictionary(Of String, HSSFCellStyle)
        Private _freeColour As Short = &H3F

        Private Shared Function Props(ByVal s As SS.ICellStyle) As Integer()
            Return {s.DataFormat, s.FontIndex, s.FillPattern, s.FillForegroundColor, s.FillBackgroundColor,
                s.BorderTop, s.BorderBottom, s.BorderLeft, s.BorderRight, s.TopBorderColor, s.BottomBorderColor, s.LeftBorderColor,
                s.RightBorderColor, s.Alignment, s.VerticalAlignment, If(s.IsLocked, 1, 0), If(s.WrapText, 1, 0), s.Indention,
                s.Rotation, If(s.IsHidden, 1, 0)}
        End Function

        Friend ReadOnly Property DefaultStyle As HSSFCellStyle
            Get
                Return CType(Book.GetCellStyleAt(15), HSSFCellStyle)
            End Get
        End Property

        ''' <summary>A cell format equal to old with some fields changed: an existing one if any, else a new one.</summary>
        Friend Function StyleWith(ByVal old As SS.ICellStyle, ByVal change As Action(Of Integer())) As HSSFCellStyle
            If old Is Nothing Then old = DefaultStyle
            If _styles Is Nothing Then
                _styles = New Dictionary(Of String, HSSFCellStyle)
                For i = Book.NumCellStyles - 1 To 15 Step -1
                    If Book.Workbook.GetExFormatAt(i).XFType = NPOI.HSSF.Record.ExtendedFormatRecord.XF_CELL Then _styles(String.Join(",", Props(Book.GetCellStyleAt(i)))) = CType(Book.GetCellStyleAt(i), HSSFCellStyle)
                Next
            End If
            Dim p = Props(old)
            change(p)
            Dim key = String.Join(",", p)
            Dim s As HSSFCellStyle = Nothing
            If _styles.TryGetValue(key, s) Then Return s
            s = CType(Book.CreateCellStyle(), HSSFCellStyle)
            s.DataFormat = CShort(p(FMT)) : s.SetFont(Book.GetFontAt(CShort(p(FONT))))
            s.FillPattern = CType(p(PATTERN), SS.FillPattern) : s.FillForegroundColor = CShort(p(FILLFG)) : s.FillBackgroundColor = CShort(p(FILLBG))
            s.BorderTop = CType(p(BTOP), SS.BorderStyle) : s.BorderBottom = CType(p(BBOTTOM), SS.BorderStyle)
            s.BorderLeft = CType(p(BLEFT), SS.BorderStyle) : s.BorderRight = CType(p(BRIGHT), SS.BorderStyle)
            s.TopBorderColor = CShort(p(CTOP)) : s.BottomBorderColor = CShort(p(CBOTTOM)) : s.LeftBorderColor = CShort(p(CLEFT)) : s.RightBorderColor = CShort(p(CRIGHT))
            s.Alignment = CType(p(ALIGN), SS.HorizontalAlignment) : s.VerticalAlignment = CType(p(VALIGN), SS.VerticalAlignment)
            s.IsLocked = p(LOCKED) = 1 : s.WrapText = p(WRAP) = 1 : s.Indention = CShort(p(INDENT)) : s.Rotation = CShort(p(ROTATION)) : s.IsHidden = p(HIDDEN) = 1
            _styles(key) = s
            Return s
        End Function

        ''' <summary>Index of a font like the given one with bold / colour / size changed (existing one reused).</summary>
        Friend Function FontWith(ByVal index As Integer, ByVal bold As Boolean?, ByVal colour As Short?, ByVal points As Double?) As Integer
            Dim f = Book.GetFontAt(CShort(index))
            Dim b = If(bold, f.IsBold)
            Dim c = If(colour, f.Color)
            Dim h = If(points.HasValue, CShort(points.Value * 20), CShort(f.FontHeight))
            Dim found = Book.FindFont(b, c, h, f.FontName, f.IsItalic, f.IsStrikeout, f.TypeOffset, f.Underline)
            If found IsNot Nothing Then Return found.Index
            Dim n = Book.CreateFont()
            n.IsBold = b : n.Color = c : n.FontHeight = h : n.FontName = f.FontName : n.IsItalic = f.IsItalic
            n.IsStrikeout = f.IsStrikeout : n.TypeOffset = f.TypeOffset : n.Underline = f.Underline
            Return n.Index
        End Function

        ''' <summary>Palette index of a colour; a colour not in the palette takes over an unused slot.</summary>
        Friend Function ColorIndex(ByVal c As Color) As Short
            Dim pal = Book.GetCustomPalette()
            Dim found = pal.FindColor(c.R, c.G, c.B)
            If found IsNot Nothing Then Return found.Indexed
            Dim defaults As New NPOI.HSSF.Record.PaletteRecord()
            While _freeColour > 8
                Dim i = _freeColour
                _freeColour -= 1S
                Dim now = pal.GetColor(i).GetTriplet()
                Dim d = defaults.GetColor(i)
                If now(0) = d(0) AndAlso now(1) = d(1) AndAlso now(2) = d(2) Then
                    pal.SetColorAtIndex(i, c.R, c.G, c.B)
                    Return i
                End If
            End While
            Return pal.FindSimilarColor(c.R, c.G, c.B).Indexed
        End Function

        ''' <summary>Colour of a palette index; Color.Empty for "automatic".</summary>
        Friend Function ToColor(ByVal index As Short) As Color
            Dim pc = Book.GetCustomPalette().GetColor(index)
            If pc Is Nothing OrElse index = 64 OrElse index = &H7FFF Then Return Color.Empty
            Dim t = pc.GetTriplet()
            Return Color.FromArgb(t(0), t(1), t(2))
        End Function

        ''' <summary>A formula with its relative references moved by (rows, cols), as Excel does on copy.</summary>
        Friend Function ShiftFormula(ByVal formula As String, ByVal sheetIndex As Integer, ByVal rows As Integer, ByVal cols As Integer) As String
            Dim ptgs = NPOI.HSSF.Model.HSSFFormulaParser.Parse(formula, Book, NPOI.SS.Formula.FormulaType.Cell, sheetIndex)
            For i = 0 To ptgs.Length - 1
                If TypeOf ptgs(i) Is RefPtgBase Then
                    Dim r = CType(ptgs(i), RefPtgBase)
                    If r.IsRowRelative Then r.Row += rows
                    If r.IsColRelative Then r.Column += cols
                    If r.Row < 0 OrElse r.Row > Range.MaxRow OrElse r.Column < 0 OrElse r.Column > Range.MaxCol Then ptgs(i) = New RefErrorPtg()
                ElseIf TypeOf ptgs(i) Is AreaPtgBase Then
                    Dim a = CType(ptgs(i), AreaPtgBase)
                    If a.IsFirstRowRelative Then a.FirstRow += rows
                    If a.IsLastRowRelative Then a.LastRow += rows
                    If a.IsFirstColRelative Then a.FirstColumn += cols
                    If a.IsLastColRelative Then a.LastColumn += cols
                    If a.FirstRow < 0 OrElse a.LastRow > Range.MaxRow OrElse a.FirstColumn < 0 OrElse a.LastColumn > Range.MaxCol Then ptgs(i) = New AreaErrPtg()
                End If
            Next
            Return NPOI.HSSF.Model.HSSFFormulaParser.ToFormulaString(Book, ptgs)
        End Function
    End Class

End Namespace
