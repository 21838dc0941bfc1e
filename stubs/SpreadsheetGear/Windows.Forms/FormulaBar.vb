' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms.FormulaBar): the active cell's address and its
' formula or value; Enter puts what was typed into the cell. It serves the WorkbookView beside it (same parent).
Namespace SpreadsheetGear.Windows.Forms

    Public Class FormulaBar
        Inherits Control

        Private ReadOnly _addr As New Label With {.Dock = DockStyle.Left, .Width = 80, .TextAlign = ContentAlignment.MiddleLeft,
                                                   .BorderStyle = BorderStyle.Fixed3D}
        Private ReadOnly _box As New TextBox With {.Dock = DockStyle.Fill}
        Private _view As WorkbookView

        Public Sub New()
            Controls.Add(_box)
            Controls.Add(_addr)
            AddHandler _box.KeyDown, AddressOf BoxKeyDown
            AddHandler _box.Leave, Sub(s, e) RefreshBar()
        End Sub

        Friend WriteOnly Property View As WorkbookView
            Set(value As WorkbookView)
                _view = value
                value.Bar = Me
                RefreshBar()
            End Set
        End Property

        ''' <summary>
        ''' Attaches to a sibling WorkbookView when the bar gets a parent, the last one found
        ''' winning, so a view added to the parent later is missed; the real FormulaBar is linked
        ''' through its WorkbookView property instead.
        ''' </summary>
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing Then Return
            For Each c As Control In Parent.Controls
                If TypeOf c Is WorkbookView Then View = CType(c, WorkbookView)
            Next
        End Sub

        Private Sub BoxKeyDown(sender As Object, e As KeyEventArgs)
            If _view Is Nothing Then Return
            If e.KeyCode = Keys.Enter Then
                _view.EnterText(_box.Text)
            ElseIf e.KeyCode = Keys.Escape Then
                _view.Focus()
            Else
                Return
            End If
            e.Handled = True : e.SuppressKeyPress = True
        End Sub

        Friend Sub RefreshBar()
            If _view Is Nothing OrElse _box.Focused OrElse _view.ActiveWorkbook Is Nothing Then Return
            Dim a = _view.ActiveCell
            Dim t = WorkbookView.ColName(a.Column) & (a.Row + 1), f = a.Formula
            If _addr.Text <> t Then _addr.Text = t
            If _box.Text <> f Then _box.Text = f
        End Sub
    End Class

End Namespace
