''' <summary>
''' A wizard step that runs a PublishingEngine over the project and mirrors its progress in a list
''' view, a progress bar, a status label and size and quality statistics. EnterStep creates the
''' engine, adds one list row per engine item in engine order, marks the thumbnail generator
''' occupied, starts the estimater and timer, and then starts publishing. From then on the engine's
''' events update the rows by item index and refresh the totals. When the engine reports it has
''' finished, the timer stops, the generator is set to stopped and forward navigation is allowed.
''' PublishingSuccessfullyFinished is raised only when there was no abort, no general error and no
''' item error. AllowAbort asks before aborting a running engine and refuses to leave while the
''' engine is running or finishing.
''' </summary>
Public Class PublishStepPublish
    Inherits PublishStepBase

#Region "Ereignisse für andere Klassen"
    ''' <summary>
    ''' Ereignis, das ausgelöst wird, wenn der Nutzer die Veröffentlichung erfolgreich abgeschlossen hat.
    ''' </summary>
    Public Event PublishingSuccessfullyFinished As EventHandler
    ''' <summary>
    ''' Löst das Ereignis <see cref="PublishingSuccessfullyFinished"/> aus.
    ''' </summary>
    Protected Sub OnPublishingSuccessfullyFinished()
        RaiseEvent PublishingSuccessfullyFinished(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Stays Nothing until EnterStep runs, and AllowAbort reads that as nothing to wait for.
    ''' Because it is WithEvents, assigning a new engine hooks up all the engine_ handlers below.
    ''' </summary>
    Private WithEvents engine As PublishingEngine
#End Region

#Region "Private Hilfsfunktionen"

    Private Sub ResizeListColumns()
        Dim W As Integer = 0
        For I As Integer = 1 To CListView.Columns.Count - 1
            W += CListView.Columns(I).Width
        Next
        ' Column 0 takes whatever width the other columns leave over. For example, with a client
        ' width of 600 and other columns of 100, 80, 60 and 60, column 0 becomes 300. With a
        ' single column the loop does not run and column 0 fills the whole width.
        CListView.Columns(0).Width = CListView.ClientRectangle.Width - W
    End Sub

#End Region

#Region "Steuerelemente"

    Private Sub PublishStepPublish_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ResizeListColumns()
    End Sub

#End Region

#Region "Veröffentlichungsmaschine ausleseren"

    Private Sub engine_Preparing(ByVal sender As Object, ByVal e As EventArgs) Handles engine.Preparing
        CStatus.Text = "Die Veröffentlichung wird vorbereitet."
    End Sub

    Private Sub engine_Publishing(ByVal sender As Object, ByVal e As EventArgs) Handles engine.Publishing
        CStatus.Text = "Die Veröffentlichung läuft."
    End Sub

    Private Sub engine_PublishingStateChanged(ByVal sender As Object, ByVal e As PublishingStateChangedEventArgs) _
            Handles engine.PublishingStateChanged
        ' The row index equals e.Item.Index only because EnterStep adds the rows in the same order
        ' as engine.Items. Sub-item 1 holds the folder, so 2, 3 and 4 are state, quality and size.
        With CListView.Items.Item(e.Item.Index)
            .StateImageIndex = e.Item.State
            .SubItems(2).Text = e.Item.StateText
            .SubItems(3).Text = e.Item.QualityText
            .SubItems(4).Text = e.Item.SizeText
            .EnsureVisible()
        End With
    End Sub

    Private estimater As New RemainingTimeEstimater

    Private Sub engine_ImageFinished(ByVal sender As Object, ByVal e As PublishingStateChangedEventArgs) _
            Handles engine.ImageFinished
        ' The fraction is a Double; for example, 3 of 12 finished gives 0.25. An empty result
        ' means there is no estimate yet.
        Dim _Remaining As String = estimater.RemainingTimeText(engine.FinishedItems / engine.Items.Count)
        If _Remaining.Length = 0 Then
            CStatus.Text = "Die Restdauer wird geschätzt."
        Else
            CStatus.Text = "Geschätzte Restdauer: " & _Remaining
        End If

        ' The bar counts finished items, but its maximum is set higher in EnterStep, so the bar
        ' stays short of full until PublishingFinished.
        CProgressBar.Value = engine.FinishedItems
        CPublishedImagesCount.Text = String.Format("{0:N0} von {1:N0}", engine.FinishedItems, engine.Items.Count)

        COriginalFileSize.Text = engine.OriginalFileSize.ToString("N0")
        CPublishedFileSize.Text = engine.PublishedFileSize.ToString("N0")
        If engine.OriginalFileSize > 0 Then
            ' For example, 2,500,000 published bytes against 10,000,000 original bytes shows "(25
            ' %)". While the original size is zero, the previous text is left as it is.
            CPublishedSizePercent.Text = String.Format("({0:N0} %)", engine.PublishedFileSize * 100 / engine.OriginalFileSize)
        End If

        CBestQuality.Text = PublishingItem.GetQualityText(engine.MaximalQuality)
        CWorstQuality.Text = PublishingItem.GetQualityText(engine.MinimalQuality)
        ' A negative average means no quality is available yet. The ± deviation is shown only once
        ' at least two items are finished.
        If engine.AverageQuality >= 0 Then
            If engine.FinishedItems < 2 Then
                CAverageQuality.Text = String.Format("{0:N0} %", engine.AverageQuality)
            Else
                CAverageQuality.Text = String.Format("{0:N0} ± {1:N0} %", engine.AverageQuality, engine.QualityStandardDeviation)
            End If
        End If
    End Sub

    Private Sub engine_Finishing(ByVal sender As Object, ByVal e As EventArgs) Handles engine.Finishing
        CStatus.Text = "Die Veröffentlichung wird abgeschlossen."
    End Sub

    Private Sub engine_PublishingFinished(ByVal sender As Object, ByVal e As EventArgs) Handles engine.PublishingFinished
        ' Uhr ausschalten
        CTimer.Enabled = False
        ' The bar is filled to the end whatever the outcome, which also covers the finishing share
        ' reserved in EnterStep.
        CProgressBar.Value = CProgressBar.Maximum
        ' Ereignis auslösen
        If engine.AbortRequested Then
            CStatus.Text = "Die Veröffentlichung wurde abgebrochen."
            CProgressBar.Visible = False
        ElseIf engine.GeneralError IsNot Nothing Then
            CStatus.Text = "Die Veröffentlichung endete mit einem Fehler."
        Else
            ' Only a run with zero item errors raises the success event.
            Select Case engine.Items.ErrorCount
                Case 0
                    CStatus.Text = "Die Veröffentlichung wurde erfolgreich abgeschlossen."
                    OnPublishingSuccessfullyFinished()
                Case 1
                    CStatus.Text = "Die Veröffentlichung endete mit einem Fehler."
                Case Else
                    CStatus.Text = String.Format("Die Veröffentlichung endete mit {0:N0} Fehlern.", engine.Items.ErrorCount)
            End Select
        End If
        ' Vorwärts navigieren
        CanGoForward = True
        ' This undoes the Occupied state that EnterStep set before publishing started.
        DranoFen.ValnoLia.ObjectModel.ThumbnailGenerator.Instance.State _
            = DranoFen.ValnoLia.ObjectModel.ThumbnailGenerator.ProcessingState.Stopped
        ' The error dialog comes after the status text and navigation are updated, so the step is
        ' already in its final state behind the dialog.
        If engine.GeneralError IsNot Nothing Then
            MessageBox.Show(Me, engine.GeneralError.Message, _
                            ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

    Private Sub CTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTimer.Tick
        ' The timer is only enabled after a non-empty item list has been set up, and this check
        ' repeats that condition.
        If engine.Items.Count > 0 Then
            CElapsedTime.Text = estimater.ElapsedTimeText
            CElapsedTime.Update()
        End If
    End Sub

    Private Sub CListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CListView.DoubleClick
        If CListView.SelectedIndices.Count > 0 Then
            ' The selected row index is used directly as the engine item index, which relies on
            ' the row order matching engine.Items.
            With engine.Items.Item(CListView.SelectedIndices.Item(0))
                If Not .Exception Is Nothing Then
                    MessageBox.Show(Me, "Der aufgetretene Fehler war: " & .Exception.Message, _
                                    ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        End If
    End Sub

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return "Veröffentlichen"
        End Get
    End Property

    Public Overrides Sub EnterStep()
        MyBase.EnterStep()
        ' Rückwärts navigation verbieten
        CanGoBack = False
        CStatus.Text = "Die Veröffentlichung wird vorbereitet."
        ' Update repaints right away, so the status text is visible while the engine is being
        ' constructed.
        Update()
        engine = New PublishingEngine(PublishingState.Project, PublishingState.Publisher, Me.ParentForm)
        ' Statuszeilen des ListView auffüllen
        If engine.Items.Count = 0 Then
            CStatus.Text = "Das Projekt enthält nichts zu Veröffentlichendes."
            CanGoForward = True
            Return
        End If
        DranoFen.ValnoLia.ObjectModel.ThumbnailGenerator.Instance.State _
            = DranoFen.ValnoLia.ObjectModel.ThumbnailGenerator.ProcessingState.Occupied
        For Each _Item As PublishingItem In engine.Items
            ' Listenzeile schreiben
            Dim _lvi As New ListViewItem(System.IO.Path.GetFileName(_Item.Image.FileName))
            _lvi.StateImageIndex = _Item.State
            Dim _Directory As System.IO.DirectoryInfo = New System.IO.FileInfo(_Item.Image.FileName).Directory
            Dim _Parent As System.IO.DirectoryInfo = _Directory.Parent
            If _Parent Is Nothing Then
                _lvi.SubItems.Add(_Directory.FullName)
            Else
                _lvi.SubItems.Add(_Directory.Name + " in " + _Parent.FullName)
            End If
            _lvi.SubItems.Add(_Item.StateText)
            _lvi.SubItems.Add(_Item.QualityText)
            _lvi.SubItems.Add(_Item.SizeText)
            ' In die Liste einfügen
            CListView.Items.Add(_lvi)
        Next
        ' Maximum des Fortschrittbalkens setzen
        CProgressBar.Maximum = engine.Items.Count * (1 + PublishingState.Publisher.EstimatedFinishingTimePercentage / 100)
        CStatus.Text = "Die Veröffentlichung startet."
        Update()
        ' Stoppuhr starten
        estimater.Start()
        CTimer.Enabled = True
        ' Veröffentlichung starten
        engine.StartPublishing()
    End Sub

    ''' <summary>
    ''' Returns True only when no engine exists or the engine is neither running nor finishing.
    ''' </summary>
    Public Overrides Function AllowAbort() As Boolean
        If engine Is Nothing Then Return True

        If engine.IsRunning Then
            ' Once an abort has been requested, the user is not asked again and leaving is refused
            ' silently.
            If Not engine.AbortRequested Then
                If MessageBox.Show(Me, "Soll die Veröffentlichung abgebrochen werden?", FriendlyName, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CTimer.Enabled = False
                    ' IsRunning is checked again because publishing may have ended while the
                    ' question was open.
                    If engine.IsRunning Then
                        CStatus.Text = "Es wird auf den Abbruch der laufenden Prozesse gewartet."
                        engine.AbortPublishing()
                    End If
                End If
            End If
            ' Leaving is refused even after the abort is confirmed, so the step stays while the
            ' engine still reports itself as running.
            Return False
        ElseIf engine.IsFinishing Then
            CStatus.Text = "Es wird auf den Abschluss der Veröffentlichung gewartet."
            Return False
        End If
        Return True
    End Function

End Class
