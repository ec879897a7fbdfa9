Imports DranoFen.ValnoLia.ObjectModel
Imports System.Text

Public Class PublishStepWelcome


    ''' <summary>
    ''' Anzeigen, dass eine Veröffentlichung an einem Ziel aufgrund einer Datenbegrenzung nicht möglich ist.
    ''' </summary>
    ''' <param name="subject">Datenkomponente, die begrenzt ist.</param>
    ''' <param name="imageNumber">nummer des Bildes bei Bildern.</param>
    ''' <param name="actualLength">Die tatsächliche Länge des Daensatzes</param>
    ''' <param name="maxLength">Maximale Anzahl an erlaubten Zeichen.</param>
    Private Sub DisplayLimitError(ByVal subject As String, ByVal imageNumber As Integer, ByVal actualLength As Integer, ByVal maxLength As Integer)
        ' imageNumber is the image's 1-based position among all sorted images, published or not.
        MessageBox.Show(ParentForm, _
                        String.Format("{0} des Bildes ({1:N0}) ist {2:N0} Zeichen lang und überschreitet die für diese Art der Veröffentlichung maximal erlaubte Anzahl von {3:N0} Zeichen.", _
                                      subject, imageNumber, actualLength, maxLength), "Text ist zu lang", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Prüfen, ob Attribute des Projektes oder Bildes die Limits des Veröffentlichungsziels übersteigen.
    ''' </summary>
    ''' <returns>True, wenn nichts dagegen spricht, mit der nächsten Stufe fortzufahren, andernfall False.</returns>
    ''' <remarks>Einige Veröffentlichungssysteme unterstützen zum Beispiel nur bestimmte Zeichenzahlen für Bildtitel oder Beschreibungen.</remarks>
    Private Function CheckLimits() As Boolean
        ' A limit of zero or less means the destination has no limit. The first exceeded limit
        ' shows one message and stops the check.
        With PublishingState

            ' Prüfen, ob Projekttitel oder Beschreibung zu lang sind


            If .Publisher.MaxTitleLength > 0 AndAlso .Project.Title.Length > .Publisher.MaxTitleLength Then
                MessageBox.Show(ParentForm, _
                                String.Format("Der Titel des Projektes ist {0:N0} Zeichen lang und überschreitet die für diese Art der Veröffentlichung maximal erlaubte Anzahl von {1:N0} Zeichen.", _
                                              .Project.Title.Length, .Publisher.MaxTitleLength), "Text ist zu lang", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If .Publisher.MaxDescriptionLength > 0 AndAlso .Project.Description.Length > .Publisher.MaxDescriptionLength Then
                MessageBox.Show(ParentForm, _
                                String.Format("Die Beschreibung des Projektes ist {0:N0} Zeichen lang und überschreitet die für diese Art der Veröffentlichung maximal erlaubte Anzahl von {1:N0} Zeichen.", _
                                              .Project.Description.Length, .Publisher.MaxDescriptionLength), "Text ist zu lang", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The publisher is linited in a way that the project may be okay, but not single images. Check them.

            Dim imageCount As Integer
            Dim i As Integer
            Dim sortedImage As SortedImageInfo
            Dim sortedImages() As SortedImageInfo
            sortedImages = .Project.ImageSources.GetSortedImages(False)

            For i = 0 To sortedImages.Length - 1
                sortedImage = sortedImages(i)
                ' Counted before the Publish filter so the number shown matches the image's
                ' position in the full list.
                imageCount += 1

                ' Es werden nur die zu veröffentlichenden Bilder geprüft
                If sortedImage.Image.Publish Then


                    ' Images are checked against the same title and description limits as the
                    ' project.
                    If .Publisher.MaxTitleLength > 0 AndAlso sortedImage.Image.Title.Length > .Publisher.MaxTitleLength Then
                        DisplayLimitError("Der Titel", imageCount, sortedImage.Image.Title.Length, .Publisher.MaxTitleLength)
                        Return False
                    End If

                    If .Publisher.MaxDescriptionLength > 0 AndAlso sortedImage.Image.Description.Length > .Publisher.MaxDescriptionLength Then
                        DisplayLimitError("Die Beschreibung", imageCount, sortedImage.Image.Description.Length, .Publisher.MaxDescriptionLength)
                        Return False
                    End If

                End If
            Next
        End With
        Return True
    End Function

    Private Sub PublishStepWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An array, because Mono's binding takes the item type of any other list from its first
        ' item and then cannot read FriendlyName from the other factory classes.
        CPublishers.DataSource = PublisherDirectory.Instance.Items.ToArray()
        CPublishers.DisplayMember = "FriendlyName"
        ' Selection changes raise SelectedValueChanged, which fills the description and sets
        ' CanGoForward.
        CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(PublishingState.Project.PublisherSettings.FindLastUsedPublisherId)
        ' Mono raises no change event for -1, so the handler is called once for the start.
        CPublishers_SelectedValueChanged(CPublishers, EventArgs.Empty)
    End Sub

    Private Sub CPublishers_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CPublishers.SelectedValueChanged
        ' With no destination selected, the description is cleared and the wizard cannot go
        ' forward.
        If CPublishers.SelectedValue Is Nothing Then
            CDescription.Text = String.Empty
            CanGoForward = False
        Else
            Dim factory As IPublisherFactory
            factory = CType(CPublishers.SelectedValue, IPublisherFactory)
            Dim sb As New StringBuilder(factory.Description)
            Dim publisherSetting As PublisherSetting = PublishingState.Project.PublisherSettings.Find(factory.Identifier)
            ' DateTime.MinValue means no attempt was recorded, so the history text is added only
            ' after a real attempt.
            If publisherSetting IsNot Nothing AndAlso publisherSetting.LastPublishingAttempt > DateTime.MinValue Then
                sb.Append(vbCrLf)
                sb.Append(vbCrLf)
                If publisherSetting.LastPublishingWasSuccessful Then
                    ' {0:f} gives the full date with short time in the current culture.
                    sb.Append(String.Format("Dieses Projekt wurde auf diesem Wege zuletzt am {0:f} erfolgreich veröffentlicht.", publisherSetting.LastPublishingAttempt))
                Else
                    sb.Append(String.Format("Der letzte Versuch, dieses Projekt auf diesem Wege zu veröffentlichen, schlug am {0:f} fehl.", publisherSetting.LastPublishingAttempt))
                    ' The last success is shown only if one was recorded before the failed
                    ' attempt.
                    If publisherSetting.LastPublishingSuccess > DateTime.MinValue Then
                        sb.Append(String.Format(" Die letzte erfolgreiche Veröffentlichung dieses Projektes auf diesem Weg fand am {0:f} statt.", publisherSetting.LastPublishingSuccess))
                    End If
                End If
            End If
            CDescription.Text = sb.ToString
            CanGoForward = True
        End If
    End Sub

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return "Willkommen"
        End Get
    End Property

    Public Overrides Function CommitStep() As Boolean
        With Me.PublishingState
            ' A new publisher is made on every commit, so going back and choosing again replaces
            ' it. It is created before the limit check because the limits are read from it. A
            ' failed check returns False but keeps this publisher in the state.
            .Publisher = DirectCast(CPublishers.SelectedValue, IPublisherFactory).CreatePublisher
            .Publisher.Project = .Project
        End With
        Return CheckLimits()
    End Function

    Private Sub CDescription_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles CDescription.LinkClicked
        Try
            ' The link opens with the shell's default handler. Errors become a warning instead of
            ' escaping the event handler.
            System.Diagnostics.Process.Start(e.LinkText)
        Catch ex As Exception
            MessageBox.Show(ParentForm, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
