Imports System.Threading

''' <summary>
''' Erzeugt die Vorschaubilder der Bilder nacheinander in einem Hintergrund-Thread.
''' </summary>
''' <remarks>
''' Vorschaubild oder Fehler werden im Thread der Anforderung übergeben, weil die Handler von
''' ThumbnailChanged Steuerelemente neu zeichnen.
''' </remarks>
Public Class ThumbnailGenerator

    ''' <summary>
    ''' Occupied hält die Erzeugung an, etwa während einer Veröffentlichung; Stopped lässt sie weiterlaufen.
    ''' </summary>
    Public Enum ProcessingState
        Stopped
        Occupied
    End Enum

    Private Class Request
        Public Image As ImageInfo
        Public MaxWidth As Integer
        Public MaxHeight As Integer
        Public Context As SynchronizationContext
    End Class

    Private Shared ReadOnly myInstance As New ThumbnailGenerator

    ''' <summary>
    ''' Der eine Generator des Programms.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As ThumbnailGenerator
        Get
            Return myInstance
        End Get
    End Property

    Private ReadOnly myLock As New Object
    ''' <summary>
    ''' Requests for shown images, served first and in the order they came.
    ''' </summary>
    Private ReadOnly myUrgentRequests As New List(Of Request)
    ''' <summary>
    ''' The other requests, served last in first out: a list requested from its last image to its
    ''' first is rendered from the top.
    ''' </summary>
    Private ReadOnly myRequests As New List(Of Request)
    Private myState As ProcessingState = ProcessingState.Stopped
    Private myWorker As Thread

    Private Sub New()
    End Sub

    Public Property State() As ProcessingState
        Get
            Return myState
        End Get
        Set(ByVal value As ProcessingState)
            SyncLock myLock
                myState = value
                Monitor.PulseAll(myLock)
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Reiht ein Bild zur Erzeugung seines Vorschaubildes ein. Ein schon eingereihtes Bild wird neu eingereiht.
    ''' </summary>
    ''' <param name="urgent">True für ein angezeigtes Bild; es kommt vor allen anderen an die Reihe.</param>
    Public Sub RequestThumbnail(ByVal image As ImageInfo, ByVal maxWidth As Integer, ByVal maxHeight As Integer, ByVal urgent As Boolean)
        If image Is Nothing Then
            Throw New ArgumentNullException("image")
        End If
        Dim item As New Request
        item.Image = image
        item.MaxWidth = maxWidth
        item.MaxHeight = maxHeight
        item.Context = SynchronizationContext.Current
        SyncLock myLock
            RemoveRequest(image)
            If urgent Then
                myUrgentRequests.Add(item)
            Else
                myRequests.Insert(0, item)
            End If
            If myWorker Is Nothing Then
                myWorker = New Thread(AddressOf Work)
                myWorker.IsBackground = True
                myWorker.Priority = ThreadPriority.BelowNormal
                myWorker.Start()
            End If
            Monitor.PulseAll(myLock)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Verwirft alle eingereihten Anforderungen.
    ''' </summary>
    Public Sub ClearRequests()
        SyncLock myLock
            myUrgentRequests.Clear()
            myRequests.Clear()
        End SyncLock
    End Sub

    Private Sub RemoveRequest(ByVal image As ImageInfo)
        myUrgentRequests.RemoveAll(Function(r) r.Image Is image)
        myRequests.RemoveAll(Function(r) r.Image Is image)
    End Sub

    Private Sub Work()
        While True
            Dim item As Request
            SyncLock myLock
                While myState = ProcessingState.Occupied OrElse myUrgentRequests.Count + myRequests.Count = 0
                    Monitor.Wait(myLock)
                End While
                Dim queue As List(Of Request) = If(myUrgentRequests.Count > 0, myUrgentRequests, myRequests)
                item = queue(0)
                queue.RemoveAt(0)
            End SyncLock
            If item.Image.Thumbnail Is Nothing AndAlso item.Image.ThumbnailException Is Nothing Then
                Dim thumbnail As Bitmap = Nothing
                Dim failure As Exception = Nothing
                Try
                    ' A 32-bit copy: Mono draws nothing of a 24-bit picture that fills its whole box.
                    Using rendered As Bitmap = item.Image.Render(item.MaxWidth, item.MaxHeight)
                        thumbnail = New Bitmap(rendered)
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
                Deliver(item, thumbnail, failure)
            End If
        End While
    End Sub

    Private Sub Deliver(ByVal item As Request, ByVal thumbnail As Bitmap, ByVal failure As Exception)
        Dim handOver As SendOrPostCallback = _
            Sub(state As Object)
                ' A request made while rendering (after a rotation, say) renders anew, so this result is dropped.
                SyncLock myLock
                    If myUrgentRequests.Exists(Function(r) r.Image Is item.Image) OrElse myRequests.Exists(Function(r) r.Image Is item.Image) Then
                        Return
                    End If
                End SyncLock
                If failure Is Nothing Then
                    item.Image.Thumbnail = thumbnail
                Else
                    item.Image.ThumbnailException = failure
                End If
            End Sub
        If item.Context Is Nothing Then
            handOver(Nothing)
        Else
            item.Context.Post(handOver, Nothing)
        End If
    End Sub

End Class
