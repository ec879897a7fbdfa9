' Stand-in for Microsoft PowerPoint, which this machine lacks: a plain class that
' CreateObject("PowerPoint.Application") finds by its ProgId. It keeps the slides with the texts and
' pictures that the program puts in, with only the members the program calls, and writes them after each
' change to powerpoint-stand-in.txt in the temporary folder. It is not PowerPoint.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(True), ProgId("PowerPoint.Application")>
Public Class PowerPointApplication

    Public Shared ReadOnly Property OutputFileName() As String
        Get
            Return Path.Combine(Path.GetTempPath(), "powerpoint-stand-in.txt")
        End Get
    End Property

    Private ReadOnly myPresentations As New PowerPointPresentations(Me)

    ''' <summary>
    ''' This value is only stored here; in PowerPoint, setting Application.Visible shows or hides
    ''' the application window.
    ''' </summary>
    Public Property Visible As Boolean

    Public ReadOnly Property Presentations() As PowerPointPresentations
        Get
            Return myPresentations
        End Get
    End Property

    Friend Sub WriteOut()
        Dim text As New StringBuilder
        For Each presentation As PowerPointPresentation In myPresentations.Items
            presentation.Describe(text)
        Next
        File.WriteAllText(OutputFileName, text.ToString)
    End Sub

End Class

Public Class PowerPointPresentations

    Private ReadOnly myApplication As PowerPointApplication
    Friend ReadOnly Items As New List(Of PowerPointPresentation)

    Friend Sub New(ByVal application As PowerPointApplication)
        myApplication = application
    End Sub

    Public Function Add() As PowerPointPresentation
        Dim presentation As New PowerPointPresentation(myApplication)
        Items.Add(presentation)
        myApplication.WriteOut()
        Return presentation
    End Function

End Class

Public Class PowerPointPresentation

    Private ReadOnly myApplication As PowerPointApplication
    Private ReadOnly mySlides As New PowerPointSlides(Me)
    ''' <summary>
    ''' The shape that the last Select chose; a paste goes there.
    ''' </summary>
    Friend SelectedShape As PowerPointShape

    Friend Sub New(ByVal application As PowerPointApplication)
        myApplication = application
    End Sub

    Public ReadOnly Property Slides() As PowerPointSlides
        Get
            Return mySlides
        End Get
    End Property

    Public ReadOnly Property Windows() As PowerPointWindows
        Get
            Return New PowerPointWindows(Me)
        End Get
    End Property

    Friend Sub Changed()
        myApplication.WriteOut()
    End Sub

    Friend Sub Describe(ByVal text As StringBuilder)
        text.AppendLine("Präsentation")
        For index As Integer = 0 To mySlides.Items.Count - 1
            Dim slide As PowerPointSlide = mySlides.Items(index)
            text.AppendLine(String.Format("Folie {0} (Layout {1}):", index + 1, slide.Layout))
            For Each shape As PowerPointShape In slide.Shapes.Items
                text.AppendLine("  " & shape.ToString)
            Next
        Next
    End Sub

End Class

Public Class PowerPointSlides

    Private ReadOnly myPresentation As PowerPointPresentation
    Friend ReadOnly Items As New List(Of PowerPointSlide)

    Friend Sub New(ByVal presentation As PowerPointPresentation)
        myPresentation = presentation
    End Sub

    ''' <summary>
    ''' Slides are counted from 1.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As PowerPointSlide
        Get
            Return Items(index - 1)
        End Get
    End Property

    Public Function Add(ByVal Index As Integer, ByVal Layout As Integer) As PowerPointSlide
        Dim slide As New PowerPointSlide(myPresentation, Layout)
        Items.Insert(Index - 1, slide)
        myPresentation.Changed()
        Return slide
    End Function

End Class

Public Class PowerPointSlide

    Private ReadOnly myPresentation As PowerPointPresentation
    Private ReadOnly myShapes As New PowerPointShapes
    Friend ReadOnly Layout As Integer

    ''' <summary>
    ''' The placeholders of each layout the program uses, top to bottom and left to right: the
    ''' title slide (1) has a title and a text, 13 and 14 a title and two halves side by side, 19
    ''' and 20 a title and two parts one above the other, 16 a title and one part, 15 one large part.
    ''' </summary>
    Friend Sub New(ByVal presentation As PowerPointPresentation, ByVal layout As Integer)
        myPresentation = presentation
        Me.Layout = layout
        Select Case layout
            Case 1
                AddShape("Titel", 648, 90)
                AddShape("Untertitel", 504, 120)
            Case 13, 14
                AddShape("Titel", 648, 90)
                AddShape("links", 318, 390)
                AddShape("rechts", 318, 390)
            Case 19, 20
                AddShape("Titel", 648, 90)
                AddShape("oben", 648, 190)
                AddShape("unten", 648, 190)
            Case 16
                AddShape("Titel", 648, 90)
                AddShape("Inhalt", 648, 390)
            Case 15
                AddShape("Inhalt", 648, 480)
            Case Else
                ' PowerPoint accepts every slide layout value, but this stub throws for any layout
                ' other than the six listed.
                Throw New ArgumentOutOfRangeException("layout", "Dieses Folienlayout ist nicht nachgebildet.")
        End Select
    End Sub

    Private Sub AddShape(ByVal name As String, ByVal width As Single, ByVal height As Single)
        myShapes.Items.Add(New PowerPointShape(myPresentation, name, width, height))
    End Sub

    Public ReadOnly Property Shapes() As PowerPointShapes
        Get
            Return myShapes
        End Get
    End Property

    ''' <summary>
    ''' This does nothing here; in PowerPoint, Slide.Select selects the slide in the active window.
    ''' </summary>
    Public Sub [Select]()
    End Sub

End Class

Public Class PowerPointShapes

    Friend ReadOnly Items As New List(Of PowerPointShape)

    ''' <summary>
    ''' Shapes are counted from 1.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As PowerPointShape
        Get
            Return Items(index - 1)
        End Get
    End Property

End Class

Public Class PowerPointShape

    Private ReadOnly myPresentation As PowerPointPresentation
    Private ReadOnly myName As String
    Private ReadOnly myTextFrame As New PowerPointTextFrame(Me)
    Private myWidth As Single
    Private myHeight As Single
    Friend Picture As String

    Friend Sub New(ByVal presentation As PowerPointPresentation, ByVal name As String, ByVal width As Single, ByVal height As Single)
        myPresentation = presentation
        myName = name
        myWidth = width
        myHeight = height
    End Sub

    Public ReadOnly Property TextFrame() As PowerPointTextFrame
        Get
            Return myTextFrame
        End Get
    End Property

    Public Property Width() As Single
        Get
            Return myWidth
        End Get
        Set(ByVal value As Single)
            myWidth = value
            Changed()
        End Set
    End Property

    Public Property Height() As Single
        Get
            Return myHeight
        End Get
        Set(ByVal value As Single)
            myHeight = value
            Changed()
        End Set
    End Property

    Public Sub [Select]()
        myPresentation.SelectedShape = Me
    End Sub

    Friend Sub Changed()
        myPresentation.Changed()
    End Sub

    Public Overrides Function ToString() As String
        Dim content As String = myTextFrame.TextRange.Text
        If Picture IsNot Nothing Then
            content = Picture
        End If
        Return String.Format("{0} ({1:0} x {2:0}): {3}", myName, myWidth, myHeight, content.Replace(vbCr, " / "))
    End Function

End Class

Public Class PowerPointTextFrame

    Private ReadOnly myTextRange As PowerPointTextRange

    Friend Sub New(ByVal shape As PowerPointShape)
        myTextRange = New PowerPointTextRange(shape)
    End Sub

    Public ReadOnly Property TextRange() As PowerPointTextRange
        Get
            Return myTextRange
        End Get
    End Property

End Class

Public Class PowerPointTextRange

    Private ReadOnly myShape As PowerPointShape
    Private myText As String = String.Empty

    Friend Sub New(ByVal shape As PowerPointShape)
        myShape = shape
    End Sub

    Public Property Text() As String
        Get
            Return myText
        End Get
        Set(ByVal value As String)
            myText = value
            myShape.Changed()
        End Set
    End Property

End Class

Public Class PowerPointWindows

    Private ReadOnly myPresentation As PowerPointPresentation

    Friend Sub New(ByVal presentation As PowerPointPresentation)
        myPresentation = presentation
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As PowerPointWindow
        Get
            ' The index is ignored and a new window over this presentation is returned; PowerPoint
            ' instead returns the window at that index and raises an error for an index out of
            ' range.
            Return New PowerPointWindow(myPresentation)
        End Get
    End Property

End Class

Public Class PowerPointWindow

    Private ReadOnly myPresentation As PowerPointPresentation

    Friend Sub New(ByVal presentation As PowerPointPresentation)
        myPresentation = presentation
    End Sub

    Public ReadOnly Property View() As PowerPointWindow
        Get
            ' This returns the window itself; in PowerPoint, DocumentWindow.View returns a
            ' separate View object.
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Puts the picture on the clipboard into the selected shape, recorded by its size in pixels.
    ''' </summary>
    Public Sub Paste()
        myPresentation.SelectedShape.Picture = PictureText()
        myPresentation.Changed()
    End Sub

End Class
