' Drives a scorecard from Hand.OpenFilledScorecard through the data view, the bulk HistoricalData
' sheet, the report and the KPI chart panel, and compares what the charts, gauge and cells show
' with the filled figures. Each test works only through toolbar buttons, combo boxes and typed
' input, checks that Messages stayed empty, and closes without saving. The expected numbers follow
' one pattern: the actual of the k-th KPI in period p reads 100·k + p. For example, Sales (k = 1)
' in period 12 reads 112. Expectations are computed from that pattern rather than stored.
Imports Dundas.Charting.WinControl

Public Class BulkTests
    Inherits WindowTests

    ''' <summary>Issue 7: the data view's charts and gauge carry the scorecard's values, and follow an entry.</summary>
    <Fact>
    Public Sub DataViewChartsAndGaugeShowTheScorecardAndFollowAnEntry()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        ' Issue 23: Staff's figures are percents, charted as read on the P0 axis, like the % charts.
        Sheet(main, "Setup").Cells(4, 5).Value = "percent"
        main.DataToolStripButton.PerformClick()
        Dim sc As SpreadsheetGear.IWorksheet = Sheet(main, "ScorecardCurrent")
        Assert.True({main.Chart2, main.Chart3, main.Chart4, main.Chart5, main.Chart6}.All(Function(c) c.Visible) AndAlso main.GaugeContainer1.Visible)
        ' This year's months are periods 12 to 23: Chart2 trends Sales, Chart3 Cost, Chart4 Staff.
        Assert.Equal(Enumerable.Range(112, 12).Select(Function(v) CDbl(v)), Hand.Values(main.Chart2, "Series1"))
        Assert.Equal(Enumerable.Range(212, 12).Select(Function(v) CDbl(v)), Hand.Values(main.Chart3, "Series1"))
        Assert.Equal(Enumerable.Range(312, 12).Select(Function(v) CDbl(v)), Hand.Values(main.Chart4, "Series1"))
        ' The month axis starts at the financial year's first month, and the point at index Month
        ' - 1 must carry this month's label, such as "Mar-24".
        Assert.Equal(Format(Today, "MMM-yy"), Hand.Points(main.Chart2, "Series1")(Today.Month - 1).Key)
        ' Picks the Series1 point keyed "Sales" and fails if there is none or more than one;
        ' Chart5 and Chart6 are compared per KPI through it.
        Dim sales = Function(c As Chart) Hand.Points(c, "Series1").Single(Function(p) p.Key = "Sales").Value
        Dim percent As Double = sales(main.Chart5)
        ' Compared to 6 decimal places, since the chart holds the sheet's calculated value and not
        ' its displayed text.
        Assert.Equal(CDbl(sc.Cells("P47").Value), percent, 6)
        Assert.Equal(CDbl(sc.Cells("L47").Value), sales(main.Chart6), 6)
        Dim gauge = main.GaugeContainer1.LinearGauges("Linear1Name").Pointers("Default")
        Assert.Equal(CDbl(sc.Cells("AP26").Value), gauge.Value)
        ' Saved so the test can show that the gauge moves after the edit, and not only that it
        ' still equals AP26.
        Dim before As Double = gauge.Value

        ' B4 is the current month's Sales entry: typing 900 there must move Chart2's point for
        ' this month, Chart5's percent and the gauge, and the gauge must still match the
        ' recalculated AP26.
        sc.Cells("B4").Select()
        Type(main.WorkbookView1, "900")
        Assert.Equal(900.0, Hand.Values(main.Chart2, "Series1")(Today.Month - 1))
        Assert.NotEqual(percent, sales(main.Chart5))
        Assert.NotEqual(before, gauge.Value)
        Assert.Equal(CDbl(sc.Cells("AP26").Value), gauge.Value)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    ''' <summary>K1, K2 on the protected HistoricalData sheet (Issue 10: the filter unprotects it).</summary>
    <Fact>
    Public Sub BulkSheetShowsTheKpiColumnsAndFiltersActualTargetBoth()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.BulkToolStripButton.PerformClick()
        Dim hd As SpreadsheetGear.IWorksheet = main.WorkbookView1.ActiveWorksheet
        Assert.Equal("HistoricalData", hd.Name)
        Assert.True(hd.ProtectContents)
        Assert.Equal({"Sales", "Cost", "Staff"}, {hd.Cells("F11").Text, hd.Cells("G11").Text, hd.Cells("H11").Text})
        ' EndsWith is used because PrintArea may carry the sheet name before the range.
        Assert.EndsWith("A1:H299", hd.PageSetup.PrintArea)
        Assert.True(hd.WindowInfo.FreezePanes)
        ' The 11 heading rows stay frozen above the first data row, row 12.
        Assert.Equal(11, hd.WindowInfo.SplitRows)
        ' Builds one character for each of sheet rows 12 to 19, "+" if the row is shown and "-" if
        ' hidden. Each period takes four rows, so the string covers two periods.
        Dim shown = Function() String.Join("", Enumerable.Range(12, 8).Select(Function(r) If(hd.Cells("D" & r).Rows.Hidden, "-", "+")))
        Dim filter As ToolStripComboBox = main.BulkDataToolStripComboBox
        Assert.True(filter.Visible)
        Assert.Equal({"Display Actual Data", "Display Target Data", "Display Actual & Target"}, filter.Items.Cast(Of String))
        ' Actual data shows only the first row of each period (12 and 16); Target data shows the
        ' second (13 and 17); both shows all eight.
        Assert.Equal("+---+---", shown())
        filter.SelectedIndex = 1
        Assert.Equal("-+---+--", shown())
        filter.SelectedIndex = 2
        Assert.Equal("++++++++", shown())
        Assert.Equal("0%;(0%)", hd.Cells("F14").NumberFormat)
        ' After the filter has hidden and shown rows, the sheet must be protected again.
        Assert.True(hd.ProtectContents)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    ''' <summary>K3: a value typed in the bulk sheet is what the data view and the report then show.</summary>
    <Fact>
    Public Sub BulkEditShowsInTheDataViewAndTheReport()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        main.BulkToolStripButton.PerformClick()
        Dim hd As SpreadsheetGear.IWorksheet = main.WorkbookView1.ActiveWorksheet
        ' Cells is 0-based here: row 11 is sheet row 12, the first data row, and each period adds
        ' 4 rows; column 5 is F, Sales. If ThisPeriod were 14, the cell would be row 67 (sheet row
        ' 68).
        hd.Cells(11 + 4 * Hand.ThisPeriod, 5).Select()
        Type(main.WorkbookView1, "4321")
        Assert.Equal(4321.0, hd.Cells(11 + 4 * Hand.ThisPeriod, 5).Value)
        Assert.True(IsScoreCardModified)

        main.DataToolStripButton.PerformClick()
        Assert.Equal(4321.0, main.WorkbookView1.ActiveWorksheet.Cells("B4").Value)
        Assert.Equal(4321.0, Hand.Values(main.Chart2, "Series1")(Today.Month - 1))
        main.ReportToolStripButton.PerformClick()
        main.GraphsComboBox.SelectedIndex = 1
        main.GenReportButton.PerformClick()
        ' The report row 4 holds Sales, and its columns start at 2 and are offset by the period
        ' number, so the bulk edit must reach the generated report.
        Assert.Equal(4321.0, main.WorkbookView2.ActiveWorksheet.Cells(4, 2 + Hand.ThisPeriod).Value)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    ''' <summary>C1: one chart per KPI, for 3, 6, 9 and 12 months in each mode; Hide goes back to the view it came from.</summary>
    <Fact>
    Public Sub KpiChartsDrawEachKpiForEveryLengthAndModeThenHideReturns()
        Dim main As frmMain = Hand.OpenFilledScorecard()
        ' Issue 23: Staff's percent figures are charted as read.
        Sheet(main, "Setup").Cells(4, 5).Value = "percent"
        main.DataToolStripButton.PerformClick()
        main.ShowKPIChartsToolStripButton.PerformClick()
        Assert.Equal("Hide KPI Charts", main.ShowKPIChartsToolStripButton.Text)
        Assert.True(main.ShowAllGrphsToolStripContainer.Visible)
        For months As Integer = 0 To 3
            For mode As Integer = 0 To 3
                main.ShowKPIChartsToolStripComboBox.SelectedIndex = months
                main.ShowKPIChartsModeToolStripComboBox.SelectedIndex = mode
                Dim charts As List(Of Chart) = main.WorkbookView4.Controls.OfType(Of Chart).ToList()
                Assert.Equal({"Sales", "Cost", "Staff"}, charts.Select(Function(c) c.Titles("Title1").Text))
                ' Combo index 0 to 3 gives 3, 6, 9 or 12 months.
                Dim n As Integer = 3 * (months + 1)
                ' The n months before this one and this one; last year's are 12 periods earlier, 0 before the history.
                Dim first As Integer = Hand.ThisPeriod - n
                ' charts(2) is Staff. If ThisPeriod were 14 and n = 3, then first = 11 and Series1
                ' expects 311 to 314. With mode 3, Series2 expects 0, 300, 301, 302: period 11
                ' minus 12 falls before the history.
                Dim expected1 = If(mode = 1, {}, Enumerable.Range(300 + first, n + 1).Select(Function(v) CDbl(v)).ToArray())
                ' Mode 0 draws only Series1, mode 1 only Series2 (350 + period), mode 2 both, and
                ' mode 3 puts last year's actuals in Series2.
                Dim expected2 = If(mode = 0, {}, Enumerable.Range(first, n + 1).Select(Function(i) CDbl(If(mode < 3, 350 + i, If(i < 12, 0, 300 + i - 12)))).ToArray())
                Assert.Equal(expected1, Hand.Values(charts(2), "Series1"))
                Assert.Equal(expected2, Hand.Values(charts(2), "Series2"))
            Next
        Next
        Assert.Empty(Messages)
        main.ShowKPIChartsToolStripButton.PerformClick()
        Assert.Equal("Show KPI Charts", main.ShowKPIChartsToolStripButton.Text)
        Assert.True(main.MainTableLayoutPanel.Visible)
        Assert.False(main.ShowAllGrphsToolStripContainer.Visible)
        ' Hiding must remove the chart controls from WorkbookView4, not only hide their container.
        Assert.Empty(main.WorkbookView4.Controls.OfType(Of Chart))
        CloseProgram(main)
    End Sub
End Class
