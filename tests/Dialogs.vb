Imports System.Reflection

''' <summary>
''' Answers what the program asks while a test step runs: its message boxes (their text is
''' recorded, then they get the next answer in Answers or their first button), its file dialogs
''' (the next path in Files) and its own dialogs (the next step in Steps, which closes the form).
''' </summary>
Public Module Dialogs
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public ReadOnly Files As New Queue(Of String)
    Public ReadOnly Steps As New Queue(Of Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private WithEvents Ticker As Timer

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Starts answering on this thread, with nothing queued.</summary>
    Public Sub Reset()
        Messages.Clear() : Answers.Clear() : Files.Clear() : Steps.Clear() : Seen.Clear()
        If Ticker IsNot Nothing Then Ticker.Dispose()
        Ticker = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    ''' <summary>Lets the program's timers and events run until done() holds or time runs out.</summary>
    Public Function Pump(ByVal done As Func(Of Boolean), Optional ByVal milliseconds As Integer = 20000) As Boolean
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            If done() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Now < until
        Return False
    End Function

    Public Sub Pump(ByVal milliseconds As Integer)
        Pump(Function() False, milliseconds)
    End Sub

    ''' <summary>Clicks item; the dialog it opens gets the user's steps and is closed if they leave it open.</summary>
    Public Sub UseDialog(Of T As Form)(ByVal item As ToolStripItem, ByVal user As Action(Of T))
        Steps.Enqueue(Sub(f)
                          Dim closing As Boolean
                          AddHandler f.FormClosing, Sub() closing = True
                          user(CType(f, T))
                          If Not closing Then f.Close()
                      End Sub)
        item.PerformClick()
    End Sub

    Private Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do Until t Is Nothing
            Dim f As FieldInfo = t.GetField(name, Hidden)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    ''' <summary>Mono shows a file dialog's form again for its next ShowDialog.</summary>
    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = CType(sender, Form)
        If Not f.Visible Then
            Seen.Remove(f)
            RemoveHandler f.VisibleChanged, AddressOf Forget
        End If
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Modal OrElse Not f.Visible OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            AddHandler f.VisibleChanged, AddressOf Forget
            Dim text As Object = FieldOf(f, "msgbox_text")
            Dim owner As FileDialog = TryCast(FieldOf(f, "owner"), FileDialog)
            If text IsNot Nothing Then
                Messages.Add(CStr(text))
                If Answers.Count > 0 Then
                    f.DialogResult = Answers.Dequeue()
                    f.Close()
                Else
                    CType(FieldOf(f, "buttons"), Button())(0).PerformClick()
                End If
            ElseIf owner IsNot Nothing Then
                If Files.Count = 0 Then
                    f.DialogResult = DialogResult.Cancel
                Else
                    CType(FieldOf(owner, "fileNameComboBox"), ComboBox).Text = Files.Dequeue()
                    CType(FieldOf(owner, "openSaveButton"), Button).PerformClick()
                End If
            ElseIf Steps.Count > 0 Then
                ' After this tick, so that the boxes a step brings up are answered too.
                Dim [step] As Action(Of Form) = Steps.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub() [step](f)))
            End If
        Next
    End Sub
End Module
