' Each test drives a new scorecard through its menu items and buttons, as a user would. Dialogs
' are answered from the Dialogs module's queues: Steps for the program's own forms and Files for
' save dialogs. Every message box the program raises is collected in Messages, which is how a
' refusal or error is detected. PasteInto supplies text the way another program would, through the
' clipboard. GenerateReport names two KPIs and builds the report that both export tests then write
' out.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports SpreadsheetGear

''' <summary>On a new scorecard: Edit and Tools commands, Help, and the report's exports.</summary>
Public Class ExportTests
    Inherits WindowTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each Fact, so this initializer gives every test
    ''' its own newly opened scorecard.
    ''' </summary>
    Private ReadOnly main As frmMain = OpenNewScorecard()

    ''' <summary>Pastes text from another program into a cell of the shown sheet.</summary>
    Private Sub PasteInto(ByVal cell As String, ByVal text As String)
        ' The text reaches the program only through the clipboard, so Paste takes the path used
        ' for text copied in another program. The target cell is selected first so the paste lands
        ' there.
        Clipboard.SetText(text)
        main.WorkbookView1.ActiveWorksheet.Cells(cell).Select()
        main.PasteToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub OptionsOpensOnThePageOfTheItemChosen()
        Dim pages As New List(Of String)
        For Each item In {main.TerminologyToolStripMenuItem, main.HeadingsToolStripMenuItem, main.FYHDTermToolStripMenuItem, main.ScoreWeightToolStripMenuItem, main.ColorScaleToolStripMenuItem}
            ' Each step is queued just before its click: the click opens frmOptions modally, the
            ' dialog takes the next step while it is shown, and PerformClick returns only after
            ' the step closes it.
            Steps.Enqueue(Sub(f)
                              pages.Add(CType(f, frmOptions).TabControl1.SelectedTab.Name)
                              f.Close()
                          End Sub)
            item.PerformClick()
        Next
        Assert.Equal({"TerminologyTabPage", "HeadingsTabPage", "FYHDTermTabPage", "ScoreWeightTabPage", "ColorScaleTabPage"}, pages)
        ' An empty list shows that no menu item raised a message box before or after its page
        ' opened.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub FormulaBarToggles()
        ' The menu offers Show at first, so the formula bar starts hidden.
        Assert.Equal("Show Formula Bar", main.ShowHideFormulaBarToolStripMenuItem.Text)
        main.ShowHideFormulaBarToolStripMenuItem.PerformClick()
        Assert.True(main.FormulaBar1.Visible)
        Assert.Equal("Hide Formula Bar", main.ShowHideFormulaBarToolStripMenuItem.Text)
        main.ShowHideFormulaBarToolStripMenuItem.PerformClick()
        ' There are two formula bar controls, and after the second click neither may stay visible.
        Assert.False(main.FormulaBar1.Visible Or main.FormulaBar2.Visible)
        Assert.Equal("Show Formula Bar", main.ShowHideFormulaBarToolStripMenuItem.Text)
    End Sub

    <Fact>
    Public Sub CutCopyPasteUpdateTheStoredMonth()
        ' Cells(row, column) is zero-based, so one less than the number held in E4 is the row of
        ' the stored month. That number names a row on HistoricalData whose columns hold the
        ' month's values.
        Dim hd = Sheet(main, "HistoricalData"), row = CInt(hd.Cells("E4").Value) - 1
        PasteInto("B5", "42")
        ' A paste into B5 on the shown sheet is stored in column index 6 of that row, and B6 is
        ' stored in column index 7.
        Assert.Equal(42.0, hd.Cells(row, 6).Value)
        main.CopyToolStripMenuItem.PerformClick()
        main.WorkbookView1.ActiveWorksheet.Cells("B6").Select()
        main.PasteToolStripMenuItem.PerformClick()
        Assert.Equal(42.0, hd.Cells(row, 7).Value)
        main.WorkbookView1.ActiveWorksheet.Cells("B5").Select()
        main.CutToolStripMenuItem.PerformClick()
        ' CDbl turns an emptied cell's Nothing into 0, so the check passes whether Cut clears the
        ' value or zeroes it.
        Assert.Equal(0.0, CDbl(hd.Cells(row, 6).Value))
        ' Cut leaves the cell's text on the clipboard.
        Assert.Equal("42", Clipboard.GetText())
        Assert.Empty(Messages)
        Assert.True(IsScoreCardModified)
    End Sub

    <Fact>
    Public Sub CutCopyPasteKeepTheirRulesPerSheet()
        ' A two-cell selection makes both Copy and Cut refuse, which gives the first two expected
        ' messages.
        main.WorkbookView1.ActiveWorksheet.Cells("B4:B5").Select()
        main.CopyToolStripMenuItem.PerformClick()
        main.CutToolStripMenuItem.PerformClick()
        main.SetupToolStripMenuItem.PerformClick()
        ' A name pasted into B3 on Setup appears in A4 of ScorecardCurrent.
        PasteInto("B3", "Sales")
        Assert.Equal("Sales", Sheet(main, "ScorecardCurrent").Cells("A4").Text)
        main.CutToolStripMenuItem.PerformClick()
        ' C4 lies outside the area for KPI names on Setup, so both Copy and Paste there are
        ' refused.
        main.WorkbookView1.ActiveWorksheet.Cells("C4").Select()
        main.CopyToolStripMenuItem.PerformClick()
        main.PasteToolStripMenuItem.PerformClick()
        Dim expected = {"Multiple cells cannot be copied", "Multiple cells cannot be cut", "CUT is not allowed in SETUP", "COPY is only allowed in the area of KPI name", "PASTE is only allowed in the area of KPI name"}
        ' Comparing the count first ensures no extra box was shown. StartsWith then checks each
        ' message's opening words in the order the refusals happened.
        Assert.Equal(expected.Length, Messages.Count)
        For i = 0 To expected.Length - 1
            Assert.StartsWith(expected(i), Messages(i))
        Next
    End Sub

    <Fact>
    Public Sub ProtectionTurnsOffAndOn()
        Dim names = {"ScorecardCurrent", "Setup", "HistoricalData"}
        ' A Turn Off caption means protection starts switched on.
        Assert.Equal("Turn Off", main.OnOffToolStripMenuItem.Text)
        main.OnOffToolStripMenuItem.PerformClick()
        Assert.Equal("Turn On", main.OnOffToolStripMenuItem.Text)
        Assert.All(names, Sub(n) Assert.False(Sheet(main, n).ProtectContents))
        main.OnOffToolStripMenuItem.PerformClick()
        Assert.Equal("Turn Off", main.OnOffToolStripMenuItem.Text)
        Assert.All(names, Sub(n) Assert.True(Sheet(main, n).ProtectContents))
    End Sub

    ''' <summary>
    ''' Mono's shell open of a document fails even with xdg-open installed (it reports the failed
    ''' direct start: "Access denied"), so each PDF gives the program's error box; a missing file
    ''' gives "Cannot find".
    ''' </summary>
    <Fact>
    Public Sub HelpPdfsAreOpenedThroughTheShell()
        main.HelpManualToolStripMenuItem.PerformClick()
        main.QuickStartTutorialToolStripMenuItem.PerformClick()
        ' With both PDFs present, any error boxes come from the shell open and not from a file
        ' check, so none may say Cannot find.
        Assert.All(Messages, Sub(m) Assert.DoesNotContain("Cannot find", m))
        Dim manual = Path.Combine(StartupPath, "Help", "KPI Scorecard Manual.pdf")
        ' Renaming the manual is how the test makes it missing. The Finally block renames it back,
        ' so later tests still find the file.
        File.Move(manual, manual & ".away")
        Try
            ' The boxes from the two clicks above are cleared, so Single sees only the box from
            ' this click.
            Messages.Clear()
            main.HelpManualToolStripMenuItem.PerformClick()
            ' The box must end with the file's name in brackets on its own line, whether that line
            ' break is CRLF or LF.
            Assert.Matches("Cannot find.*\r?\n\[KPI Scorecard Manual.pdf\]$", Messages.Single())
        Finally
            File.Move(manual & ".away", manual)
        End Try
    End Sub

    <Fact>
    Public Sub ProductRegistrationAsksTheLicenceWhichRefuses()
        Assert.True(main.ProductRegistrationToolStripMenuItem.Available)
        main.ProductRegistrationToolStripMenuItem.PerformClick()
        Assert.True(main.ProductRegistrationToolStripMenuItem.Available)
        Assert.False(IsAlreadyRegistered)
    End Sub

    ''' <summary>Names two KPIs on Setup, then View > Report and Generate Report with graphs.</summary>
    Private Sub GenerateReport()
        ' Old bitmaps are deleted first so the check at the end proves this run wrote KPI_1.bmp.
        For Each f In Directory.GetFiles(Path.Combine(StartupPath, "TempPictures"), "KPI_*.bmp")
            File.Delete(f)
        Next
        main.SetupToolStripMenuItem.PerformClick()
        PasteInto("B3", "Sales")
        PasteInto("B4", "Costs")
        main.ReportToolStripMenuItem.PerformClick()
        main.GenReportButton.PerformClick()
        ' The Export button becomes visible only once the report exists.
        Assert.True(main.ExportButton.Visible)
        Assert.True(File.Exists(Path.Combine(StartupPath, "TempPictures", "KPI_1.bmp")))
    End Sub

    <Fact>
    Public Sub ReportExportsToPowerPoint()
        ' Queued before the Score Weight item is clicked: the options dialog picks variance index
        ' 1 and is accepted. The deck is then checked for a Variance line.
        Steps.Enqueue(Sub(f)
                          CType(f, frmOptions).VarianceComboBox.SelectedIndex = 1
                          CType(f, frmOptions).btnOK.PerformClick()
                      End Sub)
        main.ScoreWeightToolStripMenuItem.PerformClick()
        GenerateReport()
        Assert.Empty(Messages)
        ' NewFolder gives an empty folder, and the path is queued for the save dialog that Export
        ' opens.
        Dim deck = Path.Combine(NewFolder(), "rep.ppt")
        Files.Enqueue(deck)
        main.ExportButton.PerformClick()
        Dim text = File.ReadAllText(deck)
        ' Three slides are expected: the title slide plus one for each of the two KPIs named in
        ' GenerateReport. Those two KPI slides carry the two picture lines counted below.
        Assert.Equal(3, Regex.Matches(text, "^Slide \d", RegexOptions.Multiline).Count)
        Assert.Contains("Slide 1: ppLayoutTitle", text)
        Assert.Contains("Business Scorecard", text)
        Assert.Contains("Review of 'Costs'", text)
        Assert.Contains("Variance : ", text)
        Assert.Equal(2, Regex.Matches(text, "Picture: .*KPI_\d\.bmp").Count)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ReportExportsToExcel()
        GenerateReport()
        ' Item 1 of the export list is selected and clicked, which this test expects to switch the
        ' export to a workbook.
        main.ExportCheckedListBox.SelectedIndex = 1
        ClickControl(main.ExportCheckedListBox)
        Assert.Empty(Messages)
        Dim book = Path.Combine(NewFolder(), "rep.xls")
        Files.Enqueue(book)
        ' The file is then opened through the shell, which fails under Mono (see the Help PDFs).
        Dim e = Record.Exception(Sub() main.ExportButton.PerformClick())
        ' The shell open after saving may throw a Win32Exception. That exception or none is
        ' accepted, and any other exception's text is shown in the failure.
        Assert.True(e Is Nothing OrElse TypeOf e Is Win32Exception, CStr(e?.ToString()))
        ' The book is read back with SpreadsheetGear under the invariant culture, so the cell
        ' texts do not depend on the machine's settings.
        Dim back = Factory.GetWorkbook(book, Globalization.CultureInfo.InvariantCulture)
        Assert.Equal("Report", back.Worksheets(0).Cells("A1").Text)
        Assert.Equal("Costs", back.Worksheets(0).Cells("A9").Text)
        Assert.Empty(Messages)
    End Sub
End Class
