''' <summary>
''' These tests follow the program from NavScreen's choices through frmMain's views, toolbar layout
''' and About box, ending with an update applied when a copy of the program starts. Restart rebuilds
''' the start state from the saved settings and clicks the scorecard choice, queueing a path for any
''' New dialog that appears. Whether that path was taken shows whether the last scorecard was
''' reopened or a new one was offered. Where loading continues after a click, Pump keeps events
''' running until the expected state is reached. The update test runs the program as a separate Mono
''' process inside a copied folder.
''' </summary>
Public Class NavigationTests
    Inherits WindowTests

    <Fact>
    Public Sub ScorecardChoiceOffersNewAndLoadsIt()
        Dim main As frmMain = OpenNewScorecard()
        Assert.Equal("ScorecardCurrent", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.True(main.Visible)
        Assert.False(Application.OpenForms.OfType(Of NavScreen).Single().Visible)
        CloseProgram(main)
        ' Closing the program also removes the hidden NavScreen.
        Assert.Empty(Application.OpenForms.OfType(Of NavScreen))
    End Sub

    ''' <summary>NavScreen's scorecard choice with the settings as saved; a New dialog gets answer.</summary>
    Private Function Restart(ByVal answer As String) As frmMain
        ' Reset empties every queue and the recorded messages, and starts a new timer for
        ' answering dialogs.
        Dialogs.Reset()
        Assert.True(ReadSettingsAsMain())
        ' Clearing the path makes the choice depend on the last file path read from the settings.
        gbScoreCardFilePath = Nothing
        ' This path is used only if the program offers a new scorecard, so whether it is still
        ' queued afterwards tells which branch ran.
        Files.Enqueue(answer)
        Dim nav As New NavScreen
        nav.Show()
        nav.btnScorecard.PerformClick()
        ' The newest frmMain is the one this click opened.
        Return Application.OpenForms.OfType(Of frmMain).Last()
    End Function

    <Fact>
    Public Sub StartOpensTheLastScorecardOrOffersNewWhenItIsGone()
        Dim main As frmMain = OpenNewScorecard()
        Dim last As String = gbScoreCardFilePath
        CloseProgram(main)
        Dim other As String = Path.Combine(NewFolder(), "Other.rat")
        main = Restart(other)
        ' The last scorecard is reopened, and the queued path for New is still unused.
        Assert.True(Pump(Function() main.Text = MyAppInfo.AppTitle & " [" & last & "]"))
        Assert.Equal(1, Files.Count)
        CloseProgram(main)
        ' With the last file deleted, the next start must offer New, which uses the queued path.
        File.Delete(last)
        main = Restart(other)
        Assert.True(Pump(Function() gbScoreCardFilePath = other AndAlso Files.Count = 0))
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub ResourcesChoiceLeavesOnlyDataThenDataGoesOnToTheScorecard()
        Dim main As frmMain = OpenModule("btnResources")
        Assert.True(main.ResPanel.Visible)
        Assert.False(main.MainTableLayoutPanel.Visible)
        Assert.True(main.DataToolStripButton.Enabled AndAlso main.DataToolStripMenuItem.Enabled)
        ' While Resources is shown, only the Data commands stay enabled, on both the toolbar and
        ' the menu.
        Assert.False(main.SetupToolStripButton.Enabled OrElse main.ReportToolStripButton.Enabled OrElse main.BulkToolStripButton.Enabled)
        Assert.False(main.SetupToolStripMenuItem.Enabled OrElse main.ReportToolStripMenuItem.Enabled OrElse main.BulkToolStripMenuItem.Enabled)
        Dim rat As String = Path.Combine(NewFolder(), "Later.rat")
        ' Going on to Data asks for a new scorecard file, which this path answers. Loading
        ' finishes after the click, hence the Pump.
        Files.Enqueue(rat)
        main.DataToolStripButton.PerformClick()
        Assert.True(Pump(Function() gbScoreCardFilePath = rat AndAlso main.Text.EndsWith("[" & rat & "]")))
        Assert.Equal("ScorecardCurrent", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.False(main.ResPanel.Visible)
        Assert.True(main.SetupToolStripButton.Enabled)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub EachViewShowsItselfAndItsCommands()
        Dim main As frmMain = OpenNewScorecard()
        main.SetupToolStripMenuItem.PerformClick()
        Assert.Equal("Setup", main.WorkbookView1.ActiveWorksheet.Name)
        ' Setup disables traffic flags and hides Chart2. The Data view checked last brings both
        ' back.
        Assert.False(main.TrafficFlagsToolStripButton.Enabled)
        Assert.False(main.Chart2.Visible)
        main.ReportToolStripMenuItem.PerformClick()
        Assert.True(main.ReportTableLayoutPanel.Visible)
        Assert.False(main.MainTableLayoutPanel.Visible)
        Assert.True(main.InsertPageBreakToolStripMenuItem.Enabled)
        ' The report view enables page breaks and disables Cut.
        Assert.False(main.CutToolStripMenuItem.Enabled)
        main.BulkToolStripMenuItem.PerformClick()
        Assert.Equal("HistoricalData", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.True(main.MainTableLayoutPanel.Visible AndAlso main.BulkDataToolStripComboBox.Visible)
        Assert.False(main.InsertPageBreakToolStripMenuItem.Enabled)
        main.ResourcesToolStripMenuItem.PerformClick()
        Assert.True(main.ResPanel.Visible)
        Assert.False(main.MainTableLayoutPanel.Visible)
        ' File commands that need a loaded scorecard are disabled while Resources is shown.
        Assert.False(main.NewToolStripMenuItem.Enabled OrElse main.RestoreScoreCardToolStripMenuItem.Enabled OrElse main.OptionsToolStripMenuItem.Enabled)
        main.DataToolStripMenuItem.PerformClick()
        Assert.Equal("ScorecardCurrent", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.True(main.TrafficFlagsToolStripButton.Enabled AndAlso main.NewToolStripMenuItem.Enabled AndAlso main.Chart2.Visible)
        Assert.False(main.ResPanel.Visible OrElse main.BulkDataToolStripComboBox.Visible)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub TheThirdToolbarRowShowsWhole()
        Dim main As frmMain = OpenNewScorecard()
        Dim panel = main.ToolStripContainer1.TopToolStripPanel
        ' The toolbar's bounds must fit inside the top panel's client area. On failure, the
        ' message shows the panel's height.
        Assert.True(panel.ClientRectangle.Contains(main.ToolStrip1.Bounds), panel.Height & " high")
        ' The content must start below the toolbar, not underneath it.
        Assert.True(main.ToolStripContainer1.ContentPanel.Top >= main.ToolStrip1.Bottom)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersion()
        Dim main As frmMain = OpenModule("btnResources")
        Dim shown As String = Nothing
        Steps.Enqueue(Sub(f)
                          Dim about As frmAbout = CType(f, frmAbout)
                          ' The three texts are joined with | so one pattern can check them
                          ' together.
                          shown = about.Text & "|" & about.lblTitle.Text & "|" & about.lblVersion.Text
                          about.btnOK.PerformClick()
                      End Sub)
        main.AboutToolStripMenuItem.PerformClick()
        Assert.Matches("^About KPI Scorecard\|KPI Scorecard\|Version [0-9.]+$", shown)
        ' OK itself closes the About box, so no frmAbout is left open.
        Assert.Empty(Application.OpenForms.OfType(Of frmAbout))
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub StartAppliesAPendingVersionUpdateOnce()
        Dim copy As String = NewFolder()
        ' The program's folder is copied so the update runs on copies and leaves the shared files
        ' alone.
        For Each f As String In Directory.GetFiles(StartupPath)
            File.Copy(f, Path.Combine(copy, Path.GetFileName(f)))
        Next
        ' The version code is written in lower case with spaces around it.
        File.WriteAllText(Path.Combine(copy, "Rubbish.ini"), "[Application]" & vbCrLf & "VersionCode= pb016 " & vbCrLf)
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(copy, "KPIScorecard.exe") & """")
        info.UseShellExecute = False
        ' The copy runs under Mono as its own process, and the test waits up to 60 seconds for it
        ' to exit.
        Assert.True(Process.Start(info).WaitForExit(60000))
        ' Deleting Rubbish.ini after use is what stops the update from being applied a second
        ' time.
        Assert.False(File.Exists(Path.Combine(copy, "Rubbish.ini")))
        Dim plain As String = Path.GetTempFileName()
        ' PSettings.ini is stored encrypted, so it is decrypted into a temporary file before being
        ' read.
        clsCommonMod.DecryptFile(Path.Combine(copy, "PSettings.ini"), plain)
        ' The value " pb016 " is stored trimmed and upper-cased as PB016.
        Assert.Equal("PB016", Module1.INIAcc.INIRead(plain, "AppInfo", "Version", ""))
        Directory.Delete(copy, True)
    End Sub
End Class
