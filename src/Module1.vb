Imports SpreadsheetGear
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32


''' <summary>
''' Process-wide module: it holds the startup entry point and the shared public state, and every
''' public field lives for the whole run.
''' </summary>
Module Module1
    ''' <summary>
    ''' Filled by PopulateAppInfoFromINI from the Application section of the decrypted Settings.ini
    ''' copy.
    ''' </summary>
    Public Structure AppInfo
        Public AppTitle As String
        Public LastFilePath As String
    End Structure

    Public Structure tElementNames
        Public AppTitle As String
        Public Slice As String
        Public Path As String
        Public Lastfile As String
        Public Graphdir As String
        Public CoachMode As String
        Public Coachpath As String
        Public Map As String
        Public Extension As String
        Public TemplateExt As String
        Public Node As String
        Public Link As String
        Public Flat As String
        Public FlatExt As String
        Public bDebug As Boolean
        Public bAuthor As Boolean
        Public sMemoryText As String
        Public misc As String
        Public lSubscriptionWarningDays As Long
        Public sSubscriptionIncrementType As String
        Public lSubscriptionIncrementValue As Long
    End Structure

 
    Public tNames As New tElementNames
    Public MyAppInfo As AppInfo
    ''' <summary>
    ''' One shared INI reader and writer, used for every INI read and write in Main and
    ''' PopulateAppInfoFromINI.
    ''' </summary>
    Public INIAcc As New INIAccess
    Public TempCounter As Integer = 0

    Public TemplateDir As String
    ''' <summary>
    ''' Each chart or gauge has a current and a next column and row. In every group, next is larger
    ''' than current on both axes. The row ranges of Chart2, Chart3, Chart4 and Chart6 follow one
    ''' another without overlap. These Add values differ slightly from the plain set further down.
    ''' </summary>
    Public Chart5_CurCol_Add As Double = 5.002
    Public Chart5_CurRow_Add As Double = 4.3
    Public Chart5_NextCol_Add As Double = 6.0
    Public Chart5_NextRow_Add As Double = 23.0

    Public Chart2_CurCol_Add As Double = 0.005
    Public Chart2_CurRow_Add As Double = 24.1
    Public Chart2_NextCol_Add As Double = 3.99
    Public Chart2_NextRow_Add As Double = 27.995

    Public Chart3_CurCol_Add As Double = 0.005
    Public Chart3_CurRow_Add As Double = 29.05
    Public Chart3_NextCol_Add As Double = 3.99
    Public Chart3_NextRow_Add As Double = 36.99

    Public Chart4_CurCol_Add As Double = 0.005
    Public Chart4_CurRow_Add As Double = 38.1
    Public Chart4_NextCol_Add As Double = 3.99
    Public Chart4_NextRow_Add As Double = 45.0

    Public Chart6_CurCol_Add As Double = 4.15
    Public Chart6_CurRow_Add As Double = 45.05
    Public Chart6_NextCol_Add As Double = 5.9999
    Public Chart6_NextRow_Add As Double = 68.0

    Public Gauge1_CurCol_Add As Double = 5.0
    Public Gauge1_CurRow_Add As Double = 1.9
    Public Gauge1_NextCol_Add As Double = 5.97
    Public Gauge1_NextRow_Add As Double = 3.6

    ''' <summary>
    ''' Plain placement set. Chart2, Chart3 and Chart4 share the column span 0.02 to 3.97 and are
    ''' stacked by row.
    ''' </summary>
    Public Chart5_CurCol As Double = 4.992
    Public Chart5_CurRow As Double = 4.1
    Public Chart5_NextCol As Double = 5.984
    Public Chart5_NextRow As Double = 22.7

    Public Chart2_CurCol As Double = 0.02
    Public Chart2_CurRow As Double = 23.85
    Public Chart2_NextCol As Double = 3.97
    Public Chart2_NextRow As Double = 27.87

    Public Chart3_CurCol As Double = 0.02
    Public Chart3_CurRow As Double = 28.85
    Public Chart3_NextCol As Double = 3.97
    Public Chart3_NextRow As Double = 36.9

    Public Chart4_CurCol As Double = 0.02
    Public Chart4_CurRow As Double = 38.0
    Public Chart4_NextCol As Double = 3.97
    Public Chart4_NextRow As Double = 45.15

    Public Chart6_CurCol As Double = 4.15
    Public Chart6_CurRow As Double = 45.4
    Public Chart6_NextCol As Double = 5.9865
    Public Chart6_NextRow As Double = 68.6

    Public Gauge1_CurCol As Double = 5.0
    Public Gauge1_CurRow As Double = 2.1
    Public Gauge1_NextCol As Double = 5.98
    Public Gauge1_NextRow As Double = 4.0

    Public RowRate As Double = 1.128
    Public ColRate As Double = 1.14

    Public RepRowRate As Double = 1.3

    ''' <summary>
    ''' Decrypted INI copies are written here under a fresh GUID name each time, so two reads in one
    ''' run never share a file, and each copy is deleted after use.
    ''' </summary>
    Public Decrypted_FileDir As String = My.Computer.FileSystem.SpecialDirectories.Temp
    Public CommentVideoPath As String
    Public SilentVideoPath As String
    Public IsLastfileNull As Boolean
    Public IsScoreCardModified As Boolean
    Public IsWorkSheetProtected As Boolean
    Public PasteType As PasteType
    Public Operation As PasteOperation
    Public SkipBlankCells As Boolean
    Public TransposeCells As Boolean


    Public gbScoreCardFilePath As String
    Public IsDemoVersion As Boolean
    Public VersionCode As String
    Public IsAlreadyRegistered As Boolean
    Public Piracy As PiracyDotNET.Piracy

    Public TermActual As String
    Public TermTarget As String

    Public gbProMode As ProgramMode

    Public Enum ProgramMode
        DATA = 1
        SETUP = 2
        REPORT = 3
        BULK = 4
        RESOURCES = 5
        SHOW_ALL_KPI_CHARTS = 6
    End Enum
    ''' <summary>
    ''' Each value carries the sign of its direction.
    ''' </summary>
    Public Enum WheelDirection
        Up = 1
        Down = -1
    End Enum


    ''' <summary>
    ''' The year length is the text after the first dash. Only a two-character year gets "20" put in
    ''' front of it. For "Mar-99", length 6 minus dash position 4 gives 2, so the result is
    ''' "Mar-2099". For "1-2-03" the result is 4, so the text comes back unchanged. With no dash,
    ''' InStr is 0, so a bare "99" becomes "2099".
    ''' </summary>
    Public Function AlterDateString(ByVal oldDateStr As String) As String
        Dim yearLength As Integer = oldDateStr.Length - InStr(oldDateStr, "-")
        If yearLength = 2 Then
            Return Left(oldDateStr, InStr(oldDateStr, "-")) & "20" & Right(oldDateStr, yearLength)
        End If
        Return oldDateStr
    End Function

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment. The steps run in a fixed order: the
    ''' single-instance check, the pending update, loading settings, the licence check, then the
    ''' navigation screen.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        IsDemoVersion = False
        ' The duplicate check comes first, so a second copy exits before it reads or writes any
        ' settings file.
        If PrevAppInstanceExists() Then
            Exit Sub
        End If

        ' ######################################################################
        ' ## check for updated settings file
        ' ######################################################################
        Dim TempToken As String = System.Guid.NewGuid.ToString()
        Dim tempVersionNumber As String

        ' When the marker file is present, its trimmed VersionCode is upper-cased and written to
        ' AppInfo/Version. This happens through a round trip: PSettings.ini is decrypted into
        ' temp, edited, and encrypted back. Deleting the marker afterwards means the update is
        ' applied once.
        If (File.Exists(Application.StartupPath & "\Rubbish.ini")) Then
            tempVersionNumber = Trim(INIAcc.INIRead(Application.StartupPath & "\Rubbish.ini", "Application", "VersionCode", ""))
            clsCommonMod.DecryptFile(Application.StartupPath & "\PSettings.ini", Decrypted_FileDir & "\" & TempToken & ".ini")      ' decrypts file in temp

            ' save new info to PSettings.ini decrypted file in TEMP folder
            INIAcc.INIWrite(Decrypted_FileDir & "\" & TempToken & ".ini", "AppInfo", "Version", UCase(tempVersionNumber))

            clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & TempToken & ".ini", Application.StartupPath & "\PSettings.ini")      ' encrypts updated file
            ' The existence check keeps Kill from raising an error when no matching file is
            ' present.
            If (File.Exists(Decrypted_FileDir & "\" & TempToken & ".ini")) Then
                Kill(Decrypted_FileDir & "\" & TempToken & ".ini")
            End If

            ' delete RUBBISH.INI file
            Kill(Application.StartupPath & "\Rubbish.ini")
        End If

        ' populate key app and configuration parameters from PSettings.ini
        If Not PopulateAppInfoFromINI() Then
            ' Reached when Settings.ini is missing or its AppTitle is blank. Main then returns
            ' before any window opens.
            MessageBox.Show("Program file is corrupted or missing.", "Error in Main", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' ######################################################################
        ' ## license check
        ' ######################################################################
        Piracy = New PiracyDotNET.Piracy
        ' CheckRego needs the title loaded by PopulateAppInfoFromINI, so that call has to come
        ' first. A False result runs End, which stops the process at once without showing
        ' NavScreen.
        If Piracy.CheckRego(Application.StartupPath, MyAppInfo.AppTitle, IsDemoVersion, VersionCode, IsAlreadyRegistered, False) = False Then
            End
        End If


        ' ######################################################################
        ' ## start up screen
        ' ######################################################################
        Application.Run(New NavScreen)
    End Sub

    ''' <summary>
    ''' Looks for another running process with this process's name. If found, that copy's main
    ''' window is restored and brought forward when it has one. The function returns True even when
    ''' the handle is zero, so the new copy still exits.
    ''' </summary>
    Private Function PrevAppInstanceExists() As Boolean
        Dim running As Process = Win32Helper.GetRunningInstance(Process.GetCurrentProcess.ProcessName)
        If Not running Is Nothing Then
            Dim handle As IntPtr = running.MainWindowHandle
            If Not IntPtr.Zero.Equals(handle) Then
                Win32Helper.ShowWindow(handle, Win32Helper.SW_RESTORE)
                Win32Helper.SetForegroundWindow(handle)
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Decrypts Settings.ini into temp, reads AppTitle and LastFilePath with empty defaults, and
    ''' deletes the copy. It succeeds only when the title has visible text. A missing Settings.ini
    ''' returns False and leaves MyAppInfo untouched.
    ''' </summary>
    Private Function PopulateAppInfoFromINI() As Boolean
        Dim TempToken As String = Guid.NewGuid.ToString()

        ' decrypt file
        If (IO.File.Exists(Application.StartupPath & "\Settings.ini") = True) Then
            clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & TempToken & ".ini")

            MyAppInfo.AppTitle = INIAcc.INIRead(Decrypted_FileDir & "\" & TempToken & ".ini", "Application", "AppTitle", "")
            MyAppInfo.LastFilePath = INIAcc.INIRead(Decrypted_FileDir & "\" & TempToken & ".ini", "Application", "LastFilePath", "")

            ' delete temp file
            If (File.Exists(Decrypted_FileDir & "\" & TempToken & ".ini")) Then
                Kill(Decrypted_FileDir & "\" & TempToken & ".ini")
            End If

            ' Trimming first means a title made only of spaces counts as missing. LastFilePath is
            ' allowed to be empty.
            If String.IsNullOrEmpty(Trim(MyAppInfo.AppTitle)) Then
                Return False
            End If
            Return True
        Else
            Return False
        End If
    End Function




End Module
