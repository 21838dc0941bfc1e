' These tests cover Save As, Open, timestamped backups and the size cap on them, restoring a
' backup, the backup list's sorting and the limit on new scorecards. Each test opens its own
' scorecard at a path from Fresh, which first deletes the backup folder named after that
' scorecard. As a result, backup counts reflect only the current run. PutBackup plants fake
' backups of a chosen size and date in that folder. Each test ends with CloseProgram, and the
' limit test restores Settings.ini and VersionCode even if it fails.
Imports System.Reflection

Public Class FileTests
    Inherits WindowTests

    ''' <summary>A path for a new scorecard of that name, with no backups left from earlier runs.</summary>
    Private Shared Function Fresh(ByVal name As String) As String
        ' The deletion is recursive, so backups left by an earlier run, including planted ones,
        ' are removed.
        If Directory.Exists(BackupDir(name)) Then Directory.Delete(BackupDir(name), True)
        Return Path.Combine(NewFolder(), name & ".rat")
    End Function

    Private Shared Function BackupDir(ByVal name As String) As String
        Return Path.Combine(StartupPath, "BackUp", name)
    End Function

    ''' <summary>A backup file of that size, dated then (Mono reports the earlier of change and write time as creation).</summary>
    Private Shared Sub PutBackup(ByVal file As String, ByVal size As Long, ByVal dated As Date)
        ' SetLength gives the file its size without writing any content.
        Using s As FileStream = IO.File.Create(file)
            s.SetLength(size)
        End Using
        ' Both times are set to the same date, so Mono's creation time, the earlier of the two, is
        ' that date.
        IO.File.SetCreationTime(file, dated)
        IO.File.SetLastWriteTime(file, dated)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheNewFileAndGoesOnWithIt()
        Dim main As frmMain = OpenNewScorecard()
        ' gbScoreCardFilePath holds the scorecard the program is working on, so this keeps the
        ' first file's path to reopen later.
        Dim first As String = gbScoreCardFilePath
        Dim copy As String = Fresh("Copy")
        ' Switching traffic flags on before Save As shows that the unsaved change is carried into
        ' the copy.
        main.TrafficFlagsToolStripButton.PerformClick()
        Files.Enqueue(copy)
        main.SaveAsToolStripMenuItem.PerformClick()
        Assert.Equal(copy, gbScoreCardFilePath)
        Assert.Equal(MyAppInfo.AppTitle & " [" & copy & "]", main.Text)
        Assert.Equal(copy, ReadSettings("Settings.ini", "Application", "LastFilePath"))
        Assert.True(main.TrafficFlagsToolStripButton.Checked)
        ' Saving under the new name makes exactly one backup in the copy's own folder.
        Assert.Single(Directory.GetFiles(BackupDir("Copy"), "*.sbk"))
        Files.Enqueue(first)
        main.OpenToolStripMenuItem.PerformClick()
        Assert.Equal(MyAppInfo.AppTitle & " [" & first & "]", main.Text)
        ' The first file was never saved with traffic flags on, so reopening it turns them off.
        Assert.False(main.TrafficFlagsToolStripButton.Checked)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub SaveBacksUpAndPrunesTheOldestPastTheCap()
        Dim rat As String = Fresh("Pruned")
        Dim main As frmMain = OpenModule("btnScorecard", rat)
        ' Opening the scorecard has already made one backup.
        Dim first As String = Directory.GetFiles(BackupDir("Pruned"), "*.sbk").Single()
        ' The oldest backup, though its name sorts last, takes the folder past the 30 MB cap.
        Dim big As String = Path.Combine(BackupDir("Pruned"), "29991231_235959.sbk")
        ' A file of 30,000,000 bytes on its own puts the folder over the cap, and the early date
        ' makes it the oldest.
        PutBackup(big, 30000000, #1/1/2000#)
        ' Without the pause, the backup from this save could end up with the same name as the one
        ' made on opening.
        Threading.Thread.Sleep(1000)
        main.TrafficFlagsToolStripButton.PerformClick()
        main.SaveToolStripMenuItem.PerformClick()
        ' The save removes the planted file and keeps the opening backup, leaving that backup and
        ' the new one.
        Assert.False(File.Exists(big))
        Assert.True(File.Exists(first))
        Assert.Equal(2, Directory.GetFiles(BackupDir("Pruned"), "*.sbk").Length)
        Threading.Thread.Sleep(1000)
        main.SaveToolStripMenuItem.PerformClick()
        Assert.Equal(2, Directory.GetFiles(BackupDir("Pruned"), "*.sbk").Length)
        Assert.Empty(Messages)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub RestorePutsTheChosenBackupBack()
        Dim rat As String = Fresh("Restored")
        Dim main As frmMain = OpenModule("btnScorecard", rat)
        Threading.Thread.Sleep(1000)
        main.TrafficFlagsToolStripButton.PerformClick()
        main.SaveToolStripMenuItem.PerformClick()
        ' The largest name is taken as the backup this save just wrote.
        Dim saved As String = Directory.GetFiles(BackupDir("Restored"), "*.sbk").Max()
        ' Switching the flag back off means only a successful restore can turn it on again.
        main.TrafficFlagsToolStripButton.PerformClick()
        Steps.Enqueue(Sub(f)
                          Dim list As frmBackUpFileList = CType(f, frmBackUpFileList)
                          list.BkFileListView.Items(0).Selected = False
                          ' Item 1, not item 0, must be the backup taken by the save, because the
                          ' restored file is compared byte for byte with it below.
                          list.BkFileListView.Items(1).Selected = True
                          list.btnOK.PerformClick()
                      End Sub)
        ' Yes answers the program's confirmation box, which is recorded and checked below.
        Answers.Enqueue(DialogResult.Yes)
        main.RestoreScoreCardToolStripMenuItem.PerformClick()
        Assert.Equal("This will replace the current 'Restored.rat' with '" & Path.GetFileName(saved) & "'" & vbCrLf & "Would you like to continue?", Messages.Single())
        Assert.Equal(File.ReadAllBytes(saved), File.ReadAllBytes(rat))
        Assert.True(main.TrafficFlagsToolStripButton.Checked)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub BackupListSortsBySizeAndDate()
        Dim main As frmMain = OpenModule("btnScorecard", Fresh("Sorted"))
        PutBackup(Path.Combine(BackupDir("Sorted"), "a.sbk"), 300, #1/1/2002#)
        PutBackup(Path.Combine(BackupDir("Sorted"), "b.sbk"), 5, #1/1/2003#)
        PutBackup(Path.Combine(BackupDir("Sorted"), "c.sbk"), 10, #12/1/2001#)
        Dim orders As New List(Of String)
        Steps.Enqueue(Sub(f)
                          Dim list As frmBackUpFileList = CType(f, frmBackUpFileList)
                          ' The header raises ColumnClick through OnColumnClick.
                          Dim click As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                          ' Column -1 records the order before any click. The two clicks on column
                          ' 1 sort by size one way and then the other, and column 2 sorts by date.
                          For Each column As Integer In {-1, 1, 1, 2}
                              If column >= 0 Then click.Invoke(list.BkFileListView, {New ColumnClickEventArgs(column)})
                              ' The real backup is the only name longer than one character, so it
                              ' is written as * next to a, b and c.
                              orders.Add(String.Join(",", list.BkFileListView.Items.Cast(Of ListViewItem).Select(Function(i) If(i.Text.Length > 1, "*", i.Text))))
                          Next
                          list.btnCancel.PerformClick()
                      End Sub)
        main.RestoreScoreCardToolStripMenuItem.PerformClick()
        ' By size: b (5) < c (10) < a (300) < the real backup, then the reverse. By date: c is
        ' oldest, then a, then b, and the real backup is newest.
        Assert.Equal({"*,a,b,c", "b,c,a,*", "*,a,c,b", "c,a,b,*"}, orders)
        CloseProgram(main)
    End Sub

    <Fact>
    Public Sub Pb016RefusesTheFifthNewScorecard()
        ' Settings.ini is read before the test because creating scorecards raises a counter stored
        ' in it.
        Dim settings As String = Path.Combine(StartupPath, "Settings.ini")
        Dim shipped As String = File.ReadAllText(settings)
        VersionCode = "PB016"
        Try
            Dim main As frmMain = OpenNewScorecard()
            ' The opening scorecard is the first, so these four clicks try to make the second to
            ' the fifth.
            For i As Integer = 2 To 5
                Files.Enqueue(Path.Combine(NewFolder(), "Test.rat"))
                main.NewToolStripMenuItem.PerformClick()
            Next
            ' The fifth click is refused before its file dialog opens, so one queued path is left
            ' unused.
            Assert.Equal(1, Files.Count)
            Assert.StartsWith("You have exceeded the number of files that you are allowed to create in this version.", Messages.Single())
            ' The counter stops at 4: the first scorecard plus three more.
            Assert.Equal("4", ReadSettings("Settings.ini", "Application", "NumberOfScordcardCreated"))
            CloseProgram(main)
        Finally
            VersionCode = Nothing
            ' Restoring the original text resets the counter for later tests and runs.
            File.WriteAllText(settings, shipped)
        End Try
    End Sub
End Class
