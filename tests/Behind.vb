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
