Imports System.IO
Imports System.Text
Imports System.Web
Imports DranoFen.ValnoLia.ObjectModel

Namespace HtmlGallery
    ''' <summary>
    ''' Writes an HTML gallery: a style sheet, a start page linking every picture page, one page per
    ''' image with links to its neighbours, and the scaled images. The pages are filled from the
    ''' templates in My.Resources.HtmlGallery, whose %NAME% placeholders are replaced here.
    ''' </summary>
    Public Class Publisher
        Implements IPublisher

        ''' <summary>
        ''' Set through IPublisher before publishing; the pages read its title and description from
        ''' here.
        ''' </summary>
        Private myProject As Project
        ''' <summary>
        ''' Created together with the publisher, so the parameters exist before any control binds to
        ''' them.
        ''' </summary>
        Private myParameters As New Parameters()

        Public Property Project() As Project Implements IPublisher.Project
            Get
                Return myProject
            End Get
            Set(ByVal value As Project)
                myProject = value
            End Set
        End Property

        Public ReadOnly Property Parameters() As Parameters
            Get
                Return myParameters
            End Get
        End Property

        Public ReadOnly Property PublisherParameters() As PublisherParametersBase Implements IPublisher.PublisherParameters
            Get
                Return myParameters
            End Get
        End Property

        Public Function CreateParametersControl() As PublishStepBase Implements IPublisher.CreateParametersControl
            ' Each call returns a new control.
            Return New ParametersControl
        End Function

#Region "File names"

        Private ReadOnly Property StyleSheetFileName() As String
            Get
                ' Example: a CSS prefix "style" gives "style.css" in the target folder.
                Return myParameters.CssFilePrefix & ".css"
            End Get
        End Property

        Private ReadOnly Property IndexFileName() As String
            Get
                Return myParameters.IndexFilePrefix & myParameters.GetHtmlFileSuffixText()
            End Get
        End Property

        ''' <summary>
        ''' Pages and images are numbered from 1: the item with Index 0 gets page1.html and pic1.jpg.
        ''' </summary>
        Private Function PageFileName(ByVal index As Integer) As String
            ' The suffix comes from the parameters, so a page's file name and the links pointing
            ' to it always match.
            Return myParameters.PageFilePrefix & (index + 1).ToString & myParameters.GetHtmlFileSuffixText()
        End Function

        Private Function ImageFileName(ByVal index As Integer) As String
            Return myParameters.ImageFilePrefix & (index + 1).ToString & ".jpg"
        End Function

        ''' <summary>
        ''' The address of an image as seen from the pages.
        ''' </summary>
        Private Function ImageUrl(ByVal index As Integer) As String
            ' With an empty subfolder name the images sit next to the pages and are linked by file
            ' name alone. Otherwise a forward slash is used, as in any URL.
            If myParameters.ImagesSubfolderName.Length = 0 Then
                Return ImageFileName(index)
            Else
                Return myParameters.ImagesSubfolderName & "/" & ImageFileName(index)
            End If
        End Function

        Private ReadOnly Property ImagesFolderName() As String
            Get
                ' Path.Combine with an empty second part returns the target folder itself, so the
                ' images then land beside the pages.
                Return Path.Combine(myParameters.TargetFolderName, myParameters.ImagesSubfolderName)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' HTML-encodes a text and keeps its line breaks.
        ''' </summary>
        Private Shared Function Encode(ByVal text As String) As String
            ' Text is encoded first, then CRLF is folded to LF so each break counts once. Example:
            ' "a<b" CRLF "c" becomes "a&lt;b<br />" LF "c".
            Return HttpUtility.HtmlEncode(text).Replace(vbCrLf, vbLf).Replace(vbLf, "<br />" & vbLf)
        End Function

        Private Function PictureFileTemplate() As String
            ' The TextTopImageBottom, TextLeftImageRight and TextRightImageLeft layouts select
            ' templates 1, 2 and 3; Case Else, which covers every other Layout value, returns
            ' template 0.
            Select Case myParameters.Layout
                Case HtmlLayout.TextTopImageBottom
                    Return My.Resources.HtmlGallery.HtmlGalleryPictureFileTemplate1
                Case HtmlLayout.TextLeftImageRight
                    Return My.Resources.HtmlGallery.HtmlGalleryPictureFileTemplate2
                Case HtmlLayout.TextRightImageLeft
                    Return My.Resources.HtmlGallery.HtmlGalleryPictureFileTemplate3
                Case Else
                    Return My.Resources.HtmlGallery.HtmlGalleryPictureFileTemplate0
            End Select
        End Function

        Private Shared Function Link(ByVal target As String, ByVal text As String) As String
            ' Neither argument is encoded here. Callers pass already encoded text or generated
            ' file names.
            Return String.Format("<a href=""{0}"">{1}</a>", target, text)
        End Function

        Private Function ProjectDescription() As String
            Return Encode(myProject.GetCleanedDescription(False))
        End Function

        Public Function PreparePublishing(ByVal items As PublishingItemCollection) As Boolean Implements IPublisher.PreparePublishing
            ' The order matters: the style sheet is at position 0 and the index page at 1, and the
            ' writes below use these positions.
            Dim fileNames As New List(Of String)
            fileNames.Add(Path.Combine(myParameters.TargetFolderName, StyleSheetFileName))
            fileNames.Add(Path.Combine(myParameters.TargetFolderName, IndexFileName))
            For Each item As PublishingItem In items
                fileNames.Add(Path.Combine(myParameters.TargetFolderName, PageFileName(item.Index)))
                fileNames.Add(Path.Combine(ImagesFolderName, ImageFileName(item.Index)))
            Next
            ' Every file is checked before the first one is written, so a stop leaves the folder as it was.
            If Not myParameters.OverwriteExistingFiles Then
                For Each fileName As String In fileNames
                    If File.Exists(fileName) Then
                        Throw New ApplicationException(String.Format("Die Datei '{0}' konnte nicht erstellt werden, weil sie bereits existiert.", fileName))
                    End If
                Next
            End If

            ' CreateDirectory also creates the target folder if it is missing and does nothing
            ' when the folder already exists.
            Directory.CreateDirectory(ImagesFolderName)
            File.WriteAllText(fileNames(0), My.Resources.HtmlGallery.HtmlGalleryStyleSheetTemplate0)

            Dim pageLinks As New StringBuilder
            For Each item As PublishingItem In items
                Dim title As String = item.Image.Title
                ' The start page names an untitled image by its number; for example, Index 4
                ' becomes "Bild 5". The picture pages keep the title as it is.
                If title.Trim.Length = 0 Then
                    title = "Bild " & (item.Index + 1).ToString
                End If
                pageLinks.Append("<li>").Append(Link(PageFileName(item.Index), Encode(title))).Append("</li>").Append(vbLf)
            Next
            File.WriteAllText(fileNames(1), My.Resources.HtmlGallery.HtmlGalleryIndexFileTemplate0 _
                .Replace("%PROJECTTITLE%", Encode(myProject.Title)) _
                .Replace("%PROJECTDESCRIPTION%", ProjectDescription()) _
                .Replace("%STYLESHEET%", StyleSheetFileName) _
                .Replace("%PAGELINKS%", pageLinks.ToString))
            ' Writing errors are not caught here; they leave through the exception, just like the
            ' existing-file check.
            Return True
        End Function

        Public Function Publish(ByVal item As PublishingItem, ByVal scaledImageStream As IO.MemoryStream, ByVal totalItems As Integer) As Boolean Implements IPublisher.Publish
            If item Is Nothing Then
                Throw New ArgumentNullException("item")
            ElseIf scaledImageStream Is Nothing Then
                Throw New ArgumentNullException("scaledImageStream")
            End If

            ' FileMode.Create replaces an existing file. The check against overwriting was already
            ' done in PreparePublishing for every item.
            Using output As New FileStream(Path.Combine(ImagesFolderName, ImageFileName(item.Index)), FileMode.Create)
                ' MemoryStream.WriteTo writes the whole buffer, whatever the stream's current
                ' position.
                scaledImageStream.WriteTo(output)
            End Using

            Dim previous As String = String.Empty
            Dim following As String = String.Empty
            Dim autoPlay As String = String.Empty
            ' Example with totalItems 3: Index 0 gets no back link, and Index 2 gets neither a
            ' forward link nor auto-play, so the slideshow stops on the last page.
            If item.Index > 0 Then
                previous = Link(PageFileName(item.Index - 1), "&laquo; Zurück")
            End If
            If item.Index < totalItems - 1 Then
                following = Link(PageFileName(item.Index + 1), "Weiter &raquo;")
                ' A nonzero value adds a meta refresh that opens the next page after that many
                ' seconds; 0 turns auto-play off.
                If myParameters.AutoPlaySeconds <> 0 Then
                    autoPlay = String.Format("<meta http-equiv=""refresh"" content=""{0}; url={1}"" />", myParameters.AutoPlaySeconds, PageFileName(item.Index + 1))
                End If
            End If

            File.WriteAllText(Path.Combine(myParameters.TargetFolderName, PageFileName(item.Index)), PictureFileTemplate() _
                .Replace("%PROJECTTITLE%", Encode(myProject.Title)) _
                .Replace("%STYLESHEET%", StyleSheetFileName) _
                .Replace("%AUTOPLAY%", autoPlay) _
                .Replace("%PREVIOUS%", previous) _
                .Replace("%NEXT%", following) _
                .Replace("%INDEX%", IndexFileName) _
                .Replace("%TITLE%", Encode(item.Image.Title)) _
                .Replace("%IMAGE%", ImageUrl(item.Index)) _
                .Replace("%DESCRIPTION%", Encode(item.Image.GetCleanedDescription(False))) _
                .Replace("%NUMBER%", (item.Index + 1).ToString) _
                .Replace("%COUNT%", totalItems.ToString))
            Return True
        End Function

        Public Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean) Implements IPublisher.FinishPublishing
            ' Nothing is held open between the items.
        End Sub

        Public Sub QueryUserAfterPublishing(ByVal dialogParent As System.Windows.Forms.IWin32Window, ByVal wasAborted As Boolean) Implements IPublisher.QueryUserAfterPublishing
            Dim indexFile As String = Path.Combine(myParameters.TargetFolderName, IndexFileName)
            ' The question is asked only after a run that was not aborted, and the page opens only
            ' on Yes.
            If Not wasAborted AndAlso MessageBox.Show(dialogParent, String.Format("Soll die Startseite '{0}' geöffnet werden?", indexFile), "Veröffentlichen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The shell opens the page in the default web browser.
                Process.Start(indexFile)
            End If
        End Sub

        Public ReadOnly Property EstimatedFinishingTimePercentage() As Integer Implements IPublisher.EstimatedFinishingTimePercentage
            Get
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Each item writes only its own page and image.
        ''' </summary>
        Public ReadOnly Property SupportsMultithreading() As Boolean Implements IPublisher.SupportsMultithreading
            Get
                ' True is stated with no locking in this class. Publish writes only files and
                ' reads the parameters and the project.
                Return True
            End Get
        End Property

        Public ReadOnly Property WantsMetadataMessage() As String Implements IPublisher.WantsMetadataMessage
            Get
                Return String.Empty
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

    End Class
End Namespace
