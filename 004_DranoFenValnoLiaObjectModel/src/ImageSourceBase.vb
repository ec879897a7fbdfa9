' Abstract base for image sources, with XmlInclude naming both subclasses so XML serialization
' accepts them where the base type is declared. It holds the required Path and an IsExpanded flag
' with its own change event. It also provides the extension test used when scanning folders.
' Subclasses supply the images, type name, container flag and statistics, and call
' OnStatisticsChanged to notify listeners. The interface's OnStatisticsChanged is implemented
' privately and simply forwards there.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization

<XmlInclude(GetType(FileImageSource)), XmlInclude(GetType(FolderImageSource))> _
Public MustInherit Class ImageSourceBase

  Implements IStatisticsProvider

  Public Event IsExpandedChanged As EventHandler

  Protected Sub OnIsExpandedChanged()
    RaiseEvent IsExpandedChanged(Me, EventArgs.Empty)
  End Sub

  Public Event StatisticsChanged As EventHandler Implements IStatisticsProvider.StatisticsChanged

  Protected Sub OnStatisticsChanged()
    RaiseEvent StatisticsChanged(Me, EventArgs.Empty)
  End Sub

  Private Sub OnIStatisticsProvider_StatisticsChanged() Implements ObjectModel.IStatisticsProvider.OnStatisticsChanged
    OnStatisticsChanged()
  End Sub

  ''' <summary>
  ''' Leaves Path as Nothing until the setter assigns it.
  ''' </summary>
  Protected Sub New()
  End Sub

  Protected Sub New(ByVal path As String)
    MyBase.New()
    ' Both Nothing and an empty string are rejected with ArgumentNullException.
    If String.IsNullOrEmpty(path) Then
      Throw New ArgumentNullException("path")
    End If
    myPath = path
  End Sub

  Private myPath As String

  Public Property Path() As String
    Get
      Return myPath
    End Get
    Set(ByVal value As String)
      If String.IsNullOrEmpty(value) Then
        Throw New ArgumentNullException("value")
      End If
      myPath = value
    End Set
  End Property

  Public ReadOnly Property Description() As String
    Get
      ' Joins the subclass's type name, a colon and the path, for example "Ordner: " followed by
      ' the folder path.
      Return SourceTypeName & ": " & myPath
    End Get
  End Property

  Public Shared Function IsImage(ByVal fileName As String) As Boolean
    ' Lowercasing with the invariant culture lets ".JPG" match ".jpg". A name without an extension
    ' gives an empty string and returns False.
    Select Case IO.Path.GetExtension(fileName).ToLower(CultureInfo.InvariantCulture)
      Case ".bmp", ".gif", ".jpg", ".jpeg", ".png", ".tif", ".tiff"
        Return True
      Case Else
        Return False
    End Select
  End Function


  Public MustOverride Sub LoadImages()
  Public MustOverride Function GetAllImages() As ImageInfo()

  Public MustOverride ReadOnly Property SourceTypeName() As String
  Public MustOverride ReadOnly Property IsContainer() As Boolean

  Public MustOverride ReadOnly Property FirstImage() As ImageInfo
  Public MustOverride ReadOnly Property LastImage() As ImageInfo

  ''' <summary>
  ''' Sources start out expanded.
  ''' </summary>
  Private myIsExpanded As Boolean = True

  Public Property IsExpanded() As Boolean
    Get
      Return myIsExpanded
    End Get
    Set(ByVal value As Boolean)
      ' The event fires only on an actual change, so setting the same value twice raises nothing.
      If value <> myIsExpanded Then
        myIsExpanded = value
        OnIsExpandedChanged()
      End If
    End Set
  End Property

  Public MustOverride ReadOnly Property Statistics() As ImageStatistics Implements IStatisticsProvider.Statistics

End Class
