' Stand-in for the SpreadsheetGear library (IRange and cell formatting), over NPOI HSSF.
' Rows and columns are 0-based. Formats set on whole rows / columns are kept at row / column level.
Imports NPOI.HSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Interface IRange
        Default ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As IRange
        Default ReadOnly Property Item(ByVal address As String) As IRange
        Default ReadOnly Property Item(ByVal row1 As Integer, ByVal column1 As Integer, ByVal row2 As Integer, ByVal column2 As Integer) As IRange
        Property Value As Object
        ReadOnly Property Text As String
        Property Formula As String
        Property NumberFormat As String
        ReadOnly Property Font As IFont
        ReadOnly Property Interior As IInterior
        ReadOnly Property Borders As IBorders
        Property HorizontalAlignment As HAlign
        Property Locked As Boolean
        WriteOnly Property ColumnWidth As Double
        ReadOnly Property Rows As IRange
        ReadOnly Property Columns As IRange
        ReadOnly Property EntireRow As IRange
        ReadOnly Property EntireColumn As IRange
        Property Hidden As Boolean
        Property PageBreak As PageBreak
        ReadOnly Property Row As Integer
        ReadOnly Property Column As Integer
        ReadOnly Property RowCount As Integer
        ReadOnly Property ColumnCount As Integer
        Sub AutoFit()
        Sub [Select]()
        Sub ClearContents()
        Sub Copy(ByVal destination As IRange)
    End Interface

    Public Interface IFont
        Property Color As Color
        Property Size As Double
        Property Bold As Boolean
    End Interface

    Public Interface IInterior
        Property Color As Color
    End Interface

    Public Interface IBorders
        Default ReadOnly Property Item(ByVal index As BordersIndex) As IBorder
    End Interface

    Public Interface IBorder
        WriteOnly Property Color As Color
        Property LineStyle As LineStyle
    End Interface

    Partial Friend Class Range
        Implements IRange, IFont, IInterior, IBorders

        Friend Const MaxRow = 65535, MaxCol = 255
        Friend ReadOnly Ws As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        ''' <summary>0 = cells, 1 = Rows, 2 = Columns (decides what Hidden / AutoFit act on).</summary>
        Private ReadOnly _kind As Integer

        Friend Sub New(ByVal ws As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, Optional ByVal kind As Integer = 0)
            Me.Ws = ws
            ' Out-of-range indexes are clamped into the 65536 by 256 grid of the XLS format here;
            ' SpreadsheetGear sheets hold 1,048,576 rows and 16,384 columns.
            Me.R1 = Math.Max(0, Math.Min(r1, MaxRow)) : Me.C1 = Math.Max(0, Math.Min(c1, MaxCol))
            Me.R2 = Math.Max(Me.R1, Math.Min(r2, MaxRow)) : Me.C2 = Math.Max(Me.C1, Math.Min(c2, MaxCol))
            _kind = kind
        End Sub

        Private ReadOnly Property Book As Workbook
            Get
                Return Ws.Book
            End Get
        End Property

        Friend ReadOnly Property FullRows As Boolean
            Get
                Return C1 = 0 AndAlso C2 = MaxCol
            End Get
        End Property

        Friend ReadOnly Property FullColumns As Boolean
            Get
                Return R1 = 0 AndAlso R2 = MaxRow
            End Get
        End Property

        Private ReadOnly Property ColumnMode As Boolean
            Get
                Return _kind = 2 OrElse (_kind = 0 AndAlso FullColumns AndAlso Not FullRows)
            End Get
        End Property

        ' ---- cell access ----
        ''' <summary>The NPOI cell, or Nothing when absent and create is False. A new cell takes its row's or column's format.</summary>
        Friend Function GetCell(ByVal r As Integer, ByVal c As Integer, ByVal create As Boolean) As HSSFCell
            Dim row = Ws.Sheet.GetRow(r)
            If row Is Nothing Then
                If Not create Then Return Nothing
                row = Ws.Sheet.CreateRow(r)
            End If
            Dim cell = row.GetCell(c)
            If cell Is Nothing AndAlso create Then
                cell = row.CreateCell(c)
                Dim st = If(row.RowStyle, Ws.Sheet.GetColumnStyle(c))
                If st IsNot Nothing Then cell.CellStyle = st
            End If
            Return CType(cell, HSSFCell)
        End Function

        ''' <summary>The format that applies at a cell: the cell's, else its row's, else its column's, else the default.</summary>
        Friend Function StyleAt(ByVal r As Integer, ByVal c As Integer) As HSSFCellStyle
            Dim row = Ws.Sheet.GetRow(r)
            Dim cell = If(row Is Nothing, Nothing, row.GetCell(c))
            If cell IsNot Nothing Then Return CType(cell.CellStyle, HSSFCellStyle)
            Dim st = If(If(row Is Nothing, Nothing, row.RowStyle), Ws.Sheet.GetColumnStyle(c))
            Return If(CType(st, HSSFCellStyle), Book.DefaultStyle)
        End Function

        ''' <summary>The existing cells of the range.</summary>
        Friend Iterator Function ExistingCells() As IEnumerable(Of HSSFCell)
            For r = R1 To Math.Min(R2, Ws.Sheet.LastRowNum)
                Dim row = Ws.Sheet.GetRow(r)
                If row Is Nothing Then Continue For
                For c = C1 To Math.Min(C2, row.LastCellNum - 1)
                    Dim cell = row.GetCell(c)
                    If cell IsNot Nothing Then Yield CType(cell, HSSFCell)
                Next
            Next
        End Function

        ''' <summary>Cells to write: every cell of a bounded range (created), only existing ones for whole rows / columns.</summary>
        Private Function TargetCells() As IEnumerable(Of HSSFCell)
            If FullRows OrElse FullColumns Then Return ExistingCells()
            Dim list As New List(Of HSSFCell)
            For r = R1 To R2
                For c = C1 To C2
                    list.Add(GetCell(r, c, True))
                Next
            Next
            Return list
        End Function

        ''' <summary>Changes format fields on every cell of the range (and at row / column level for whole rows / columns).</summary>
        Friend Sub Restyle(ByVal change As Action(Of Integer()))
            If FullRows Then
                For r = R1 To R2
                    Dim row = If(Ws.Sheet.GetRow(r), Ws.Sheet.CreateRow(r))
                    row.RowStyle = Book.StyleWith(row.RowStyle, change)
                Next
            ElseIf FullColumns Then
                For c = C1 To C2
                    Ws.Sheet.SetDefaultColumnStyle(c, Book.StyleWith(Ws.Sheet.GetColumnStyle(c), change))
                Next
            End If
            For Each cell In TargetCells()
                cell.CellStyle = Book.StyleWith(cell.CellStyle, change)
            Next
        End Sub

        Private ReadOnly Property TopStyle As HSSFCellStyle
            Get
                Return StyleAt(R1, C1)
            End Get
        End Property

        ' ---- indexers ----
        Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As IRange Implements IRange.Item
            Get
                Return New Range(Ws, R1 + row, C1 + column, R1 + row, C1 + column)
            End Get
        End Property

        Public ReadOnly Property Item(ByVal address As String) As IRange Implements IRange.Item
            Get
                Return Book.Resolve(address, Ws)
            End Get
        End Property

        Public ReadOnly Property Item(ByVal row1 As Integer, ByVal column1 As Integer, ByVal row2 As Integer, ByVal column2 As Integer) As IRange Implements IRange.Item
            Get
                Return New Range(Ws, R1 + row1, C1 + column1, R1 + row2, C1 + column2)
            End Get
        End Property

        ' ---- values ----
        ''' <summary>Nothing (empty), Double, String, Boolean, or an error text like "#DIV/0!"; formulas give their current result.</summary>
        Public Property Value As Object Implements IRange.Value
            Get
                ' Only the top-left cell is read, where SpreadsheetGear returns a two-dimensional
                ' array for a range of several cells. Error results come back as text such as
                ' #DIV/0! here, not as SpreadsheetGear's error values.
                Return CellValue(GetCell(R1, C1, False))
            End Get
            Set(ByVal v As Object)
                ' For whole rows or columns, only cells that already exist are written, whereas
                ' SpreadsheetGear sets every cell of the range.
                For Each cell In TargetCells()
                    PutValue(cell, v)
                Next
                Book.Dirty = True
            End Set
        End Property

        Friend Function CellValue(ByVal cell As SS.ICell) As Object
            If cell Is Nothing Then Return Nothing
            Select Case cell.CellType
                Case SS.CellType.Numeric : Return cell.NumericCellValue
                Case SS.CellType.String : Return cell.StringCellValue
                Case SS.CellType.Boolean : Return cell.BooleanCellValue
                Case SS.CellType.Error : Return SS.FormulaError.ForInt(cell.ErrorCellValue).String
                Case SS.CellType.Formula
                    If Book.Dirty Then Book.Eval.ClearAllCachedResultValues() : Book.Dirty = False
                    Try
                        Dim cv = Book.Eval.Evaluate(cell)
                        Select Case cv.CellType
                            Case SS.CellType.Numeric : Return cv.NumberValue
                            Case SS.CellType.String : Return cv.StringValue
                            Case SS.CellType.Boolean : Return cv.BooleanValue
                            Case SS.CellType.Error : Return SS.FormulaError.ForInt(cv.ErrorValue).String
                            Case Else : Return 0.0
                        End Select
                    Catch ex As Exception
                        Select Case cell.CachedFormulaResultType
                            Case SS.CellType.Numeric : Return cell.NumericCellValue
                            Case SS.CellType.String : Return cell.StringCellValue
                            Case SS.CellType.Boolean : Return cell.BooleanCellValue
                            Case Else : Return "#VALUE!"
                        End Select
                    End Try
            End Select
            Return Nothing
        End Function

        ''' <summary>Stores a value: numbers as numbers, strings as text, Nothing or "" empties the cell.</summary>
        Friend Shared Sub PutValue(ByVal cell As SS.ICell, ByVal v As Object)
            If cell.CellType = SS.CellType.Formula Then cell.SetCellType(SS.CellType.Blank)
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                cell.SetCellType(SS.CellType.Blank)
            ElseIf TypeOf v Is String OrElse TypeOf v Is Char Then
                cell.SetCellValue(CStr(v))
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(CBool(v))
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(CDate(v))
            ElseIf TypeOf v Is IConvertible AndAlso IsNumeric(v) Then
                cell.SetCellValue(CDbl(v))
            Else
                cell.SetCellValue(v.ToString())
            End If
        End Sub

        ''' <summary>The value as Excel shows it with the cell's number format.</summary>
        Public ReadOnly Property Text As String Implements IRange.Text
            Get
                Return FormatValue(Value, TopStyle)
            End Get
        End Property

        Friend Function FormatValue(ByVal v As Object, ByVal st As SS.ICellStyle) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If TypeOf v Is Double Then
                Dim fmt = st.GetDataFormatString()
                If fmt = "General" Then Return CDbl(v).ToString("G10", Book.Culture)
                Try
                    Return Book.Formatter.FormatRawCellContents(CDbl(v), st.DataFormat, fmt)
                Catch ex As Exception
                    Return CDbl(v).ToString(Book.Culture)
                End Try
            End If
            Return CStr(v)
        End Function

        ''' <summary>Set: "=..." is a formula, anything else is typed input (numbers parsed). Get: "=..." or the value.</summary>
        Public Property Formula As String Implements IRange.Formula
            Get
                Dim cell = GetCell(R1, C1, False)
                If cell Is Nothing Then Return ""
                If cell.CellType = SS.CellType.Formula Then Return "=" & cell.CellFormula
                Return FormatValue(CellValue(cell), Book.DefaultStyle)
            End Get
            Set(ByVal f As String)
                For Each cell In TargetCells()
                    If f IsNot Nothing AndAlso f.StartsWith("=") AndAlso f.Length > 1 Then
                        cell.SetCellFormula(f.Substring(1))
                    Else
                        Dim d As Double
                        If Double.TryParse(f, Globalization.NumberStyles.Any, Book.Culture, d) Then PutValue(cell, d) Else PutValue(cell, f)
                    End If
                Next
                Book.Dirty = True
            End Set
        End Property

        Public Property NumberFormat As String Implements IRange.NumberFormat
            Get
                Return TopStyle.GetDataFormatString()
            End Get
            Set(ByVal value As String)
                Dim idx = Book.Book.CreateDataFormat().GetFormat(value)
                Restyle(Sub(p) p(Workbook.FMT) = idx)
            End Set
        End Property

        ' ---- font, fill, alignment, protection ----
        Public ReadOnly Property Font As IFont Implements IRange.Font
            Get
                Return Me
            End Get
        End Property

        Private Property FontColor As Color Implements IFont.Color
            Get
                Return Book.ToColor(TopStyle.GetFont(Book.Book).Color)
            End Get
            Set(ByVal value As Color)
                Dim idx = Book.ColorIndex(value)
                Restyle(Sub(p) p(Workbook.FONT) = Book.FontWith(p(Workbook.FONT), Nothing, idx, Nothing))
            End Set
        End Property

        Private Property FontSize As Double Implements IFont.Size
            Get
                Return TopStyle.GetFont(Book.Book).FontHeightInPoints
            End Get
            Set(ByVal value As Double)
                Restyle(Sub(p) p(Workbook.FONT) = Book.FontWith(p(Workbook.FONT), Nothing, Nothing, value))
            End Set
        End Property

        Private Property FontBold As Boolean Implements IFont.Bold
            Get
                Return TopStyle.GetFont(Book.Book).IsBold
            End Get
            Set(ByVal value As Boolean)
                Restyle(Sub(p) p(Workbook.FONT) = Book.FontWith(p(Workbook.FONT), value, Nothing, Nothing))
            End Set
        End Property

        Public ReadOnly Property Interior As IInterior Implements IRange.Interior
            Get
                Return Me
            End Get
        End Property

        Private Property InteriorColor As Color Implements IInterior.Color
            Get
                Dim st = TopStyle
                Return If(st.FillPattern = SS.FillPattern.NoFill, Color.Empty, Book.ToColor(st.FillForegroundColor))
            End Get
            Set(ByVal value As Color)
                Dim idx = Book.ColorIndex(value)
                Restyle(Sub(p)
                            p(Workbook.PATTERN) = SS.FillPattern.SolidForeground
                            p(Workbook.FILLFG) = idx
                            p(Workbook.FILLBG) = 64
                        End Sub)
            End Set
        End Property

        Public Property HorizontalAlignment As HAlign Implements IRange.HorizontalAlignment
            Get
                Return CType(CInt(TopStyle.Alignment), HAlign)
            End Get
            Set(ByVal value As HAlign)
                Restyle(Sub(p) p(Workbook.ALIGN) = value)
            End Set
        End Property

        Public Property Locked As Boolean Implements IRange.Locked
            Get
                Return TopStyle.IsLocked
            End Get
            Set(ByVal value As Boolean)
                Restyle(Sub(p) p(Workbook.LOCKED) = If(value, 1, 0))
            End Set
        End Property

        ' ---- borders ----
        Public ReadOnly Property Borders As IBorders Implements IRange.Borders
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property BorderItem(ByVal index As BordersIndex) As IBorder Implements IBorders.Item
            Get
                Return New Border(Me, index)
            End Get
        End Property

        ' ---- rows, columns, sizes ----
        ''' <summary>Column width in characters of the default font.</summary>
        Public WriteOnly Property ColumnWidth As Double Implements IRange.ColumnWidth
            Set(ByVal value As Double)
                ' Write-only here; SpreadsheetGear's ColumnWidth can also be read.
                For c = C1 To C2
                    Ws.Sheet.SetColumnWidth(c, CInt(Math.Min(255, (value * 7 + 5) / 7) * 256))
                Next
            End Set
        End Property

        Public ReadOnly Property Rows As IRange Implements IRange.Rows
            Get
                Return New Range(Ws, R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As IRange Implements IRange.Columns
            Get
                Return New Range(Ws, R1, C1, R2, C2, 2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As IRange Implements IRange.EntireRow
            Get
                Return New Range(Ws, R1, 0, R2, MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As IRange Implements IRange.EntireColumn
            Get
                Return New Range(Ws, 0, C1, MaxRow, C2, 2)
            End Get
        End Property

        Public Property Hidden As Boolean Implements IRange.Hidden
            Get
                If ColumnMode Then Return Ws.Sheet.IsColumnHidden(C1)
                Dim row = Ws.Sheet.GetRow(R1)
                Return row IsNot Nothing AndAlso row.ZeroHeight
            End Get
            Set(ByVal value As Boolean)
                If ColumnMode Then
                    For c = C1 To C2
                        Ws.Sheet.SetColumnHidden(c, value)
                    Next
                Else
                    For r = R1 To R2
                        If value OrElse Ws.Sheet.GetRow(r) IsNot Nothing Then
                            Dim row = If(Ws.Sheet.GetRow(r), Ws.Sheet.CreateRow(r))
                            row.ZeroHeight = value
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>Manual page break above the range's first row (or left of its first column for columns).</summary>
        Public Property PageBreak As PageBreak Implements IRange.PageBreak
            Get
                Dim broken = If(ColumnMode, Ws.Sheet.IsColumnBroken(C1), Ws.Sheet.IsRowBroken(R1))
                Return If(broken, PageBreak.Manual, PageBreak.None)
            End Get
            Set(ByVal value As PageBreak)
                If ColumnMode Then
                    If value = PageBreak.None Then Ws.Sheet.RemoveColumnBreak(C1) Else Ws.Sheet.SetColumnBreak(C1)
                Else
                    If value = PageBreak.None Then Ws.Sheet.RemoveRowBreak(R1) Else Ws.Sheet.SetRowBreak(R1)
                End If
            End Set
        End Property

        Public ReadOnly Property Row As Integer Implements IRange.Row
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer Implements IRange.Column
            Get
                Return C1
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer Implements IRange.RowCount
            Get
                Return R2 - R1 + 1
            End Get
        End Property

        Public ReadOnly Property ColumnCount As Integer Implements IRange.ColumnCount
            Get
                Return C2 - C1 + 1
            End Get
        End Property

        ''' <summary>Approximate Excel AutoFit: row heights from the largest font, column widths from the longest text in the range.</summary>
        Public Sub AutoFit() Implements IRange.AutoFit
            If ColumnMode Then
                Dim widths As New Dictionary(Of Integer, Double)
                For Each cell In ExistingCells()
                    Dim st = cell.CellStyle
                    Dim w = FormatValue(CellValue(cell), st).Length * 0.9 * st.GetFont(Book.Book).FontHeightInPoints / 10 + 0.75
                    Dim old As Double
                    If Not widths.TryGetValue(cell.ColumnIndex, old) OrElse w > old Then widths(cell.ColumnIndex) = w
                Next
                For Each kv In widths
                    Dim one As New Range(Ws, 0, kv.Key, 0, kv.Key)
                    one.ColumnWidth = kv.Value
                Next
            Else
                For r = R1 To Math.Min(R2, Ws.Sheet.LastRowNum)
                    Dim row = Ws.Sheet.GetRow(r)
                    If row Is Nothing Then Continue For
                    Dim pts = 0.0
                    For Each cell In row.Cells
                        If cell.CellType <> SS.CellType.Blank Then pts = Math.Max(pts, cell.CellStyle.GetFont(Book.Book).FontHeightInPoints)
                    Next
                    If pts = 0 Then row.Height = -1 Else row.HeightInPoints = CSng(Math.Ceiling(pts * 1.275 / 0.75) * 0.75)
                Next
            End If
        End Sub

        ''' <summary>Makes this range the sheet's selection (active cell = its top-left cell); saved with the file.</summary>
        Public Sub [Select]() Implements IRange.Select
            Ws.Selection = Me
            Ws.Sheet.SetActiveCellRange(R1, R2, C1, C2)
        End Sub

        Public Sub ClearContents() Implements IRange.ClearContents
            For Each cell In ExistingCells().ToList()
                If cell.CellType <> SS.CellType.Blank Then cell.SetCellType(SS.CellType.Blank)
            Next
            Book.Dirty = True
        End Sub

        ''' <summary>Copies values, formulas and formats to destination's top-left cell as Excel does: relative references shift.</summary>
        Public Sub Copy(ByVal destination As IRange) Implements IRange.Copy
            Dim dest = CType(destination, Range)
            Dim sameBook = dest.Book Is Book
            Dim lastRow = Math.Min(R2, Math.Max(Ws.Sheet.LastRowNum, R1 + dest.Ws.Sheet.LastRowNum))
            ' Read everything first: source and destination may overlap.
            Dim items As New List(Of Object())
            For r = R1 To lastRow
                For c = C1 To C2
                    Dim src = GetCell(r, c, False)
                    Dim dr = dest.R1 + r - R1, dc = dest.C1 + c - C1
                    Dim isBlank = src Is Nothing OrElse src.CellType = SS.CellType.Blank
                    If isBlank AndAlso dest.GetCell(dr, dc, False) Is Nothing Then Continue For
                    Dim f As String = Nothing
                    If Not isBlank AndAlso src.CellType = SS.CellType.Formula Then
                        f = If(sameBook, Book.ShiftFormula(src.CellFormula, Book.IndexOf(Ws), dr - r, dc - c), src.CellFormula)
                    End If
                    items.Add({dr, dc, If(isBlank, Nothing, CellValue(src)), f, StyleAt(r, c)})
                Next
            Next
            For Each it In items
                Dim cell = dest.GetCell(CInt(it(0)), CInt(it(1)), True)
                Dim st = CType(it(4), HSSFCellStyle)
                If it(3) IsNot Nothing Then cell.SetCellFormula(CStr(it(3))) Else PutValue(cell, it(2))
                If sameBook Then
                    cell.CellStyle = st
                Else
                    ' Across workbooks, only the number format is carried over and font, fill,
                    ' borders and alignment are not, unlike SpreadsheetGear, which copies the
                    ' whole format.
                    Dim fmt = dest.Book.Book.CreateDataFormat().GetFormat(st.GetDataFormatString())
                    cell.CellStyle = dest.Book.StyleWith(cell.CellStyle, Sub(p) p(Workbook.FMT) = fmt)
                End If
            Next
            dest.Book.Dirty = True
        End Sub
    End Class

    ''' <summary>One edge of a range: Excel puts an edge border on the cells along that edge.</summary>
    Partial Friend Class Border
        Implements IBorder
        Private ReadOnly _edge As Range
        Private ReadOnly _side As Integer

        Friend Sub New(ByVal rng As Range, ByVal index As BordersIndex)
            Dim r1 = rng.R1, c1 = rng.C1, r2 = rng.R2, c2 = rng.C2
            Select Case index
                Case BordersIndex.EdgeTop : r2 = r1 : _side = 0
                Case BordersIndex.EdgeBottom : r1 = r2 : _side = 1
                Case BordersIndex.EdgeLeft : c2 = c1 : _side = 2
                Case BordersIndex.EdgeRight : c1 = c2 : _side = 3
                Case BordersIndex.InsideHorizontal : r1 = Math.Min(r1 + 1, r2) : _side = 0
                Case BordersIndex.InsideVertical : c1 = Math.Min(c1 + 1, c2) : _side = 2
                ' Diagonal and other border indexes are silently ignored here, though
                ' SpreadsheetGear supports diagonal borders.
                Case Else : _side = -1
            End Select
            _edge = New Range(rng.Ws, r1, c1, r2, c2)
        End Sub

        Public WriteOnly Property Color As Color Implements IBorder.Color
            Set(ByVal value As Color)
                If _side < 0 Then Return
                Dim idx = _edge.Ws.Book.ColorIndex(value)
                _edge.Restyle(Sub(p) p(Workbook.CTOP + _side) = idx)
            End Set
        End Property

        Public Property LineStyle As LineStyle Implements IBorder.LineStyle
            Get
                If _side < 0 Then Return LineStyle.None
                Dim st = _edge.StyleAt(_edge.R1, _edge.C1)
                Dim b = {st.BorderTop, st.BorderBottom, st.BorderLeft, st.BorderRight}(_side)
                Dim i = Array.IndexOf(Styles, b)
                Return If(i < 0, LineStyle.Continuous, CType(i, LineStyle))
            End Get
            Set(ByVal value As LineStyle)
                If _side < 0 Then Return
                Dim b = Styles(CInt(value))
                _edge.Restyle(Sub(p) p(Workbook.BTOP + _side) = b)
            End Set
        End Property

        ''' <summary>NPOI border style for each LineStyle value.</summary>
        Private Shared ReadOnly Styles As SS.BorderStyle() = {SS.BorderStyle.None, SS.BorderStyle.Thin, SS.BorderStyle.Dashed,
            SS.BorderStyle.DashDot, SS.BorderStyle.DashDotDot, SS.BorderStyle.Dotted, SS.BorderStyle.Double, SS.BorderStyle.SlantedDashDot}
    End Class

End Namespace
