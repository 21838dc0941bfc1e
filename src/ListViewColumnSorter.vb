''' <summary>
''' Orders ListView rows by the text of one column: column 1 (size in bytes) as a number, column 2
''' (creation time) as a date, any other column as text. Descending reverses, None keeps the order.
''' </summary>
Public Class ListViewColumnSorter
    Implements System.Collections.IComparer

    Public Property SortColumn As Integer = 0
    Public Property SortOrder As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.Ascending

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        If SortOrder = System.Windows.Forms.SortOrder.None Then Return 0
        Dim a As String = CType(x, ListViewItem).SubItems(SortColumn).Text
        Dim b As String = CType(y, ListViewItem).SubItems(SortColumn).Text
        Dim result As Integer
        Select Case SortColumn
            Case 1
                result = Val(a).CompareTo(Val(b))
            Case 2
                ' The text was written with CStr(Date), which CDate reads back in the same culture.
                result = CDate(a).CompareTo(CDate(b))
            Case Else
                result = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
        End Select
        If SortOrder = System.Windows.Forms.SortOrder.Descending Then result = -result
        Return result
    End Function
End Class
