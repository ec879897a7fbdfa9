''' <summary>
''' Represents a directory as an image source backed by an ImageInfoCollection. LoadImages rebuilds
''' that list from the image files in Path. The collection raises StatisticsChanged on every insert,
''' remove or clear and whenever a member image changes, and this class forwards it as its own
''' event. Statistics come from the collection's cached totals. RemoveImage and InsertAt edit the
''' list by position, so they raise the event too.
''' </summary>
Public Class FolderImageSource

  Inherits ImageSourceBase

  Private Sub myImages_StatisticsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImages.StatisticsChanged
    OnStatisticsChanged

  End Sub

  Private WithEvents myImages As ImageInfoCollection


  Public Sub New()
    MyBase.New()
    myImages = New ImageInfoCollection
  End Sub

  Public Sub New(ByVal path As String)
    MyBase.New(path)
    myImages = New ImageInfoCollection
  End Sub

  Public ReadOnly Property Images() As ImageInfoCollection
    Get
      Return myImages
    End Get
  End Property

  Public Overrides Sub LoadImages()
    ' Clearing first keeps a reload from duplicating entries. The clear and each Add below each
    ' raise StatisticsChanged.
    myImages.Clear()
    ' GetFiles lists only files directly in the folder, not in subfolders. IsImage then keeps only
    ' files with a known image extension.
    For Each item As String In IO.Directory.GetFiles(Path)
      If IsImage(item) Then
        myImages.Add(New ImageInfo(item))
      End If
    Next
  End Sub

  Public Overrides Function GetAllImages() As ImageInfo()
    ' The upper bound is Count - 1, so an empty folder gives "Dim images(-1)", an empty array.
    Dim images(myImages.Count - 1) As ImageInfo
    myImages.CopyTo(images, 0)
    Return images
  End Function

  Public Overrides ReadOnly Property SourceTypeName() As String
    Get
      Return "Ordner"
    End Get
  End Property

  Public Overrides ReadOnly Property IsContainer() As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Returns the image's position, or -1 when the image is not in the list.
  ''' </summary>
  Default Public ReadOnly Property IndexOf(ByVal image As ImageInfo) As Integer
    Get
      Return myImages.IndexOf(image)
    End Get
  End Property

  Public Sub RemoveImage(ByVal index As Integer)
    myImages.RemoveAt(index)
  End Sub

  Public Sub InsertAt(ByVal index As Integer, ByVal image As ImageInfo)
    myImages.Insert(index, image)
  End Sub

  Public Overrides ReadOnly Property FirstImage() As ImageInfo
    Get
      If myImages.Count = 0 Then
        Return Nothing
      Else
        Return myImages(0)
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property LastImage() As ImageInfo
    Get
      If myImages.Count = 0 Then
        Return Nothing
      Else
        Return myImages(myImages.Count - 1)
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property Statistics() As ImageStatistics
    Get
      Return myImages.Statistics
    End Get
  End Property
End Class
