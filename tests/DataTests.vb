' Imitates a user on a WorkbookView by calling the view's protected input handlers through
' reflection, and checks on new scorecards that typed entries, picks and dialogs reach the sheets.
' Keys go through Press, and Type builds on Press to open the cell editor, fill it and commit with
' Enter. MoveTo and TypeAt then reach a cell the way a user would. Click and Shown read the view's
' private row and column layout to find a cell's pixels. The DataTests cases combine these helpers
' with Sheet, ActualRow and Messages to check the data view, HistoricalData, the print preview and
' the dialogs.
Imports System.Reflection
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' A user's keys, clicks and drop-down picks on a WorkbookView, given to the view's own input
''' handlers (OnKeyDown, OnMouseDown ...) as the window system would.
''' </summary>
Public Module UserInput
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Sub Raise(ByVal c As Control, ByVal name As String, ByVal argType As Type, ByVal e As EventArgs)
        ' The parameter-type array picks the one overload taking argType; the method is looked up
        ' on the control's runtime type, so a derived handler is the one invoked.
        c.GetType().GetMethod(name, Hidden, Nothing, {argType}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>The cell editor while a cell is being edited, else Nothing.</summary>
    Private Function Editor(ByVal view As WorkbookView) As TextBox
        ' The view adds its editing TextBox as a child, and only a visible one counts, so Nothing
        ' means no edit is in progress.
        Return view.Controls.OfType(Of TextBox)().FirstOrDefault(Function(t) t.Visible)
    End Function

    Public Sub Press(ByVal view As WorkbookView, ByVal key As Keys)
        ' The cast to Control gives both operands of If one type. Keys go to the editor while
        ' editing, so Enter commits the typed text rather than moving in the view.
        Dim target As Control = If(CType(Editor(view), Control), view)
        Raise(target, "OnKeyDown", GetType(KeyEventArgs), New KeyEventArgs(key))
        Raise(target, "OnKeyUp", GetType(KeyEventArgs), New KeyEventArgs(key))
    End Sub

    ''' <summary>Types text into the active cell and presses Enter.</summary>
    Public Sub Type(ByVal view As WorkbookView, ByVal text As String)
        ' The first character's key press opens the editor. Setting Text afterwards replaces that
        ' character with the whole text, so it is not doubled. An empty text fails at text(0), and
        ' an editor that did not open fails on the next line.
        Raise(view, "OnKeyPress", GetType(KeyPressEventArgs), New KeyPressEventArgs(text(0)))
        Editor(view).Text = text
        Press(view, Keys.Enter)
    End Sub

    ''' <summary>Ctrl+Home, then the arrow keys to the 0-based cell.</summary>
    Public Sub MoveTo(ByVal view As WorkbookView, ByVal row As Integer, ByVal col As Integer)
        Press(view, Keys.Home Or Keys.Control)
        ' Rows are moved first, then columns, and never up or left, so an overshoot or a target
        ' more than 300 presses away fails the assert. The cap also ends the loop if a key stops
        ' moving the cell.
        For i = 1 To 300
            If view.ActiveCell.Row < row Then
                Press(view, Keys.Down)
            ElseIf view.ActiveCell.Column < col Then
                Press(view, Keys.Right)
            End If
        Next
        Assert.Equal({row, col}, {view.ActiveCell.Row, view.ActiveCell.Column})
    End Sub

    Public Sub TypeAt(ByVal view As WorkbookView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        MoveTo(view, row, col)
        Type(view, text)
    End Sub

    ''' <summary>Where a shown row or column is, at a fraction of its size.</summary>
    Private Function Band(ByVal view As WorkbookView, ByVal field As String, ByVal index As Integer, ByVal at As Single) As Integer
        For Each b In CType(GetType(WorkbookView).GetField(field, Hidden).GetValue(view), IEnumerable)
            Dim t = b.GetType()
            If CInt(t.GetField("I").GetValue(b)) = index Then Return CInt(CSng(t.GetField("P").GetValue(b)) + CSng(t.GetField("S").GetValue(b)) * at)
        Next
        Throw New InvalidOperationException("cell not shown")
    End Function

    ''' <summary>The colour the view shows near the left edge of a cell.</summary>
    Public Function Shown(ByVal view As WorkbookView, ByVal row As Integer, ByVal col As Integer) As Integer
        Using bmp As New Drawing.Bitmap(view.Width, view.Height)
            view.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, view.Width, view.Height))
            ' Samples at a tenth of the column's width and half the row's height. ARGB is returned
            ' so the result compares directly with Color.ToArgb().
            Return bmp.GetPixel(Band(view, "_cols", col, 0.1F), Band(view, "_rows", row, 0.5F)).ToArgb()
        End Using
    End Function

    ''' <summary>A left click in the middle of a shown cell.</summary>
    Public Sub Click(ByVal view As WorkbookView, ByVal row As Integer, ByVal col As Integer)
        Dim m As New MouseEventArgs(MouseButtons.Left, 1, Band(view, "_cols", col, 0.5F), Band(view, "_rows", row, 0.5F), 0)
        ' Raised in the order mouse down, click, mouse click, mouse up, so handlers on any of
        ' these events run.
        Raise(view, "OnMouseDown", GetType(MouseEventArgs), m)
        Raise(view, "OnClick", GetType(EventArgs), EventArgs.Empty)
        Raise(view, "OnMouseClick", GetType(MouseEventArgs), m)
        Raise(view, "OnMouseUp", GetType(MouseEventArgs), m)
        Pump(200)
    End Sub

    ''' <summary>Picks an item of one of the sheet's drop-downs.</summary>
    Public Sub Pick(ByVal view As WorkbookView, ByVal shape As String, ByVal index As Integer)
        Dim box = view.Controls.OfType(Of ComboBox)().First(Function(b) CType(b.Tag, Shapes.IShape).Name = shape)
        box.SelectedIndex = index
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which WinForms
        ' raises only for a user's choice, so it is raised here. A box whose Tag is not an IShape
        ' throws.
        Raise(box, "OnSelectionChangeCommitted", GetType(EventArgs), EventArgs.Empty)
    End Sub

    ''' <summary>Setup view, the names of KPI 1, 2 ... typed in column B, back to the data view.</summary>
    Public Sub NameKpis(ByVal main As frmMain, ByVal ParamArray names As String())
        main.SetupToolStripButton.PerformClick()
        ' Starts at B3, and each name's Enter must move down one row, so the names fill B3, B4 and
        ' onwards.
        MoveTo(main.WorkbookView1, 2, 1)
        For Each n In names
            Type(main.WorkbookView1, n)
        Next
        main.DataToolStripButton.PerformClick()
    End Sub

    ''' <summary>The month before this one in the month drop-down (February in January).</summary>
    Public Function OtherMonth() As Integer
        ' Month indexes are 0-based, so Now.Month - 1 is this month. In March this returns 1
        ' (February); in January it would be -1, so 1 is used instead.
        Return If(Now.Month = 1, 1, Now.Month - 2)
    End Function

    ''' <summary>The controls of type T under root.</summary>
    Public Function Find(Of T As Control)(ByVal root As Control) As IEnumerable(Of T)
        ' Direct children come first, then each child's descendants, recursively.
        Return root.Controls.OfType(Of T)().Concat(root.Controls.Cast(Of Control)().SelectMany(Function(c) Find(Of T)(c)))
    End Function

    Public Function Sheet(ByVal main As frmMain, ByVal name As String) As IWorksheet
        Return main.WorkbookView1.ActiveWorkbook.Worksheets(name)
    End Function

    ''' <summary>The first page File > Print Preview shows.</summary>
    Public Function PreviewPage(ByVal main As frmMain) As Drawing.Bitmap
        Dim page As Drawing.Bitmap = Nothing
        ' The image is copied into a new Bitmap so it can be used after the dialog closes; the
        ' assert shows the callback ran.
        UseDialog(Of Form)(main.PrintPreviewToolStripMenuItem, Sub(f) page = New Drawing.Bitmap(Find(Of PictureBox)(f).First().Image))
        Assert.NotNull(page)
        Return page
    End Function

    ''' <summary>How many pixels differ between two pages.</summary>
    Public Function Changed(ByVal before As Drawing.Bitmap, ByVal after As Drawing.Bitmap) As Integer
        Dim count = 0
        ' Walks after's size, so before must be at least as large, or GetPixel throws.
        For x = 0 To after.Width - 1
            For y = 0 To after.Height - 1
                If after.GetPixel(x, y) <> before.GetPixel(x, y) Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>0-based HistoricalData row of the shown month's actual (its target is the next row).</summary>
    Public Function ActualRow(ByVal main As frmMain) As Integer
        ' E4 of HistoricalData holds the 1-based sheet row, which is made 0-based for Cells.
        Return CInt(Sheet(main, "HistoricalData").Cells(3, 4).Value) - 1
    End Function
End Module

Public Class DataTests
    Inherits WindowTests

    <Fact>
    Public Sub ActualTypedOrDeletedGoesToHistory()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1, hd = Sheet(main, "HistoricalData")
        ' B4 is the first KPI's actual for the shown month; the history must hold it both in the
        ' month's row and in F6.
        TypeAt(v, 3, 1, "120")
        Assert.Equal(120.0, hd.Cells(ActualRow(main), 5).Value)
        Assert.Equal(120.0, hd.Cells(5, 5).Value)
        Assert.True(IsScoreCardModified)
        ' Enter moved down a row, so Up returns to B4 before Delete, which must write 0 to the
        ' history.
        Press(v, Keys.Up)
        Press(v, Keys.Delete)
        Assert.Equal(0.0, hd.Cells(ActualRow(main), 5).Value)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub PickedMonthShowsItsFiguresAndNoneBeforeTheHistory()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1, sc = Sheet(main, "ScorecardCurrent")
        NameKpis(main, "Sales")
        TypeAt(v, 3, 1, "120")
        Pick(v, "MonthCombo", OtherMonth())
        ' A month without an entry must show 0, and coming back must show 120 again, read from the
        ' history.
        Assert.Equal("0", sc.Cells(3, 1).Text)
        Pick(v, "MonthCombo", Now.Month - 1)
        Assert.Equal("120", sc.Cells(3, 1).Text)
        Assert.Empty(Messages)
        Pick(v, "StartYearCombo", 0)
        Assert.Equal("Can't set the date to before the first entered date of data history", Messages.Single())
        ' The refused start year must leave X3 at 3.
        Assert.Equal(3.0, sc.Cells(2, 24).Value)
    End Sub

    <Fact>
    Public Sub CommentsAndPlansComeBackForTheirMonthOnly()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1, sc = Sheet(main, "ScorecardCurrent")
        NameKpis(main, "Sales")
        TypeAt(v, 3, 4, "Sales dipped")
        TypeAt(v, 29, 5, "Ann")
        TypeAt(v, 38, 4, "Hire")
        ' Row 36 holds no plan: it must not land on row 29's or row 38's.
        TypeAt(v, 36, 4, "x")
        TypeAt(v, 36, 5, "y")
        ' Moving away and back proves the texts are stored per month and reloaded, not just left
        ' in the cells.
        Pick(v, "MonthCombo", OtherMonth())
        Assert.Equal({"", "", ""}, {sc.Cells(3, 4).Text, sc.Cells(29, 5).Text, sc.Cells(38, 4).Text})
        Pick(v, "MonthCombo", Now.Month - 1)
        Assert.Equal({"Sales dipped", "Ann", "Hire"}, {sc.Cells(3, 4).Text, sc.Cells(29, 5).Text, sc.Cells(38, 4).Text})
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub KpiPickerChangesTheTrendChart()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1
        NameKpis(main, "Sales", "Margin")
        ' B5 is the second KPI's actual. After KPICombo picks that KPI, Chart2's last point must
        ' be this month with 50.
        TypeAt(v, 4, 1, "50")
        Pick(v, "KPICombo", 1)
        Dim points = Hand.Points(main.Chart2, "Series1")
        Assert.Equal(Now.ToString("MMM-yy"), points.Last().Key)
        Assert.Equal(50.0, points.Last().Value)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub TrafficFlagsColourTheKpis()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1, sc = Sheet(main, "ScorecardCurrent")
        NameKpis(main, "Sales")
        ' D4 stays white while flags are off, turns red with flags on and no actual, turns lime
        ' once 120 is entered, and turns white again when flags are off.
        Assert.Equal(Drawing.Color.White.ToArgb(), Shown(v, 3, 3))
        main.TrafficFlagsToolStripButton.PerformClick()
        ' U2 is 0 while flags are on and 1 while they are off, and switching them marks the
        ' scorecard modified.
        Assert.Equal(0.0, sc.Cells("U2").Value)
        Assert.Equal(CheckState.Checked, main.TrafficFlagsToolStripButton.CheckState)
        Assert.True(IsScoreCardModified)
        Assert.Equal(Drawing.Color.Red.ToArgb(), Shown(v, 3, 3))
        TypeAt(v, 3, 1, "120")
        Assert.Equal(Drawing.Color.Lime.ToArgb(), Shown(v, 3, 3))
        main.TrafficFlagsToolStripButton.PerformClick()
        Assert.Equal(1.0, sc.Cells("U2").Value)
        Assert.Equal(CheckState.Unchecked, main.TrafficFlagsToolStripButton.CheckState)
        Assert.Equal(Drawing.Color.White.ToArgb(), Shown(v, 3, 3))
    End Sub

    <Fact>
    Public Sub ClicksOnKpiNamesAndTheYearLabelGiveHints()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1
        ' Moving onto A5 with keys alone must give no hint; the click comes from B5 so it selects
        ' A5 afresh.
        MoveTo(v, 4, 0)
        Assert.Empty(Messages)
        MoveTo(v, 4, 1)
        Click(v, 4, 0)
        Assert.StartsWith("If you would like to change, add or delete any KPI's", Messages.Single())
        MoveTo(v, 45, 1)
        Click(v, 45, 0)
        ' Last is used because the KPI hint is still in Messages.
        Assert.Equal("To change your Financial Year select TOOLS OPTIONS from the menu.", Messages.Last())
    End Sub

    <Fact>
    Public Sub PasteSpecialAddsTheCopiedValue()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1
        NameKpis(main, "Sales")
        TypeAt(v, 3, 1, "100")
        TypeAt(v, 3, 2, "5")
        MoveTo(v, 3, 2)
        main.CopyToolStripMenuItem.PerformClick()
        MoveTo(v, 3, 1)
        ' The queued step receives the Paste Special form when it opens; Add sums the copied 5
        ' into B4's 100.
        Steps.Enqueue(Sub(f)
                          Dim d = CType(f, frmPasteSpecial)
                          d.OperationComboBox.SelectedItem = "Add"
                          d.btnOK.PerformClick()
                      End Sub)
        main.PasteSpecialToolStripMenuItem.PerformClick()
        Assert.Equal(105.0, Sheet(main, "ScorecardCurrent").Cells(3, 1).Value)
        Assert.Equal(105.0, Sheet(main, "HistoricalData").Cells(ActualRow(main), 5).Value)
        Pick(v, "MonthCombo", OtherMonth())
        ' The month round trip reloads B4 from history, proving the pasted 105 was stored and not
        ' only shown.
        Pick(v, "MonthCombo", Now.Month - 1)
        Assert.Equal("105", Sheet(main, "ScorecardCurrent").Cells(3, 1).Text)
        Assert.Empty(Messages)
        ' Issue 23: boxes ticked and cancelled show unticked next time, and OK pastes as shown.
        For Each ok In {False, True}
            Steps.Enqueue(Sub(f)
                              Dim d = CType(f, frmPasteSpecial)
                              If ok Then
                                  d.btnOK.PerformClick()
                              Else
                                  d.SkipBlankCellsCheckBox.Checked = True : d.TransposeCellsCheckBox.Checked = True
                                  d.btnCancel.PerformClick()
                              End If
                          End Sub)
            main.PasteSpecialToolStripMenuItem.PerformClick()
        Next
        Assert.False(SkipBlankCells Or TransposeCells)
    End Sub

    <Fact>
    Public Sub FontDialogMakesTheCellBold()
        Dim main As frmMain = OpenNewScorecard()
        Dim sc = Sheet(main, "ScorecardCurrent")
        MoveTo(main.WorkbookView1, 3, 4)
        Steps.Enqueue(Sub(f)
                          Find(Of CheckBox)(f).First(Function(c) c.Text = "Bold").Checked = True
                          CType(f.AcceptButton, Button).PerformClick()
                      End Sub)
        main.FontToolStripMenuItem.PerformClick()
        ' Only D4 may become bold, and the font change must leave the sheet protected.
        Assert.True(sc.Cells(3, 4).Font.Bold)
        Assert.False(sc.Cells(3, 3).Font.Bold)
        Assert.True(sc.ProtectContents)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>Issue 19: the page holds the scorecard, A1:F68, and none of the helper columns.</summary>
    <Fact>
    Public Sub PrintPreviewShowsTheScorecardsCellsOnly()
        Dim main As frmMain = OpenNewScorecard()
        Dim before = PreviewPage(main)
        TypeAt(main.WorkbookView1, 3, 4, "Shipped late in the month")
        Dim after = PreviewPage(main)
        Dim typed = Changed(before, after)
        ' More than 50 pixels must change for typed text to count as printed; G4 lies outside
        ' A1:F68, so writing there must change no pixel.
        Assert.True(typed > 50, typed & " pixels changed")
        Sheet(main, "ScorecardCurrent").Cells("G4").Value = "Helper"
        Assert.Equal(0, Changed(after, PreviewPage(main)))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FinancialYearMayStartInJanuary()
        Dim main As frmMain = OpenNewScorecard()
        UseDialog(Of frmOptions)(main.FYHDTermToolStripMenuItem,
            Sub(d)
                d.FYMonthComboBox.SelectedItem = "January"
                d.btnOK.PerformClick()
            End Sub)
        main.DataToolStripButton.PerformClick()
        ' A46 holds the financial year label, which must follow the January chosen in Options.
        Assert.StartsWith("Financial year starts January ", Sheet(main, "ScorecardCurrent").Cells(45, 0).Text)
        Assert.Empty(Messages)
    End Sub
End Class
