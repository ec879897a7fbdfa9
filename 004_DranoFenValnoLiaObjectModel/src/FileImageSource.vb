''' <summary>
''' Wraps one image file as an image source. The image is either passed in ready-made or created
''' from Path the first time LoadImages runs. Its StatisticsChanged event is relayed through the
''' WithEvents field, so listeners of the source hear about changes to that one image. FirstImage,
''' LastImage and GetAllImages all hand back that same image.
''' </summary>
Public Class FileImageSource

  Inherits ImageSourceBase

  Public Sub New()
  End Sub

  Public Sub New(ByVal path As String)
    MyBase.New(path)
  End Sub

  Public Sub New(ByVal image As ImageInfo)
    MyBase.New(image.FileName)
    ' Assigning the WithEvents field hooks the relay handler. The base constructor has already
    ' made the image's FileName the Path, and throws if that name is empty.
    myImage = image
  End Sub

  Private Sub myImage_StatisticsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.StatisticsChanged
    OnStatisticsChanged()
  End Sub

  Private WithEvents myImage As ImageInfo

  Public Property Image() As ImageInfo
    Get
      Return myImage
    End Get
    Set(ByVal value As ImageInfo)
      If value Is Nothing Then
        Throw New ArgumentNullException("Image")
      End If
      myImage = value
      ' Replacing the image changes the totals, so listeners are told. WithEvents detaches the
      ' previous image's handler automatically.
      OnStatisticsChanged()
    End Set
  End Property

  Public Overrides Sub LoadImages()
    ' A loaded or assigned image is kept; only a missing one is created from Path.
    If myImage Is Nothing Then
      myImage = New ImageInfo(Path)
    End If
  End Sub

  Public Overrides Function GetAllImages() As ImageInfo()
    ' "Dim result(0)" gives a one-element array. Before LoadImages on a path-only source, that
    ' element is Nothing.
    Dim result(0) As ImageInfo
    result(0) = myImage
    Return result
  End Function

  Public Overrides ReadOnly Property SourceTypeName() As String
    Get
      Return "Bild"
    End Get
  End Property

  Public Overrides ReadOnly Property IsContainer() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property FirstImage() As ImageInfo
    Get
      Return myImage
    End Get
  End Property

  Public Overrides ReadOnly Property LastImage() As ImageInfo
    Get
      Return myImage
    End Get
  End Property

  Public Overrides ReadOnly Property Statistics() As ImageStatistics
    Get
      If myImage Is Nothing Then
        ' With no image yet, empty statistics are returned rather than Nothing.
        Return New ImageStatistics
      Else
        Return myImage.Statistics
      End If
    End Get
  End Property
End Class
