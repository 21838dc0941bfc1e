' Exercises the resources screen against fixture files. The constructor writes a rich-text guide,
' a document and a video under Templates, then opens the resources module. Each test works the
' bars and viewers through the program's buttons and menus. Dispose closes any video windows and
' the program, then deletes every file the tests made, including notes saved under Your Notes.
' Bars, Bar and Button find bars and buttons by their text, while Shown and Editor pick the
' panel's visible viewer and its rich-text editor.
Imports System.Reflection
Imports System.Drawing
Imports Crownwood.DotNetMagic.Controls

''' <summary>View > Resources: the bars built from Templates\, the viewers, the notes and the videos.</summary>
Public Class ResourceTests
    Implements IDisposable

    Private ReadOnly Templates As String = Path.Combine(StartupPath, "Templates")
    Private ReadOnly Notes As String = Path.Combine(Templates, "Your Notes")
    Private ReadOnly Lessons As String = Path.Combine(Templates, "Lessons")
    Private main As frmMain

    ''' <summary>Templates\Guide.rtf, Templates\Lessons\Plan.doc and Templates\Lessons\Intro.wmv, then the resources choice.</summary>
    Public Sub New()
        ' CreateDirectory also makes Templates if it is missing, and the files are written before
        ' the module opens so that the bars are built with them.
        Directory.CreateDirectory(Lessons)
        File.WriteAllText(Path.Combine(Templates, "Guide.rtf"), "{\rtf1\ansi Guide text\par}")
        File.WriteAllText(Path.Combine(Lessons, "Plan.doc"), "doc")
        File.WriteAllText(Path.Combine(Lessons, "Intro.wmv"), "wmv")
        main = OpenModule("btnResources")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to an array first, because closing a form removes it from
        ' OpenForms while the loop is running.
        For Each v In Application.OpenForms.OfType(Of frmVideo).ToArray()
            v.Close()
        Next
        CloseProgram(main)
        File.Delete(Path.Combine(Templates, "Guide.rtf"))
        Directory.Delete(Lessons, True)
        ' Removes the note copies the program may have saved; deleting a missing file is not an
        ' error.
        File.Delete(Path.Combine(Notes, "Guide.rtf"))
        File.Delete(Path.Combine(Notes, "Intro.rtf"))
    End Sub

    ''' <summary>
    ''' A breadth-first search under OutlookbarPanel; a bar that is found is collected but not
    ''' searched inside.
    ''' </summary>
    Private Function Bars() As List(Of OutlookBar)
        Dim found As New List(Of OutlookBar), todo As New Queue(Of Control)
        todo.Enqueue(main.OutlookbarPanel)
        Do While todo.Count > 0
            For Each c As Control In todo.Dequeue().Controls
                If TypeOf c Is OutlookBar Then found.Add(CType(c, OutlookBar)) Else todo.Enqueue(c)
            Next
        Loop
        Return found
    End Function

    Private Function Bar(ByVal title As String) As OutlookBar
        ' Single throws unless exactly one bar has the title.
        Return Bars().Single(Function(b) b.TitleBar.Text = title)
    End Function

    Private Function Button(ByVal title As String, ByVal caption As String) As ButtonWithStyle
        Dim b = Bar(title)
        ' Labels and buttons are parallel arrays, so the label's index picks the button; an
        ' unknown caption gives -1 and an index error.
        Return b.ArrButtonWithStyle(Array.FindIndex(b.ArrButtonLabel, Function(l) l.Text = caption))
    End Function

    ''' <summary>The viewer ResPanel shows, by the Tag the program gives it.</summary>
    Private Function Shown() As Control
        ' Throws unless exactly one of the panel's controls is visible.
        Return main.ResPanel.Controls.Cast(Of Control).Single(Function(c) c.Visible)
    End Function

    Private Function Editor() As SubSystems.TE.Tern
        Return main.ResPanel.Controls.OfType(Of SubSystems.TE.Tern).Single()
    End Function

    <Fact>
    Public Sub BarsPerFolderOpenTheirFilesAndStepAcross()
        Assert.True(main.ResPanel.Visible)
        ' The titles are sorted, because only the set of bars is checked, not their order.
        Assert.Equal({"Lessons", "Templates", "Your Notes"}, Bars().Select(Function(b) b.TitleBar.Text).OrderBy(Function(t) t))
        Assert.Equal({"Guide"}, Bar("Templates").ArrButtonLabel.Select(Function(l) l.Text))
        Assert.Equal({"Intro", "Plan"}, Bar("Lessons").ArrButtonLabel.Select(Function(l) l.Text).OrderBy(Function(t) t))

        ' Clicking a bar's title opens it: its title turns white and it grows taller than the
        ' closed Templates bar.
        ClickControl(Bar("Lessons").TitleBar)
        Assert.Equal(Color.White, Bar("Lessons").TitleBar.ForeColor)
        Assert.True(Bar("Lessons").Height > Bar("Templates").Height)

        Button("Templates", "Guide").PerformClick()
        Assert.Equal("Tern1", Shown().Tag)
        Assert.Contains("Guide text", Editor().Text)
        Assert.True(Button("Templates", "Guide").Pushed)
        Assert.Equal(Color.White, Bar("Templates").TitleBar.ForeColor)

        ' Your Notes is empty, so Down goes from Templates to the first file of Lessons whichever bar comes next.
        Dim first = Bar("Lessons").ArrButtonWithStyle(0), second = Bar("Lessons").ArrButtonWithStyle(1)
        main.DownToolStripButton.PerformClick()
        Assert.True(first.Pushed)
        Assert.False(Button("Templates", "Guide").Pushed)
        Assert.Equal(Color.White, Bar("Lessons").TitleBar.ForeColor)
        main.DownToolStripButton.PerformClick()
        Assert.True(second.Pushed)
        ' Two steps up from Lessons' second file return to Guide, and Sync then keeps that choice
        ' and its viewer.
        main.UpToolStripButton.PerformClick()
        main.UpToolStripButton.PerformClick()
        Assert.True(Button("Templates", "Guide").Pushed)
        main.SyncToolStripButton.PerformClick()
        Assert.True(Button("Templates", "Guide").Pushed)
        Assert.Equal("Tern1", Shown().Tag)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub EditedNotesAreKeptInYourNotes()
        Dim icon = main.Icon
        Button("Templates", "Guide").PerformClick()
        Dim ed = Editor()
        ' Copy, Cut and Paste act on the editor's selection through the main menu, and the cut
        ' "Guide " is pasted back at the start.
        ed.Select(0, 5)
        main.CopyToolStripMenuItem.PerformClick()
        Assert.Equal("Guide", Clipboard.GetText())
        ed.Select(0, 6)
        main.CutToolStripMenuItem.PerformClick()
        Assert.StartsWith("text", ed.Text)
        main.PasteToolStripMenuItem.PerformClick()
        Assert.StartsWith("Guide text", ed.Text)
        ' The note typed at the start is the edit that must be saved when the user moves on.
        ed.Select(0, 0)
        ed.SelectedText = "My note. "

        ' Opening another resource saves the edited guide to Your Notes, leaves the template as it
        ' was and adds a Your Notes button; Cut is off while the document viewer shows.
        Button("Lessons", "Plan").PerformClick()
        Dim framer = CType(Shown(), AxDSOFramer.AxFramerControl)
        Assert.EndsWith("Plan.doc", framer.DocumentFullName)
        Assert.False(main.CutToolStripMenuItem.Enabled)
        Assert.Contains("My note. Guide text", File.ReadAllText(Path.Combine(Notes, "Guide.rtf")))
        Assert.DoesNotContain("My note", File.ReadAllText(Path.Combine(Templates, "Guide.rtf")))
        Assert.Equal({"Guide"}, Bar("Your Notes").ArrButtonLabel.Select(Function(l) l.Text))
        Assert.Same(icon, main.Icon)

        Button("Your Notes", "Guide").PerformClick()
        Assert.StartsWith("My note. Guide text", Editor().Text)
        ' A document that was only viewed gets no note file.
        Assert.False(File.Exists(Path.Combine(Notes, "Plan.rtf")))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub VideoOpensWithItsMergedNotes()
        ' The video opens in its own window while the editor shows its notes, filled in with
        ' today's date and with no « marks left.
        Button("Lessons", "Intro").PerformClick()
        Dim video = Application.OpenForms.OfType(Of frmVideo).Single()
        Assert.Equal("Lesson Video", video.Text)
        Assert.EndsWith("Intro.wmv", video.AxWindowsMediaPlayer1.URL)
        Assert.Equal("Tern1", Shown().Tag)
        Assert.Contains("Notes for Intro", Editor().Text)
        Assert.Contains(Date.Today.ToShortDateString(), Editor().Text)
        Assert.DoesNotContain("«", Editor().Text)

        ' Choosing another resource disposes the video window.
        Button("Templates", "Guide").PerformClick()
        Assert.True(video.IsDisposed)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub HelpVideoOpensTheLessonWindowAtTheBottomRight()
        main.OverviewToolStripMenuItem.PerformClick()
        Dim video = Application.OpenForms.OfType(Of frmVideo).Single()
        Assert.EndsWith("datmodule_help.wmv", video.AxWindowsMediaPlayer1.URL)
        Dim area = Screen.PrimaryScreen.WorkingArea
        ' The expected corner is the working area's width and height less the window's size.
        Assert.Equal(New Point(area.Width - video.Width, area.Height - video.Height), video.Location)
        main.ResourcesToolStripMenuItem.PerformClick()
        Assert.True(video.IsDisposed)
        Assert.Empty(Messages)
    End Sub
End Class
