Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The licence stand-in refuses every copy, so Main ends at Piracy.CheckRego. Tests begin behind
''' that check: they read the settings as Main does and go on from there.
''' </summary>
Public Module Behind
    Public ReadOnly Property StartupPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Main's own PopulateAppInfoFromINI.</summary>
    Public Function ReadSettingsAsMain() As Boolean
        Dim populate As MethodInfo = GetType(Module1).GetMethod("PopulateAppInfoFromINI", BindingFlags.NonPublic Or BindingFlags.Static)
        Return CBool(populate.Invoke(Nothing, Nothing))
    End Function

    ''' <summary>Writes a plain INI text into the encrypted settings file the program reads.</summary>
    Public Sub WriteSettings(ByVal fileName As String, ByVal plainText As String)
        Dim plain As String = Path.GetTempFileName()
        File.WriteAllText(plain, plainText)
        clsCommonMod.EncryptFile(plain, Path.Combine(StartupPath, fileName))
        File.Delete(plain)
    End Sub

    Public Function ReadSettings(ByVal fileName As String, ByVal section As String, ByVal key As String) As String
        Dim plain As String = Path.GetTempFileName()
        clsCommonMod.DecryptFile(Path.Combine(StartupPath, fileName), plain)
        ReadSettings = Module1.INIAcc.INIRead(plain, section, key, "")
        File.Delete(plain)
    End Function
End Module

''' <summary>
''' The program's windows, opened behind the licence check as NavScreen opens them.
''' </summary>
Public Module Program
    ''' <summary>A fresh empty folder for a test's files.</summary>
    Public Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), "kpi-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(NewFolder)
    End Function

    ''' <summary>
    ''' NavScreen's choice of a module, with no last file: the scorecard module's start-up timer
    ''' offers New, which is answered with a new scorecard at scorecardPath (unless Nothing).
    ''' </summary>
    Public Function OpenModule(ByVal button As String, Optional ByVal scorecardPath As String = Nothing) As frmMain
        CloseLeftovers()
        Dialogs.Reset()
        Assert.True(ReadSettingsAsMain())
        Piracy = New PiracyDotNET.Piracy
        MyAppInfo.LastFilePath = ""
        gbScoreCardFilePath = Nothing
        If scorecardPath IsNot Nothing Then Files.Enqueue(scorecardPath)
        Dim nav As New NavScreen
        nav.Show()
        CType(nav.Controls(button), Button).PerformClick()
        Dim main As frmMain = Application.OpenForms.OfType(Of frmMain).Last()
        If scorecardPath IsNot Nothing Then
            Assert.True(Pump(Function() gbScoreCardFilePath = scorecardPath AndAlso File.Exists(scorecardPath) AndAlso Files.Count = 0))
            Pump(300)
            Assert.Empty(Messages)
        Else
            Pump(500)
        End If
        Return main
    End Function

    ''' <summary>The scorecard module on a new scorecard made from the shipped template.</summary>
    Public Function OpenNewScorecard() As frmMain
        Return OpenModule("btnScorecard", Path.Combine(NewFolder(), "Test.rat"))
    End Function

    ''' <summary>A mouse click on a control that has no PerformClick (a bar's title, a list box).</summary>
    Public Sub ClickControl(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Closes the main windows a test left open.</summary>
    Public Sub CloseLeftovers()
        For Each leftOver As frmMain In Application.OpenForms.OfType(Of frmMain)().ToArray()
            CloseProgram(leftOver)
        Next
    End Sub

    ''' <summary>Closes the main window without saving, as a user answering No.</summary>
    Public Sub CloseProgram(ByVal main As frmMain)
        IsScoreCardModified = False
        main.Close()
        Pump(200)
    End Sub
End Module

''' <summary>
''' Tests that open the program's windows: what a test leaves open is closed after it, so that no
''' window is left to Mono's finalizers when the test domain unloads (a ToolStrip's combo boxes then
''' lay out with fonts already freed, and the run fails).
''' </summary>
Public MustInherit Class WindowTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseLeftovers()
    End Sub
End Class
