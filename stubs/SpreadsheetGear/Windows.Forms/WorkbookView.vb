' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms.WorkbookView): a plain owner-drawn grid over the
' workbook stand-in. It paints the active sheet (ViewPaint.vb), edits cells in a TextBox, runs the sheet's
' form-control drop-downs as ComboBoxes, copies and pastes text, and prints (ViewPrint.vb).
Imports System.Globalization

Namespace SpreadsheetGear.Windows.Forms

    Public Class WorkbookView
        Inherits Control

        Public Event CellBeginEdit As EventHandler(Of CellBeginEditEventArgs)
        Public Event CellCancelEdit As EventHandler(Of CellCancelEditEventArgs)
        Public Event CellEndEdit As EventHandler(Of CellEndEditEventArgs)
        Public Event RangeSelectionChanged As EventHandler(Of RangeSelectionChangedEventArgs)
        Public Event ScrollPositionChanged As EventHandler(Of ScrollPositionChangedEventArgs)
        Public Event ShapeAction As EventHandler(Of ShapeActionEventArgs)
        Public Event ShowError As EventHandler(Of ShowErrorEventArgs)

        Public Property AllowEditCommands As Boolean = True
        Public Property AllowRangeExplorer As Boolean = True
        Public Property AllowShapeExplorer As Boolean = True
        Public Property AllowWorkbookDesigner As Boolean = True
        Public Property AllowWorkbookExplorer As Boolean = True
        ''' <summary>Designer state of the real control; ignored (the program passes Nothing).</summary>
        Public Property WorkbookSetState As String
        ''' <summary>Colour of the area outside DisplayReference.</summary>
        Public Property ExtraColor As Color = SystemColors.AppWorkspace

        Private _book As IWorkbook
        Private _lock As Integer
        Private _maxR As Integer = -1, _maxC As Integer = -1
        Private ReadOnly _vs As New VScrollBar, _hs As New HScrollBar
        Private ReadOnly _ed As New EditBox
        Private _editing As Boolean, _edR, _edC As Integer
        Private _er, _ec As Integer          ' moving corner of a shift-extended selection
        Private _drag As Boolean, _selBefore As String, _forceSel As Boolean
        Private ReadOnly _combos As New List(Of ComboBox)
        Friend Bar As FormulaBar

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            _vs.Dock = DockStyle.Right
            _hs.Dock = DockStyle.Bottom
            _ed.Visible = False
            _ed.BorderStyle = BorderStyle.None
            Controls.AddRange(New Control() {_ed, _vs, _hs})
            AddHandler _vs.Scroll, Sub(s, e) ScrollTo(_vs.Value, -1)
            AddHandler _hs.Scroll, Sub(s, e) ScrollTo(-1, _hs.Value)
            AddHandler _ed.KeyDown, AddressOf EdKeyDown
            AddHandler _ed.Leave, Sub(s, e)
                                      If _editing Then EndEdit(True) : RaiseSel()
                                  End Sub
            ActiveWorkbook = Factory.GetWorkbook()
        End Sub

        ''' <summary>TextBox that keeps Enter, Tab and Esc for the view.</summary>
        Private Class EditBox
            Inherits TextBox
            Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
                Select Case keyData And Keys.KeyCode
                    Case Keys.Enter, Keys.Tab, Keys.Escape : Return True
                End Select
                Return MyBase.IsInputKey(keyData)
            End Function
        End Class

        ''' <summary>
        ''' Only counts nested calls, so nothing here blocks other threads, unlike SpreadsheetGear,
        ''' whose GetLock acquires the workbook set's lock for the calling thread.
        ''' </summary>
        Public Sub GetLock()
            _lock += 1
        End Sub

        ''' <summary>The program changes the sheets under the lock, so the last release repaints.</summary>
        Public Sub ReleaseLock()
            If _lock > 0 Then _lock -= 1
            If _lock = 0 Then Refresh2()
        End Sub

        Public Property ActiveWorkbook As IWorkbook
            Get
                Return _book
            End Get
            Set(value As IWorkbook)
                If _editing Then EndEdit(False)
                _book = value
                Refresh2()
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbookSet As IWorkbookSet
            Get
                Dim s = CType(_book.WorkbookSet, WorkbookSet)
                s.View = Me
                Return s
            End Get
        End Property

        Public Property ActiveWorksheet As IWorksheet
            Get
                Return _book.ActiveWorksheet
            End Get
            Set(value As IWorksheet)
                If _editing Then EndEdit(False)
                CType(_book, Workbook).Activate(CType(value, Worksheet))
                Refresh2()
            End Set
        End Property

        Public ReadOnly Property ActiveCell As IRange
            Get
                Dim s = Sel()
                Return ActiveWorksheet.Cells(s(4), s(5))
            End Get
        End Property

        Public ReadOnly Property RangeSelection As IRange
            Get
                Dim s = Sel()
                Return ActiveWorksheet.Cells(s(0), s(1), s(2), s(3))
            End Get
        End Property

        ''' <summary>"A1:F68" or "[Book]Sheet!A1:F68": the area that is shown and can be scrolled to.</summary>
        Public WriteOnly Property DisplayReference As String
            Set(value As String)
                Dim r = If(String.IsNullOrEmpty(value), Nothing, CType(_book, Workbook).Resolve(value, Cur))
                _maxR = If(r Is Nothing, -1, r.R2) : _maxC = If(r Is Nothing, -1, r.C2)
                Refresh2()
            End Set
        End Property

        Private Function Cur() As Worksheet
            Return CType(_book.ActiveWorksheet, Worksheet)
        End Function

        ''' <summary>Last row / column that can be shown: the display reference's, else the used area's and more.</summary>
        Private Function MaxRow() As Integer
            Dim r, c As Integer
            Cur.UsedExtent(r, c)
            Return If(_maxR >= 0, _maxR, Math.Max(r + 20, 100))
        End Function

        Private Function MaxCol() As Integer
            Dim r, c As Integer
            Cur.UsedExtent(r, c)
            Return If(_maxC >= 0, _maxC, Math.Max(c + 5, 26))
        End Function

        ''' <summary>r1, c1, r2, c2, active row, active column of the sheet's selection (the view's active cell, if
        ''' inside it, else its top-left cell).</summary>
        Private Function Sel() As Integer()
            Dim ws = Cur(), s = ws.Selection, ar = ws.ViewActiveRow, ac = ws.ViewActiveCol
            If ar < s.R1 OrElse ar > s.R2 OrElse ac < s.C1 OrElse ac > s.C2 Then ar = s.R1 : ac = s.C1
            Return {s.R1, s.C1, s.R2, s.C2, ar, ac}
        End Function

        Private Function SelKey() As String
            Return String.Join(",", Sel()) & Cur.Name
        End Function

        ''' <summary>Selects the area between (r1, c1) and (r2, c2); (r1, c1) becomes the active cell.</summary>
        Private Sub SetSel(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Dim ws = Cur()
            ws.Cells(Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2)).Select()
            ws.ViewActiveRow = r1 : ws.ViewActiveCol = c1
            Invalidate()
        End Sub

        Private Sub RaiseSel()
            Invalidate()
            RaiseEvent RangeSelectionChanged(Me, New RangeSelectionChangedEventArgs)
        End Sub

        ''' <summary>Repaints and puts the drop-downs, the editor and the scroll bars in line with the sheet.</summary>
        Friend Sub Refresh2()
            If _book Is Nothing Then Return
            DoLayout()
            PlaceChildren()
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Refresh2()
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing Then Return
            For Each c As Control In Parent.Controls
                If TypeOf c Is FormulaBar Then CType(c, FormulaBar).View = Me
            Next
        End Sub

        Private Sub ScrollTo(r As Integer, c As Integer)
            Dim wi = Cur.WindowInfo, changed = False
            If r >= 0 AndAlso r <> wi.ActivePane.ScrollRow Then wi.ScrollRow = r : changed = True
            If c >= 0 AndAlso c <> wi.ActivePane.ScrollColumn Then wi.ScrollColumn = c : changed = True
            If Not changed Then Return
            Refresh2()
            RaiseEvent ScrollPositionChanged(Me, New ScrollPositionChangedEventArgs)
        End Sub

        Private Sub EnsureVisible(r As Integer, c As Integer)
            DoLayout()
            ScrollTo(FirstToShow(True, r, _fr, _sr, _rows, GridHeight(), _hy), FirstToShow(False, c, _fc, _sc, _cols, GridWidth(), _hx))
        End Sub

        ''' <summary>The scroll row / column that shows row / column i whole, or -1 when it is frozen or shown whole already.</summary>
        Private Function FirstToShow(isRow As Boolean, i As Integer, frozen As Integer, first As Integer, bands As List(Of Band),
                                     limit As Integer, head As Integer) As Integer
            If i < frozen Then Return -1
            If i < first Then Return i
            Dim b = FindBand(bands, i), ws = Cur
            If b.S > 0 AndAlso b.P + b.S <= limit Then Return -1
            Dim room = limit - head - FrozenPx(isRow), n = i, acc = Extent(ws, isRow, i) * K
            While n - 1 >= frozen AndAlso acc + Extent(ws, isRow, n - 1) * K <= room
                n -= 1 : acc += Extent(ws, isRow, n) * K
            End While
            Return n
        End Function

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            DoLayout()
            ScrollTo(Math.Max(_fr, Math.Min(MaxRow, _sr - Math.Sign(e.Delta) * 3)), -1)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.PageUp, Keys.PageDown, Keys.Home
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>KeyDown is raised first, so a handler sees the cells before Delete clears them.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _editing Then Return
            Select Case e.KeyCode
                Case Keys.Delete
                    Dim s = Sel()
                    If CanChange(s(0), s(1), s(2), s(3)) Then RangeSelection.ClearContents() : Refresh2()
                Case Keys.F2
                    BeginEdit(Nothing)
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.Enter, Keys.Tab
                    MoveKey(e.KeyCode, e.Shift, e.Control, False)
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editing OrElse Char.IsControl(e.KeyChar) Then Return
            If BeginEdit(e.KeyChar.ToString()) Then _ed.SelectionStart = 1
            e.Handled = True
        End Sub

        Private Function StepIdx(i As Integer, d As Integer, isRow As Boolean) As Integer
            Dim last = If(isRow, MaxRow, MaxCol), ws = Cur, n = i
            Do
                n += Math.Sign(d)
                If n < 0 OrElse n > last Then Return i
                If Extent(ws, isRow, n) > 0 Then
                    i = n : d -= Math.Sign(d)
                    If d = 0 Then Return i
                End If
            Loop
        End Function

        Private Sub MoveKey(key As Keys, shift As Boolean, ctrl As Boolean, force As Boolean)
            Dim s = Sel(), before = SelKey()
            Dim ext = shift AndAlso key <> Keys.Enter AndAlso key <> Keys.Tab
            If Not ext Then _er = s(4) : _ec = s(5)
            Dim r = _er, c = _ec, page = Math.Max(1, _rows.Count - _fr - 1)
            Select Case key
                Case Keys.Up : r = StepIdx(r, -1, True)
                Case Keys.Down : r = StepIdx(r, 1, True)
                Case Keys.Left : c = StepIdx(c, -1, False)
                Case Keys.Right : c = StepIdx(c, 1, False)
                Case Keys.PageUp : r = StepIdx(r, -page, True)
                Case Keys.PageDown : r = StepIdx(r, page, True)
                Case Keys.Home : c = 0 : If ctrl Then r = 0
                Case Keys.Enter : r = StepIdx(r, If(shift, -1, 1), True)
                Case Keys.Tab : c = StepIdx(c, If(shift, -1, 1), False)
            End Select
            _er = r : _ec = c
            If ext Then SetSel(s(4), s(5), r, c) Else SetSel(r, c, r, c)
            EnsureVisible(r, c)
            If force OrElse SelKey() <> before Then RaiseSel()
        End Sub

        Private Function Hit(x As Integer, y As Integer, ByRef r As Integer, ByRef c As Integer) As Boolean
            DoLayout()
            r = -1 : c = -1
            For Each b In _rows
                If y >= b.P AndAlso y < b.P + b.S Then r = b.I
            Next
            For Each b In _cols
                If x >= b.P AndAlso x < b.P + b.S Then c = b.I
            Next
            Return r >= 0 AndAlso c >= 0
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _forceSel = _editing
            If _editing Then EndEdit(True)
            Focus()
            Dim r, c As Integer
            _selBefore = SelKey()
            If Not Hit(e.X, e.Y, r, c) Then Return
            Dim s = Sel()
            If e.Button = MouseButtons.Left Then
                If (ModifierKeys And Keys.Shift) <> 0 Then SetSel(s(4), s(5), r, c) Else SetSel(r, c, r, c)
                _er = r : _ec = c
                _drag = True
            ElseIf r < s(0) OrElse r > s(2) OrElse c < s(1) OrElse c > s(3) Then
                SetSel(r, c, r, c)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r, c As Integer
            If Not _drag OrElse Not Hit(e.X, e.Y, r, c) OrElse (r = _er AndAlso c = _ec) Then Return
            Dim s = Sel()
            _er = r : _ec = c
            SetSel(s(4), s(5), r, c)
        End Sub

        ''' <summary>RangeSelectionChanged comes after Click / MouseClick, once per mouse gesture.</summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _drag = False
            If _forceSel OrElse (_selBefore IsNot Nothing AndAlso SelKey() <> _selBefore) Then
                _forceSel = False : _selBefore = Nothing
                BeginInvoke(New MethodInvoker(AddressOf RaiseSel))
            End If
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            BeginEdit(Nothing)
        End Sub

        ''' <summary>False (after ShowError and its box) when a locked cell of a protected sheet is in the area.</summary>
        Private Function CanChange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Boolean
            Dim ws = Cur
            If ws.ProtectContents Then
                For r = r1 To r2
                    For c = c1 To c2
                        If ViewCore.StyleOf(ws, r, c).IsLocked Then
                            Dim e As New ShowErrorEventArgs
                            RaiseEvent ShowError(Me, e)
                            MessageBox.Show(Me, "The cell or chart that you are trying to change is protected and therefore read-only.",
                                            e.Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    Next
                Next
            End If
            Return True
        End Function

        Private Function BeginEdit(text As String) As Boolean
            If _editing Then Return True
            Dim s = Sel()
            If Not CanChange(s(4), s(5), s(4), s(5)) Then Return False
            RaiseEvent CellBeginEdit(Me, New CellBeginEditEventArgs)
            _edR = s(4) : _edC = s(5)
            EnsureVisible(_edR, _edC)
            _editing = True
            _ed.Text = If(text, Cur.Cells(_edR, _edC).Formula)
            PlaceChildren()
            _ed.Visible = True
            _ed.Focus()
            _ed.SelectionStart = _ed.TextLength
            Return True
        End Function

        Private Sub EndEdit(commit As Boolean)
            If Not _editing Then Return
            _editing = False
            Dim t = _ed.Text
            If _ed.Focused Then Focus()
            _ed.Visible = False
            If commit Then
                PutText(Cur.Cells(_edR, _edC), t, True)
                RaiseEvent CellEndEdit(Me, New CellEndEditEventArgs)
            Else
                RaiseEvent CellCancelEdit(Me, New CellCancelEditEventArgs)
            End If
            Refresh2()
        End Sub

        Private Sub EdKeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Up, Keys.Down
                    EndEdit(True)
                    MoveKey(e.KeyCode, e.Shift, False, True)
                Case Keys.Escape
                    EndEdit(False)
                Case Else
                    Return
            End Select
            e.Handled = True : e.SuppressKeyPress = True
        End Sub

        ''' <summary>Entry from the formula bar: the same checks and events as typing into the cell.</summary>
        Friend Sub EnterText(text As String)
            If BeginEdit(text) Then EndEdit(True) : RaiseSel()
        End Sub

        ''' <summary>Stores typed or pasted text as Excel does: "=…" a formula, a number (or n%) a number, else text.</summary>
        Friend Shared Sub PutText(cell As IRange, t As String, formulas As Boolean)
            Dim d As Double
            If String.IsNullOrEmpty(t) Then
                cell.ClearContents()
            ElseIf formulas AndAlso t.Length > 1 AndAlso t(0) = "="c Then
                cell.Formula = t
            ElseIf Double.TryParse(t, NumberStyles.Any, CultureInfo.CurrentCulture, d) Then
                cell.Value = d
            ElseIf t.EndsWith("%") AndAlso Double.TryParse(t.TrimEnd("%"c), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then
                cell.Value = d / 100
            Else
                cell.Value = t
            End If
        End Sub

        Public Sub Copy()
            Dim s = Sel(), sb As New System.Text.StringBuilder, ws = Cur
            For r = s(0) To s(2)
                If r > s(0) Then sb.Append(vbCrLf)
                For c = s(1) To s(3)
                    If c > s(1) Then sb.Append(vbTab)
                    sb.Append(ws.Cells(r, c).Text)
                Next
            Next
            ' Only the cells' display text goes to the clipboard, with tabs between columns and
            ' line breaks between rows, so formats and formulas are never copied, unlike
            ' SpreadsheetGear, whose Copy also carries the cells' formatting.
            Clipboard.SetDataObject(New DataObject(DataFormats.UnicodeText, sb.ToString()), True)
        End Sub

        ''' <summary>Copies, then empties the selection at once (the program reads the emptied cell right after).</summary>
        Public Sub Cut()
            Dim s = Sel()
            If Not CanChange(s(0), s(1), s(2), s(3)) Then Return
            Copy()
            RangeSelection.ClearContents()
            Refresh2()
        End Sub

        Public Sub Paste()
            PasteSpecial(PasteType.All, PasteOperation.None, False, False)
        End Sub

        ''' <summary>Clipboard text to the selection: one value fills it, a block starts at its top-left cell.</summary>
        Public Sub PasteSpecial(type As PasteType, operation As PasteOperation, skipBlanks As Boolean, transpose As Boolean)
            Dim text = Clipboard.GetText()
            ' Formats, and every paste type ordered after it in the enum, make this return without
            ' changing anything, unlike SpreadsheetGear, which pastes the copied formats for those
            ' types.
            If String.IsNullOrEmpty(text) OrElse type >= PasteType.Formats Then Return
            Dim lines = text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            Dim n = lines.Length
            If n > 1 AndAlso lines(n - 1) = "" Then n -= 1
            Dim data(n - 1)() As String, w = 0
            For i = 0 To n - 1
                data(i) = lines(i).Split(ChrW(9))
                w = Math.Max(w, data(i).Length)
            Next
            Dim rows = If(transpose, w, n), cols = If(transpose, n, w), s = Sel()
            Dim r2 = s(0) + rows - 1, c2 = s(1) + cols - 1, one = (rows = 1 AndAlso cols = 1)
            If one Then r2 = s(2) : c2 = s(3)
            If Not CanChange(s(0), s(1), r2, c2) Then Return
            Dim ws = Cur
            For r = s(0) To r2
                For c = s(1) To c2
                    Dim i = r - s(0), j = c - s(1)
                    If transpose Then i = c - s(1) : j = r - s(0)
                    If one Then i = 0 : j = 0
                    Dim v = If(j < data(i).Length, data(i)(j), "")
                    If skipBlanks AndAlso v = "" Then Continue For
                    Dim cell = ws.Cells(r, c), d, old As Double
                    If operation <> PasteOperation.None AndAlso Double.TryParse(v, NumberStyles.Any, CultureInfo.CurrentCulture, d) AndAlso
                       (cell.Value Is Nothing OrElse TypeOf cell.Value Is Double) Then
                        old = If(cell.Value Is Nothing, 0, CDbl(cell.Value))
                        Select Case operation
                            Case PasteOperation.Add : d = old + d
                            Case PasteOperation.Subtract : d = old - d
                            Case PasteOperation.Multiply : d = old * d
                            Case PasteOperation.Divide : d = old / d
                        End Select
                        cell.Value = d
                    Else
                        PutText(cell, v, type <> PasteType.Values AndAlso type <> PasteType.ValuesAndNumberFormats)
                    End If
                Next
            Next
            If Not one Then SetSel(s(0), s(1), r2, c2)
            Refresh2()
        End Sub

        ''' <summary>Puts the editor over its cell, and one ComboBox per form-control drop-down of the sheet at its place,
        ''' showing its linked cell.</summary>
        Private Sub PlaceChildren()
            If _editing Then
                Dim rb = FindBand(_rows, _edR), cb = FindBand(_cols, _edC)
                If rb.S > 0 AndAlso cb.S > 0 Then _ed.SetBounds(CInt(cb.P) + 1, CInt(rb.P) + 1, CInt(cb.S) - 1, CInt(rb.S) - 1)
                _ed.Font = ViewCore.FontOf(Cur, ViewCore.StyleOf(Cur, _edR, _edC), K, GraphicsUnit.Pixel)
            End If
            Dim i = 0
            For Each dd In Cur.ShapeList.Items.FindAll(Function(s) s.Kind = 1)
                If i >= _combos.Count Then
                    Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                    AddHandler cb.SelectionChangeCommitted, AddressOf ComboCommitted
                    _combos.Add(cb) : Controls.Add(cb) : cb.BringToFront()
                End If
                Dim box = _combos(i)
                box.Tag = dd
                Dim items = dd.ListItems()
                If Not items.SequenceEqual(box.Items.Cast(Of String)()) Then box.Items.Clear() : box.Items.AddRange(items)
                box.MaxDropDownItems = Math.Max(1, dd.DropDownLines)
                Dim idx = dd.Value - 1
                If idx >= box.Items.Count Then idx = -1
                If box.SelectedIndex <> idx Then box.SelectedIndex = idx
                Dim x = MapX(dd.Left), y = MapY(dd.Top)
                box.SetBounds(CInt(x), CInt(y), CInt(dd.Width * K), CInt(dd.Height * K))
                box.Visible = dd.Visible AndAlso x >= _hx AndAlso y >= _hy
                i += 1
            Next
            While _combos.Count > i
                Controls.Remove(_combos(i)) : _combos(i).Dispose() : _combos.RemoveAt(i)
            End While
        End Sub

        ''' <summary>Writes the chosen item's number into the linked cell, then raises ShapeAction.</summary>
        Private Sub ComboCommitted(sender As Object, e As EventArgs)
            Dim box = CType(sender, ComboBox), dd = CType(box.Tag, SpreadsheetGear.Shapes.Shape)
            dd.Value = box.SelectedIndex + 1
            RaiseEvent ShapeAction(Me, New ShapeActionEventArgs(dd))
            Refresh2()
        End Sub

    End Class

End Namespace
