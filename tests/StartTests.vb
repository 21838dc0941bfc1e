''' <summary>
''' Checks start-up pieces outside the main window: the file cipher's round trip, the INI reader and
''' writer, reading the shipped settings, and a real run of the program under Mono that must exit
''' with code 0 within a minute. The settings test puts the shipped file back however it ends.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub EncryptedFileIsHexAndComesBackByteForByte()
        Dim source As String = Path.GetTempFileName(), enc As String = Path.GetTempFileName(), back As String = Path.GetTempFileName()
        Dim data(4095) As Byte
        ' A fixed seed gives the same 4096 bytes on every run.
        Call New Random(7).NextBytes(data)
        File.WriteAllBytes(source, data)
        clsCommonMod.EncryptFile(source, enc)
        clsCommonMod.DecryptFile(enc, back)
        ' The encrypted file must be uppercase hex text only, and decrypting must return every
        ' byte.
        Assert.Matches("^[0-9A-F]+$", File.ReadAllText(enc))
        Assert.Equal(data, File.ReadAllBytes(back))
    End Sub

    <Fact>
    Public Sub IniReadGivesDefaultsAndWriteKeepsTheRest()
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString() & ".ini")
        Dim acc As New INIAccess
        ' A missing file or key yields the supplied default.
        Assert.Equal("none", acc.INIRead(ini, "Application", "AppTitle", "none"))
        acc.INIWrite(ini, "Application", "AppTitle", "KPI Scorecard")
        acc.INIWrite(ini, "AppInfo", "Version", "PB016")
        acc.INIWrite(ini, "Application", "LastFilePath", "C:\a b\x.rat")
        acc.INIWrite(ini, "Application", "AppTitle", "Other")
        ' Section and key match whatever their case, and a later write replaces the value without
        ' touching other keys.
        Assert.Equal("Other", acc.INIRead(ini, "application", "apptitle", ""))
        Assert.Equal("C:\a b\x.rat", acc.INIRead(ini, "Application", "LastFilePath", ""))
        Assert.Equal("PB016", acc.INIRead(ini, "AppInfo", "Version", ""))
        ' A key is found only in the section it was written to.
        Assert.Equal("", acc.INIRead(ini, "AppInfo", "AppTitle", ""))
    End Sub

    <Fact>
    Public Sub StartReadsTheShippedSettingsAndRefusesABlankTitle()
        Dim shipped As String = File.ReadAllText(Path.Combine(StartupPath, "Settings.ini"))
        Try
            Assert.True(ReadSettingsAsMain())
            Assert.Equal("KPI Scorecard", Module1.MyAppInfo.AppTitle)
            ' A title made only of spaces must make the read fail.
            WriteSettings("Settings.ini", "[Application]" & vbCrLf & "AppTitle=  " & vbCrLf)
            Assert.False(ReadSettingsAsMain())
        Finally
            ' Restores the shipped settings and reads them again, so that later tests see them.
            File.WriteAllText(Path.Combine(StartupPath, "Settings.ini"), shipped)
            ReadSettingsAsMain()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramEndsAtTheLicenceCheck()
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(StartupPath, "KPIScorecard.exe") & """")
        info.UseShellExecute = False
        Dim p As Process = Process.Start(info)
        Assert.True(p.WaitForExit(60000))
        Assert.Equal(0, p.ExitCode)
    End Sub
End Class
