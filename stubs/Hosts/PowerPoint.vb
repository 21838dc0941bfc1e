' Stand-in for the PowerPoint object model (Microsoft.Office.Interop.PowerPoint) and Office's
' MsoTriState (Microsoft.Office.Core). No PowerPoint runs: the deck is kept in memory, and SaveAs
' writes it as a plain text listing of each slide's layout, texts and pictures.

Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoTriStateMixed = -2
    End Enum

End Namespace

Namespace Microsoft.Office.Interop.PowerPoint

    Public Enum PpWindowState
        ppWindowMaximized = 3
    End Enum

    Public Enum PpViewType
        ppViewNormal = 9
    End Enum

    Public Enum PpSlideLayout
        ppLayoutTitle = 1
        ppLayoutTextAndChart = 5
    End Enum

    Public Enum PpSaveAsFileType
        ppSaveAsDefault = 11
    End Enum

    Public Class Application
        Public Property WindowState As PpWindowState
        Public ReadOnly Property Presentations As New Presentations(Me)
        Public ReadOnly Property ActiveWindow As New DocumentWindow

        ''' <summary>
        ''' Empty body: nothing is activated, unlike PowerPoint, which brings its window to the
        ''' front.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class Presentations
        Inherits List(Of Presentation)
        Private ReadOnly app As Application

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ''' <summary>
        ''' withWindow is ignored and no window opens, unlike PowerPoint, where msoTrue shows the
        ''' new presentation in a window.
        ''' </summary>
        Public Overloads Function Add(ByVal withWindow As Core.MsoTriState) As Presentation
            Dim p As New Presentation(app)
            Add(p)
            Return p
        End Function
    End Class

    Public Class DocumentWindows
        Public ReadOnly Property Application As Application

        Friend Sub New(ByVal app As Application)
            _Application = app
        End Sub
    End Class

    Public Class DocumentWindow
        Public Property ViewType As PpViewType
    End Class

    Public Class Presentation
        Public ReadOnly Property Windows As DocumentWindows
        Public ReadOnly Property SlideMaster As New Master
        Public ReadOnly Property Slides As New Slides
        ''' <summary>The design template applied last.</summary>
        Public ReadOnly Property Design As String

        Friend Sub New(ByVal app As Application)
            _Windows = New DocumentWindows(app)
        End Sub

        Public Sub ApplyTemplate(ByVal fileName As String)
            _Design = fileName
        End Sub

        ''' <summary>Writes the deck as text: the design, then each slide's layout and shapes.</summary>
        Public Sub SaveAs(ByVal fileName As String, ByVal fileFormat As PpSaveAsFileType, ByVal embedTrueTypeFonts As Core.MsoTriState)
            ' fileFormat and embedTrueTypeFonts are ignored: a text listing is written in place of
            ' the presentation file that PowerPoint's SaveAs produces.
            Dim sb As New Text.StringBuilder
            sb.AppendLine("Presentation (text listing of a PowerPoint stand-in deck)")
            sb.AppendLine("Design: " & Design)
            For i = 0 To Slides.Count - 1
                sb.AppendLine("Slide " & (i + 1) & ": " & Slides(i).CustomLayout.Name)
                For Each s In Slides(i).Shapes.List
                    If s.Picture IsNot Nothing Then
                        sb.AppendLine(String.Format("  Picture: {0} at {1},{2} size {3}x{4}", s.Picture, s.Left, s.Top, s.Width, s.Height))
                    ElseIf s.TextFrame.TextRange.Text <> "" Then
                        sb.AppendLine("  Text (size " & s.TextFrame.TextRange.Font.Size & "): " & s.TextFrame.TextRange.Text.Replace(vbCr, vbCrLf & "    "))
                    End If
                Next
            Next
            IO.File.WriteAllText(fileName, sb.ToString)
        End Sub
    End Class

    Public Class Master
        Public ReadOnly Property CustomLayouts As New CustomLayouts
    End Class

    Public Class CustomLayouts
        Public Function Item(ByVal index As Object) As CustomLayout
            ' The index is read as a PpSlideLayout value, and a new layout is built on each call;
            ' PowerPoint returns the master's existing layout at that position.
            Return New CustomLayout(CInt(index))
        End Function
    End Class

    ''' <summary>A layout: the title layout has 2 placeholders, the others 5 (title, texts, chart).</summary>
    Public Class CustomLayout
        Public ReadOnly Property Name As String
        Friend ReadOnly Placeholders As Integer

        Friend Sub New(ByVal index As Integer)
            Name = [Enum].GetName(GetType(PpSlideLayout), index)
            If Name Is Nothing Then Name = "Layout " & index
            Placeholders = If(index = PpSlideLayout.ppLayoutTitle, 2, 5)
        End Sub
    End Class

    Public Class Slides
        Inherits List(Of Slide)

        Public Function AddSlide(ByVal index As Integer, ByVal customLayout As CustomLayout) As Slide
            Dim s As New Slide(customLayout)
            ' Out-of-range indexes are clamped here, where PowerPoint raises an error.
            Insert(Math.Max(0, Math.Min(index - 1, Count)), s)
            Return s
        End Function
    End Class

    Public Class Slide
        Public ReadOnly Property CustomLayout As CustomLayout
        Public ReadOnly Property Shapes As New Shapes

        Friend Sub New(ByVal layout As CustomLayout)
            _CustomLayout = layout
            For i = 1 To layout.Placeholders
                ' Title strip on top; the chart placeholder (5) on the right half of a 720 x 540 slide.
                Dim p = New Shape(Shapes) With {.IsPlaceholder = True, .Left = 36, .Top = If(i = 1, 24, 126), .Width = 648, .Height = If(i = 1, 90, 360)}
                If i = 5 Then p.Left = 366 : p.Width = 318
                Shapes.List.Add(p)
            Next
        End Sub
    End Class

    Public Class Shapes
        ''' <summary>The slide's shapes in order.</summary>
        Public ReadOnly List As New List(Of Shape)

        Public Function Item(ByVal index As Object) As Shape
            ' Only numeric indexes work here; PowerPoint also accepts a shape name.
            Return List(CInt(index) - 1)
        End Function

        Public ReadOnly Property Placeholders As New Placeholders(Me)

        Public Function AddPicture(ByVal fileName As String, ByVal linkToFile As Core.MsoTriState, ByVal saveWithDocument As Core.MsoTriState, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As Shape
            If Not IO.File.Exists(fileName) Then Throw New IO.FileNotFoundException("The picture file was not found.", fileName)
            Dim s As New Shape(Me) With {.Picture = fileName, .Left = left, .Top = top, .Width = width, .Height = height}
            List.Add(s)
            Return s
        End Function
    End Class

    Public Class Placeholders
        Private ReadOnly owner As Shapes

        Friend Sub New(ByVal owner As Shapes)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Shape
            Get
                Return owner.List.FindAll(Function(s) s.IsPlaceholder)(index - 1)
            End Get
        End Property
    End Class

    Public Class Shape
        Private ReadOnly owner As Shapes
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property IsPlaceholder As Boolean
        ''' <summary>The picture file of a picture shape.</summary>
        Public Property Picture As String
        Public ReadOnly Property TextFrame As New TextFrame

        Friend Sub New(ByVal owner As Shapes)
            Me.owner = owner
        End Sub

        Public Sub Delete()
            owner.List.Remove(Me)
        End Sub
    End Class

    Public Class TextFrame
        Public ReadOnly Property TextRange As New TextRange
    End Class

    Public Class TextRange
        Public Property Text As String = ""
        Public ReadOnly Property Font As New Font
    End Class

    Public Class Font
        Public Property Size As Single = 18
    End Class

End Namespace
