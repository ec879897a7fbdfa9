''' <summary>
''' A list of ImageInfo that relays changes and caches combined statistics. The insert, set, remove
''' and clear overrides attach or detach the handler on member images. Each of them then drops the
''' cache and raises StatisticsChanged. A member image's own change takes the same path through
''' StatisticsChangedHandler. Statistics are rebuilt lazily by accumulating every item's statistics.
''' </summary>
Public Class ImageInfoCollection

  Inherits Collections.ObjectModel.Collection(Of ImageInfo)

  Implements IStatisticsProvider

  Public Event StatisticsChanged As EventHandler Implements IStatisticsProvider.StatisticsChanged

  Protected Sub OnStatisticsChanged() Implements IStatisticsProvider.OnStatisticsChanged
    ' Dropping the cache forces Statistics to recompute on its next read.
    myStatistics = Nothing
    RaiseEvent StatisticsChanged(Me, EventArgs.Empty)
  End Sub

  Private Sub StatisticsChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub ClearItems()
    ' Handlers must be detached while the items are still enumerable. Otherwise images dropped
    ' from the list would keep notifying this collection.
    For Each item As ImageInfo In Me
      RemoveHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    Next
    MyBase.ClearItems()
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ImageInfo)
    MyBase.InsertItem(index, item)
    AddHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub RemoveItem(ByVal index As Integer)
    ' The item is read before removal because afterwards the index points at the next item.
    RemoveHandler Me(index).StatisticsChanged, AddressOf StatisticsChangedHandler
    MyBase.RemoveItem(index)
    OnStatisticsChanged()
  End Sub

  Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ImageInfo)
    RemoveHandler Me(index).StatisticsChanged, AddressOf StatisticsChangedHandler
    MyBase.SetItem(index, item)
    AddHandler item.StatisticsChanged, AddressOf StatisticsChangedHandler
    OnStatisticsChanged()
  End Sub

  Private myStatistics As ImageStatistics

  Public ReadOnly Property Statistics() As ImageStatistics Implements IStatisticsProvider.Statistics
    Get
      ' Nothing marks the cache stale. An empty list yields a fresh ImageStatistics with nothing
      ' accumulated.
      If myStatistics Is Nothing Then
        myStatistics = New ImageStatistics
        For Each item As ImageInfo In Me
          myStatistics.Accumulate(item.Statistics)
        Next
      End If
      Return myStatistics
    End Get
  End Property

End Class
