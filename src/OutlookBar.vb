Imports System.Drawing
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking

Public Class OutlookBar

#Region "Fields"
    ''' <summary>
    ''' Host callbacks handed in through the constructor; each stays Nothing when the host passes
    ''' none, and every forwarding handler checks for that before calling.
    ''' </summary>
    Private _arrowClick As EventHandler
    Private _buttonClick As EventHandler
    Private _panelClick As EventHandler
    Private _mouse_Wheel As EventHandler
    ''' <summary>
    ''' Buttons and captions collect here while AddButton runs; Load copies them into the arrays, so
    ''' buttons added after Load never get laid out, scrolled or returned by the properties.
    ''' </summary>
    Private ButtonArrayList As ArrayList
    Private LabelArrayList As ArrayList
    Private ArrButton() As ButtonWithStyle
    Private ArrLabel() As Label
    ''' <summary>
    ''' The current scroll offset in pixels, kept so a resize re-applies the offset the user last
    ''' scrolled to.
    ''' </summary>
    Dim eOldValue As Integer
    Dim BtnWidth As Integer = 40
    Dim BtnHeight As Integer = 40
    ''' <summary>
    ''' Filled in Resize from the first caption's auto-sized height; it stays 0 until then, which
    ''' also affects ScrollToCurrentButton.
    ''' </summary>
    Dim LabelHeight As Integer
    ''' <summary>
    ''' Vertical gap between stacked items; one item step is BtnHeight + Interval = 65 pixels.
    ''' </summary>
    Dim Interval As Integer = 25
    Dim TheSameTitleIdx As Integer
    Dim bottomOfLastBtn As Integer
#End Region

#Region "Properties"
    Public ReadOnly Property TitleBar() As TitleBar
        Get
            Return TitleBar1
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until Load has run.
    ''' </summary>
    Public ReadOnly Property ArrButtonWithStyle() As ButtonWithStyle()
        Get
            Return ArrButton
        End Get
    End Property

    Public ReadOnly Property ArrButtonLabel() As Label()
        Get
            Return ArrLabel
        End Get
    End Property

    ''' <summary>
    ''' 23 by 23 matches the title bar's designed height of 23.
    ''' </summary>
    Public ReadOnly Property MinimumRequestedSize() As Size
        Get
            Return New Size(23, 23)
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Key goes into the title bar's Tag, so the arrowClick handler can read it from the TitleBar
    ''' it receives as sender.
    ''' </summary>
    Public Sub New(ByVal Key As String, ByVal preText As String, ByVal text As String, _
                    ByVal postText As String, ByVal arrow As ArrowButton, _
                    ByVal arrowClick As EventHandler, ByVal buttonClick As EventHandler, _
                    ByVal panelClick As EventHandler, _
                    ByVal mouse_Wheel As EventHandler)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ButtonArrayList = New ArrayList
        LabelArrayList = New ArrayList

        ' Initialize the properties of the TitleBar
        TitleBar1.PreText = preText
        TitleBar1.Text = text
        TitleBar1.PostText = postText
        TitleBar1.ArrowButton = arrow
        TitleBar1.Tag = Key

        _arrowClick = arrowClick
        _buttonClick = buttonClick
        _panelClick = panelClick
        _mouse_Wheel = mouse_Wheel

        ' The arrow direction sets which edge the title bar docks to; any other ArrowButton value
        ' leaves the designer's Dock setting as it is.
        If arrow = ArrowButton.Up Or arrow = ArrowButton.Down Or arrow = ArrowButton.None Then
            TitleBar1.Dock = DockStyle.Top
        ElseIf arrow = ArrowButton.Right Then
            TitleBar1.Dock = DockStyle.Right
        ElseIf arrow = ArrowButton.Left Then
            TitleBar1.Dock = DockStyle.Left
        End If
    End Sub

#End Region

#Region "Events"
    Private Sub TitleBar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TitleBar1.Click
        If Not _arrowClick Is Nothing Then
            _arrowClick(sender, e)
        End If
    End Sub

#End Region

#Region "Functions"
    Private Sub OutlookBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VScrollBar1.Visible = False
        VScrollBar1.Dock = DockStyle.Right
        ' ToArray fixes the lists as they stand at this point, so every AddButton call must come
        ' before the control loads.
        ArrButton = ButtonArrayList.ToArray(GetType(ButtonWithStyle))
        ArrLabel = LabelArrayList.ToArray(GetType(Label))
        ' Laid out once now, as a bar shown at its final size gets no Resize after Load.
        OutlookBar_Resize(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Resize can fire before Load; the Nothing check skips layout until the arrays exist.
    ''' </summary>
    Private Sub OutlookBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not ArrButton Is Nothing Then
            bottomOfLastBtn = 0
            For i As Integer = 0 To ArrButton.Length - 1
                LabelHeight = ArrLabel(0).Height
                ' With LabelHeight 13, button i has its top at 12 + 65i and its caption at 52 +
                ' 65i. The division gives a Double that is rounded to Integer for centring.
                ArrButton(i).Bounds = New Rectangle((MainPanel.Width - BtnWidth) / 2, Interval - LabelHeight + i * (BtnHeight + Interval), BtnWidth, BtnHeight)
                ArrLabel(i).Location = New Point((MainPanel.Width - ArrLabel(i).Width) / 2, (Interval - LabelHeight + i * (BtnHeight + Interval) + BtnHeight))
                bottomOfLastBtn = (Interval - LabelHeight + i * (BtnHeight + Interval) + BtnHeight + LabelHeight)
            Next

            ' For example, with 4 buttons the last caption ends at 260; in a 200-pixel panel this
            ' branch sets Maximum to 65 * (4 - 200/65 + 1) + 12, which rounds to 137.
            If bottomOfLastBtn > MainPanel.Height Then
                VScrollBar1.Maximum = (Interval + BtnHeight) * (ArrButton.Length - MainPanel.Height / (Interval + BtnHeight) + 1) + (Interval - LabelHeight)
                VScrollBar1.LargeChange = Interval + BtnHeight
                VScrollBar1.SmallChange = Interval + BtnHeight

                VScrollBar1.Visible = True
                ' Each item is laid out a second time with the saved offset subtracted, so a
                ' resize keeps the current scroll position.
                For i As Integer = 0 To ArrButton.Length - 1
                    ArrButton(i).Bounds = New Rectangle((MainPanel.Width - BtnWidth) / 2, Interval - LabelHeight + i * (BtnHeight + Interval) - eOldValue, BtnWidth, BtnHeight)
                    ArrLabel(i).Location = New Point((MainPanel.Width - ArrLabel(i).Width) / 2, (Interval - LabelHeight + i * (BtnHeight + Interval) - eOldValue + BtnHeight))
                Next
            Else
                ' Everything fits, so the offset is cleared; scrolling starts from the top if the
                ' bar is needed again.
                eOldValue = 0
                VScrollBar1.Value = 0
                VScrollBar1.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The key goes into the Tag of both the button and its caption; Label_Click uses it to find
    ''' which button a caption belongs to.
    ''' </summary>
    Public Sub AddButton(ByVal [key] As String, Optional ByVal Caption As String = "", Optional ByVal btnImage As Image = Nothing)
        ' Create new button and add it to the client area
        Dim bws As ButtonWithStyle = New ButtonWithStyle
        Dim lbl As Label = New Label

        If Not btnImage Is Nothing Then bws.BackColor = Color.White

        bws.Image = btnImage
        bws.Tag = [key]
        bws.ButtonStyle = ButtonStyle.Image
        lbl.Tag = [key]

        lbl.AutoSize = True
        lbl.Text = Caption
        lbl.TextAlign = ContentAlignment.MiddleCenter
        AddHandler bws.Click, AddressOf Button_Click
        AddHandler lbl.Click, AddressOf Label_Click
        MainPanel.Controls.Add(bws)
        MainPanel.Controls.Add(lbl)

        ButtonArrayList.Add(bws)
        LabelArrayList.Add(lbl)
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not _buttonClick Is Nothing Then
            _buttonClick(sender, e)
        End If
    End Sub

    Private Sub Label_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim eLabel As Label = CType(sender, Label)
        Dim TheIndex As Integer
        ' The loop finds the caption with the same key. With duplicate keys the last match wins;
        ' with no match TheIndex stays 0.
        For I As Integer = 0 To ArrLabel.Length - 1
            If ArrLabel(I).Tag = eLabel.Tag Then
                TheIndex = I
            End If
        Next
        If Not _buttonClick Is Nothing Then
            ' The button, not the caption, is passed as sender, so the host handles both clicks
            ' the same way.
            _buttonClick(ArrButton(TheIndex), e)
        End If
    End Sub

    Public Sub ScrollToCurrentButton(ByVal btnIndex As Integer)
        'ScroollToCurrentButton
        Dim ButtonbottomY As Integer
        Dim NewValue As Integer
        Dim ScrollE As ScrollEventArgs
        ' This is the bottom of the caption under btnIndex. Example: index 3 with LabelHeight 13
        ' gives 260; in a 200-pixel panel the offset becomes 260 - 200 + 12 = 72.
        ButtonbottomY = Interval - LabelHeight + btnIndex * (BtnHeight + Interval) + BtnHeight + LabelHeight
        If ButtonbottomY > MainPanel.Height Then
            NewValue = ButtonbottomY - MainPanel.Height + (Interval - LabelHeight)
        Else
            NewValue = 0
        End If
        ' Setting Value in code does not raise the Scroll event, so the handler is called directly
        ' to move the controls.
        VScrollBar1.Value = NewValue
        ScrollE = New ScrollEventArgs(ScrollEventType.SmallIncrement, NewValue, ScrollOrientation.VerticalScroll)
        VScrollBar1_Scroll(VScrollBar1, ScrollE)
    End Sub

    Public Sub MouseWheelScroll(ByVal Direction As Integer)
        'Mouse Scroll
        Dim ScrollE As ScrollEventArgs
        Dim NewValue As Integer
        ' A negative direction scrolls down by one item step, capped at Maximum - 65; any other
        ' value scrolls up, stopping at Minimum.
        If Direction < 0 Then
            NewValue = VScrollBar1.Value + (BtnHeight + Interval)
            If NewValue > (VScrollBar1.Maximum - (BtnHeight + Interval)) Then
                NewValue = VScrollBar1.Maximum - (BtnHeight + Interval)
            End If
        Else
            NewValue = VScrollBar1.Value - (BtnHeight + Interval)
            If NewValue < VScrollBar1.Minimum Then
                NewValue = VScrollBar1.Minimum
            End If
        End If
        VScrollBar1.Value = NewValue
        ScrollE = New ScrollEventArgs(ScrollEventType.SmallIncrement, NewValue, ScrollOrientation.VerticalScroll)
        VScrollBar1_Scroll(VScrollBar1, ScrollE)
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar1.Scroll
        If Not ArrButton Is Nothing Then
            ' The offset is saved for Resize, and each item is shifted up by NewValue from its
            ' resting position.
            eOldValue = e.NewValue
            For i As Integer = 0 To ArrButton.Length - 1
                ArrButton(i).Bounds = New Rectangle((MainPanel.Width - BtnWidth) / 2, Interval - LabelHeight + i * (BtnHeight + Interval) - e.NewValue, BtnWidth, BtnHeight)
                ArrLabel(i).Location = New Point((MainPanel.Width - ArrLabel(i).Width) / 2, (Interval - LabelHeight + i * (BtnHeight + Interval) + BtnHeight - e.NewValue))
            Next
        End If
    End Sub

    Private Sub OutlookBar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If Not _mouse_Wheel Is Nothing Then
            ' The MouseEventArgs travels on as EventArgs; the host can cast it back to read Delta
            ' and pass a direction to MouseWheelScroll.
            _mouse_Wheel(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Only clicks on the panel's blank area land here, because buttons and captions have their own
    ''' handlers.
    ''' </summary>
    Private Sub MainPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainPanel.Click
        If Not _panelClick Is Nothing Then
            _panelClick(sender, e)
        End If
    End Sub

#End Region

End Class
