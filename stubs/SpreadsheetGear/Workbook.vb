' Stand-in for the SpreadsheetGear library (core: workbook set, workbooks, worksheets, names,
' page setup, window info). The real work is done by NPOI (HSSF, BIFF8 .xls).
Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear

    Public Enum FileFormat
        Excel8 = 0
        XLS97 = 0
    End Enum

    Public Enum SheetVisibility
        Visible = 0
        Hidden = 1
        VeryHidden = 2
    End Enum

    Public Enum PageOrientation
        Portrait = 0
        Landscape = 1
    End Enum

    Public Enum Order
        DownThenOver = 0
        OverThenDown = 1
    End Enum

    Public Enum HAlign
        General = 0
        Left = 1
        Center = 2
        Right = 3
        Fill = 4
        Justify = 5
        CenterAcrossSelection = 6
        Distributed = 7
    End Enum

    Public Enum BordersIndex
        EdgeBottom = 2
        EdgeLeft = 3
        EdgeRight = 4
        EdgeTop = 5
        InsideHorizontal = 6
        InsideVertical = 7
    End Enum

    Public Enum LineStyle
        None = 0
        Continuous = 1
        Dash = 2
        DashDot = 3
        DashDotDot = 4
        Dot = 5
        [Double] = 6
        SlantDashDot = 7
    End Enum

    Public Enum PageBreak
        None = 0
        Manual = 1
    End Enum

    Public Enum PasteType
        All = 0
        AllExceptBorders = 1
        Values = 2
        ValuesAndNumberFormats = 3
        Formulas = 4
        FormulasAndNumberFormats = 5
        Formats = 6
        ColumnWidths = 7
        Comments = 8
        Validation = 9
    End Enum

    Public Enum PasteOperation
        None = 0
        Add = 1
        Subtract = 2
        Multiply = 3
        Divide = 4
    End Enum

    Public NotInheritable Class Factory
        Private Sub New()
        End Sub

        ''' <summary>Opens a BIFF8 workbook whatever the file's extension; throws if it is not one.</summary>
        Public Shared Function GetWorkbook(ByVal fileName As String, ByVal culture As CultureInfo) As IWorkbook
            ' This stub reads every file as BIFF8 through HSSF, so an Open XML (.xlsx) or text
            ' file makes the HSSF constructor throw, unlike SpreadsheetGear, which also opens
            ' those formats.
            Dim book As New HSSFWorkbook(New MemoryStream(File.ReadAllBytes(fileName)))
            Return New Workbook(book, fileName, culture)
        End Function

        ''' <summary>A new workbook with one empty sheet (Book1 / Sheet1).</summary>
        Public Shared Function GetWorkbook() As IWorkbook
            Dim book As New HSSFWorkbook()
            book.CreateSheet("Sheet1")
            Return New Workbook(book, Nothing, CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Interface IWorkbookSet
        Sub GetLock()
        Sub ReleaseLock()
    End Interface

    Partial Friend Class WorkbookSet
        Implements IWorkbookSet

        Public Sub GetLock() Implements IWorkbookSet.GetLock
            Threading.Monitor.Enter(Me)
        End Sub

        Public Sub ReleaseLock() Implements IWorkbookSet.ReleaseLock
            Threading.Monitor.Exit(Me)
        End Sub
    End Class

    Public Interface IWorkbook
        ReadOnly Property Worksheets As IWorksheets
        ReadOnly Property WindowInfo As IWorkbookWindowInfo
        ReadOnly Property ActiveWorksheet As IWorksheet
        ReadOnly Property Names As INames
        ReadOnly Property Name As String
        ReadOnly Property FullName As String
        ReadOnly Property WorkbookSet As IWorkbookSet
        Sub Save()
        Sub SaveAs(ByVal fileName As String, ByVal fileFormat As FileFormat)
    End Interface

    Partial Friend Class Workbook
        Implements IWorkbook, IWorksheets, INames, IWorkbookWindowInfo

        Friend ReadOnly Book As HSSFWorkbook
        Friend ReadOnly Culture As CultureInfo
        Friend ReadOnly Sheets As New List(Of Worksheet)
        Friend Eval As HSSFFormulaEvaluator
        Friend Formatter As SS.DataFormatter
        ''' <summary>Set by every write; the next formula read clears the evaluator's cache.</summary>
        Friend Dirty As Boolean
        Private _path As String
        Private ReadOnly _set As New WorkbookSet()

        Friend Sub New(ByVal book As HSSFWorkbook, ByVal path As String, ByVal culture As CultureInfo)
            Me.Book = book
            _path = path
            Me.Culture = If(culture, CultureInfo.CurrentCulture)
            Eval = New HSSFFormulaEvaluator(book)
            Formatter = New SS.DataFormatter(Me.Culture)
            For i = 0 To book.NumberOfSheets - 1
                Sheets.Add(New Worksheet(Me, CType(book.GetSheetAt(i), HSSFSheet)))
            Next
        End Sub

        Public ReadOnly Property Worksheets As IWorksheets Implements IWorkbook.Worksheets
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property WindowInfo As IWorkbookWindowInfo Implements IWorkbook.WindowInfo
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWorksheet As IWorksheet Implements IWorkbook.ActiveWorksheet
            Get
                Dim i = Book.ActiveSheetIndex
                Return Sheets(If(i >= 0 AndAlso i < Sheets.Count, i, 0))
            End Get
        End Property

        Public ReadOnly Property Names As INames Implements IWorkbook.Names
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IWorkbook.Name
            Get
                If _path Is Nothing Then Return "Book1"
                Return _path.Substring(_path.LastIndexOfAny({"/"c, "\"c}) + 1)
            End Get
        End Property

        Public ReadOnly Property FullName As String Implements IWorkbook.FullName
            Get
                Return If(_path, Name)
            End Get
        End Property

        Public ReadOnly Property WorkbookSet As IWorkbookSet Implements IWorkbook.WorkbookSet
            Get
                Return _set
            End Get
        End Property

        Public Sub Save() Implements IWorkbook.Save
            Write(_path)
        End Sub

        ''' <summary>
        ''' The fileFormat argument is ignored and the file is always written as BIFF8 by HSSF,
        ''' unlike SpreadsheetGear, which writes the file in the format passed.
        ''' </summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal fileFormat As FileFormat) Implements IWorkbook.SaveAs
            Write(fileName)
            _path = fileName
        End Sub

        Private Sub Write(ByVal fileName As String)
            ' Store current formula results too (readers that do not recalculate see them); Excel recalculates anyway.
            If Dirty Then Eval.ClearAllCachedResultValues() : Dirty = False
            For Each s In Sheets
                s.SaveShapes()
                For Each row As SS.IRow In s.Sheet
                    For Each cell In row.Cells
                        If cell.CellType = SS.CellType.Formula Then
                            Try
                                Eval.EvaluateFormulaCell(cell)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            Next
            Book.ForceFormulaRecalculation = True
            Dim ms As New MemoryStream()
            Book.Write(ms, True)
            File.WriteAllBytes(fileName, ms.ToArray())
        End Sub

        ''' <summary>Makes a sheet the active (and only selected) one.</summary>
        Friend Sub Activate(ByVal sheet As Worksheet)
            Dim idx = Sheets.IndexOf(sheet)
            If idx < 0 Then Return
            For Each s In Sheets
                s.Sheet.IsSelected = (s Is sheet)
            Next
            Book.SetActiveSheet(idx)
        End Sub

        Friend Function IndexOf(ByVal sheet As Worksheet) As Integer
            Return Sheets.IndexOf(sheet)
        End Function

        Friend Function SheetByName(ByVal name As String) As Worksheet
            For Each s In Sheets
                If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Return Nothing
        End Function

        ''' <summary>Resolves "[Book]Sheet!A1:B2", "'Sheet'!A1", "A1:B2", "KPI_1" (a defined name) to a range, or Nothing.</summary>
        Friend Function Resolve(ByVal reference As String, ByVal defaultSheet As Worksheet) As Range
            If reference Is Nothing Then Return Nothing
            Dim s = reference.Trim().TrimStart("="c)
            Dim sheet = defaultSheet
            Dim bang = s.LastIndexOf("!"c)
            If bang >= 0 Then
                Dim sn = s.Substring(0, bang)
                Dim rb = sn.LastIndexOf("]"c)
                If rb >= 0 Then sn = sn.Substring(rb + 1)
                sn = sn.Trim("'"c)
                If sn.StartsWith("[") Then sn = sn.Substring(sn.IndexOf("]"c) + 1)
                sheet = SheetByName(sn)
                If sheet Is Nothing Then Return Nothing
                s = s.Substring(bang + 1)
            End If
            Dim r1, c1, r2, c2 As Integer
            Dim parts = s.Split(":"c)
            If parts.Length <= 2 AndAlso ParseRef(parts(0), r1, c1, True) AndAlso
               ParseRef(parts(parts.Length - 1), r2, c2, False) AndAlso sheet IsNot Nothing Then
                Return New Range(sheet, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
            End If
            If bang >= 0 Then Return Nothing
            Dim n = FindName(s, If(defaultSheet Is Nothing, -1, IndexOf(defaultSheet)))
            If n Is Nothing OrElse n.IsDeleted Then Return Nothing
            Return Resolve(n.RefersToFormula, Nothing)
        End Function

        ''' <summary>Parses "$A$1", "A", "12"; a missing row or column gives the first (start) or last (end) one.</summary>
        Private Shared Function ParseRef(ByVal s As String, ByRef row As Integer, ByRef col As Integer, ByVal start As Boolean) As Boolean
            s = s.Replace("$", "").Trim().ToUpperInvariant()
            Dim i = 0
            col = 0
            While i < s.Length AndAlso s(i) >= "A"c AndAlso s(i) <= "Z"c
                col = col * 26 + (AscW(s(i)) - 64)
                i += 1
            End While
            If i > 3 Then Return False
            Dim digits = s.Substring(i)
            If digits.Length > 0 Then
                Dim r As Integer
                If Not Integer.TryParse(digits, NumberStyles.None, CultureInfo.InvariantCulture, r) OrElse r < 1 OrElse r > Range.MaxRow + 1 Then Return False
                row = r - 1
            ElseIf i = 0 Then
                Return False
            Else
                row = If(start, 0, Range.MaxRow)
            End If
            If i = 0 Then
                col = If(start, 0, Range.MaxCol)
            Else
                col -= 1
                If col > Range.MaxCol Then Return False
            End If
            Return True
        End Function

        ''' <summary>A defined name by name (case-insensitive); a sheet-level one of the given sheet wins.</summary>
        Friend Function FindName(ByVal name As String, ByVal sheetIndex As Integer) As HSSFName
            Dim found As HSSFName = Nothing
            For i = 0 To Book.NumberOfNames - 1
                Dim n = CType(Book.GetNameAt(i), HSSFName)
                If String.Equals(n.NameName, name, StringComparison.OrdinalIgnoreCase) Then
                    If n.SheetIndex = sheetIndex Then Return n
                    If n.SheetIndex < 0 OrElse found Is Nothing Then found = n
                End If
            Next
            Return found
        End Function

        ' ---- IWorksheets ----
        Private ReadOnly Property SheetByIndex(ByVal index As Integer) As IWorksheet Implements IWorksheets.Item
            Get
                If index < 0 OrElse index >= Sheets.Count Then Return Nothing
                Return Sheets(index)
            End Get
        End Property

        Private ReadOnly Property SheetItem(ByVal name As String) As IWorksheet Implements IWorksheets.Item
            Get
                Return SheetByName(name)
            End Get
        End Property

        Private ReadOnly Property SheetCount As Integer Implements IWorksheets.Count
            Get
                Return Sheets.Count
            End Get
        End Property

        Private Function AddSheet() As IWorksheet Implements IWorksheets.Add
            Dim n = Sheets.Count + 1
            While Book.GetSheet("Sheet" & n) IsNot Nothing
                n += 1
            End While
            Dim ws As New Worksheet(Me, CType(Book.CreateSheet("Sheet" & n), HSSFSheet))
            Sheets.Add(ws)
            Eval = New HSSFFormulaEvaluator(Book)
            Return ws
        End Function

        ' ---- INames ----
        Private ReadOnly Property NameItem(ByVal name As String) As IName Implements INames.Item
            Get
                Dim n = FindName(name, -1)
                Return If(n Is Nothing, Nothing, New Name(Me, n))
            End Get
        End Property

        ' ---- IWorkbookWindowInfo ----
        Public Property DisplayWorkbookTabs As Boolean Implements IWorkbookWindowInfo.DisplayWorkbookTabs
            Get
                Return Book.Workbook.WindowOne.DisplayTabs
            End Get
            Set(ByVal value As Boolean)
                Book.Workbook.WindowOne.DisplayTabs = value
            End Set
        End Property

        Public Property DisplayHorizontalScrollBar As Boolean Implements IWorkbookWindowInfo.DisplayHorizontalScrollBar
            Get
                Return Book.Workbook.WindowOne.DisplayHorizontalScrollbar
            End Get
            Set(ByVal value As Boolean)
                Book.Workbook.WindowOne.DisplayHorizontalScrollbar = value
            End Set
        End Property
    End Class

    Public Interface IWorksheets
        Default ReadOnly Property Item(ByVal index As Integer) As IWorksheet
        Default ReadOnly Property Item(ByVal name As String) As IWorksheet
        ReadOnly Property Count As Integer
        Function Add() As IWorksheet
    End Interface

    Public Interface INames
        Default ReadOnly Property Item(ByVal name As String) As IName
    End Interface

    Public Interface IName
        ReadOnly Property RefersToRange As IRange
    End Interface

    Partial Friend Class Name
        Implements IName
        Private ReadOnly _book As Workbook
        Friend ReadOnly Rec As HSSFName

        Friend Sub New(ByVal book As Workbook, ByVal rec As HSSFName)
            _book = book
            Me.Rec = rec
        End Sub

        Public ReadOnly Property RefersToRange As IRange Implements IName.RefersToRange
            Get
                Return _book.Resolve(Rec.RefersToFormula, Nothing)
            End Get
        End Property
    End Class

    Public Interface IWorkbookWindowInfo
        Property DisplayWorkbookTabs As Boolean
        Property DisplayHorizontalScrollBar As Boolean
    End Interface

End Namespace
