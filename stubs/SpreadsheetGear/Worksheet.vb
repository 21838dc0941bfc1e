' Stand-in for the SpreadsheetGear library (worksheets, page setup, worksheet window info), over NPOI HSSF.
Imports NPOI.HSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Interface IWorksheet
        ReadOnly Property Cells As IRange
        ReadOnly Property Range As IRange
        Property Name As String
        ReadOnly Property PageSetup As IPageSetup
        ReadOnly Property WindowInfo As IWorksheetWindowInfo
        ReadOnly Property Shapes As SpreadsheetGear.Shapes.IShapes
        ReadOnly Property ProtectContents As Boolean
        Property Visible As SheetVisibility
        Sub Protect(ByVal password As String)
        Sub Unprotect(ByVal password As String)
        Sub Delete()
    End Interface

    Partial Friend Class Worksheet
        Implements IWorksheet, IPageSetup

        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As HSSFSheet
        Friend ReadOnly Window As WorksheetWindowInfo
        Private _shapes As SpreadsheetGear.Shapes.ShapeCollection

        Friend Sub New(ByVal book As Workbook, ByVal sheet As HSSFSheet)
            Me.Book = book
            Me.Sheet = sheet
            Window = New WorksheetWindowInfo(Me)
        End Sub

        Public ReadOnly Property Cells As IRange Implements IWorksheet.Cells, IWorksheet.Range
            Get
                Return New Range(Me, 0, 0, Range.MaxRow, Range.MaxCol)
            End Get
        End Property

        Public Property Name As String Implements IWorksheet.Name
            Get
                Return Sheet.SheetName
            End Get
            Set(ByVal value As String)
                Book.Book.SetSheetName(Book.IndexOf(Me), value)
            End Set
        End Property

        Public ReadOnly Property PageSetup As IPageSetup Implements IWorksheet.PageSetup
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property WindowInfo As IWorksheetWindowInfo Implements IWorksheet.WindowInfo
            Get
                Return Window
            End Get
        End Property

        Public ReadOnly Property Shapes As SpreadsheetGear.Shapes.IShapes Implements IWorksheet.Shapes
            Get
                Return ShapeList
            End Get
        End Property

        Friend ReadOnly Property ShapeList As SpreadsheetGear.Shapes.ShapeCollection
            Get
                If _shapes Is Nothing Then _shapes = New SpreadsheetGear.Shapes.ShapeCollection(Me)
                Return _shapes
            End Get
        End Property

        Private _selection As Range

        ''' <summary>The selected range (set by IRange.Select / the view; initially the file's active cell).</summary>
        Friend Property Selection As Range
            Get
                If _selection Is Nothing Then
                    Dim a = Sheet.ActiveCell
                    _selection = If(a Is Nothing, New Range(Me, 0, 0, 0, 0), New Range(Me, a.Row, a.Column, a.Row, a.Column))
                End If
                Return _selection
            End Get
            Set(ByVal value As Range)
                _selection = value
            End Set
        End Property

        ''' <summary>Last used row and column (values or formats), -1 when the sheet is empty.</summary>
        Friend Sub UsedExtent(ByRef lastRow As Integer, ByRef lastCol As Integer)
            lastRow = -1 : lastCol = -1
            For r = 0 To Sheet.LastRowNum
                Dim row = Sheet.GetRow(r)
                If row Is Nothing Then Continue For
                lastRow = r
                lastCol = Math.Max(lastCol, row.LastCellNum - 1)
            Next
        End Sub

        Friend Sub SaveShapes()
            If _shapes IsNot Nothing Then _shapes.Persist()
        End Sub

        Public ReadOnly Property ProtectContents As Boolean Implements IWorksheet.ProtectContents
            Get
                Return Sheet.Protect
            End Get
        End Property

        Public Property Visible As SheetVisibility Implements IWorksheet.Visible
            Get
                Dim i = Book.IndexOf(Me)
                If Book.Book.IsSheetVeryHidden(i) Then Return SheetVisibility.VeryHidden
                Return If(Book.Book.IsSheetHidden(i), SheetVisibility.Hidden, SheetVisibility.Visible)
            End Get
            Set(ByVal value As SheetVisibility)
                Dim i = Book.IndexOf(Me)
                Book.Book.SetSheetHidden(i, CType(value, SS.SheetState))
                If value <> SheetVisibility.Visible AndAlso Book.Book.ActiveSheetIndex = i Then
                    For Each s In Book.Sheets
                        If s.Visible = SheetVisibility.Visible Then Book.Activate(s) : Exit For
                    Next
                End If
            End Set
        End Property

        Public Sub Protect(ByVal password As String) Implements IWorksheet.Protect
            Sheet.ProtectSheet(If(password, ""))
        End Sub

        ''' <summary>Throws, as Excel does, when the sheet is protected with another password.</summary>
        Public Sub Unprotect(ByVal password As String) Implements IWorksheet.Unprotect
            If Not Sheet.Protect Then Return
            Dim stored = Sheet.Password And &HFFFF
            If stored <> 0 AndAlso stored <> NPOI.POIFS.Crypt.CryptoFunctions.CreateXorVerifier1(If(password, "")) Then
                Throw New InvalidOperationException("The password you supplied is not correct.")
            End If
            Sheet.ProtectSheet(Nothing)
        End Sub

        Public Sub Delete() Implements IWorksheet.Delete
            Dim i = Book.IndexOf(Me)
            Dim active = Book.Book.ActiveSheetIndex
            Book.Book.RemoveSheetAt(i)
            Book.Sheets.RemoveAt(i)
            Book.Eval = New HSSFFormulaEvaluator(Book.Book)
            If Book.Sheets.Count > 0 Then Book.Activate(Book.Sheets(Math.Max(0, Math.Min(If(active > i, active - 1, active), Book.Sheets.Count - 1))))
        End Sub

        ' ---- sizes (points) ----
        ''' <summary>Column width as Excel draws it at 96 dpi (Arial 10: 7 px per character, default 64 px), in points.</summary>
        Friend Function ColumnWidthPoints(ByVal col As Integer) As Double
            If Sheet.IsColumnHidden(col) Then Return 0
            Dim w = Sheet.GetColumnWidth(col)
            If w = Sheet.DefaultColumnWidth * 256 Then Return 48
            Return Math.Floor((w + 18) / 256 * 7) * 0.75
        End Function

        Friend Function RowHeightPoints(ByVal row As Integer) As Double
            Dim r = Sheet.GetRow(row)
            If r Is Nothing Then Return Sheet.DefaultRowHeightInPoints
            If r.ZeroHeight Then Return 0
            Return r.HeightInPoints
        End Function

        ''' <summary>Fractional 0-based column at a distance in points from the left of column A.</summary>
        Friend Function PointsToColumn(ByVal points As Double) As Double
            Return PointsToIndex(points, AddressOf ColumnWidthPoints, Range.MaxCol)
        End Function

        Friend Function PointsToRow(ByVal points As Double) As Double
            Return PointsToIndex(points, AddressOf RowHeightPoints, Range.MaxRow)
        End Function

        Private Shared Function PointsToIndex(ByVal points As Double, ByVal size As Func(Of Integer, Double), ByVal max As Integer) As Double
            Dim i = 0
            Do
                Dim w = size(i)
                If points < w OrElse i = max Then Return i + If(w > 0, Math.Min(points / w, 1), 0)
                points -= w
                i += 1
            Loop
        End Function

        ' ---- IPageSetup (stored in the sheet's HSSF records) ----
        Private Property CenterHeader As String Implements IPageSetup.CenterHeader
            Get
                Return Sheet.Header.Center
            End Get
            Set(ByVal value As String)
                Sheet.Header.Center = value
            End Set
        End Property

        Private Property CenterFooter As String Implements IPageSetup.CenterFooter
            Get
                Return Sheet.Footer.Center
            End Get
            Set(ByVal value As String)
                Sheet.Footer.Center = value
            End Set
        End Property

        Private Property Margin(ByVal m As SS.MarginType) As Double
            Get
                Return Sheet.GetMargin(m) * 72
            End Get
            Set(ByVal value As Double)
                Sheet.SetMargin(m, value / 72)
            End Set
        End Property

        Private Property TopMargin As Double Implements IPageSetup.TopMargin
            Get
                Return Margin(SS.MarginType.TopMargin)
            End Get
            Set(ByVal value As Double)
                Margin(SS.MarginType.TopMargin) = value
            End Set
        End Property

        Private Property BottomMargin As Double Implements IPageSetup.BottomMargin
            Get
                Return Margin(SS.MarginType.BottomMargin)
            End Get
            Set(ByVal value As Double)
                Margin(SS.MarginType.BottomMargin) = value
            End Set
        End Property

        Private Property LeftMargin As Double Implements IPageSetup.LeftMargin
            Get
                Return Margin(SS.MarginType.LeftMargin)
            End Get
            Set(ByVal value As Double)
                Margin(SS.MarginType.LeftMargin) = value
            End Set
        End Property

        Private Property RightMargin As Double Implements IPageSetup.RightMargin
            Get
                Return Margin(SS.MarginType.RightMargin)
            End Get
            Set(ByVal value As Double)
                Margin(SS.MarginType.RightMargin) = value
            End Set
        End Property

        Private Property HeaderMargin As Double Implements IPageSetup.HeaderMargin
            Get
                Return Sheet.PrintSetup.HeaderMargin * 72
            End Get
            Set(ByVal value As Double)
                Sheet.PrintSetup.HeaderMargin = value / 72
            End Set
        End Property

        Private Property FooterMargin As Double Implements IPageSetup.FooterMargin
            Get
                Return Sheet.PrintSetup.FooterMargin * 72
            End Get
            Set(ByVal value As Double)
                Sheet.PrintSetup.FooterMargin = value / 72
            End Set
        End Property

        Private Property PrintGridlines As Boolean Implements IPageSetup.PrintGridlines
            Get
                Return Sheet.IsPrintGridlines
            End Get
            Set(ByVal value As Boolean)
                Sheet.IsPrintGridlines = value
            End Set
        End Property

        Private Property BlackAndWhite As Boolean Implements IPageSetup.BlackAndWhite
            Get
                Return Sheet.PrintSetup.NoColor
            End Get
            Set(ByVal value As Boolean)
                Sheet.PrintSetup.NoColor = value
            End Set
        End Property

        Private Property PrintHeadings As Boolean Implements IPageSetup.PrintHeadings
            Get
                Return Sheet.IsPrintRowAndColumnHeadings
            End Get
            Set(ByVal value As Boolean)
                Sheet.IsPrintRowAndColumnHeadings = value
            End Set
        End Property

        Private Property CenterHorizontally As Boolean Implements IPageSetup.CenterHorizontally
            Get
                Return Sheet.HorizontallyCenter
            End Get
            Set(ByVal value As Boolean)
                Sheet.HorizontallyCenter = value
            End Set
        End Property

        Private Property CenterVertically As Boolean Implements IPageSetup.CenterVertically
            Get
                Return Sheet.VerticallyCenter
            End Get
            Set(ByVal value As Boolean)
                Sheet.VerticallyCenter = value
            End Set
        End Property

        Private Property PageOrder As Order Implements IPageSetup.Order
            Get
                Return If(Sheet.PrintSetup.LeftToRight, Order.OverThenDown, Order.DownThenOver)
            End Get
            Set(ByVal value As Order)
                Sheet.PrintSetup.LeftToRight = (value = Order.OverThenDown)
            End Set
        End Property

        Private Property FitToPagesTall As Integer Implements IPageSetup.FitToPagesTall
            Get
                Return Sheet.PrintSetup.FitHeight
            End Get
            Set(ByVal value As Integer)
                Sheet.PrintSetup.FitHeight = CShort(value)
            End Set
        End Property

        Private Property FitToPagesWide As Integer Implements IPageSetup.FitToPagesWide
            Get
                Return Sheet.PrintSetup.FitWidth
            End Get
            Set(ByVal value As Integer)
                Sheet.PrintSetup.FitWidth = CShort(value)
            End Set
        End Property

        Private Property FitToPages As Boolean Implements IPageSetup.FitToPages
            Get
                Return Sheet.FitToPage
            End Get
            Set(ByVal value As Boolean)
                Sheet.FitToPage = value
            End Set
        End Property

        Private Property Orientation As PageOrientation Implements IPageSetup.Orientation
            Get
                Return If(Sheet.PrintSetup.Landscape, PageOrientation.Landscape, PageOrientation.Portrait)
            End Get
            Set(ByVal value As PageOrientation)
                ValidPrintSetup()
                Sheet.PrintSetup.Landscape = (value = PageOrientation.Landscape)
            End Set
        End Property

        Private Property Zoom As Integer Implements IPageSetup.Zoom
            Get
                Return Sheet.PrintSetup.Scale
            End Get
            Set(ByVal value As Integer)
                ValidPrintSetup()
                Sheet.PrintSetup.Scale = CShort(value)
            End Set
        End Property

        Private Sub ValidPrintSetup()
            Sheet.PrintSetup.ValidSettings = False
            Sheet.PrintSetup.NoOrientation = False
        End Sub

        ''' <summary>Set from "[Book]Sheet!A1:N23" or "A1:N23"; read back as "A1:N23" style text (Nothing if none).</summary>
        Private Property PrintArea As String Implements IPageSetup.PrintArea
            Get
                Dim s = Book.Book.GetPrintArea(Book.IndexOf(Me))
                If s Is Nothing Then Return Nothing
                Return s.Substring(s.LastIndexOf("!"c) + 1).Replace("$", "")
            End Get
            Set(ByVal value As String)
                Dim i = Book.IndexOf(Me)
                If String.IsNullOrEmpty(value) Then
                    Book.Book.RemovePrintArea(i)
                Else
                    Book.Book.SetPrintArea(i, value.Substring(value.LastIndexOf("!"c) + 1))
                End If
            End Set
        End Property
    End Class

    Public Interface IPageSetup
        Property CenterHeader As String
        Property CenterFooter As String
        Property TopMargin As Double
        Property BottomMargin As Double
        Property LeftMargin As Double
        Property RightMargin As Double
        Property HeaderMargin As Double
        Property FooterMargin As Double
        Property PrintGridlines As Boolean
        Property BlackAndWhite As Boolean
        Property PrintHeadings As Boolean
        Property CenterHorizontally As Boolean
        Property CenterVertically As Boolean
        Property Order As Order
        Property FitToPagesTall As Integer
        Property FitToPagesWide As Integer
        Property FitToPages As Boolean
        Property Orientation As PageOrientation
        Property PrintArea As String
        Property Zoom As Integer
    End Interface

    Public Interface IWorksheetWindowInfo
        Property DisplayGridlines As Boolean
        Property DisplayHeadings As Boolean
        Function ColumnToPoints(ByVal column As Double) As Double
        Function RowToPoints(ByVal row As Double) As Double
        ReadOnly Property ActivePane As IPane
        Property ScrollRow As Integer
        Property ScrollColumn As Integer
        Property SplitRows As Integer
        Property SplitColumns As Integer
        Property FreezePanes As Boolean
    End Interface

    Public Interface IPane
        Property ScrollRow As Integer
        Property ScrollColumn As Integer
    End Interface

    ''' <summary>One per worksheet (callers cache it). Scroll position is the sheet's top row / left column.</summary>
    Partial Friend Class WorksheetWindowInfo
        Implements IWorksheetWindowInfo, IPane

        Private ReadOnly _ws As Worksheet
        Private _splitRows, _splitCols As Integer

        Friend Sub New(ByVal ws As Worksheet)
            _ws = ws
            Dim p = ws.Sheet.PaneInformation
            If p IsNot Nothing AndAlso p.IsFreezePane Then
                _splitCols = p.VerticalSplitPosition
                _splitRows = p.HorizontalSplitPosition
            End If
        End Sub

        Public Property DisplayGridlines As Boolean Implements IWorksheetWindowInfo.DisplayGridlines
            Get
                Return _ws.Sheet.DisplayGridlines
            End Get
            Set(ByVal value As Boolean)
                _ws.Sheet.DisplayGridlines = value
            End Set
        End Property

        Public Property DisplayHeadings As Boolean Implements IWorksheetWindowInfo.DisplayHeadings
            Get
                Return _ws.Sheet.DisplayRowColHeadings
            End Get
            Set(ByVal value As Boolean)
                _ws.Sheet.DisplayRowColHeadings = value
            End Set
        End Property

        ''' <summary>Distance in points from the left of column A to a fractional 0-based column.</summary>
        Public Function ColumnToPoints(ByVal column As Double) As Double Implements IWorksheetWindowInfo.ColumnToPoints
            Return ToPoints(column, AddressOf _ws.ColumnWidthPoints, Range.MaxCol)
        End Function

        Public Function RowToPoints(ByVal row As Double) As Double Implements IWorksheetWindowInfo.RowToPoints
            Return ToPoints(row, AddressOf _ws.RowHeightPoints, Range.MaxRow)
        End Function

        Private Shared Function ToPoints(ByVal index As Double, ByVal size As Func(Of Integer, Double), ByVal max As Integer) As Double
            Dim whole = CInt(Math.Floor(Math.Max(index, 0)))
            Dim p = 0.0
            For i = 0 To Math.Min(whole, max + 1) - 1
                p += size(i)
            Next
            If whole <= max Then p += (index - whole) * size(whole)
            Return p
        End Function

        Public ReadOnly Property ActivePane As IPane Implements IWorksheetWindowInfo.ActivePane
            Get
                Return Me
            End Get
        End Property

        Public Property ScrollRow As Integer Implements IWorksheetWindowInfo.ScrollRow, IPane.ScrollRow
            Get
                Return _ws.Sheet.TopRow
            End Get
            Set(ByVal value As Integer)
                _ws.Sheet.TopRow = CShort(Math.Min(value, Short.MaxValue))
            End Set
        End Property

        Public Property ScrollColumn As Integer Implements IWorksheetWindowInfo.ScrollColumn, IPane.ScrollColumn
            Get
                Return _ws.Sheet.LeftCol
            End Get
            Set(ByVal value As Integer)
                _ws.Sheet.LeftCol = CShort(Math.Min(value, Range.MaxCol))
            End Set
        End Property

        Public Property SplitRows As Integer Implements IWorksheetWindowInfo.SplitRows
            Get
                Return _splitRows
            End Get
            Set(ByVal value As Integer)
                ' While panes are not frozen, the count is only kept in this object and nothing
                ' reaches the sheet, unlike SpreadsheetGear, where setting it splits the window;
                ' the constructor likewise takes split positions only from a frozen pane.
                _splitRows = value
                If FreezePanes Then FreezePanes = True
            End Set
        End Property

        Public Property SplitColumns As Integer Implements IWorksheetWindowInfo.SplitColumns
            Get
                Return _splitCols
            End Get
            Set(ByVal value As Integer)
                _splitCols = value
                If FreezePanes Then FreezePanes = True
            End Set
        End Property

        Public Property FreezePanes As Boolean Implements IWorksheetWindowInfo.FreezePanes
            Get
                Dim p = _ws.Sheet.PaneInformation
                Return p IsNot Nothing AndAlso p.IsFreezePane
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    _ws.Sheet.CreateFreezePane(_splitCols, _splitRows, _splitCols, _splitRows)
                Else
                    _ws.Sheet.CreateFreezePane(0, 0)
                End If
            End Set
        End Property
    End Class

End Namespace
