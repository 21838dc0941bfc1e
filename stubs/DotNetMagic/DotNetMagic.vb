' Stand-in for the commercial Crownwood DotNetMagic UI library: only the members KPI Scorecard calls,
' built on Windows Forms controls.
Imports System.ComponentModel

Namespace Crownwood.DotNetMagic.Forms
    Public Class DotNetMagicForm
        Inherits Form
    End Class
End Namespace

Namespace Crownwood.DotNetMagic.Common
    Public Enum VisualStyle
        IDE2005
    End Enum

    Public Enum LayoutDirection
        Vertical
    End Enum
End Namespace

Namespace Crownwood.DotNetMagic.Docking
    Public Enum State
        DockLeft
    End Enum

    ''' <summary>A control registered with the manager; docking wraps it in a host panel.</summary>
    Public Class Content
        Public DisplaySize, FloatingSize, AutoHideSize As Size
        Public CaptionBar, CloseButton As Boolean
        Friend Ctl As Control, Title As String, Host As Panel
    End Class

    Public Class ContentCollection
        Inherits List(Of Content)

        Public Overloads Function Add(ctl As Control, title As String) As Content
            Dim c As New Content With {.Ctl = ctl, .Title = title}
            Add(c)
            Return c
        End Function
    End Class

    ''' <summary>Docks contents at the edges of a container; InnerControl fills what is left.</summary>
    Public Class DockingManager
        Private ReadOnly _container As Control
        Public ReadOnly Property Contents As New ContentCollection

        ''' <summary>
        ''' The visual style argument is ignored in this stub, so nothing is drawn in the chosen
        ''' style, whereas the library styles its docking windows with it.
        ''' </summary>
        Public Sub New(container As Control, style As Crownwood.DotNetMagic.Common.VisualStyle)
            _container = container
        End Sub

        Public WriteOnly Property InnerControl As Control
            Set(value As Control)
                value.Dock = DockStyle.Fill
            End Set
        End Property

        ''' <summary>Only DockLeft is used: a host panel of DisplaySize width, with a caption strip.</summary>
        Public Sub AddContentWithState(c As Content, s As State)
            ' Every state is handled as DockLeft here, since s is never read, and CloseButton,
            ' FloatingSize and AutoHideSize are stored but never used, so a content cannot float,
            ' auto-hide or be closed from its caption as it can in the library.
            c.Host = New Panel With {.Dock = DockStyle.Left, .Width = c.DisplaySize.Width}
            c.Ctl.Dock = DockStyle.Fill
            c.Host.Controls.Add(c.Ctl)
            If c.CaptionBar Then
                c.Host.Controls.Add(New Label With {.Text = c.Title, .Dock = DockStyle.Top, .Height = 20,
                    .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ActiveCaption,
                    .ForeColor = SystemColors.ActiveCaptionText})
            End If
            ' Appended last, so it docks before the inner control fills the rest.
            _container.Controls.Add(c.Host)
        End Sub

        Public Sub ShowAllContents()
            For Each c In Contents
                If c.Host IsNot Nothing Then c.Host.Visible = True
            Next
        End Sub

        Public Sub HideAllContents()
            For Each c In Contents
                If c.Host IsNot Nothing Then c.Host.Visible = False
            Next
        End Sub
    End Class
End Namespace

Namespace Crownwood.DotNetMagic.Controls
    Public Enum ArrowButton
        None = 0
        Up
        Down
        Left
        Right
    End Enum

    Public Enum ActAsButton
        Push
        JustArrow
    End Enum

    Public Enum GradientColoring
        Normal
    End Enum

    Public Enum ButtonStyle
        Image
    End Enum

    Public Enum DisplayTabModes
        HideAll
    End Enum

    ''' <summary>Caption strip of an Outlook bar; a click raises Click.</summary>
    Public Class TitleBar
        Inherits Label

        Public PreText, PostText As String
        Public ArrowButton As ArrowButton
        Public ActAsButton As ActAsButton
        Public GradientColoring As GradientColoring
        Public MouseOverColor As Color

        Public Sub New()
            BackColor = Color.SteelBlue
            TextAlign = ContentAlignment.MiddleLeft
            Font = New Font(Font, FontStyle.Bold)
            Cursor = Cursors.Hand
        End Sub
    End Class

    ''' <summary>An image button; Pushed draws a highlight border.</summary>
    Public Class ButtonWithStyle
        Inherits Button

        Public ButtonStyle As ButtonStyle
        Private _pushed As Boolean

        Public Sub New()
            FlatStyle = FlatStyle.Flat
            FlatAppearance.BorderColor = SystemColors.Highlight
            FlatAppearance.BorderSize = 0
        End Sub

        Public Property Pushed As Boolean
            Get
                Return _pushed
            End Get
            Set(value As Boolean)
                _pushed = value
                FlatAppearance.BorderSize = If(value, 2, 0)
            End Set
        End Property
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl

        Public OfficeDockSides, PositionTop, ShowDropSelect, TextTips, IDEPixelBorder As Boolean
        Public ControlLeftOffset, ControlRightOffset, ControlTopOffset, ControlBottomOffset As Integer
        ''' <summary>Typed view of the pages, so TabPages(i).Title compiles.</summary>
        Public Shadows ReadOnly Property TabPages As New Crownwood.DotNetMagic.Controls.TabPageCollection(Me)
    End Class

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage

        Public InactiveBackColor, InactiveTextBackColor, InactiveTextColor As Color
        Public SelectBackColor, SelectTextBackColor, SelectTextColor As Color

        Public Sub New()
        End Sub

        Public Sub New(title As String, control As System.Windows.Forms.Control)
            Text = title
            _Control = control
        End Sub

        ''' <summary>The control shown by a TabbedGroups leaf for this page.</summary>
        Public ReadOnly Property Control As System.Windows.Forms.Control

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Public WriteOnly Property ToolTip As String
            Set(value As String)
                ToolTipText = value
            End Set
        End Property

        ''' <summary>
        ''' This property is write-only here, and setting it to False does nothing; a page can only
        ''' be selected, and only after it has been placed in a Windows Forms TabControl.
        ''' </summary>
        Public WriteOnly Property Selected As Boolean
            Set(value As Boolean)
                Dim tc = TryCast(Parent, System.Windows.Forms.TabControl)
                If value AndAlso tc IsNot Nothing Then tc.SelectedTab = Me
            End Set
        End Property
    End Class

    ''' <summary>Pages of a TabControl (added to the Windows Forms one) or of a TabbedGroups leaf
    ''' (their controls are added to the TabbedGroups).</summary>
    Public Class TabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of TabPage)
        Private ReadOnly _owner As System.Windows.Forms.Control

        Friend Sub New(owner As System.Windows.Forms.Control)
            _owner = owner
        End Sub

        Public Sub AddRange(pages As TabPage())
            For Each p In pages
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As TabPage)
            MyBase.InsertItem(index, item)
            Dim tc = TryCast(_owner, System.Windows.Forms.TabControl)
            If tc IsNot Nothing Then
                tc.TabPages.Insert(index, item)
            ElseIf item.Control IsNot Nothing Then
                _owner.Controls.Add(item.Control)
                _owner.PerformLayout()
            End If
        End Sub
    End Class

    ''' <summary>One band of the accordion; its pages' controls fill the band.</summary>
    Public Class TabGroupLeaf
        Private ReadOnly _owner As TabbedGroups
        Private _space As Decimal
        Private _minimumSize As Size
        Public ReadOnly Property TabPages As TabPageCollection
        Public ResizeBarLock As Boolean

        Friend Sub New(owner As TabbedGroups)
            _owner = owner
            TabPages = New TabPageCollection(owner)
        End Sub

        ''' <summary>Share (0-100) of the height left after every leaf has its minimum.</summary>
        Public Property Space As Decimal
            Get
                Return _space
            End Get
            Set(value As Decimal)
                _space = value
                _owner.PerformLayout()
            End Set
        End Property

        Public Property MinimumSize As Size
            Get
                Return _minimumSize
            End Get
            Set(value As Size)
                _minimumSize = value
                _owner.PerformLayout()
            End Set
        End Property
    End Class

    Public Class TabGroupSequence
        Private ReadOnly _owner As TabbedGroups
        Friend ReadOnly Leaves As New List(Of TabGroupLeaf)

        Friend Sub New(owner As TabbedGroups)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Leaves.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(i As Integer) As TabGroupLeaf
            Get
                Return Leaves(i)
            End Get
        End Property

        Public Function AddNewLeaf() As TabGroupLeaf
            Dim l As New TabGroupLeaf(_owner)
            Leaves.Add(l)
            _owner.OnTabControlCreated()
            _owner.PerformLayout()
            Return l
        End Function

        Public Sub Remove(g As TabGroupLeaf)
            If g Is Nothing OrElse Not Leaves.Remove(g) Then Return
            For Each p In g.TabPages
                _owner.Controls.Remove(p.Control)
            Next
            If Leaves.Count = 0 AndAlso _owner.AtLeastOneLeaf Then AddNewLeaf()
            _owner.PerformLayout()
        End Sub

        Public Sub Clear()
            Do While Leaves.Count > 0
                Dim g = Leaves(0)
                Leaves.RemoveAt(0)
                For Each p In g.TabPages
                    _owner.Controls.Remove(p.Control)
                Next
            Loop
            If _owner.AtLeastOneLeaf Then AddNewLeaf()
        End Sub

        Public Sub Reposition()
            _owner.PerformLayout()
        End Sub
    End Class

    ''' <summary>
    ''' A vertical stack of leaves: each gets its MinimumSize height, and the height left over is
    ''' shared by Space. No tab strips or resize bars are drawn.
    ''' </summary>
    Public Class TabbedGroups
        Inherits System.Windows.Forms.Control
        Implements ISupportInitialize

        Public AtLeastOneLeaf As Boolean = True
        ''' <summary>
        ''' DisplayTabMode, ProminentLeaf, ResizeBarColor, RootDirection and ResizeBarVector are
        ''' plain fields that OnLayout never reads, so this stub always stacks leaves vertically
        ''' without tabs, whatever these fields hold, unlike the library, which lays out by them.
        ''' </summary>
        Public DisplayTabMode As DisplayTabModes
        Public ProminentLeaf As TabGroupLeaf
        Public ResizeBarColor As Color
        Public RootDirection As Crownwood.DotNetMagic.Common.LayoutDirection
        Public ResizeBarVector As Integer
        Public ReadOnly Property RootSequence As TabGroupSequence

        Public Event TabControlCreated(tg As TabbedGroups, tc As TabControl)

        Public Sub New()
            RootSequence = New TabGroupSequence(Me)
            RootSequence.AddNewLeaf()
        End Sub

        ''' <summary>
        ''' The event hands over a freshly made TabControl that is never shown or tied to any leaf,
        ''' so a handler that styles it changes nothing on screen, whereas the library passes the
        ''' tab control it built for the leaf.
        ''' </summary>
        Friend Sub OnTabControlCreated()
            RaiseEvent TabControlCreated(Me, New TabControl)
        End Sub

        Public Function FirstLeaf() As TabGroupLeaf
            Return If(RootSequence.Count > 0, RootSequence(0), Nothing)
        End Function

        Public Function LastLeaf() As TabGroupLeaf
            Return If(RootSequence.Count > 0, RootSequence(RootSequence.Count - 1), Nothing)
        End Function

        Public Function NextLeaf(l As TabGroupLeaf) As TabGroupLeaf
            Dim i = RootSequence.Leaves.IndexOf(l)
            Return If(i >= 0 AndAlso i < RootSequence.Count - 1, RootSequence(i + 1), Nothing)
        End Function

        Public Function PreviousLeaf(l As TabGroupLeaf) As TabGroupLeaf
            Dim i = RootSequence.Leaves.IndexOf(l)
            Return If(i > 0, RootSequence(i - 1), Nothing)
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim leaves = RootSequence.Leaves
            Dim rest = ClientSize.Height, total As Decimal = 0
            For Each l In leaves
                rest -= l.MinimumSize.Height
                total += l.Space
            Next
            Dim y = 0
            For Each l In leaves
                Dim h = l.MinimumSize.Height
                If rest > 0 AndAlso total > 0 Then h += CInt(rest * l.Space / total)
                For Each p In l.TabPages
                    If p.Control IsNot Nothing Then p.Control.SetBounds(0, y, ClientSize.Width, h)
                Next
                y += h
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
