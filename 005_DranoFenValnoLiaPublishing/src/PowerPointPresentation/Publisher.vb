' Builds a PowerPoint presentation through late-bound COM automation, one slide per published
' image after an opening title slide. The host calls Publish once per item; the call for index 0
' attaches to a running PowerPoint or starts one and adds the title slide. Each call then adds an
' image slide, fills its text placeholders, and pastes the scaled image into the picture
' placeholder through the clipboard. The call for the last index clears the clipboard.
' FinishPublishing releases the COM references held in the shared fields.
Imports System.IO
Namespace PowerPointPresentation
  Public Class Publisher
    Implements IPublisher

    Private myProject As ObjectModel.Project
    Private myParameters As New Parameters
    Private myPowerPoint, myPresentation As Object

    ''' <summary>
    ''' When RemoveDots is set, drops a dot directly before each carriage return and then every
    ''' trailing dot; "Foo.\rBar.." becomes "Foo\rBar". A dot before a line feed with no carriage
    ''' return is kept.
    ''' </summary>
    Private Function DotsRemoved(ByVal s As String) As String
      If myParameters.RemoveDots Then
        s = s.Replace("." & vbCr, vbCr)
        While s.EndsWith(".")
          s = s.Substring(0, s.Length - 1)
        End While
      End If
      Return s
    End Function

    ''' <summary>
    ''' Maps each Layouts value to the layout number passed to Slides.Add.
    ''' </summary>
    Private Function PowerPointLayout(ByVal layout As Layouts) As Integer
      Select Case layout
        Case Layouts.WithTitleDescriptionLeftImageRight
          Return 13
        Case Layouts.WithTitleImageLeftDescriptionRight
          Return 14
        Case Layouts.WithTitleDescriptionTopImageBottom
          Return 20
        Case Layouts.WithTitleImageTopDescriptionBottom
          Return 19
        Case Layouts.WithTitleImageOnly
          Return 16
        Case Layouts.WithoutTitleImageOnly
          Return 15
      End Select
    End Function

#Region "IPublisher-Interface"
    Public Property Project() As ObjectModel.Project Implements IPublisher.Project
      Get
        Return myProject
      End Get
      Set(ByVal value As ObjectModel.Project)
        myProject = value
      End Set
    End Property

    Public ReadOnly Property Parameters() As Parameters
      Get
        Return myParameters
      End Get
    End Property

    Public Overloads Function CreateParametersControl() As PublishStepBase Implements IPublisher.CreateParametersControl
      Return New ParametersControl
    End Function

    ''' <summary>
    ''' Does no work here: PowerPoint is opened by the first Publish call.
    ''' </summary>
    Public Function PreparePublishing(ByVal items As PublishingItemCollection) As Boolean Implements IPublisher.PreparePublishing
      Return True
    End Function

    Public Function Publish(ByVal item As PublishingItem, ByVal scaledImageStream As System.IO.MemoryStream, ByVal totalItems As Integer) As Boolean Implements IPublisher.Publish
      If item Is Nothing Then Throw New ArgumentNullException("item")
      If scaledImageStream Is Nothing Then Throw New ArgumentNullException("scaledImageStream")
      ' Setup relies on the item with index 0 arriving first, because myPresentation is only
      ' created here.
      If item.Index = 0 Then
        Try
          ' GetObject throws when no PowerPoint instance is running; the empty Catch lets the next
          ' line start one instead.
          myPowerPoint = GetObject(Nothing, "PowerPoint.Application")
        Catch
        End Try
        If myPowerPoint Is Nothing Then myPowerPoint = CreateObject("PowerPoint.Application", "")
        myPowerPoint.Visible = True
        myPresentation = myPowerPoint.Presentations.Add
        ' The title slide holds the project title in shape 1 and its cleaned description in shape
        ' 2.
        With myPresentation.Slides.Add(1, 1)
          .Shapes(1).TextFrame.TextRange.Text = DotsRemoved(Project.Title)
          .Shapes(2).TextFrame.TextRange.Text = DotsRemoved(Project.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks))
        End With
      End If
      Dim imageTitle As String
      Dim layout As Layouts = myParameters.Layout
      If myParameters.UseProjectTitleForMissingImageTitles And item.Image.Title.Length = 0 Then
        imageTitle = Project.Title
      Else
        imageTitle = item.Image.Title
      End If
      ' With an empty description, the slide drops to the image-only layout, and with an empty
      ' title as well, to the layout without a title, so the picture gets the freed space.
      If myParameters.MaximizeImageSpace Then
        If item.Image.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks).Length = 0 AndAlso myParameters.LayoutContainsDescription Then
          layout = Layouts.WithTitleImageOnly
        End If
        If imageTitle.Length = 0 And layout = Layouts.WithTitleImageOnly Then
          layout = Layouts.WithoutTitleImageOnly
        End If
      End If
      ' Slide 1 is the title slide, so item 0 goes to slide 2, item 1 to slide 3, and so on.
      With myPresentation.Slides.Add(item.Index + 2, PowerPointLayout(layout))
        .Select()
        Dim nextPosition As Integer
        ' The title placeholder, when present, is shape 1, and the other placeholders follow it;
        ' for WithTitleDescriptionLeftImageRight the text is shape 2 and the picture shape 3.
        If Parameters.LayoutContainsTitle(layout) Then
          'Title
          .Shapes(1).TextFrame.TextRange.Text = DotsRemoved(imageTitle)
          nextPosition = 2
        Else
          nextPosition = 1
        End If
        Dim pictureIndex, textIndex As Integer
        Select Case layout
          Case Layouts.WithTitleDescriptionLeftImageRight, Layouts.WithTitleDescriptionTopImageBottom
            pictureIndex = nextPosition + 1
            textIndex = nextPosition
          Case Layouts.WithTitleImageLeftDescriptionRight, Layouts.WithTitleImageTopDescriptionBottom
            pictureIndex = nextPosition
            textIndex = nextPosition + 1
          Case Else
            pictureIndex = nextPosition
            textIndex = nextPosition
        End Select
        If Parameters.LayoutContainsDescription(layout) Then
          'Description
          With .Shapes(textIndex)
            .TextFrame.TextRange.Text = DotsRemoved(item.Image.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks))
          End With
        End If
        Dim img As Image = Image.FromStream(scaledImageStream)
        Try
          'Picture
          With .Shapes(pictureIndex)
            ' Shrinks one side of the placeholder so it takes the image's aspect ratio without
            ' growing; a 400 by 300 placeholder and an 800 by 400 image give 0.5 < 0.75, so the
            ' height becomes 400 * 400 / 800 = 200.
            If img.Height / img.Width < .Height / .Width Then
              .Height = .Width * img.Height / img.Width
            Else
              .Width = .Height * img.Width / img.Height
            End If
            ' The selected placeholder is where View.Paste puts the clipboard image.
            .Select()
          End With

          My.Computer.Clipboard.SetImage(img)
          myPresentation.Windows(1).View.Paste()
        Finally
          img.Dispose()
        End Try
      End With
      ' Depends on totalItems matching the item count, or the clipboard is never cleared.
      If item.Index = totalItems - 1 Then
        My.Computer.Clipboard.Clear()
        myPresentation.Slides(1).Select()
      End If

      Return True
    End Function

    ''' <summary>
    ''' Runs whether or not publishing was aborted; PowerPoint and the presentation stay open, and
    ''' only the references are released and reset so a later run attaches again.
    ''' </summary>
    Public Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean) Implements IPublisher.FinishPublishing
      If myPresentation IsNot Nothing Then
        If Runtime.InteropServices.Marshal.IsComObject(myPresentation) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(myPresentation)
        myPresentation = Nothing
      End If
      If myPowerPoint IsNot Nothing Then
        If Runtime.InteropServices.Marshal.IsComObject(myPowerPoint) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(myPowerPoint)
        myPowerPoint = Nothing
      End If
    End Sub

    Public ReadOnly Property PublisherParameters() As PublisherParametersBase Implements IPublisher.PublisherParameters
      Get
        Return myParameters
      End Get
    End Property

    Public Sub QueryUserAfterPublishing(ByVal dialogParent As System.Windows.Forms.IWin32Window, ByVal wasAborted As Boolean) Implements IPublisher.QueryUserAfterPublishing

    End Sub

    Public ReadOnly Property EstimatedFinishingTimePercentage() As Integer Implements IPublisher.EstimatedFinishingTimePercentage
      Get
        Return 0
      End Get
    End Property

    ''' <summary>
    ''' Publish works on one shared presentation and the system clipboard.
    ''' </summary>
    Public ReadOnly Property SupportsMultithreading() As Boolean Implements IPublisher.SupportsMultithreading
      Get
        Return False
      End Get
    End Property

    Public ReadOnly Property WantsMetadataMessage() As String Implements IPublisher.WantsMetadataMessage
      Get
        Return "Die Ergebnisse fallen besser aus, wenn Sie Titel und Beschreibungen erfassen."
      End Get
    End Property

    Public ReadOnly Property MaxTitleLength() As Integer Implements IPublisher.MaxTitleLength
      Get
        Return 0
      End Get
    End Property

    Public ReadOnly Property MaxDescriptionLength() As Integer Implements IPublisher.MaxDescriptionLength
      Get
        Return 0
      End Get
    End Property
#End Region

  End Class
End Namespace
