' Tests drive the export and import wizards from frmMain's menu by clicking their buttons, then
' check the message texts, the written workbook and the HistoricalData sheet. ScorecardWithFigures
' seeds a known scorecard, and Export walks the export wizard one page at a time. The import tests
' read back a file that Export wrote. Tests that export run inside KeepingSettings, because export
' stores the file path in Settings.ini and the import test then opens that stored path without
' browsing.
Imports System.Globalization

Public Class WizardTests
    Inherits WindowTests

    ''' <summary>File > Export Data: every KPI (Select All), periods first..last, the chosen rows, saved to xls.</summary>
    Private Shared Sub Export(ByVal main As frmMain, ByVal first As Integer, ByVal last As Integer, ByVal xls As String)
        ' The path is queued before the dialog opens, so the Browse click below has a file to
        ' pick.
        Files.Enqueue(xls)
        UseDialog(Of frmExportWiz)(main.ExportBulkDataToolStripMenuItem,
            Sub(w)
                ' Two Next clicks pass the first two pages and leave the wizard on the period
                ' page. A figure type and a browsed file are both required later, or Finish is
                ' refused.
                w.btnNext.PerformClick() : w.btnNext.PerformClick()
                w.StartPeriodComboBox.SelectedIndex = first : w.EndPeriodComboBox.SelectedIndex = last
                w.btnNext.PerformClick()
                w.ActualCheckBox.Checked = True : w.BudgetCheckBox.Checked = True
                w.btnNext.PerformClick()
                w.btnBrowse.PerformClick()
                w.btnFinish.PerformClick()
            End Sub)
    End Sub

    Private Shared Function History(ByVal main As frmMain) As SpreadsheetGear.IRange
        ' In these tests each month takes four rows, with the actual row followed by the target
        ' row; KPI n sits in column 4+n and the month in column 3. For example, (11,5) is Sales
        ' Jan-25 actual, (12,5) its target and (19,6) Margin Mar-25 actual.
        Return main.WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells
    End Function

    ''' <summary>A scorecard with KPIs Sales and Margin and a few figures: Sales Jan-25 100/120, Margin Mar-25 actual 7.</summary>
    Private Shared Function ScorecardWithFigures() As frmMain
        Dim main As frmMain = OpenNewScorecard()
        NameKpis(main, "Sales", "Margin")
        History(main)(11, 5).Value = 100 : History(main)(12, 5).Value = 120 : History(main)(19, 6).Value = 7
        Return main
    End Function

    ''' <summary>Runs a test body and puts the shipped Settings.ini back afterwards.</summary>
    Private Shared Sub KeepingSettings(ByVal body As Action)
        ' The shipped text is read before the body runs, so the Finally restores it even when an
        ' assertion fails.
        Dim settings As String = Path.Combine(StartupPath, "Settings.ini"), shipped As String = File.ReadAllText(settings)
        Try
            body()
        Finally
            File.WriteAllText(settings, shipped)
        End Try
    End Sub

    <Fact>
    Public Sub ExportWritesAProtectedTemplateAndRemembersItsPath()
        KeepingSettings(
            Sub()
                Dim main As frmMain = ScorecardWithFigures(), xls As String = Path.Combine(NewFolder(), "T.xls")
                ' Issue 23: KPI 4 after a blank KPI 3, and a history month held as a real date.
                UserInput.Sheet(main, "Setup").Cells(5, 1).Value = "Staff" : History(main)(11, 8).Value = 40
                ' The month is stored as a Date rather than text, yet row 4 must still show it as
                ' "Jan-25".
                History(main)(11, 3).Value = New Date(2025, 1, 1)
                Export(main, 0, 2, xls)
                Assert.Equal("Exported successfully!", Messages(0))
                Assert.Equal(xls, ReadSettings("Settings.ini", "Application", "LastExportedXLSFilePath"))
                Dim sheet = SpreadsheetGear.Factory.GetWorkbook(xls, CultureInfo.CurrentCulture).Worksheets(0)
                Assert.True(sheet.ProtectContents)
                Assert.Equal("KPISC", sheet.Cells("A1").Value)
                Assert.Equal("My Company", sheet.Cells("B1").Value)
                ' Block per KPI: number, name and periods; then the Actual and Target rows, value cells unlocked.
                Assert.Equal({"1", "Sales", "Jan-25", "Feb-25", "Mar-25", ""}, {"A4", "B4", "C4", "D4", "E4", "F4"}.Select(Function(a) sheet.Cells(a).Text))
                Assert.Equal({"Actual", "Target", "2", "Margin"}, {"A5", "A6", "A9", "B9"}.Select(Function(a) sheet.Cells(a).Text))
                Assert.Equal({100.0, 120.0, 7.0}, {"C5", "C6", "E10"}.Select(Function(a) CDbl(sheet.Cells(a).Value)))
                ' C15 is the Actual row of the block at row 14, carrying the 40 from (11,8).
                Assert.Equal({"4", "Staff", "40"}, {"A14", "B14", "C15"}.Select(Function(a) sheet.Cells(a).Text))
                ' Value cells stay editable under sheet protection, while label cells stay locked.
                Assert.False(sheet.Cells("D5").Locked)
                Assert.True(sheet.Cells("B5").Locked)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportNeedsAFigureTypeAndAFileAndKeepsThePeriodsInOrder()
        Dim main As frmMain = ScorecardWithFigures()
        Dim start As Integer, stayed As Boolean, finished As Boolean
        UseDialog(Of frmExportWiz)(main.ExportBulkDataToolStripMenuItem,
            Sub(w)
                w.btnNext.PerformClick() : w.btnNext.PerformClick()
                ' End is set before Start, so a start of 3 past an end of 1 is pulled back to 1.
                w.EndPeriodComboBox.SelectedIndex = 1 : w.StartPeriodComboBox.SelectedIndex = 3
                start = w.StartPeriodComboBox.SelectedIndex
                ' The second Next is refused because no figure type is checked.
                w.btnNext.PerformClick() : w.btnNext.PerformClick()
                stayed = w.BudgetActualPanel.Visible AndAlso Not w.btnFinish.Enabled
                w.ActualCheckBox.Checked = True
                ' Finish without Browse is refused, and the form stays open.
                w.btnNext.PerformClick() : w.btnFinish.PerformClick()
                finished = Not w.Visible
            End Sub)
        Assert.Equal(1, start)
        Assert.True(stayed)
        Assert.False(finished)
        Assert.Equal({"You must select either Budget and\or Actual to proceed.",
                      "Please, select the file directory by clicking Browse button in the above."}, Messages)
    End Sub

    <Fact>
    Public Sub ImportReadsAnEditedExportBackIntoHistoricalData()
        KeepingSettings(
            Sub()
                Dim main As frmMain = ScorecardWithFigures(), xls As String = Path.Combine(NewFolder(), "T.xls")
                Export(main, 0, 2, xls)
                ' The user fills in the template: Sales actual for Feb-25, Margin target for Mar-25.
                Dim book = SpreadsheetGear.Factory.GetWorkbook(xls, CultureInfo.CurrentCulture)
                book.Worksheets(0).Cells("D5").Value = 150
                book.Worksheets(0).Cells("E11").Value = 9
                ' Issue 23: Sales' months put in reverse order, then a month the history lacks.
                Dim cells = book.Worksheets(0).Cells
                ' Sales' months are now reversed, so import must match each column by its label:
                ' Mar-25 actual becomes 0 at (19,5), and Jan-25 still gets 100/120.
                cells("C4").Value = "Mar-25" : cells("C5").Value = 0 : cells("C6").Value = 0
                cells("E4").Value = "Jan-25" : cells("E5").Value = 100 : cells("E6").Value = 120
                ' History has no Jan-10, so the 999 must not land anywhere.
                cells("F4").Value = "Jan-10" : cells("F5").Value = 999
                book.Save()
                Messages.Clear()
                IsScoreCardModified = False
                ' No Browse is clicked here, because the dialog uses the path that Export saved in
                ' Settings.ini.
                UseDialog(Of frmImportWiz)(main.ImportBulkDataToolStripMenuItem, Sub(w) w.btnOK.PerformClick())
                Assert.Equal({"Imported successfully!"}, Messages)
                Assert.Equal({100.0, 120.0, 150.0, 0.0, 7.0, 9.0}, {History(main)(11, 5), History(main)(12, 5), History(main)(15, 5), History(main)(19, 5), History(main)(19, 6), History(main)(20, 6)}.Select(Function(c) CDbl(c.Value)))
                Assert.True(IsScoreCardModified)
            End Sub)
    End Sub

    <Fact>
    Public Sub ImportRefusesNoFileAndAFileItDidNotWrite()
        Dim main As frmMain = ScorecardWithFigures()
        Dim other As String = Path.Combine(NewFolder(), "Other.xls")
        Dim book = SpreadsheetGear.Factory.GetWorkbook()
        book.Worksheets(0).Cells("A1").Value = "Sales"
        book.Worksheets(0).Cells("A4").Value = 1
        ' The file is a real xls, but A1 lacks the "KPISC" marker, so import rejects it.
        book.SaveAs(other, SpreadsheetGear.FileFormat.Excel8)
        Files.Enqueue(other)
        IsScoreCardModified = False
        UseDialog(Of frmImportWiz)(main.ImportBulkDataToolStripMenuItem,
            Sub(w)
                ' The first OK comes before any file is chosen, since the shipped Settings.ini was
                ' restored by earlier tests.
                w.btnOK.PerformClick()
                w.btnBrowse.PerformClick()
                w.btnOK.PerformClick()
            End Sub)
        Assert.Equal({"Please,select the location of the file first.",
                      "Selected file is not exported by KPI ScoredCard." & vbCrLf & "Please, select the file again."}, Messages)
        ' Both refusals leave the scorecard unmodified, and the seeded Jan-25 actual is still 100.
        Assert.False(IsScoreCardModified)
        Assert.Equal(100.0, CDbl(History(main)(11, 5).Value))
    End Sub
End Class
