Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms
Imports DranoFen.ValnoLia.ObjectModel


''' <summary>
''' Represents the method of publishing.
''' </summary>
''' <remarks></remarks>
Public Class PublishingEngine

#Region "Private members and events"

#Region "Background workers"
    ''' <summary>
    ''' Argument for the prepare worker. Both values are required, so a missing one fails here
    ''' rather than later on the worker thread.
    ''' </summary>
    Private Class PrepareWorkerParameters

#Region "Private members"
        Private myPublisher As IPublisher
        Private myItems As PublishingItemCollection
#End Region

#Region "Constructors"
        Public Sub New(ByVal publisher As IPublisher, ByVal items As PublishingItemCollection)

            If publisher Is Nothing Then Throw New ArgumentNullException("publisher")
            If items Is Nothing Then Throw New ArgumentOutOfRangeException("items")

            Me.myPublisher = publisher
            Me.myItems = items

        End Sub
#End Region

#Region "Properties"
        Public ReadOnly Property Publisher() As IPublisher
            Get
                Return Me.myPublisher
            End Get
        End Property
        Public ReadOnly Property Items() As PublishingItemCollection
            Get
                Return Me.myItems
            End Get
        End Property
#End Region

    End Class
    ''' <summary>
    ''' Argument for one image worker run. TotalItems is the full item count, not the number still
    ''' queued, so the publisher sees the same total for every item.
    ''' </summary>
    Private Class ImageWorkerParameters

#Region "Private members"
        Private myItem As PublishingItem
        Private myPublisher As IPublisher
        Private myTotalItems As Integer
#End Region

#Region "Constructors"
        Public Sub New(ByVal item As PublishingItem, ByVal publisher As IPublisher, ByVal totalItems As Integer)

            If item Is Nothing Then Throw New ArgumentNullException("item")
            If publisher Is Nothing Then Throw New ArgumentNullException("publisher")
            If totalItems < 0 Then Throw New ArgumentOutOfRangeException("totalItems")

            Me.myItem = item
            Me.myPublisher = publisher
            Me.myTotalItems = totalItems

        End Sub
#End Region

#Region "Properties"
        Public ReadOnly Property Item() As PublishingItem
            Get
                Return Me.myItem
            End Get
        End Property
        Public ReadOnly Property Publisher() As IPublisher
            Get
                Return Me.myPublisher
            End Get
        End Property
        Public ReadOnly Property TotalItems() As Integer
            Get
                Return Me.myTotalItems
            End Get
        End Property
#End Region

    End Class
    ''' <summary>
    ''' Argument for the finish worker. Aborted tells the publisher whether the run ended early; a
    ''' failed preparation always passes True.
    ''' </summary>
    Private Class FinishWorkerParameters
        Inherits PrepareWorkerParameters

#Region "Private members"
        Private myAborted As Boolean
#End Region

#Region "Constructors"
        Public Sub New(ByVal publisher As IPublisher, ByVal items As PublishingItemCollection, ByVal aborted As Boolean)
            MyBase.New(publisher, items)
            Me.myAborted = aborted
        End Sub
#End Region

#Region "Properties"
        Public ReadOnly Property Aborted() As Boolean
            Get
                Return Me.myAborted
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Handed to the image scaler so that each compression result is written to the item being
    ''' processed.
    ''' </summary>
    Private Class ScalerEventBroker
        Implements IScalerEventBroker

#Region "Private members"
        Private myWorker As BackgroundWorker
        Private myItem As PublishingItem
#End Region

#Region "Constructors"
        Public Sub New(ByVal worker As BackgroundWorker, ByVal item As PublishingItem)
            If worker Is Nothing Then Throw New ArgumentNullException("worker")
            If item Is Nothing Then Throw New ArgumentNullException("item")
            Me.myWorker = worker
            Me.myItem = item
        End Sub
#End Region

#Region "IScalerEventBroker implementation"

        ''' <summary>
        ''' Only the item is updated here. No worker progress event is raised, so listeners see the
        ''' new quality and size with the next state report.
        ''' </summary>
        Public Sub ReportProgress(ByVal compressionRatio As Integer, ByVal size As Long) Implements IScalerEventBroker.ReportProgress

            Me.myItem.Quality = compressionRatio
            Me.myItem.Size = size

        End Sub
#End Region

    End Class
#End Region

#Region "Events"
    ''' <summary>
    ''' Occurs if the underlying background worker runs asynchronuously.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Preparing As EventHandler
    Protected Sub OnPreparing()
        RaiseEvent Preparing(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Occurs if the engine is ready for publishing.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Publishing As EventHandler
    Protected Sub OnPublishing()
        RaiseEvent Publishing(Me, EventArgs.Empty)
    End Sub
    Public Event PublishingStateChanged As EventHandler(Of PublishingStateChangedEventArgs)
    Protected Sub OnPublishingStateChanged(ByVal e As PublishingStateChangedEventArgs)
        If e Is Nothing Then Throw New ArgumentNullException("e")
        RaiseEvent PublishingStateChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Occurs if an image finished.
    ''' </summary>
    ''' <remarks>Not all images have passed through all stages if this event raises.</remarks>
    Public Event ImageFinished As EventHandler(Of PublishingStateChangedEventArgs)
    Protected Sub OnImageFinished(ByVal e As PublishingStateChangedEventArgs)
        If e Is Nothing Then Throw New ArgumentNullException("e")
        RaiseEvent ImageFinished(Me, e)
    End Sub
    ''' <summary>
    ''' Occurs if the publishing is about to finish.
    ''' </summary>
    ''' <remarks>All images have passed through all stages if this event raises.</remarks>
    Public Event Finishing As EventHandler
    Protected Sub OnFinishing()
        RaiseEvent Finishing(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Occurs when the engine synchronuously finishes.
    ''' </summary>
    ''' <remarks>All images have passed through all stages if this event raises.</remarks>
    Public Event PublishingFinished As EventHandler
    Protected Sub OnPublishingFinished()
        RaiseEvent PublishingFinished(Me, EventArgs.Empty)
    End Sub
#End Region

    Private WithEvents PrepareWorker As New BackgroundWorker
    Private WithEvents FinishWorker As New BackgroundWorker
    Private imageWorkers() As BackgroundWorker
    Private myItems As New PublishingItemCollection
    Private queue As New Queue(Of PublishingItem)
    ''' <summary>
    ''' Counts only items that were published; the quality statistics divide by this number.
    ''' </summary>
    Private myFinishedItems As Integer
    Private myPublisher As IPublisher
    Private myAborted As Boolean
    Private myIsRunning As Boolean
    Private myIsFinishing As Boolean
    Private myGeneralError As Exception
    ' This member represents the sum of the size of all original images in bytes.
    Private myOriginalFileSize As Long
    ' This member represents the sum of the size of all the published images in bytes.
    Private myPublishedFileSize As Long
    ' This member represents the minimum of the quality result.
    ' If no item has yet been published successfully, this member holds a values that is smaller than zero.
    Private myMinimalQuality As Integer = -1
    ' This member represents the maximum of the quality result.
    ' If no item has yet been published successfully, this member holds a values that is smaller than zero.
    Private myMaximalQuality As Integer = -1
    ' This member represents the sum of the quality result property of all publishing items.
    Private myQualitySum As Integer
    ' This member represents the sum of the squares of the quality result property of all publishing items.
    Private myQualitySquaresSum As Long
    ' This member represents the parent of the dialog, if the publisher wishes to show a dialog.
    Private myDialogParent As IWin32Window

    ''' <summary>
    ''' The error is stored before the event is raised so that PublishingFinished handlers can
    ''' already read GeneralError.
    ''' </summary>
    Private Sub YieldError(ByVal ex As Exception)
        Me.myGeneralError = ex
        OnPublishingFinished()
    End Sub
    ''' <summary>
    ''' Runs on the thread that started the workers, like the completion handlers that call it. A
    ''' worker whose completion handler is running already counts as idle, so it picks up the next
    ''' queued item.
    ''' </summary>
    Private Sub DispatchWork()
        Dim pending As Boolean = False
        For Each imageWorker As BackgroundWorker In Me.imageWorkers
            If imageWorker.IsBusy Then
                pending = True
            Else
                ' After an abort no new item is started; items already running stop at their next
                ' stage check.
                If (Not myAborted) AndAlso (Me.queue.Count > 0) Then
                    pending = True
                    imageWorker.RunWorkerAsync(New ImageWorkerParameters(Me.queue.Dequeue, Me.myPublisher, Me.myItems.Count))
                End If
            End If
        Next
        ' False only when no worker is busy and nothing was started, which means the queue is
        ' empty or the run was aborted.
        Me.myIsRunning = pending
    End Sub
    ''' <summary>
    ''' Raises Finishing and starts the publisher's final step with the current aborted flag.
    ''' </summary>
    Private Sub StartFinishing()
        ' Set before Finishing is raised so that handlers already see IsFinishing as True.
        Me.myIsFinishing = True
        OnFinishing()

        ' Step to synchronuous finish
        Me.FinishWorker.RunWorkerAsync(New FinishWorkerParameters(Me.myPublisher, Me.myItems, Me.myAborted))
    End Sub
#End Region

#Region "Prepare methods"

    ''' <summary>
    ''' Preparation runs off the UI thread. An exception is returned as the result instead of being
    ''' thrown, so the completion handler can tell success (Nothing) from failure.
    ''' </summary>
    Private Sub PrepareWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PrepareWorker.DoWork

        ' Set thread priority
        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal

        Try

            With DirectCast(e.Argument, PrepareWorkerParameters)
                .Publisher.PreparePublishing(.Items)
            End With

            e.Result = Nothing

        Catch ex As Exception
            e.Result = ex
        End Try

    End Sub
    Private Sub PrepareWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PrepareWorker.RunWorkerCompleted

        If e.Result Is Nothing Then

            ' Fill queue
            For Each item As PublishingItem In Me.myItems
                ' Items are queued in collection order, which is the sorted order built by the
                ' constructor.
                Me.queue.Enqueue(item)
            Next

            ' Publishing is raised before any image worker is started.
            OnPublishing()
            Me.DispatchWork()

            ' With nothing to publish, or after an abort during preparation, no worker was
            ' started, so no completion handler will start the finish stage.
            If Not Me.myIsRunning Then Me.StartFinishing()

        Else

            ' A failed preparation skips all image work and goes straight to the finish stage with
            ' the aborted flag set.
            Me.myGeneralError = DirectCast(e.Result, Exception)
            Me.myAborted = True
            Me.StartFinishing()

        End If

    End Sub

#End Region

#Region "ImageBackgroundWorker event handlers"
    ''' <summary>
    ''' Worker to prepare one image.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Because of the possibility of multithreading, the member of the publishing item become immutable from this stage.</remarks>
    Private Sub ImageBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim image As Bitmap = Nothing
        Dim data As MemoryStream = Nothing

        ' Set thread priority
        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal

        Dim worker As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        Dim parameters = DirectCast(e.Argument, ImageWorkerParameters)

        Try

            ' Render image
            If Not Me.myAborted Then
                ' Each stage change is reported with the item as user state; ProgressChanged turns
                ' it into PublishingStateChanged on the starting thread.
                parameters.Item.State = PublishingItemState.Imaging
                worker.ReportProgress(0, parameters.Item)
                ' The rendered size is the smaller of the image's own limit and the publisher's
                ' absolute limit, e.g. limits of 2000 and 1600 pixels give 1600.
                Try
                    ' If reaching a limit overwrite
                    image = parameters.Item.Image.Render( _
                        Math.Min(parameters.Item.Image.Limits.MaxPublishedWidth, parameters.Publisher.PublisherParameters.AbsoluteMaximumWidthInPixel), _
                        Math.Min(parameters.Item.Image.Limits.MaxPublishedHeight, parameters.Publisher.PublisherParameters.AbsoluteMaximumHeightInPixel) _
                    )
                Catch
                    ' A rendering failure aborts the whole run, not just this item. Rethrowing
                    ' lets the outer handler record the exception on the item.
                    Me.myAborted = True
                    Throw
                End Try
            End If

            If Not Me.myAborted Then
                Try

                    parameters.Item.State = PublishingItemState.Compressing
                    worker.ReportProgress(0, parameters.Item)

                    ' Prepare scaling by reducing file size and quality step by step or completely
                    Dim scaler As New ImageScaler()
                    ' The target size is again the smaller of the image limit and the publisher
                    ' limit, e.g. 500 KB and 300 KB give 300 KB.
                    scaler.MinimalUpperFileSizeInKB = Math.Min(parameters.Item.Image.Limits.MaxPublishedSizeInKB, parameters.Publisher.PublisherParameters.AbsoluteMaximumKB)
                    ' Equal minimal and maximal upper sizes give the scaler a single target size.
                    scaler.MaximalUpperFileSizeInKB = scaler.MinimalUpperFileSizeInKB
                    ' A minimal quality of 0 lets the scaler lower the quality as far as needed to
                    ' reach the target size.
                    scaler.MinimalQuality = 0

                    ' Assign scaler event broker
                    scaler.Broker = New ScalerEventBroker(worker, parameters.Item)

                    ' Scale image
                    data = scaler.GetScaledPictureStream(image)

                Catch
                    ' As with rendering, a compression failure stops the dispatching of further
                    ' items.
                    Me.myAborted = True
                    Throw
                Finally
                    image.Dispose()
                End Try
            ElseIf image IsNot Nothing Then
                ' Aborted after rendering: the rendered bitmap is not compressed, only released.
                image.Dispose()
            End If

            ' With a multithreaded publisher the item is published on this worker thread.
            ' Otherwise the stream is passed on and published in the completion handler on the
            ' starting thread, one item at a time.
            If parameters.Publisher.SupportsMultithreading Then

                ' If publisher supports multithreading, publish it here

                If Not Me.myAborted Then
                    parameters.Item.State = PublishingItemState.Publishing
                    worker.ReportProgress(0, parameters.Item)
                End If

                If Not Me.myAborted Then
                    Try
                        ' Publish returning False aborts the run in the same way as an exception,
                        ' but leaves no exception on the item.
                        If Not parameters.Publisher.Publish(parameters.Item, data, parameters.TotalItems) Then Me.myAborted = True
                    Catch
                        Me.myAborted = True
                        Throw
                    Finally
                        ' The stream is disposed as soon as Publish returns, so a publisher must
                        ' not keep it.
                        data.Dispose()
                    End Try
                End If

                ' An item that skipped stages because of an abort ends as Aborted; an exception
                ' caught below overrides this with Failed.
                If Me.myAborted Then
                    parameters.Item.State = PublishingItemState.Aborted
                Else
                    parameters.Item.State = PublishingItemState.Finished
                End If

            Else

                ' If publisher does not support multithreading, publish it later

                parameters.Item.State = PublishingItemState.Publishing
                ' The stream stays open on the item; the completion handler disposes it after
                ' publishing.
                parameters.Item.ScaledImageStream = data

            End If

        Catch ex As Exception
            ' Assigning Exception also switches the item's state to Failed.
            parameters.Item.Exception = ex
        End Try

        ' The final report is sent even after a failure, so listeners always see the item's last
        ' state.
        worker.ReportProgress(100, parameters.Item)
        ' DoWork catches its own exceptions, so the result carries the item rather than an error.
        e.Result = parameters.Item

    End Sub
    Private Sub ImageBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        OnPublishingStateChanged(New PublishingStateChangedEventArgs(DirectCast(e.UserState, PublishingItem)))
    End Sub
    ''' <summary>
    ''' Runs on the thread that started the worker. It publishes for single-threaded publishers,
    ''' adds the item to the statistics, starts the next item and starts the finish stage once
    ''' nothing is left.
    ''' </summary>
    Private Sub ImageBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Dim item = DirectCast(e.Result, PublishingItem)

        ' Items with an exception are left out of the finished count and all statistics.
        If item.Exception Is Nothing Then

            If Not Me.myPublisher.SupportsMultithreading Then

                ' If publisher does not support multithreading, publish it here

                If Not Me.myAborted Then
                    Try
                        ' Publish returning False counts as an abort.
                        Me.myAborted = Not Me.myPublisher.Publish(item, item.ScaledImageStream, Me.myItems.Count)
                    Catch ex As Exception
                        Me.myAborted = True
                        item.Exception = ex
                    Finally
                        ' The stream was created by the image worker and belongs to the item up to
                        ' this point.
                        item.ScaledImageStream.Dispose()
                    End Try
                ElseIf item.ScaledImageStream IsNot Nothing Then
                    ' Aborted before publishing: the stream is only released.
                    item.ScaledImageStream.Dispose()
                End If

                If Me.myAborted Then
                    item.State = PublishingItemState.Aborted
                Else
                    item.State = PublishingItemState.Finished
                End If

                ' The final state is reported here because the worker's last report was sent while
                ' the item was still in Publishing state.
                OnPublishingStateChanged(New PublishingStateChangedEventArgs(item))

            End If

        End If

        ' An aborted or unpublished item adds nothing to the count and the statistics either.
        If item.State = PublishingItemState.Finished Then

            ' Increment finished items
            Me.myFinishedItems += 1

            ' Add up file size
            Me.myOriginalFileSize += item.Image.OriginalImageSize

            ' Add up published size
            Me.myPublishedFileSize += item.Size

            ' Fetch minimal or maximal quality result property
            If (Me.myMinimalQuality < 0) Or (item.Quality < Me.myMinimalQuality) Then Me.myMinimalQuality = item.Quality
            ' A negative value means no quality has been recorded yet, so the first item sets both
            ' the minimum and the maximum.
            If (Me.myMaximalQuality < 0) Or (item.Quality > Me.myMaximalQuality) Then Me.myMaximalQuality = item.Quality

            ' Add up quality sum and quality squares sum
            Me.myQualitySum += item.Quality
            ' Squares are summed as a Long; with qualities up to 100 each square is at most
            ' 10,000.
            Me.myQualitySquaresSum += CLng(item.Quality) * CLng(item.Quality)

        End If

        ' Dispatching first updates IsRunning, which both the ImageFinished handlers and the
        ' finish check below rely on.
        Me.DispatchWork()
        OnImageFinished(New PublishingStateChangedEventArgs(item))

        ' Failed items are never counted as finished, so the count alone may not reach the total.
        ' The run also ends here once no worker is busy and nothing more was started.
        If (Me.myFinishedItems = Me.myItems.Count) Or (Not Me.myIsRunning) Then

            ' Call back finish event if the last image finished
            Me.StartFinishing()

        End If

    End Sub
#End Region

#Region "Finish methods"
    ''' <summary>
    ''' The publisher's final step runs off the UI thread. As in preparation, an exception is
    ''' returned as the result.
    ''' </summary>
    Private Sub FinishWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles FinishWorker.DoWork

        ' Set thread priority
        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal

        Try

            With DirectCast(e.Argument, FinishWorkerParameters)
                myPublisher.FinishPublishing(.Items, .Aborted)
            End With

            e.Result = Nothing

        Catch ex As Exception
            e.Result = ex
        End Try

    End Sub
    ''' <summary>
    ''' On success PublishingFinished is raised before the publisher may ask the user anything. On
    ''' failure only the error is reported and no question is asked.
    ''' </summary>
    Private Sub FinishWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles FinishWorker.RunWorkerCompleted
        If e.Result Is Nothing Then
            OnPublishingFinished()
            Me.myPublisher.QueryUserAfterPublishing(Me.myDialogParent, Me.myAborted)
        Else
            YieldError(DirectCast(e.Result, Exception))
        End If
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Creates a new instance of this class.
    ''' </summary>
    ''' <param name="project">An instance of the project class that holds all information.</param>
    ''' <param name="publisher">The publisher class implementation.</param>
    ''' <param name="dialogParent">The parent for the eventual dialog by the publisher.</param>
    ''' <remarks>If the publisher does not implement a dialog, this parameter is inmaterial.</remarks>
    Public Sub New(ByVal project As Project, ByVal publisher As IPublisher, ByVal dialogParent As IWin32Window)

        If project Is Nothing Then Throw New ArgumentNullException("project")
        If publisher Is Nothing Then Throw New ArgumentNullException("publisher")

        Me.myDialogParent = dialogParent

        ' Store publisher
        Me.myPublisher = publisher

        ' Initialize background workers (number depends on multithreading)
        Dim threads As Integer
        ' There is one worker per processor when the publisher can publish in parallel. Otherwise
        ' a single worker is used, which also makes imaging sequential, because the next item is
        ' dispatched only after the previous one has been published.
        If publisher.SupportsMultithreading Then
            threads = Environment.ProcessorCount
        Else
            threads = 1
        End If
        ' ReDim takes the upper bound, so this yields exactly threads elements.
        ReDim imageWorkers(threads - 1)
        For i As Integer = 0 To threads - 1
            imageWorkers(i) = New BackgroundWorker()
            With imageWorkers(i)
                .WorkerReportsProgress = True
                ' The workers sit in an array, which cannot be declared WithEvents, so their
                ' handlers are attached here.
                AddHandler .DoWork, AddressOf ImageBackgroundWorker_DoWork
                AddHandler .ProgressChanged, AddressOf ImageBackgroundWorker_ProgressChanged
                AddHandler .RunWorkerCompleted, AddressOf ImageBackgroundWorker_RunWorkerCompleted
            End With
        Next

        ' Initialize items
        For Each sortedImage As SortedImageInfo In project.ImageSources.GetSortedImages(True)
            ' The index is the position in the sorted order, starting at 0.
            myItems.Add(New PublishingItem(sortedImage.Image, myItems.Count))
        Next

    End Sub
#End Region

    ''' <summary>
    ''' This collection represents all items to be published.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Items() As PublishingItemCollection
        Get
            Return myItems
        End Get
    End Property

    ''' <summary>
    ''' Clears any earlier abort request before starting. If the prepare worker is still busy,
    ''' RunWorkerAsync throws and the error is reported through YieldError.
    ''' </summary>
    Public Sub StartPublishing()

        Me.myAborted = False
        Me.myIsRunning = True

        Try
            OnPreparing()
            Me.PrepareWorker.RunWorkerAsync(New PrepareWorkerParameters(Me.myPublisher, Me.myItems))
        Catch ex As Exception
            ' Only a start that failed leaves the engine idle; a running preparation counts as
            ' running.
            Me.myIsRunning = False
            YieldError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' If an unexpected, general condition occured, this member holds the exceptition.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Item-specific errors will not occur here, they can be read from its item.</remarks>
    Public ReadOnly Property GeneralError() As Exception
        Get
            Return myGeneralError
        End Get
    End Property

    Public ReadOnly Property FinishedItems() As Integer
        Get
            Return myFinishedItems
        End Get
    End Property
    ''' <summary>
    ''' Fetches the sum of the original file size of all original images of all successfully published items in bytes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An original image file is not successfully published if: <list>
    ''' <item>its image vanished meanwhile</item>
    ''' <item>its image was decayed meanwhile</item>
    ''' <item>its image size increased meanwhile</item>
    ''' <item>an exception occured while rendering</item>
    ''' <item>an exception occured while compressing</item>
    ''' <item>the publisher has not been able to publish the item</item>
    ''' </list></remarks>
    Public ReadOnly Property OriginalFileSize() As Long
        Get
            Return Me.myOriginalFileSize
        End Get
    End Property
    ''' <summary>
    ''' Fetches the sum of the size of all published items bytes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An image's published size is not determined if: <list>
    ''' <item>image rendering was not successful</item>
    ''' <item>compressing was not successful</item>
    ''' <item>the publisher has not been able to publish the item.</item>
    ''' </list></remarks>
    Public ReadOnly Property PublishedFileSize() As Long
        Get
            Return Me.myPublishedFileSize
        End Get
    End Property
    ''' <summary>
    ''' Fetches the minimum of the quality of all items that have been successfully published.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An items's quality is not determined if: <list>
    ''' <item>image rendering was not successful</item>
    ''' <item>compressing was not successful.</item>
    ''' </list>
    ''' If no item has been successfully published, this property fetches (-1).</remarks>
    Public ReadOnly Property MinimalQuality() As Integer
        Get
            Return Me.myMinimalQuality
        End Get
    End Property
    ''' <summary>
    ''' Fetches the maximum of the quality of all items that have been successfully published.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An items's quality is not determined if: <list>
    ''' <item>image rendering was not successful</item>
    ''' <item>compressing was not successful.</item>
    ''' </list>
    ''' If no item has been successfully published, this property fetches (-1).</remarks>
    Public ReadOnly Property MaximalQuality() As Integer
        Get
            Return Me.myMaximalQuality
        End Get
    End Property
    ''' <summary>
    ''' Fetches the average of the quality of all items that have been successfully published.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An items's quality is not determined if: <list>
    ''' <item>image rendering was not successful</item>
    ''' <item>compressing was not successful.</item>
    ''' </list>
    ''' If no item has been successfully published, this property fetches (-1).</remarks>
    Public ReadOnly Property AverageQuality() As Double
        Get
            ' -1 signals that no item has finished yet.
            If Me.myFinishedItems = 0 Then
                Return -1
            Else
                Return Me.myQualitySum / Me.myFinishedItems
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fetches the standard deviation of the quality of all items that have been successfully published.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>An items's quality is not determined if: <list>
    ''' <item>image rendering was not successful</item>
    ''' <item>compressing was not successful.</item>
    ''' </list>
    ''' If less than two items have been successfully published, this property fetches (-1).</remarks>
    Public ReadOnly Property QualityStandardDeviation() As Double
        Get

            ' The formula below divides by n(n-1), which is zero for a single item.
            If Me.myFinishedItems < 2 Then Return -1

            Dim n As Double = Me.myFinishedItems
            Dim s As Double = Me.myQualitySum
            Dim q As Double = Me.myQualitySquaresSum

            ' Sample standard deviation from running sums: sqrt((n*q - s*s) / (n*(n-1))). For
            ' qualities 80 and 90, n=2, s=170 and q=14500, giving sqrt(100/2), about 7.07.
            Return Math.Sqrt((n * q - s * s) / (n * n - n))

        End Get
    End Property

    ''' <summary>
    ''' Only sets the flag. Running workers check it between stages, and DispatchWork starts no
    ''' further items.
    ''' </summary>
    Public Sub AbortPublishing()
        Me.myAborted = True
    End Sub

    Public ReadOnly Property AbortRequested() As Boolean
        Get
            Return myAborted
        End Get
    End Property


    Public ReadOnly Property IsRunning() As Boolean
        Get
            Return myIsRunning
        End Get
    End Property
    ''' <summary>
    ''' Determines, whether the engine finishes at the moment.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsFinishing() As Boolean
        Get
            Return Me.myIsFinishing
        End Get
    End Property

End Class
