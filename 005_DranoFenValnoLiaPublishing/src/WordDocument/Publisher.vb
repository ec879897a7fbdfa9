Namespace WordDocument
    ''' -----------------------------------------------------------------------------
    ''' Project	 : DranoFen.ValnoLia.Publishing
    ''' Class	 : WordDocument.Publisher
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Veröffentlicht in Microsoft Word.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class Publisher
        Implements IPublisher

#Region " Member-Variablen "

        Private myProject As ObjectModel.Project
        Private myParameters As New Parameters()
        ''' <summary>
        ''' Set while handling the item with Index 0 and released in FinishPublishing. Publish
        ''' dereferences it for every later item, so item 0 must come first.
        ''' </summary>
        Private myWord As Object ' Word wird spät gebunden angesprochen.
        ''' <summary>
        ''' Holds the previous item's title for the duplicate check. It starts empty, and empty
        ''' titles are never written, so the first real title is never suppressed.
        ''' </summary>
        Private myLastPictureTitle As String = String.Empty

#End Region

#Region " Properties "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt das Projekt zurück, in dessen Namen der Publisher läuft.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Property Project() As DranoFen.ValnoLia.ObjectModel.Project Implements IPublisher.Project
            Get
                Return myProject
            End Get
            Set(ByVal Value As DranoFen.ValnoLia.ObjectModel.Project)
                myProject = Value
            End Set
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt die Veröffentlichungsparameter zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property Parameters() As Parameters
            Get
                Return myParameters
            End Get
        End Property

#End Region

#Region " Methoden "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Erstellt das Einstellungsdialog.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Function CreateParametersControl() As DranoFen.ValnoLia.Publishing.PublishStepBase Implements IPublisher.CreateParametersControl
            Return New ParametersControl()
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Löst den Veröffentlichungsvorgang aus (optional).
        ''' </summary>
        ''' <param name="items">Die zu veröffentlichenden Bilder.</param>
        ''' -----------------------------------------------------------------------------
        Public Function PreparePublishing(ByVal items As DranoFen.ValnoLia.Publishing.PublishingItemCollection) As Boolean Implements DranoFen.ValnoLia.Publishing.IPublisher.PreparePublishing
            ' Always succeeds. Word is opened in Publish when the item with Index 0 arrives, not
            ' here.
            Return True
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Diese Methode wird für jedes zu veröffentlichende Bild aufgerufen. Der Parameter
        ''' scaledImage enthält hierbei die komprimierte Version des Bildes, jedoch mit dem 
        ''' Dateiname ohne Dateiendung (wird von DataPublisher automatisch angepasst).
        ''' </summary>
        ''' <param name="item">Die Bild-Informationen.</param>
        ''' <param name="scaledImageStream">Die komprimierte Version des Bildes.</param>
        ''' <param name="totalItems">Die Anzahl von zu veröffentlichenden Bildern.</param>
        ''' <returns>Wenn true, werden die Inhalte in scaledImage automatisch gelöscht und 
        ''' die Publish-Funktion erneut für das nächste Bild aufgerufen, andernfalls wird
        ''' der scaledImage nicht gelöscht und Publish wird nicht erneut aufgerufen.</returns>
        ''' -----------------------------------------------------------------------------
        Public Function Publish(ByVal item As DranoFen.ValnoLia.Publishing.PublishingItem, _
                                ByVal scaledImageStream As System.IO.MemoryStream, _
                                ByVal totalItems As Integer) As Boolean Implements DranoFen.ValnoLia.Publishing.IPublisher.Publish

            ' Both arguments are checked before Word is touched, so a null argument never leaves a
            ' half-built document.
            If (item Is Nothing) Then
                Throw New ArgumentNullException("item")
            End If
            If (scaledImageStream Is Nothing) Then
                Throw New ArgumentNullException("scaledImageStream")
            End If

            ' Beim ersten Bild:
            If (item.Index = 0) Then
                ' PREPARE PUBLISHING
                ' Beim ersten Bild fängt die Veröffentlichung an:

                ' Zuerst versuchen, Word wiederzufinden, falls es gerade läuft:
                Try
                    ' Without a path, GetObject attaches to a running Word and throws if none is
                    ' running. The exception is swallowed so that myWord stays Nothing and
                    ' CreateObject starts a new instance.
                    myWord = GetObject(, "Word.Application")
                Catch
                End Try

                ' Word zum Laufen bringen, falls nicht schon laufend:
                If myWord Is Nothing Then myWord = CreateObject("Word.Application")
                ' Word stays visible and running after the run. FinishPublishing releases the
                ' reference and never closes Word.
                myWord.Visible = True

                ' Hat der User eine Vorlage angegeben?
                If myParameters.TemplateName.Length = 0 Then
                    ' Nein
                    myWord.Documents.Add()
                Else
                    ' Ja:
                    myWord.Documents.Add(myParameters.TemplateName)
                End If

                ' Dort reinschreiben, wo der Cursor ist:
                Dim VSelection As Object = myWord.Selection
                ' Style is set before TypeText so the typed text takes that style.
                VSelection.Style() = myParameters.StyleProjectTitle
                VSelection.TypeText(myProject.Title)
                VSelection.TypeParagraph()
                ' The description paragraph is only written when the cleaned text is non-empty, so
                ' an empty description adds no blank paragraph.
                If myProject.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks).Length > 0 Then
                    VSelection.Style() = myParameters.StyleProjectDescription
                    VSelection.TypeText(myProject.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks))
                    VSelection.TypeParagraph()
                End If

                ' Eine neue Tabelle einfügen:
                Dim VRange As Object
                VRange = VSelection.Range
                ' The table starts with one row and two columns. It grows because moving right
                ' past its last cell appends a row.
                VSelection.Tables.Add(VRange, 1L, 2L)
                VSelection = Nothing
            Else    ' Bild-Nr. > 0
                ' Zur nächsten Zelle gehen:
                myWord.Selection.MoveRight(Unit:=12)
            End If ' Bilder- oder Projekt-Objekt veröffentlichen?

            ' Cursor selektieren:
            Dim VCurrentSelection As Object = myWord.Selection

            ' Zuerst Titel, aber nur, wenn a) vorhanden und b) es noch nicht veröffentlicht 
            ' wurde (ist der Titel des letzten Bild anders).
            If (item.Image.Title.Length > 0 AndAlso _
                    (String.CompareOrdinal(item.Image.Title, myLastPictureTitle) <> 0 _
                    Or Not myParameters.IgnoreDuplicatePictureTitles)) Then
                VCurrentSelection.Style = myParameters.StyleImageTitle
                VCurrentSelection.TypeText(Text:=item.Image.Title)
                ' Eine Zelle nach Rechts gehen
                VCurrentSelection.MoveRight(Unit:=12)
                ' The second move skips the right cell of the title row. The title gets a row to
                ' itself, and the picture row starts in the left column.
                VCurrentSelection.MoveRight(Unit:=12)
            End If ' Ist Bild-Titel?
            ' Updated even when the title is empty or was skipped, so the check only ever compares
            ' with the item directly before. With duplicates ignored, the titles "A", "A", "B" are
            ' written for the first and third item only. "A", "", "A" writes "A" twice.
            myLastPictureTitle = item.Image.Title

            ' Ist Bild, muss nochmals nach Linker und Rechter Position unterschieden werden:
            If myParameters.PicturesInLeftColumn Then
                ' Bild einfügen:
                VCurrentSelection.Style = myParameters.StyleImageDescription
                ' Each image replaces whatever is on the clipboard, then it is pasted at the
                ' selection.
                Using picture As System.Drawing.Image = System.Drawing.Image.FromStream(scaledImageStream)
                    My.Computer.Clipboard.SetImage(picture)
                    VCurrentSelection.Paste()
                End Using
                ' Eine Zelle nach Rechts gehen
                VCurrentSelection.MoveRight(Unit:=12)

                ' ImageDescription
                VCurrentSelection.Style = myParameters.StyleImageDescription
                ' The picture is in the left cell, so the description goes into the right cell of
                ' the same row.
                VCurrentSelection.TypeText(Text:=item.Image.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks))

            Else
                ' Links Beschriftung einfügen:
                VCurrentSelection.Style = myParameters.StyleImageDescription
                ' The description is in the left cell, and the picture follows in the right cell.
                VCurrentSelection.TypeText(Text:=item.Image.GetCleanedDescription(myParameters.RemoveDuplicateParagraphMarks))

                ' Zur nächsten Zelle gehen
                VCurrentSelection.MoveRight(Unit:=12)

                ' Dann erst einfügen (sonst geht die Text-Ausrichtung verloren):

                ' Now the picture itself:
                VCurrentSelection.Style = myParameters.StyleImageDescription
                Using picture As System.Drawing.Image = System.Drawing.Image.FromStream(scaledImageStream)
                    My.Computer.Clipboard.SetImage(picture)
                    VCurrentSelection.Paste()
                End Using
            End If ' Ist Bild links platziert?

            ' Am Ende Selection freigeben:
            VCurrentSelection = Nothing

            ' Letztes Bild?
            If (item.Index = totalItems - 1) Then
                ' Ja:
                My.Computer.Clipboard.Clear()
                ' Unit 6 is wdStory, which moves the selection to the start of the document.
                myWord.Selection.HomeKey(Unit:=6) ' nach oben springen
            End If ' Ist letztes Bild?

            ' Mit dem nächsten Bild fortfahren.
            Return True
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Beendet den Veröffentlichungsvorgang (optional).
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean) Implements IPublisher.FinishPublishing

            ' Word frei geben:
            If Not myWord Is Nothing Then
                ' Drops every runtime reference to the Word object. Setting the field to Nothing
                ' turns a second call into a no-op.
                If System.Runtime.InteropServices.Marshal.IsComObject(myWord) Then
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(myWord)
                End If
                myWord = Nothing
            End If
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt die Veröffentlichungsparameter zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property PublisherParameters() As DranoFen.ValnoLia.Publishing.PublisherParametersBase Implements IPublisher.PublisherParameters
            Get
                Return myParameters
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' wird nach dem Veröffentlichungsvorgang aufgerufen.
        ''' </summary>
        ''' <param name="dialogParent">Die Parent-Form.</param>
        ''' -----------------------------------------------------------------------------
        Public Sub QueryUserAfterPublishing(ByVal dialogParent As System.Windows.Forms.IWin32Window, ByVal wasAborted As Boolean) Implements IPublisher.QueryUserAfterPublishing
        End Sub
#End Region

#Region " Properties "

        Public ReadOnly Property EstimatedFinishingTimePercentage() As Integer Implements IPublisher.EstimatedFinishingTimePercentage
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property SupportsMultithreading() As Boolean Implements DranoFen.ValnoLia.Publishing.IPublisher.SupportsMultithreading
            Get
                ' Publish depends on a single Word selection, the shared clipboard and items
                ' arriving in index order, so calls cannot run in parallel.
                Return False
            End Get
        End Property

        Public ReadOnly Property WantsMetadataMessage() As String Implements IPublisher.WantsMetadataMessage
            Get
                Return "Die Ergebnisse fallen besser aus, wenn Sie Titel und Beschreibungen erfassen."
            End Get
        End Property

        Public ReadOnly Property MaxTitleLength() As Integer Implements IPublisher.MaxTitleLength
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property MaxDescriptionLength() As Integer Implements IPublisher.MaxDescriptionLength
            Get
                Return 0
            End Get
        End Property
#End Region

    End Class
End Namespace
