Imports System.Runtime.InteropServices

''' <summary>
''' Single-instance helpers for Module1.PrevAppInstanceExists.
''' </summary>
Public NotInheritable Class Win32Helper
    Public Const SW_RESTORE As Integer = 9

    <DllImport("user32.dll")> _
    Public Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Another running process of that name, never the current one; Nothing when there is none.
    ''' </summary>
    Public Shared Function GetRunningInstance(ByVal processName As String) As Process
        Dim current As Process = Process.GetCurrentProcess()
        For Each p As Process In Process.GetProcessesByName(processName)
            If p.Id <> current.Id Then
                Return p
            End If
        Next
        Return Nothing
    End Function
End Class
