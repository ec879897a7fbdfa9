' Moves one image a single step within the publishing order of all images in the project's
' sources. MoveImage finds the image's position via GetSortedImages and shifts its PublishingOrder
' and its neighbour's in opposite directions. Execute records in myMoved whether a step happened,
' and Undo depends on this because an image already at an end is left alone.
Namespace Commands
  ''' <summary>
  ''' Swaps an image with its neighbour in publishing order. Undo moves it one step the other way,
  ''' if Execute moved it.
  ''' </summary>
  Public Class ChangeImageOrder
    Inherits CommandBase

    Public Enum MoveDirection
      Up
      Down
    End Enum

    Private Sub MoveImage(ByVal up As Boolean)
      Dim currentIdx As Integer
      Dim sortedImages() As SortedImageInfo = Project.ImageSources.GetSortedImages(False)
      For i As Integer = 0 To sortedImages.Length - 1
        If sortedImages(i).Image Is myImage Then
          currentIdx = i
          Exit For
        End If
      Next
      If up Then
        ' At index 0 there is no upper neighbour, so nothing changes and myMoved stays False.
        If currentIdx > 0 Then
          Dim swappingImage As ImageInfo = sortedImages(currentIdx - 1).Image
          ' DeferStatisticsChanged is switched on for both images before either order changes and
          ' switched off only after both have changed. For example, if the orders are 5 for the
          ' image and 4 for the neighbour, moving up gives the image 4 and the neighbour 5.
          myImage.DeferStatisticsChanged = True
          swappingImage.DeferStatisticsChanged = True
          myImage.PublishingOrder -= 1
          swappingImage.PublishingOrder += 1
          myMoved = True
          myImage.DeferStatisticsChanged = False
          swappingImage.DeferStatisticsChanged = False
          Project.ImageSources.OnListChanged( _
                  New ImageSourceCollectionChangedEventArgs(myImage))
        End If
      Else
        ' Down mirrors the up case; the last image in the order has no lower neighbour.
        If currentIdx < sortedImages.Length - 1 Then
          Dim swappingImage As ImageInfo = sortedImages(currentIdx + 1).Image
          myImage.DeferStatisticsChanged = True
          swappingImage.DeferStatisticsChanged = True
          myImage.PublishingOrder += 1
          swappingImage.PublishingOrder -= 1
          myMoved = True
          myImage.DeferStatisticsChanged = False
          swappingImage.DeferStatisticsChanged = False
          Project.ImageSources.OnListChanged( _
                  New ImageSourceCollectionChangedEventArgs(myImage))
        End If
      End If
    End Sub


    Private myImage As ImageInfo
    Private myMoveUp As Boolean
    Private myMoved As Boolean
    Public Sub New(ByVal image As ImageInfo, ByVal direction As MoveDirection)
      If image Is Nothing Then
        Throw New ArgumentNullException("image")
      End If
      myImage = image
      myMoveUp = direction = MoveDirection.Up
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Bildreihenfolge ändern"
      End Get
    End Property

    Public Overrides Sub Execute()
      ' Reset before every run, so a redo is judged afresh rather than reusing an earlier result.
      myMoved = False
      MoveImage(myMoveUp)
    End Sub

    Public Overrides Sub Undo()
      If myMoved Then
        MoveImage(Not myMoveUp)
      End If
    End Sub
  End Class
End Namespace
