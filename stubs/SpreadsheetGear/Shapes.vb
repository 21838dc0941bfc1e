' Stand-in for the SpreadsheetGear library: SpreadsheetGear.Shapes (pictures and form-control drop-downs), over NPOI HSSF.
'
' How shapes persist in the .xls:
' * Pictures are real HSSF pictures (PNG) in the sheet's drawing, so Excel shows them. A deleted picture's image data
'   is replaced by a 1x1 PNG (HSSF cannot drop an image from the file's store; this keeps files from growing).
' * Each shape's own data is kept in a sheet-level defined name "_SGShape<n>" (n = order on the sheet) holding a
'   text constant: kind|id|name|visible|locked|col1;row1;col2;row2|listFillRange|linkedCell|dropDownLines
'   kind is P (picture) or D (drop-down); the position is in fractional 0-based columns / rows. The P entries belong,
'   in order, to the drawing's pictures. Drop-downs exist only there (Excel does not show them; the stand-in view does).
'   A picture without an entry (e.g. a file made by Excel) gets a new ID and the name "Picture <ID>".
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace SpreadsheetGear.Shapes

    Public Interface IShapes
        Function AddPicture(ByVal image As Byte(), ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double) As IShape
        Default ReadOnly Property Item(ByVal index As Integer) As IShape
        Default ReadOnly Property Item(ByVal name As String) As IShape
        ReadOnly Property Count As Integer
    End Interface

    Public Interface IShape
        Property Name As String
        ReadOnly Property ID As Integer
        Property Visible As Boolean
        Property Locked As Boolean
        Sub [Select](ByVal replace As Boolean)
        Sub Delete()
    End Interface

    Partial Friend Class ShapeCollection
        Implements IShapes

        Friend ReadOnly Ws As Worksheet
        Friend ReadOnly Items As New List(Of Shape)
        Private Const Prefix = "_SGShape"

        Friend Sub New(ByVal ws As Worksheet)
            Me.Ws = ws
            Dim meta As New List(Of String())
            Dim n = 1
            Do
                Dim nm = FindOwnName(n)
                If nm Is Nothing Then Exit Do
                Dim f = nm.RefersToFormula
                meta.Add(f.Substring(1, f.Length - 2).Replace("""""", """").Split("|"c))
                n += 1
            Loop
            Dim pics As New List(Of HSSFPicture)
            Dim pat = CType(ws.Sheet.DrawingPatriarch, HSSFPatriarch)
            If pat IsNot Nothing Then pics.AddRange(pat.Children.OfType(Of HSSFPicture)())
            Dim p = 0
            For Each m In meta
                If m(0) = "P" AndAlso p >= pics.Count Then Continue For
                Dim s As New Shape(Me, If(m(0) = "P", 0, 1)) With {
                    .ID = CInt(m(1)), .Name = m(2), .Visible = m(3) = "1", .Locked = m(4) = "1",
                    .ListFillRange = m(6), .LinkedCell = m(7), .DropDownLines = CInt(m(8))}
                Dim pos = m(5).Split(";"c)
                s.X1 = Val(pos(0)) : s.Y1 = Val(pos(1)) : s.X2 = Val(pos(2)) : s.Y2 = Val(pos(3))
                If m(0) = "P" Then s.Pic = pics(p) : p += 1 : s.ReadAnchor()
                Items.Add(s)
            Next
            For i = p To pics.Count - 1
                Dim s As New Shape(Me, 0) With {.Pic = pics(i)}
                s.ID = NextId()
                s.Name = "Picture " & s.ID
                s.ReadAnchor()
                Items.Add(s)
            Next
        End Sub

        Private Function FindOwnName(ByVal n As Integer) As HSSFName
            Dim idx = Ws.Book.IndexOf(Ws)
            For i = 0 To Ws.Book.Book.NumberOfNames - 1
                Dim nm = CType(Ws.Book.Book.GetNameAt(i), HSSFName)
                If nm.SheetIndex = idx AndAlso nm.NameName = Prefix & n Then Return nm
            Next
            Return Nothing
        End Function

        ''' <summary>Rewrites the "_SGShape" names and the pictures' anchors (called before a save).</summary>
        Friend Sub Persist()
            Dim n = 1
            Do
                Dim nm = FindOwnName(n)
                If nm Is Nothing Then Exit Do
                Ws.Book.Book.RemoveName(nm)
                n += 1
            Loop
            n = 1
            For Each s In Items
                If s.Pic IsNot Nothing Then s.WriteAnchor()
                Dim text = String.Join("|", If(s.Kind = 0, "P", "D"), s.ID, s.Name, If(s.Visible, "1", "0"), If(s.Locked, "1", "0"),
                    String.Join(";", Num(s.X1), Num(s.Y1), Num(s.X2), Num(s.Y2)), s.ListFillRange, s.LinkedCell, s.DropDownLines)
                Dim nm = CType(Ws.Book.Book.CreateName(), HSSFName)
                nm.NameName = Prefix & n
                nm.SheetIndex = Ws.Book.IndexOf(Ws)
                nm.RefersToFormula = """" & text.Replace("""", """""") & """"
                n += 1
            Next
        End Sub

        Private Shared Function Num(ByVal d As Double) As String
            Return d.ToString("0.####", Globalization.CultureInfo.InvariantCulture)
        End Function

        Private _lastId As Integer

        Friend Function NextId() As Integer
            For Each s In Items
                _lastId = Math.Max(_lastId, s.ID)
            Next
            _lastId = Math.Max(_lastId, 1024) + 1
            Return _lastId
        End Function

        Friend ReadOnly Property Patriarch As HSSFPatriarch
            Get
                Return CType(If(Ws.Sheet.DrawingPatriarch, Ws.Sheet.CreateDrawingPatriarch()), HSSFPatriarch)
            End Get
        End Property

        ''' <summary>Adds a picture (BMP, PNG, JPEG...; bytes after the image are ignored), stored as PNG. Position in points.</summary>
        Public Function AddPicture(ByVal image As Byte(), ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double) As IShape Implements IShapes.AddPicture
            Dim png As Byte()
            Using img = Drawing.Image.FromStream(New MemoryStream(image)), bmp As New Bitmap(img), ms As New MemoryStream()
                bmp.Save(ms, Imaging.ImageFormat.Png)
                png = ms.ToArray()
            End Using
            Dim s As New Shape(Me, 0) With {.ID = NextId(), .Visible = True, .Locked = True}
            s.Name = "Picture " & s.ID
            s.X1 = Ws.PointsToColumn(left) : s.X2 = Ws.PointsToColumn(left + width)
            s.Y1 = Ws.PointsToRow(top) : s.Y2 = Ws.PointsToRow(top + height)
            Items.Add(s)
            Dim idx = Ws.Book.Book.AddPicture(png, SS.PictureType.PNG)
            s.Pic = CType(Patriarch.CreatePicture(New HSSFClientAnchor(), idx), HSSFPicture)
            s.WriteAnchor()
            Return s
        End Function

        Public ReadOnly Property Item(ByVal index As Integer) As IShape Implements IShapes.Item
            Get
                If index < 0 OrElse index >= Items.Count Then Return Nothing
                Return Items(index)
            End Get
        End Property

        Public ReadOnly Property Item(ByVal name As String) As IShape Implements IShapes.Item
            Get
                Return Items.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IShapes.Count
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Partial Friend Class Shape
        Implements IShape

        Friend ReadOnly Owner As ShapeCollection
        ''' <summary>0 = picture, 1 = drop-down.</summary>
        Friend ReadOnly Kind As Integer
        Friend Pic As HSSFPicture
        ''' <summary>Top-left and bottom-right corners in fractional 0-based columns / rows.</summary>
        Friend X1, Y1, X2, Y2 As Double
        Private _value As Integer
        Private _image As Image
        Friend Property ListFillRange As String = ""
        Friend Property LinkedCell As String = ""
        Friend Property DropDownLines As Integer = 8
        Public Property Name As String Implements IShape.Name
        Public Property ID As Integer Implements IShape.ID
        Public Property Visible As Boolean Implements IShape.Visible
        Public Property Locked As Boolean Implements IShape.Locked

        Friend Sub New(ByVal owner As ShapeCollection, ByVal kind As Integer)
            Me.Owner = owner
            Me.Kind = kind
        End Sub

        Private ReadOnly Property Ws As Worksheet
            Get
                Return Owner.Ws
            End Get
        End Property

        Friend Sub ReadAnchor()
            Dim a = CType(Pic.ClientAnchor, HSSFClientAnchor)
            X1 = a.Col1 + a.Dx1 / 1024.0 : Y1 = a.Row1 + a.Dy1 / 256.0
            X2 = a.Col2 + a.Dx2 / 1024.0 : Y2 = a.Row2 + a.Dy2 / 256.0
        End Sub

        Friend Sub WriteAnchor()
            Dim a = CType(Pic.ClientAnchor, HSSFClientAnchor)
            a.Col1 = CInt(Math.Floor(X1)) : a.Dx1 = CInt((X1 - a.Col1) * 1023)
            a.Row1 = CInt(Math.Floor(Y1)) : a.Dy1 = CInt((Y1 - a.Row1) * 255)
            a.Col2 = CInt(Math.Floor(X2)) : a.Dx2 = CInt((X2 - a.Col2) * 1023)
            a.Row2 = CInt(Math.Floor(Y2)) : a.Dy2 = CInt((Y2 - a.Row2) * 255)
        End Sub

        ''' <summary>Position and size in points, from the anchor cells (so they follow column widths / row heights).</summary>
        Friend ReadOnly Property Left As Double
            Get
                Return Ws.Window.ColumnToPoints(X1)
            End Get
        End Property

        Friend ReadOnly Property Top As Double
            Get
                Return Ws.Window.RowToPoints(Y1)
            End Get
        End Property

        Friend ReadOnly Property Width As Double
            Get
                Return Ws.Window.ColumnToPoints(X2) - Left
            End Get
        End Property

        Friend ReadOnly Property Height As Double
            Get
                Return Ws.Window.RowToPoints(Y2) - Top
            End Get
        End Property

        Public Sub [Select](ByVal replace As Boolean) Implements IShape.Select
        End Sub

        Public Sub Delete() Implements IShape.Delete
            If Not Owner.Items.Remove(Me) Then Return
            If Pic Is Nothing Then Return
            Owner.Patriarch.RemoveShape(Pic)
            Dim bse = Ws.Book.Book.Workbook.GetBSERecord(Pic.PictureIndex)
            If bse IsNot Nothing AndAlso bse.BlipRecord IsNot Nothing Then
                bse.BlipRecord.PictureData = TinyPng
                bse.Size = bse.BlipRecord.RecordSize
                bse.Ref = 0
            End If
            Pic = Nothing
        End Sub

        Private Shared ReadOnly TinyPng As Byte() = Convert.FromBase64String(
            "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNkYPhfDwAChwGA60e6kgAAAABJRU5ErkJggg==")

        ''' <summary>The picture's image (Nothing for a drop-down).</summary>
        Friend ReadOnly Property Image As Image
            Get
                If _image Is Nothing AndAlso Pic IsNot Nothing Then _image = Drawing.Image.FromStream(New MemoryStream(Pic.PictureData.Data))
                Return _image
            End Get
        End Property

        ''' <summary>The drop-down's items: the texts of the ListFillRange cells.</summary>
        Friend Function ListItems() As String()
            Dim r = Ws.Book.Resolve(ListFillRange, Ws)
            If r Is Nothing Then Return New String() {}
            Dim list As New List(Of String)
            For row = r.R1 To r.R2
                For col = r.C1 To r.C2
                    list.Add(CType(r.Ws.Cells(row, col), Range).Text)
                Next
            Next
            Return list.ToArray()
        End Function

        ''' <summary>1-based index of the selected item (0 = none); kept in the linked cell when there is one.</summary>
        Friend Property Value As Integer
            Get
                Dim c = Ws.Book.Resolve(LinkedCell, Ws)
                If c Is Nothing Then Return _value
                Dim v = c.Value
                Return If(TypeOf v Is Double, CInt(v), 0)
            End Get
            Set(ByVal v As Integer)
                _value = v
                Dim c = Ws.Book.Resolve(LinkedCell, Ws)
                If c IsNot Nothing Then c.Value = v
            End Set
        End Property
    End Class

End Namespace
