''' <summary>
''' Each test opens a new scorecard and uses UseDialog to click one Options menu item. The test's
''' steps are applied to the frmOptions that opens, and the dialog is closed if those steps leave it
''' open. An accepted dialog is checked through the cells it writes on ScorecardCurrent and Setup,
''' read through Cell. A refused dialog is checked through the message boxes in Messages and the
''' values that stay unchanged. Several tests press OK more than once in a single dialog, because a
''' refusal leaves the dialog open for the next edit.
''' </summary>
Public Class OptionsTests
    Inherits WindowTests

    ''' <summary>
    ''' The sheet is looked up by name in the active workbook, so any sheet can be read whichever
    ''' one is shown. The raw Value comes back, which is why callers convert it with CStr, CInt or
    ''' CDbl.
    ''' </summary>
    Private Shared Function Cell(ByVal main As frmMain, ByVal sheet As String, ByVal address As String) As Object
        Return main.WorkbookView1.ActiveWorkbook.Worksheets(sheet).Cells(address).Value
    End Function

    <Fact>
    Public Sub TerminologyRenamesActualAndRelabelsTheCombos()
        Dim main As frmMain = OpenNewScorecard()
        UseDialog(Of frmOptions)(main.TerminologyToolStripMenuItem,
            Sub(o)
                o.CompanyNameTextBox.Text = "Acme"
                ' The spaces around the term are trimmed before it is stored in M37.
                o.ActualTextBox.Text = " Achieved "
                o.btnOK.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        Assert.Equal("Acme", Cell(main, "ScorecardCurrent", "A1"))
        Assert.Equal("Achieved", Cell(main, "ScorecardCurrent", "M37"))
        Assert.Equal("Target", Cell(main, "ScorecardCurrent", "M38"))
        ' Both combo boxes take their labels from the Actual term, so they follow the renaming.
        Assert.Equal("Display Achieved Data", main.BulkDataToolStripComboBox.Items(0))
        Assert.Equal("Achieved & Target", main.TypeComboBox.Items(0))
        Assert.True(IsScoreCardModified)
    End Sub

    <Fact>
    Public Sub OkRefusesABlankCompanyNameOrTermButKeepsWhatWasSavedBefore()
        Dim main As frmMain = OpenNewScorecard()
        UseDialog(Of frmOptions)(main.TerminologyToolStripMenuItem,
            Sub(o)
                o.CompanyNameTextBox.Text = " "
                ' A company name made only of spaces counts as blank.
                o.btnOK.PerformClick()
                o.CompanyNameTextBox.Text = "Acme"
                o.ActualTextBox.Text = ""
                ' This OK fails on the empty Actual term. The next one fails on a Target term of
                ' spaces, so the dialog is never accepted and UseDialog closes it.
                o.btnOK.PerformClick()
                o.ActualTextBox.Text = "Done"
                o.TargetTextBox.Text = " "
                o.btnOK.PerformClick()
            End Sub)
        Assert.Equal({"Please, enter the company name in the above box.",
                      "The terminology for Actual is blank." & vbNewLine & "Please, enter a word for Actual.",
                      "The terminology for Target is blank." & vbNewLine & "Please, enter a word for Target."}, Messages)
        ' The company name from the second OK is written even though that OK is refused on the
        ' term, while Actual keeps its saved value.
        Assert.Equal("Acme", Cell(main, "ScorecardCurrent", "A1"))
        Assert.Equal("Actual", Cell(main, "ScorecardCurrent", "M37"))
        Assert.Equal("Actual", TermActual)
    End Sub

    <Fact>
    Public Sub HeadingsAreWrittenToTheDataSheet()
        Dim main As frmMain = OpenNewScorecard()
        UseDialog(Of frmOptions)(main.HeadingsToolStripMenuItem,
            Sub(o)
                o.CommentTextBox1.Text = "Commentary"
                o.CommentTextBox6.Text = "When"
                o.btnOK.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        ' Heading 1 is read as text from E24 on the shown sheet, and heading 6 is stored in F38.
        Assert.Equal("Commentary", main.WorkbookView1.ActiveWorksheet.Cells("E24").Text)
        Assert.Equal("When", Cell(main, "ScorecardCurrent", "F38"))
        ' A heading left untouched keeps its default text in F24.
        Assert.Equal("Issues", Cell(main, "ScorecardCurrent", "F24"))
    End Sub

    <Fact>
    Public Sub FinancialYearAndVarianceAreSavedWithTheYearTable()
        Dim main As frmMain = OpenNewScorecard()
        UseDialog(Of frmOptions)(main.FYHDTermToolStripMenuItem,
            Sub(o)
                o.FYMonthComboBox.SelectedItem = "April"
                o.VarianceComboBox.SelectedIndex = 1
                o.btnOK.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        Assert.Equal("April", Cell(main, "Setup", "H39"))
        ' G42 holds the financial year's start year as text and H47 holds the chosen variance
        ' index.
        Assert.Equal("2026", CStr(Cell(main, "Setup", "G42")))
        Assert.Equal(1, CInt(Cell(main, "Setup", "H47")))
        ' Six years from the historical start (January 2025); the current date (December 2026) is the second.
        Assert.Equal(2025, CInt(Cell(main, "ScorecardCurrent", "AD7")))
        Assert.Equal(2030, CInt(Cell(main, "ScorecardCurrent", "AD12")))
        ' Y3 is the place of the current year in that six-year table. In AD7 to AD12, the current
        ' year is the second row, so Y3 holds 2.
        Assert.Equal(2, CInt(Cell(main, "ScorecardCurrent", "Y3")))
    End Sub

    <Fact>
    Public Sub DatesBreakingAnyOfTheFourRulesAreRefused()
        Dim main As frmMain = OpenNewScorecard()
        ' Starts: financial year July 2026, historical data January 2025, current date December 2026.
        Dim cases As Action(Of frmOptions)() = {
            Sub(o)
                ' Each case breaks one rule in its own dialog, and the four refusals below are
                ' matched in the same order.
                o.FYMonthComboBox.SelectedItem = "January" : o.FYYearComboBox.SelectedItem = "2025"
                ' Clicking btnHDWarning before changing the historical date brings up a Do not
                ' change this date box. Those boxes are filtered out below.
                o.btnHDWarning.PerformClick() : o.HDMonthComboBox.SelectedItem = "March"
            End Sub,
            Sub(o)
                o.FYYearComboBox.SelectedItem = "2030"
                o.btnHDWarning.PerformClick() : o.HDYearComboBox.SelectedItem = "2027"
            End Sub,
            Sub(o)
                o.btnHDWarning.PerformClick() : o.HDYearComboBox.SelectedItem = "2021"
            End Sub,
            Sub(o)
                o.FYMonthComboBox.SelectedItem = "January" : o.FYYearComboBox.SelectedItem = "2030"
                ' Setting January first and then July leaves the month as July with the new year.
                o.FYMonthComboBox.SelectedItem = "July"
            End Sub}
        For Each edit As Action(Of frmOptions) In cases
            UseDialog(Of frmOptions)(main.FYHDTermToolStripMenuItem,
                Sub(o)
                    edit(o)
                    o.btnOK.PerformClick()
                End Sub)
        Next
        Assert.Collection(Messages.Where(Function(m) Not m.StartsWith("Do not change this date")),
            Sub(m) Assert.StartsWith("The Financial Year start date can not be less than the start date", m),
            Sub(m) Assert.StartsWith("The Current date in the data sheet can not be less than", m),
            Sub(m) Assert.StartsWith("The currenly selected date for Historical Data should be greater than", m),
            Sub(m) Assert.StartsWith("The currenly selected date for Financial Year should be less than", m))
        ' All four dialogs were refused, so the financial year month is still July and X8 still
        ' holds January.
        Assert.Equal("July", Cell(main, "Setup", "H39"))
        Assert.Equal("January", Cell(main, "Setup", "X8"))
    End Sub

    <Fact>
    Public Sub CustomWeightsAreSaved()
        Dim main As frmMain = OpenNewScorecard()
        ' Naming three KPIs makes three weight boxes appear in ScrWPanel.
        NameKpis(main, "Sales", "Margin", "Staff")
        UseDialog(Of frmOptions)(main.ScoreWeightToolStripMenuItem,
            Sub(o)
                ' Unchecking the default is what allows custom weights to be typed in.
                o.UseDefaultCheckBox.Checked = False
                Dim boxes = o.ScrWPanel.Controls.OfType(Of TextBox)().ToArray()
                boxes(0).Text = "50" : boxes(1).Text = "30" : boxes(2).Text = "20"
                o.btnOK.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        ' AR1 is 2 once custom weights are saved, while a refused dialog leaves it at 1.
        Assert.Equal(2, CInt(Cell(main, "ScorecardCurrent", "AR1")))
        ' AM4 to AM6 hold the weights in the same order as the KPI rows.
        Assert.Equal({50, 30, 20}, {"AM4", "AM5", "AM6"}.Select(Function(a) CInt(Cell(main, "ScorecardCurrent", a))))
        ' Issue 23: opened again, the dialog shows the saved weights and OK keeps them.
        Dim shown As String = Nothing
        UseDialog(Of frmOptions)(main.ScoreWeightToolStripMenuItem,
            Sub(o)
                shown = String.Join(",", o.ScrWPanel.Controls.OfType(Of TextBox)().Take(3).Select(Function(b) b.Text)) & "=" & o.TotalTextBox.Text
                o.btnOK.PerformClick()
            End Sub)
        Assert.Equal("50,30,20=100", shown)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub WeightsMustBeNumbersTotallingOneHundred()
        Dim main As frmMain = OpenNewScorecard()
        NameKpis(main, "Sales", "Margin", "Staff")
        Dim cleared As String = Nothing, total As String = Nothing, red As Boolean
        UseDialog(Of frmOptions)(main.ScoreWeightToolStripMenuItem,
            Sub(o)
                o.UseDefaultCheckBox.Checked = False
                Dim boxes = o.ScrWPanel.Controls.OfType(Of TextBox)().ToArray()
                ' A non-numeric entry raises the first message and is cleared from the box at
                ' once.
                boxes(0).Text = "x"
                cleared = boxes(0).Text
                boxes(0).Text = "50" : boxes(1).Text = "40"
                ' The total is 50 + 40 + 0 = 90, not 100, so the total box turns red and OK is
                ' refused with the second message.
                total = o.TotalTextBox.Text : red = o.TotalTextBox.BackColor = Drawing.Color.Red
                o.btnOK.PerformClick()
            End Sub)
        Assert.Equal({"Please, Enter a numeric value.", "Total of weights must equal 100." & vbNewLine & "Please, re-enter weights."}, Messages)
        Assert.Equal("", cleared)
        Assert.Equal("90", total)
        Assert.True(red)
        Assert.Equal(1, CInt(Cell(main, "ScorecardCurrent", "AR1")))
    End Sub

    <Fact>
    Public Sub ColourScaleIsSavedAsFractions()
        Dim main As frmMain = OpenNewScorecard()
        Dim mirror As String = Nothing
        UseDialog(Of frmOptions)(main.ColorScaleToolStripMenuItem,
            Sub(o)
                o.GreenGTTextBox.Text = "95"
                ' Typing a Green value copies the same text into YellowLT.
                mirror = o.YellowLTTextBox.Text
                o.btnOK.PerformClick()
            End Sub)
        Assert.Empty(Messages)
        Assert.Equal("95", mirror)
        ' The percentage is stored as a fraction (95 becomes 0.95) and compared to six decimal
        ' places.
        Assert.Equal(0.95, CDbl(Cell(main, "ScorecardCurrent", "J37")), 6)
        ' Yellow, left as loaded (80 %), is kept.
        Assert.Equal(0.8, CDbl(Cell(main, "ScorecardCurrent", "J38")), 6)
    End Sub

    <Fact>
    Public Sub YellowAboveGreenOrBelowZeroIsWarnedAndRefused()
        Dim main As frmMain = OpenNewScorecard()
        Dim warnings As New List(Of String)
        UseDialog(Of frmOptions)(main.ColorScaleToolStripMenuItem,
            Sub(o)
                ' The warning label is updated as each value is typed, so it is read straight
                ' after each edit.
                o.GreenGTTextBox.Text = "120" : warnings.Add(o.WarningLabel.Text)
                o.GreenGTTextBox.Text = "95"
                o.YellowGTTextBox.Text = "96" : warnings.Add(o.WarningLabel.Text)
                ' This OK is refused because Yellow is above Green. Then Yellow is set below zero,
                ' and the second OK is refused as well.
                o.btnOK.PerformClick()
                o.YellowGTTextBox.Text = "-5" : warnings.Add(o.WarningLabel.Text)
                o.btnOK.PerformClick()
            End Sub)
        Assert.Equal({"The scale for Green cannot exceed 100%.", "The scale for Yellow cannot exceed the scale for Green", "The scale for Yellow cannot be less than 0."}, warnings)
        ' The message box texts are checked separately from the label texts.
        Assert.Equal({"The scale for Yellow cannot exceed the scale for Green.", "The scale for Yellow cannot be less than 0."}, Messages)
        ' Yellow keeps its loaded fraction because neither OK was accepted.
        Assert.Equal(0.8, CDbl(Cell(main, "ScorecardCurrent", "J38")), 6)
    End Sub
End Class
