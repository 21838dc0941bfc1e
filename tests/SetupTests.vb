''' <summary>
''' Checks the first steps with a new scorecard: the file it saves, this month's history and the
''' data view's charts, moving between the Setup, history, data and report views, and how names and
''' number formats set on Setup carry into the data sheet. Each test opens a new scorecard and works
''' it through the toolbar, menus and typed cells.
''' </summary>
Public Class SetupTests
    Inherits WindowTests

    <Fact>
    Public Sub NewScorecardOpensThisMonthWithChartsAndEveryView()
        Dim main As frmMain = OpenNewScorecard()
        Dim second As String = Path.Combine(NewFolder(), "Second.rat")
        ' The path is queued as the file choice for New, so the second scorecard is saved there.
        Files.Enqueue(second)
        main.NewToolStripMenuItem.PerformClick()
        Assert.Equal(second, gbScoreCardFilePath)
        Assert.True(File.Exists(second))
        Assert.False(IsScoreCardModified)
        Assert.Equal("ScorecardCurrent", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.Equal(Now.ToString("MMM-yy"), Sheet(main, "HistoricalData").Cells(2, 3).Text)
        Assert.True(main.Chart2.Visible AndAlso main.Chart3.Visible AndAlso main.Chart4.Visible AndAlso main.Chart5.Visible AndAlso main.Chart6.Visible)
        Assert.True(main.GaugeContainer1.Visible)
        ' Leaving the data view hides its charts.
        main.SetupToolStripButton.PerformClick()
        Assert.Equal("Setup", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.False(main.Chart2.Visible)
        main.BulkToolStripButton.PerformClick()
        Assert.Equal("HistoricalData", main.WorkbookView1.ActiveWorksheet.Name)
        main.ReportToolStripButton.PerformClick()
        Assert.True(main.ReportTableLayoutPanel.Visible)
        Assert.Equal("Select All", main.KPICheckedListBox.Items(0))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub KpiNameTypedInSetupShowsInTheDataView()
        Dim main As frmMain = OpenNewScorecard()
        main.SetupToolStripButton.PerformClick()
        ' Typing a name on Setup marks the scorecard modified and shows the name in the data
        ' view's first KPI row.
        TypeAt(main.WorkbookView1, 2, 1, "Sales")
        Assert.True(IsScoreCardModified)
        main.DataToolStripButton.PerformClick()
        Assert.Equal("Sales", Sheet(main, "ScorecardCurrent").Cells(3, 0).Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FormatButtonsSetTheKpiUnitOnSetupOnly()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1, su = Sheet(main, "Setup")
        main.SetupToolStripButton.PerformClick()
        ' Shift+Down extends the selection to row 4, so Dollar sets both KPIs; Percent then
        ' changes row 4 alone.
        MoveTo(v, 3, 3)
        Press(v, Keys.Down Or Keys.Shift)
        main.DollarToolStripButton.PerformClick()
        MoveTo(v, 4, 3)
        main.PercentToolStripButton.PerformClick()
        ' Setup keeps the unit in column 5, the decimal places in column 6 and the display format
        ' in column 3.
        Assert.Equal({"currency", "0", "$#,##0;($#,##0)"}, {su.Cells(3, 5).Text, su.Cells(3, 6).Text, su.Cells(3, 3).NumberFormat})
        Assert.Equal({"percent", "0", "0%;(0%)"}, {su.Cells(4, 5).Text, su.Cells(4, 6).Text, su.Cells(4, 3).NumberFormat})
        Assert.True(IsScoreCardModified)
        main.DataToolStripButton.PerformClick()
        ' Setup row 3 feeds range KPI_2 on the data sheet, and row 4 feeds KPI_3.
        Assert.Equal("$#,##0;($#,##0)", v.ActiveWorksheet.Range("KPI_2").NumberFormat)
        Assert.Equal("0%;(0%)", v.ActiveWorksheet.Range("KPI_3").NumberFormat)
        Assert.Empty(Messages)
        ' On the data view the format buttons are refused with a message, and the format stays as
        ' it was.
        main.CommaToolStripButton.PerformClick()
        Assert.StartsWith("If you would like to change the format of a number, please proceed", Messages.Single())
        Assert.Equal("0%;(0%)", v.ActiveWorksheet.Range("KPI_3").NumberFormat)
    End Sub

    <Fact>
    Public Sub OneDecimalPercentKeepsItsDecimalWhenNegative()
        Dim main As frmMain = OpenNewScorecard()
        Dim v = main.WorkbookView1
        main.SetupToolStripButton.PerformClick()
        TypeAt(v, 2, 1, "Margin")
        MoveTo(v, 2, 3)
        main.PercentToolStripButton.PerformClick()
        ' After OnOff, a 1 in column 6 gives one decimal place, so -0.123 reads (12.3%) in both
        ' the history and the data view.
        main.OnOffToolStripMenuItem.PerformClick()
        TypeAt(v, 2, 6, "1")
        main.BulkToolStripButton.PerformClick()
        TypeAt(v, ActualRow(main), 5, "-0.123")
        Assert.Equal("(12.3%)", v.ActiveWorksheet.Cells(ActualRow(main), 5).Text)
        main.DataToolStripButton.PerformClick()
        Assert.Equal("(12.3%)", v.ActiveWorksheet.Cells(3, 1).Text)
        Assert.Empty(Messages)
    End Sub
End Class
