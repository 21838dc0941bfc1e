Imports System.Runtime.InteropServices

Public Class frmVideo

    ''' <summary>
    ''' Holds the path that the caller sets. It is read only in the Load handler, so the path must
    ''' be set before the form is first shown.
    ''' </summary>
    Dim m_MovieFilePath As String
    Public WriteOnly Property MovieFilePath() As String
        Set(ByVal Value As String)
            m_MovieFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Only HWND_TOPMOST, SWP_NOMOVE and SWP_NOSIZE are used. The rest of these constants are not
    ''' referenced.
    ''' </summary>
    Private Const HWND_TOPMOST As Integer = -1
    Private Const HWND_NOTOPMOST As Integer = -2
    Private Const SWP_NOSIZE As Integer = 1
    Private Const SWP_NOMOVE As Integer = 2
    Private Const SWP_NOZORDER As Integer = 4
    Private Const SWP_NOREDRAW As Integer = 8
    Private Const SWP_NOACTIVATE As Integer = 16
    Private Const SWP_FRAMECHANGED As Integer = 32
    Private Const SWP_SHOWWINDOW As Integer = 64
    Private Const SWP_HIDEWINDOW As Integer = 128
    Private Const SWP_NOCOPYBITS As Integer = 256
    Private Const SWP_NOOWNERZORDER As Integer = 512
    Private Const SWP_NOSENDCHANGING As Integer = 1024
    Private Const SWP_DRAWFRAME As Integer = 32
    Private Const SWP_NOREPOSITION As Integer = 512
    Private Const SWP_DEFERERASE As Integer = 8192
    Private Const SWP_ASYNCWINDOWPOS As Integer = 16384

    ''' <summary>
    ''' Declares the user32 SetWindowPos call, which the Load handler uses to change the window's
    ''' z-order.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowPos", ExactSpelling:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal flags As Int32) As Boolean
    End Function 'SetWindowPos


    ''' <summary>
    ''' Runs when the form loads. It titles the window, gives the stored path to the player, and
    ''' then makes the window topmost. SWP_NOMOVE Or SWP_NOSIZE (2 Or 1 = 3) makes SetWindowPos
    ''' ignore the zero coordinates and size, so only the z-order changes.
    ''' </summary>
    Private Sub frmVideo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Lesson Video"

        Me.AxWindowsMediaPlayer1.URL = m_MovieFilePath


        'Keep on top
        SetWindowPos(Me.Handle, HWND_TOPMOST, 0, 0, 0, 0, _
        SWP_NOMOVE Or SWP_NOSIZE)

    End Sub
End Class
