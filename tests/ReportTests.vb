' Drives the report screen as a user would and checks what it produces: the report sheet's cells
' and protection, the charts' plotted values, the bitmaps written for each ticked KPI, the period
' and tick rules, page breaks, page setup and printing. Hand supplies the input side: Click and
' ClickItem feed mouse messages straight into a control, and OpenFilledScorecard writes a history
' whose every figure can be predicted. Points and Values read back what a chart was given. Each
' test opens its own scorecard and closes the program before it ends.
Imports System.Reflection
Imports System.Drawing
Imports Dundas.Charting.WinControl

''' <summary>
''' A user's hand on the program: mouse clicks and keys go to the control under them as the window
''' messages the display would send; chart points are read from the charts the program filled.
''' </summary>
Friend NotInheritable Class Hand
    ''' <summary>
    ''' Builds a message for the control's own handle and packs the point into lParam, y in the high
    ''' 16 bits and x in the low 16; for x 30, y 10 that is (10 &lt;&lt; 16) Or 30 = 655390, and
    ''' masking x keeps a negative x out of y's bits. The protected WndProc is invoked by
    ''' reflection, which dispatches to the control's override, so the message is handled at once
    ''' rather than queued; DoEvents then runs whatever that handling posted.
    ''' </summary>
    Private Shared Sub Send(ByVal c As Control, ByVal msg As Integer, ByVal wParam As Integer, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
        Dim m As Message = Message.Create(c.Handle, msg, New IntPtr(wParam), New IntPtr((y << 16) Or (x And &HFFFF)))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {m})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A click is a button-press message followed by a button-release message at the same point;
    ''' right switches both to the right button, and the press carries that button's flag in wParam,
    ''' 2 for right and 1 for left.
    ''' </summary>
    Public Shared Sub Click(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, Optional ByVal right As Boolean = False)
        Send(c, If(right, &H204, &H201), If(right, 2, 1), x, y)
        Send(c, If(right, &H205, &H202), 0, x, y)
    End Sub

    ''' <summary>
    ''' Clicks the item's row at its vertical middle, 30 pixels in from its left edge, so the list
    ''' reacts as to a real click; an index with no item makes GetItemRectangle throw.
    ''' </summary>
    Public Shared Sub ClickItem(ByVal list As ListBox, ByVal index As Integer)
        Dim r As Rectangle = list.GetItemRectangle(index)
        Click(list, r.X + 30, r.Y + r.Height \ 2)
    End Sub

    ''' <summary>
    ''' Reads a series' points from the non-public List field of its Points collection; if that
    ''' field is absent or holds another type, the call fails rather than returning an empty list.
    ''' </summary>
    Public Shared Function Points(ByVal chart As Chart, ByVal series As String) As List(Of KeyValuePair(Of String, Double))
        Dim p As Object = chart.Series(series).Points
        Return CType(p.GetType().GetField("List", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), List(Of KeyValuePair(Of String, Double)))
    End Function

    ''' <summary>This month's period (0 = January of last year, where the new scorecard's history starts).</summary>
    Public Shared ReadOnly ThisPeriod As Integer = 11 + Today.Month

    Public Shared Function Values(ByVal chart As Chart, ByVal series As String) As Double()
        Return Points(chart, series).Select(Function(p) p.Value).ToArray()
    End Function

    ''' <summary>
    ''' A new scorecard with KPIs Sales, Cost, Staff and two years of history: KPI k's actual in
    ''' period i (0 = Jan of last year) is 100k + i, its target 100k + 50 + i.
    ''' </summary>
    Public Shared Function OpenFilledScorecard() As frmMain
        ' Starts from OpenNewScorecard and writes the names and figures straight into the
        ' workbook's cells, using SpreadsheetGear's zero-based row and column indexes.
        Dim main As frmMain = OpenNewScorecard()
        Dim wb As SpreadsheetGear.IWorkbook = main.WorkbookView1.ActiveWorkbook
        Dim names() As String = {"Sales", "Cost", "Staff"}
        For k As Integer = 1 To 3
            wb.Worksheets("Setup").Cells(k + 1, 1).Value = names(k - 1)
            For i As Integer = 0 To 23
                ' Each KPI takes four rows per period, actual at 11 + 4i and target at 12 + 4i, in
                ' column 4 + k; for Staff (k = 3) in period 5 that puts 305 at row 31 and 355 at
                ' row 32 in column 7, and period 23 ends at rows 103 and 104.
                wb.Worksheets("HistoricalData").Cells(11 + 4 * i, 4 + k).Value = 100 * k + i
                wb.Worksheets("HistoricalData").Cells(12 + 4 * i, 4 + k).Value = 100 * k + 50 + i
            Next
        Next
        Return main
    End Function
End Class

Public Class ReportTests
    Inherits WindowTests

    Private Shared Function Picture(ByVal k As Integer) As String
        Return Path.Combine(StartupPath, "TempPictures", "KPI_" & k & ".bmp")
    End Function

    ''' <summary>Issue 7 (R2) and Issue 10: the report is written on its protected sheet.</summary>
    <Fact>
    Public Sub GenerateWithGraphsDrawsOnePicturePerTickedKpiOnTheProtectedSheet()
        ' Removes bitmaps left by earlier runs so the existence checks below reflect only this
        ' report; File.Delete does nothing for a missing file.
        For k As Integer = 0 To 2
            File.Delete(Picture(k))
        Next
        Dim main As frmMain = Hand.OpenFilledScorecard()
        ' Issue 23: Staff stays KPI 3 with KPI 2 blank, and its percent figures are charted as read.
        UserInput.Sheet(main, "Setup").Cells(3, 1).Value = "" : UserInput.Sheet(main, "Setup").Cells(4, 5).Value = "percent"
        ' With Cost blanked, the two items clicked next are the KPIs whose charts are asserted
        ' below, Sales and Staff; ticking them clears Select All.
        main.ReportToolStripButton.PerformClick()
        Hand.ClickItem(main.KPICheckedListBox, 1)
        Hand.ClickItem(main.KPICheckedListBox, 2)
        main.GenReportButton.PerformClick()
        Pump(200)

        Assert.Empty(Messages)
        Dim sheet As SpreadsheetGear.IWorksheet = main.WorkbookView2.ActiveWorksheet
        Assert.True(sheet.ProtectContents)
        Assert.Equal("Staff", sheet.Cells("A9").Text)
        ' 350 equals Staff's period-0 target in the filled history, 100 * 3 + 50.
        Assert.Equal(350.0, sheet.Cells("C11").Value)
        Assert.True(main.ExportGroupBox.Visible)
        Dim charts As List(Of Chart) = main.WorkbookView2.Controls.OfType(Of Chart).ToList()
        Assert.Equal({"Sales", "Staff"}, charts.Select(Function(c) c.Titles("Title1").Text))
        ' Staff's actuals for every period from 0 to this month: in March ThisPeriod is 14, so 15
        ' values run from 300 to 314.
        Assert.Equal(Enumerable.Range(300, Hand.ThisPeriod + 1).Select(Function(v) CDbl(v)), Hand.Values(charts(1), "Series1"))
        Assert.Equal(Enumerable.Range(350, Hand.ThisPeriod + 1).Select(Function(v) CDbl(v)), Hand.Values(charts(1), "Series2"))
        ' Bitmaps 0 and 1 belong to the two ticked KPIs; a pixel counts only on an exact ARGB
        ' match with the actual-line or the target-line colour.
        For k As Integer = 0 To 1
            Using bmp As New Bitmap(Picture(k))
                Dim actual As Integer = 0, target As Integer = 0
                For x As Integer = 0 To bmp.Width - 1
                    For y As Integer = 0 To bmp.Height - 1
                        Dim c As Color = bmp.GetPixel(x, y)
                        If c.ToArgb() = Color.FromArgb(65, 140, 240).ToArgb() Then actual += 1
                        If c.ToArgb() = Color.FromArgb(252, 180, 65).ToArgb() Then target += 1
                    Next
                Next
                ' Beyond the legend's 10 x 10 keys: the two lines are drawn.
                Assert.InRange(actual, 200, Integer.MaxValue)
                Assert.InRange(target, 200, Integer.MaxValue)
            End Using
        Next
        ' Only two KPIs were ticked, so no third picture may exist.
        Assert.False(File.Exists(Picture(2)))
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub VarianceShowsAsAPercentAndTheColumnNumberDoesNotShow()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        ' Issue 23: a history month held as a real date shows in the month format.
        UserInput.Sheet(main, "HistoricalData").Cells(11, 3).Value = New Date(Today.Year - 1, 1, 1)
        main.ReportToolStripButton.PerformClick()
        main.GenReportButton.PerformClick()
        Dim sheet As SpreadsheetGear.IWorksheet = main.WorkbookView2.ActiveWorksheet
        ' The first history month, stored as a date, must show as month and two-digit year in the
        ' current culture.
        Assert.Equal(Format(New Date(Today.Year - 1, 1, 1), "MMM-yy"), sheet.Cells("C4").Text)
        ' 67% equals Sales' period-0 actual over its target, 100 / 150, rounded to a whole
        ' percent.
        Assert.Equal("67%", sheet.Cells("C7").Text)
        ' The white font on A2 is what keeps the column number from showing.
        Assert.Equal(Color.White.ToArgb(), sheet.Cells("A2").Font.Color.ToArgb())
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    ''' <summary>Issue 19: without charts the print area ends with the table's last block.</summary>
    <Fact>
    Public Sub NoGraphsReportPreviewsItsTable()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.ReportToolStripButton.PerformClick()
        ' Setting SelectedItem raises the combo's change handling, just as a user's pick would.
        main.GraphsComboBox.SelectedItem = "No Graphs"
        main.GenReportButton.PerformClick()
        Dim before = PreviewPage(main)
        Assert.Empty(Messages)
        ' C16 lies inside the table; a value written there must alter the preview, which shows
        ' that the print area reaches that far.
        main.WorkbookView2.ActiveWorksheet.Cells("C16").Value = 1
        Assert.NotEqual(0, Changed(before, PreviewPage(main)))
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub ReportChoicesFollowTheTickRulesAndPeriodClamps()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.ReportToolStripButton.PerformClick()
        Assert.Equal({"Actual & Target", "Actual", "Target", "Actual & Last Year"}, main.TypeComboBox.Items.Cast(Of String))
        Assert.Equal("Include Graphs", main.GraphsComboBox.Text)
        ' There is one start period per month from January last year to this month, ThisPeriod + 1
        ' in all.
        Assert.Equal(Hand.ThisPeriod + 1, main.StartPeriodComboBox.Items.Count)
        Assert.Equal(Format(Today, "MMM-yy"), main.EndPeriodComboBox.Text)
        Dim kpis As CheckedListBox = main.KPICheckedListBox
        Assert.Equal({"Select All", "Sales", "Cost", "Staff"}, kpis.Items.Cast(Of String))
        ' The ticked indices are joined as text, such as "1,2", so that each rule is checked in a
        ' single comparison.
        Dim ticked = Function() String.Join(",", kpis.CheckedIndices.Cast(Of Integer))
        ' Select All starts ticked alone. Ticking a KPI clears it, unticking the last KPI brings
        ' it back, and ticking Select All clears the KPIs.
        Assert.Equal("0", ticked())
        Hand.ClickItem(kpis, 1)
        Hand.ClickItem(kpis, 2)
        Assert.Equal("1,2", ticked())
        Hand.ClickItem(kpis, 1)
        Assert.Equal("2", ticked())
        Hand.ClickItem(kpis, 2)
        Assert.Equal("0", ticked())
        Hand.ClickItem(kpis, 3)
        Hand.ClickItem(kpis, 0)
        Assert.Equal("0", ticked())
        ' The graph type starts on item 0, and a click on item 2 leaves only item 2 ticked.
        Assert.Equal("0", String.Join(",", main.GraphTypeCheckedListBox.CheckedIndices.Cast(Of Integer)))
        Hand.ClickItem(main.GraphTypeCheckedListBox, 2)
        Assert.Equal("2", String.Join(",", main.GraphTypeCheckedListBox.CheckedIndices.Cast(Of Integer)))

        ' The periods clamp: a start after the end is pulled back to the end (9 becomes 5), and an
        ' end before the start is pushed up to the start (1 becomes 3).
        main.EndPeriodComboBox.SelectedIndex = 5
        main.StartPeriodComboBox.SelectedIndex = 9
        Assert.Equal(5, main.StartPeriodComboBox.SelectedIndex)
        main.StartPeriodComboBox.SelectedIndex = 3
        main.EndPeriodComboBox.SelectedIndex = 1
        Assert.Equal(3, main.EndPeriodComboBox.SelectedIndex)
        CloseProgram(main)
    End Sub

    ''' <summary>R5 on the protected report sheet (Issue 10): by right-click menu in, by Insert menu out.</summary>
    <Fact>
    Public Sub PageBreakGoesInByRightClickAndOutByMenuOnlyOnItsRow()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.ReportToolStripButton.PerformClick()
        Dim view = main.WorkbookView2, sheet As SpreadsheetGear.IWorksheet = main.WorkbookView2.ActiveWorksheet
        ' A right-click in the sheet opens the report's menu and selects the cell under the
        ' pointer, on a row between 2 and 60.
        Hand.Click(view, 150, 200, right:=True)
        Assert.True(main.ReportContextMenuStrip.Visible)
        Dim row As Integer = view.ActiveCell.Row
        Assert.InRange(row, 2, 60)
        main.InsertPageBreakToolStripMenuItem1.PerformClick()
        main.ReportContextMenuStrip.Close()
        ' A marked row has three parts, all checked together: "PB" in column 1, a page break on
        ' the row, and a double top border.
        Dim marked = Function() sheet.Cells(row, 1).Text = "PB" AndAlso sheet.Cells(row, 0).EntireRow.PageBreak <> SpreadsheetGear.PageBreak.None AndAlso
                         sheet.Cells(row, 0).EntireRow.Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Double
        Assert.True(marked())

        Hand.Click(view, 150, 60)
        Assert.NotEqual(row, view.ActiveCell.Row)
        ' Removing while another row is selected must leave the mark in place.
        main.RemovePageBreakToolStripMenuItem.PerformClick()
        Assert.True(marked())
        ' Back on the marked row, the removal clears all three parts, and the sheet stays
        ' protected.
        Hand.Click(view, 150, 200)
        main.RemovePageBreakToolStripMenuItem.PerformClick()
        Assert.Equal("", sheet.Cells(row, 1).Text)
        Assert.Equal(SpreadsheetGear.PageBreak.None, sheet.Cells(row, 0).EntireRow.PageBreak)
        Assert.Equal(SpreadsheetGear.LineStyle.None, sheet.Cells(row, 0).EntireRow.Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle)
        Assert.True(sheet.ProtectContents)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub PageSetupRefusesABadMarginThenWritesTheSheetAndSaves()
        Dim main As frmMain = OpenNewScorecard()
        Dim seen As String = Nothing
        ' The queued step works the page-setup dialog: OK with the margin "abc" is refused and
        ' leaves the dialog open, and OK with "100" is then accepted.
        Steps.Enqueue(Sub(f)
                          Dim dlg As frmPageSetup = CType(f, frmPageSetup)
                          seen = dlg.TabControl1.TabPages(0).Title
                          dlg.HeaderTextBox.Text = "Q3 Review"
                          dlg.TopMarginTextBox.Text = "abc"
                          dlg.btnOK.PerformClick()
                          seen &= "|" & dlg.Visible
                          dlg.TopMarginTextBox.Text = "100"
                          dlg.btnOK.PerformClick()
                      End Sub)
        main.PageSetupToolStripMenuItem.PerformClick()

        Assert.Equal("Data|True", seen)
        Assert.Equal({"This is not a valid measurement."}, Messages)
        ' Accepting page setup saved the scorecard, so nothing is left unsaved.
        Assert.False(IsScoreCardModified)
        Dim plain As String = Path.GetTempFileName()
        ' The saved file is encrypted, so it is decrypted to a temporary copy before
        ' SpreadsheetGear opens it.
        clsCommonMod.DecryptFile(gbScoreCardFilePath, plain)
        Dim saved As SpreadsheetGear.IPageSetup = SpreadsheetGear.Factory.GetWorkbook(plain, Globalization.CultureInfo.CurrentCulture).Worksheets("ScorecardCurrent").PageSetup
        Assert.Equal("Q3 Review", saved.CenterHeader)
        ' A precision of 1 compares the margins rounded to one decimal place.
        Assert.Equal(100.0, saved.TopMargin, 1)
        File.Delete(plain)
        CloseProgram(main)
    End Sub

    ''' <summary>
    ''' P3 on a report with pictures and page-break lines (Issue 10: the lines are lifted from the
    ''' protected sheet for printing). There is no printer here: Print goes through the print dialog
    ''' and the program reports what printing says.
    ''' </summary>
    <Fact>
    Public Sub PrintGoesThroughThePrintDialogAndReportsTheMissingPrinter()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.ReportToolStripButton.PerformClick()
        main.GenReportButton.PerformClick()
        Dim dialog As String = Nothing
        ' The step accepts whatever print dialog opens through its AcceptButton and keeps the
        ' dialog's title.
        Steps.Enqueue(Sub(f)
                          dialog = f.Text
                          f.AcceptButton.PerformClick()
                      End Sub)
        main.PrintToolStripMenuItem.PerformClick()
        Assert.Equal("Print", dialog)
        Assert.Equal({"No printers are installed."}, Messages)
        Dim shapes As SpreadsheetGear.Shapes.IShapes = main.WorkbookView2.ActiveWorksheet.Shapes
        ' The report keeps its three shapes, and after printing none of them is visible.
        Assert.Equal(3, shapes.Count)
        Assert.DoesNotContain(Enumerable.Range(0, shapes.Count), Function(i) shapes(i).Visible)
        CloseProgram(main)
    End Sub
End Class
