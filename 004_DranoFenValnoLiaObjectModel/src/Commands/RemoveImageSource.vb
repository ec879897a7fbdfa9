' Removes one image source from the project and reinserts it at its old index on undo. Execute
' saves all publishing orders, picks an image to focus afterwards, removes the source, and can
' optionally raise ListChanged for that image. Undo reinserts the source, restores the saved
' orders, expands it, and can optionally notify with its first image.
' ConvertFoldersToFileImageSources uses the flags to silence both notifications.
Namespace Commands
  Public Class RemoveImageSource
    Inherits CommandBase

    Private source As ImageSourceBase
    Private removeIndex As Integer

    Public Sub New(ByVal imageSource As ImageSourceBase)
      If imageSource Is Nothing Then
        Throw New ArgumentNullException("imageSource")
      End If
      source = imageSource
    End Sub

    Public Sub New(ByVal imageSource As ImageSourceBase, _
                   ByVal raiseListChangedOnExecute As Boolean, _
                   ByVal raiseListChangedOnUndo As Boolean)
      If imageSource Is Nothing Then
        Throw New ArgumentNullException("imageSource")
      End If
      source = imageSource
      myRaiseListChangedOnExecute = raiseListChangedOnExecute
      myRaiseListChangedOnUndo = raiseListChangedOnUndo
    End Sub

    Private memory As PublishingOrderMemory
    Private myRaiseListChangedOnExecute As Boolean = True
    Private myRaiseListChangedOnUndo As Boolean = True

    Public Overrides Sub Execute()
      memory = New PublishingOrderMemory(Project)
      memory.SavePublishingOrders()
      With Project.ImageSources
        If .Contains(source) Then
          removeIndex = .IndexOf(source)
          myFocusImage = Nothing
          Dim images() As SortedImageInfo = .GetSortedImages(False)
          Dim foundSource As Boolean = False

          ' The focus image is the first image in sorted order that comes after the removed
          ' source's images. For example, with sources A, B and C sorted in that order, removing B
          ' focuses the first image of C.
          For Each sii As SortedImageInfo In images
            If sii.Source Is source Then
              foundSource = True
            Else
              If foundSource Then
                myFocusImage = sii.Image
                Exit For
              End If
            End If
          Next
          ' Otherwise the focus goes to the last image of another source.
          If myFocusImage Is Nothing Then
            For Each sii As SortedImageInfo In images
              ' This loop keeps overwriting, so it ends on the last image of another source. If
              ' every image belongs to the removed source, the focus stays Nothing.
              If sii.Source IsNot source Then myFocusImage = sii.Image
            Next
          End If

          .Remove(source)
          If myRaiseListChangedOnExecute Then
            .OnListChanged( _
                New ImageSourceCollectionChangedEventArgs(myFocusImage))
          End If
        Else
          Throw New ArgumentException( _
            "source must be a member of the Project's ImageSources list.", _
            "source")
        End If
      End With
    End Sub

    Public Overrides Sub Undo()
      With Project.ImageSources
        .Insert(removeIndex, source)
        memory.RestorePublishingOrders()
        ' After undo the restored source is shown expanded, whatever its state was before removal.
        source.IsExpanded = True
        If myRaiseListChangedOnUndo Then
          .OnListChanged( _
                            New ImageSourceCollectionChangedEventArgs(source.FirstImage))
        End If
      End With
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return String.Format("Bildquelle entfernen ({0})", source.Path)
      End Get
    End Property

    ''' <summary>
    ''' Recomputed on every Execute and used only for the execute notification.
    ''' </summary>
    Private myFocusImage As ImageInfo
  End Class
End Namespace
