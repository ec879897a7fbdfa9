Imports System.IO
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Publishing
Imports Xunit
Imports AppSettings = DranoFen.ValnoLia.My.MySettings
Imports FtcSettings = DranoFen.ValnoLia.Publishing.My.MySettings

''' <summary>
''' Publishing to the ft Community website, against the stand-in server on 127.0.0.1.
''' </summary>
Public Class FTCommunityTests
    Implements IClassFixture(Of FtcStandIn), IDisposable

    Private ReadOnly mySite As FtcStandIn

    Public Sub New(ByVal site As FtcStandIn)
        mySite = site
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stored credentials are cleared and saved after each test, so a remembered password
        ' cannot carry into the next one; the Reload drops unsaved application setting changes.
        FtcSettings.Default.FTCommunityUser = String.Empty
        FtcSettings.Default.FTCommunityPassword = String.Empty
        FtcSettings.Default.Save()
        AppSettings.Default.Reload()
    End Sub

    ''' <summary>
    ''' Three images with titles and descriptions; the second is not to be published.
    ''' </summary>
    Private Shared Sub AddImages(ByVal commands As CommandHistory)
        ' Three images are added; all get a title and a description so that only the Publish flag
        ' decides what is uploaded, leaving two images to publish.
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", 3)))
        Dim images() As SortedImageInfo = commands.Project.ImageSources.GetSortedImages(False)
        For Each image As SortedImageInfo In images
            image.Image.Title = "Titel"
            image.Image.Description = "Beschreibung"
        Next
        images(1).Image.Publish = False
    End Sub

    <Fact>
    Public Sub AProjectGoesThroughTheWizardIntoThePublishedArea()
        ' Both flags are set before the main window is created, so that it reads them when it
        ' opens.
        AppSettings.Default.UpgradeSettings = False
        AppSettings.Default.SortFtcCategories = False
        Using form As New MainForm
            form.Show()
            Dim project As Project = form.CImageSources.Commands.Project
            project.Title = "Mein Kran"
            AddImages(form.CImageSources.Commands)

            Dim topLevel() As String = Nothing
            Dim found As String = Nothing
            Dim run As Wizard = New Wizard(FTCommunity.PublisherFactory.FactoryId, _
                Sub(parametersStep As PublishStepBase)
                    Dim control As FTCommunity.ParametersControl = DirectCast(parametersStep, FTCommunity.ParametersControl)
                    ' The category tree first shows a loading placeholder; the wait ends once the
                    ' control is enabled and real nodes have arrived.
                    PumpUntil(Function() control.Enabled AndAlso control.CCategory.Nodes(0).Text <> "(Kategorien werden geladen)")
                    topLevel = control.CCategory.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                    ' A bracket is searched for as it is.
                    control.CSearchText.Text = "["
                    control.CSearchText.Text = "bagg"
                    found = control.CCategory.SelectedNode.Text
                    control.CImagePrefix.Text = "kran"
                    control.CLogOnName.Text = "hans"
                    control.CPassword.Text = "geheim"
                    control.CRememberCredentials.Checked = True
                End Sub).Drive(Sub() form.CPublish.PerformClick())

            ' The categories come in the file's order, as the option asks.
            Assert.Equal(New String() {"Modelle", "Bauteile", "Sonstiges"}, topLevel)
            Assert.Equal("Bagger", found)
            Assert.True(run.Form.WasPublishingSuccessfullyFinished)
            Assert.Contains("+++113 Mein Kran", mySite.Categories)
            Dim published As String = Path.Combine(mySite.DataFolder, "published", "113", project.Identifier.ToString)
            ' The two published images are named after the prefix "kran" and numbered, next to the
            ' project info file; sorting is ordinal so the check does not depend on the culture.
            Assert.Equal(New String() {"ProjectInfo.xml", "kran1.jpg", "kran2.jpg"}, Directory.GetFiles(published).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray)
            ' A successful run leaves nothing in the upload area once the files have been moved.
            Assert.Empty(Directory.GetFileSystemEntries(mySite.UploadArea))
            Assert.Equal("hans", FtcSettings.Default.FTCommunityUser)
            ' The password is stored encrypted, and decrypting it gives back the typed text.
            Assert.NotEqual("geheim", FtcSettings.Default.FTCommunityPassword)
            Assert.Equal("geheim", CryptoHelper.Decrypt(FtcSettings.Default.FTCommunityPassword))

            ' The next run offers the remembered password; without the check box it is forgotten.
            Dim offered As String = Nothing
            Dim reselected As String = Nothing
            run = New Wizard(FTCommunity.PublisherFactory.FactoryId, _
                Sub(parametersStep As PublishStepBase)
                    Dim control As FTCommunity.ParametersControl = DirectCast(parametersStep, FTCommunity.ParametersControl)
                    PumpUntil(Function() control.Enabled AndAlso control.CCategory.Nodes(0).Text <> "(Kategorien werden geladen)")
                    offered = control.CPassword.Text
                    reselected = control.CCategory.SelectedNode.Text
                    control.CRememberCredentials.Checked = False
                    ' With the subcategory text empty, this run publishes under 112 instead of
                    ' 113.
                    control.CSubcategory.Text = String.Empty
                    control.ValidateChildren()
                End Sub).Drive(Sub() form.CPublish.PerformClick())
            Assert.Equal("geheim", offered)
            ' The last used category is selected again.
            Assert.Equal("Bagger", reselected)
            Assert.True(run.Form.WasPublishingSuccessfullyFinished)
            Assert.True(File.Exists(Path.Combine(mySite.DataFolder, "published", "112", project.Identifier.ToString, "kran1.jpg")))
            ' Unchecking Remember clears the stored password after the run.
            Assert.Equal(String.Empty, FtcSettings.Default.FTCommunityPassword)
        End Using
    End Sub

    ''' <summary>
    ''' Publishes as the wizard's last step does and returns the engine once it has finished.
    ''' </summary>
    Private Shared Function Publish(ByVal project As Project, ByVal password As String, ByVal categoryId As Integer, ByVal abort As Boolean) As PublishingEngine
        Dim publisher As FTCommunity.Publisher = DirectCast(New FTCommunity.PublisherFactory().CreatePublisher, FTCommunity.Publisher)
        publisher.Project = project
        publisher.Parameters.CategoryId = categoryId
        publisher.Parameters.LogOnName = "hans"
        publisher.Parameters.Password = password
        ' The engine reports back to the thread it started on, which in the wizard is the UI thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim engine As New PublishingEngine(project, publisher, Nothing)
        Dim finished As Boolean
        AddHandler engine.PublishingFinished, Sub() finished = True
        If abort Then
            ' With abort set, the first finished image requests the abort, so the run stops
            ' partway after some upload.
            AddHandler engine.ImageFinished, Sub() engine.AbortPublishing()
        End If
        ' Message boxes raised by a failing run are closed, so the loop that waits for
        ' PublishingFinished does not block.
        ClosingMessageBoxes( _
            Sub()
                engine.StartPublishing()
                PumpUntil(Function() finished)
            End Sub)
        Return engine
    End Function

    <Fact>
    Public Sub FailedRunsLeaveNoUploadedFilesBehind()
        Dim project As New Project
        project.Title = "Fehlschlag"
        AddImages(New CommandHistory(project))
        Dim published As String = Path.Combine(mySite.DataFolder, "published")

        ' A wrong password stops before anything is uploaded.
        Assert.NotNull(Publish(project, "falsch", 21, False).GeneralError)
        ' Each failure case checks that the upload area is empty afterwards.
        Assert.Empty(Directory.GetFileSystemEntries(mySite.UploadArea))

        ' The move script refuses an unknown category; the uploaded files are removed again.
        Dim refused As PublishingEngine = Publish(project, "geheim", 999, False)
        Assert.Contains("Die Kategorie 999 gibt es nicht", refused.GeneralError.Message)
        Assert.Empty(Directory.GetFileSystemEntries(mySite.UploadArea))

        Dim aborted As PublishingEngine = Publish(project, "geheim", 21, True)
        Assert.True(aborted.AbortRequested)
        Assert.Empty(Directory.GetFileSystemEntries(mySite.UploadArea))
        ' The aborted run must also leave no published folder for category 21.
        Assert.False(Directory.Exists(Path.Combine(published, "21")))
    End Sub

End Class
