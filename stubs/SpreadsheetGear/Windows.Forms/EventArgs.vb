' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms): event-args types of the WorkbookView and
' the category flags of the RangeExplorer, as the program uses them.
Namespace SpreadsheetGear.Windows.Forms

    <Flags()> Public Enum RangeExplorerCategoryFlags
        Font = 1
        Alignment = 2
        Border = 4
        Interior = 8
        Protection = 16
    End Enum

    Public Class CellBeginEditEventArgs
        Inherits Global.System.EventArgs
    End Class

    Public Class CellCancelEditEventArgs
        Inherits Global.System.EventArgs
    End Class

    Public Class CellEndEditEventArgs
        Inherits Global.System.EventArgs
    End Class

    Public Class RangeSelectionChangedEventArgs
        Inherits Global.System.EventArgs
    End Class

    Public Class ScrollPositionChangedEventArgs
        Inherits Global.System.EventArgs
    End Class

    Public Class ShapeActionEventArgs
        Inherits Global.System.EventArgs
        Public ReadOnly Property Shape As SpreadsheetGear.Shapes.IShape
        Friend Sub New(shape As SpreadsheetGear.Shapes.IShape)
            _Shape = shape
        End Sub
    End Class

    ''' <summary>Raised before the view shows an error box; Caption is the box's title.</summary>
    Public Class ShowErrorEventArgs
        Inherits Global.System.EventArgs
        Public Property Caption As String = "SpreadsheetGear"
    End Class

End Namespace
