' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms): view state kept on the core stand-in's classes.
Namespace SpreadsheetGear

    Partial Friend Class Worksheet
        ''' <summary>The view's active cell inside the sheet's selection (the selection itself is Worksheet.Selection).</summary>
        Friend ViewActiveRow, ViewActiveCol As Integer
    End Class

    Partial Friend Class WorkbookSet
        ''' <summary>The view that handed out this set last (the RangeExplorer acts on its selection).</summary>
        Friend View As SpreadsheetGear.Windows.Forms.WorkbookView
    End Class

End Namespace
