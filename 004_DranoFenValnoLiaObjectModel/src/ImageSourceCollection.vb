''' <summary>
''' Top-level list of image sources. It keeps one publishing order across all their images, counts
''' images and images with missing metadata, and caches combined statistics. Like
''' ImageInfoCollection, it hooks each source's StatisticsChanged on insert or set, unhooks it on
''' remove or clear, and drops its cache on every change. GetSortedImages flattens all images, sorts
''' them stably by PublishingOrder and renumbers them from 0. During the renumbering it records
''' statistics events instead of raising them, then raises at most one. The Statistics getter calls
''' GetSortedImages first, so totals are gathered only after the order is normalized.
''' </summary>
Public Class ImageSourceCollectionChangedEventArgs

  Inherits EventArgs

  Public Sub New(ByVal focusImage As ImageInfo)
    myFocusImage = focusImage
  End Sub

  Private myFocusImage As ImageInfo

  Public ReadOnly Property FocusImage() As ImageInfo
    Get
      Return myFocusImage
    End Get
  End Property

End Class

''' <summary>
''' Pairs an image with the source it came from. Both arguments are required.
''' </summary>
Public Class SortedImageInfo

  Public Sub New(ByVal source As ImageSourceBase, ByVal image As ImageInfo)
    If source Is Nothing Then
      Throw New ArgumentNullException("source")
    End If
    If image Is Nothing Then
      Throw New ArgumentNullException("image")
    End If

    mySource = source
    myImage = image
  End Sub

  Private mySource As ImageSourceBase

  Public ReadOnly Property Source() As ImageSourceBase
    Get
      Return mySource
    End Get
  End Property

  Private myImage As ImageInfo

  Public ReadOnly Property Image() As ImageInfo
    Get
      Return myImage
    End Get
  End Property

End Class

Public Class ImageSourceCollection

  Inherits Collections.ObjectModel.Collection(Of ImageSourceBase)

  Implements IStatisticsProvider

  Public Event StatisticsChanged As EventHandler Implements IStatisticsProvider.StatisticsChanged

  Public Sub OnStatisticsChanged() Implements IStatisticsProvider.OnStatisticsChanged
    ' While recording, the change is only noted. The cache is cleared later, when the deferred
    ' call arrives with recording off.
    If myRecordOnlyOnStatisticsChanged Then
      myRaiseStatisticsChangedDeferred = True
    Else
      myStatistics = Nothing
      RaiseEvent StatisticsChanged(Me, EventArgs.Empty)
    End If
  End Sub

  Public Event ListChanged As EventHandler(Of ImageSourceCollectionChangedEventArgs)

  Friend Sub OnListChanged(ByVal e As ImageSourceCollectionChangedEventArgs)
    If e Is Nothing Then
      Throw New ArgumentNullException("e")
    End If
    RaiseEvent ListChanged(Me, e)
  End Sub


  Private Sub StatisticsChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
    OnStatisticsChanged()
  End Sub

  ''' <summary>
  ''' Counts images marked Publish whose Title or Description is blank after trimming. Unpublished
  ''' images are never counted.
  ''' </summary>
  Public Function UnfilledMetadataCount() As Integer

    Dim count As Integer

    For Each source As ImageSourceBase In Me
      For Each image As ImageInfo In source.GetAllImages
        If image.Publish Then
          If image.Title.Trim.Length = 0 Or image.Description.Trim.Length = 0 Then
            count += 1
          End If
        End If
      Next
    Next

    Return count
  End Function

  ''' <summary>
  ''' Counts every entry from GetAllImages, published or not.
  ''' </summary>
  Public Function ImageCount() As Integer

    Dim count As Integer

    For Each source As ImageSourceBase In Me
      count += source.GetAllImages.Length
    Next

    Return count
  End Function

  ''' <summary>
  ''' Sort key that breaks PublishingOrder ties by position in the flattened list, making List.Sort
  ''' stable. Example: A (order 5), B (order 2) and C (order 5) at positions 0, 1 and 2 sort to B,
  ''' A, C and are renumbered 0, 1, 2.
  ''' </summary>
  Private Structure SortImageInfo

    Implements System.IComparable

    Public Info As SortedImageInfo
    Public OriginalIndex As Integer

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

      Dim target As SortImageInfo = DirectCast(obj, SortImageInfo)

      If Info.Image.PublishingOrder = target.Info.Image.PublishingOrder Then
        Return OriginalIndex.CompareTo(target.OriginalIndex)
      Else
        Return Info.Image.PublishingOrder.CompareTo(target.Info.Image.PublishingOrder)
      End If
    End Function

  End Structure

  ''' <summary>
  ''' These flags mean, in order: record instead of raise, an event is pending, and a deferred event
  ''' is being raised right now.
  ''' </summary>
  Private myRecordOnlyOnStatisticsChanged As Boolean
  Private myRaiseStatisticsChangedDeferred As Boolean
  Private myRaisingStatisticsChangedDeferred As Boolean

  Public Function GetSortedImages(ByVal publishedOnly As Boolean) As SortedImageInfo()

    Dim orderedImages As New List(Of SortImageInfo)
    Dim index As Integer = 0
    Dim count As Integer

    For Each source As ImageSourceBase In Me
      For Each image As ImageInfo In source.GetAllImages
        Dim entry As SortImageInfo
        entry.Info = New SortedImageInfo(source, image)
        entry.OriginalIndex = index
        orderedImages.Add(entry)
        index += 1
        ' This count sizes the result array, so it uses the same filter as the copy loop below.
        If image.Publish Or Not publishedOnly Then
          count += 1
        End If
      Next
    Next

    orderedImages.Sort()

    ' Setting PublishingOrder may raise statistics events. These are only recorded here, then
    ' raised at most once. A listener that sorts again while the event is raised only records
    ' its changes, which the next call raises: while an image sits in two sources for a moment,
    ' as when a folder is converted, every renumbering changes it.
    myRecordOnlyOnStatisticsChanged = True
    index = 0
    For Each item As SortImageInfo In orderedImages
      ' The structure is copied by For Each, but Info is a reference, so this sets the shared
      ' ImageInfo itself.
      item.Info.Image.PublishingOrder = index
      index += 1
    Next
    myRecordOnlyOnStatisticsChanged = False
    If myRaiseStatisticsChangedDeferred AndAlso Not myRaisingStatisticsChangedDeferred Then
      ' The pending flag is cleared before raising. A nested sort started from a handler then
      ' leaves it set again, and the next call raises it.
      myRaiseStatisticsChangedDeferred = False
      myRaisingStatisticsChangedDeferred = True
      OnStatisticsChanged()
      myRaisingStatisticsChangedDeferred = False
    End If

    ' Sized to count - 1, so when nothing matches the result is an empty array.
    Dim result(count - 1) As SortedImageInfo
    Dim i As Integer
    For Each item As SortImageInfo In orderedImages
      If item.Info.Image.Publish Or Not publishedOnly Then
        result(i) = item.Info
        i += 1
      End If
    Next

    Return result
  End Function

  Private myStatistics As ImageStatistics

  Public ReadOnly Property Statistics() As ImageStatistics Implements IStatisticsProvider.Statistics
    Get
      If myStatistics Is Nothing Then
        ' Normalizes publishing order first. Any event this raises clears myStatistics, which is
        ' then rebuilt just below.
        GetSortedImages(False)
        myStatistics = New ImageStatistics
        For Each source As ImageSourceBase In Me
          myStatistics.Accumulate(source.Statistics)
        Next
      End If
      Return myStatistics
    End Get
  End Property


  Protected Overrides Sub ClearItems()
    ' Handlers are detached while the sources are still enumerable, before the base clears them.
    For Each item As ImageSourceBase In Me
      RemoveHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    Next
    MyBase.ClearItems()
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ImageSourceBase)
    MyBase.InsertItem(index, item)
    AddHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub RemoveItem(ByVal index As Integer)
    ' The source is read before removal because the index then points at the next source.
    RemoveHandler Me(index).StatisticsChanged, AddressOf StatisticsChangedHandler
    MyBase.RemoveItem(index)
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ImageSourceBase)
    RemoveHandler Me(index).StatisticsChanged, AddressOf StatisticsChangedHandler
    MyBase.SetItem(index, item)
    AddHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    OnStatisticsChanged()
  End Sub

End Class
