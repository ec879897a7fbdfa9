Imports System.IO
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Publishing
Imports Xunit

Public Class PublishingTests

    ''' <summary>
    ''' Three images of 400 x 300; the second is not to be published.
    ''' </summary>
    Private Shared Function NewProject(ByVal folder As String) As Project
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(MakeImages(folder, "bild", 3, 400, 300)))
        project.ImageSources.GetSortedImages(False)(1).Image.Publish = False
        Return project
    End Function

    ''' <summary>
    ''' Returns the action that fills the folder publisher's step: the target folder, the prefix
    ''' "kran" and the given overwrite choice.
    ''' </summary>
    Private Shared Function FillFolder(ByVal target As String, ByVal overwrite As Boolean) As Action(Of PublishStepBase)
        Return Sub(parametersStep As PublishStepBase)
                   Dim control As FileSystem.ParametersControl = DirectCast(parametersStep, FileSystem.ParametersControl)
                   control.CFolder.Text = target
                   control.CPrefix.Text = "kran"
                   control.COverwriteExistingFiles.Checked = overwrite
               End Sub
    End Function

    <Fact>
    Public Sub PublishingToAFolderWritesScaledImagesAndStopsOnExistingFiles()
        Dim folder As String = NewFolder()
        Dim project As Project = NewProject(folder)
        project.Limits.MaxPublishedWidth = 100
        project.Limits.MaxPublishedHeight = 100
        ' The byte limit is checked below against 5 * 1024.
        project.Limits.MaxPublishedSizeInKB = 5
        Dim target As String = Path.Combine(folder, "ziel")
        Dim first As Wizard = New Wizard(FileSystem.PublisherFactory.FactoryId, FillFolder(target, False)).Run(project)
        Assert.True(first.Form.WasPublishingSuccessfullyFinished)
        ' Only the two published images are written, numbered from 1 without a gap for the
        ' unpublished one.
        Assert.Equal(New String() {"kran1.jpg", "kran2.jpg"}, Directory.GetFiles(target).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        For Each fileName As String In Directory.GetFiles(target)
            Assert.True(New FileInfo(fileName).Length <= 5 * 1024)
            Using picture As New Bitmap(fileName)
                ' 400 x 300 scaled to fit within 100 x 100 keeps the 4:3 ratio: the width limits
                ' it to 100, giving 75 high.
                Assert.Equal(New Size(100, 75), picture.Size)
            End Using
        Next
        ' The run's parameters keep the chosen target folder.
        Assert.Equal(target, DirectCast(first.Form.PublishingParameters, FileSystem.Parameters).TargetFolderName)

        Dim kept As String = Path.Combine(target, "kran1.jpg")
        ' "alt" is 3 bytes long. A run without overwriting must fail and keep exactly this
        ' content.
        File.WriteAllText(kept, "alt")
        Dim second As Wizard = New Wizard(FileSystem.PublisherFactory.FactoryId, FillFolder(target, False)).Run(project)
        Assert.False(second.Form.WasPublishingSuccessfullyFinished)
        Assert.Equal("alt", File.ReadAllText(kept))

        Dim third As Wizard = New Wizard(FileSystem.PublisherFactory.FactoryId, FillFolder(target, True)).Run(project)
        Assert.True(third.Form.WasPublishingSuccessfullyFinished)
        ' With overwriting allowed, the file is replaced by a real image, so its length is no
        ' longer 3 bytes.
        Assert.NotEqual(3L, New FileInfo(kept).Length)
    End Sub

    <Fact>
    Public Sub PublishingAnHtmlGalleryWritesLinkedPagesWithTheTexts()
        Dim folder As String = NewFolder()
        Dim project As Project = NewProject(folder)
        ' The ampersand and the angle brackets check that the project texts are HTML-escaped in
        ' the index.
        project.Title = "Kran & Bagger"
        project.Description = "Zwei <Modelle>"
        ' Passing True returns only the two published images, so index 1 is the third file.
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(True)
        images(0).Image.Title = "Der Kran"
        ' The line break in the description must come out as a <br /> in the page.
        images(0).Image.Description = "Zeile 1" & vbCrLf & "Zeile 2"
        images(1).Image.Title = "Der Bagger"
        Dim target As String = Path.Combine(folder, "galerie")

        Dim run As Wizard = New Wizard(HtmlGallery.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase)
                Dim control As HtmlGallery.ParametersControl = DirectCast(parametersStep, HtmlGallery.ParametersControl)
                control.CImagesSubfolderName.Text = "bilder"
                control.CAutoPlaySeconds.IntegerValue = 7
                control.CLayout.SelectedIndex = HtmlGallery.HtmlLayout.TextLeftImageRight
                ' The folder comes last: its change validates the step, which hands all texts to the parameters.
                control.CFolder.Text = target
            End Sub).Run(project)

        Assert.True(run.Form.WasPublishingSuccessfullyFinished)
        Assert.True(File.Exists(Path.Combine(target, "style.css")))
        Assert.True(File.Exists(Path.Combine(target, "bilder", "pic1.jpg")))
        Assert.True(File.Exists(Path.Combine(target, "bilder", "pic2.jpg")))
        ' Two published images give two pages. No third page exists for the unpublished one.
        Assert.False(File.Exists(Path.Combine(target, "page3.html")))

        Dim index As String = File.ReadAllText(Path.Combine(target, "index.html"))
        Assert.Contains("Kran &amp; Bagger", index)
        Assert.Contains("Zwei &lt;Modelle&gt;", index)
        Assert.Contains("<a href=""page1.html"">Der Kran</a>", index)
        Assert.Contains("<a href=""page2.html"">Der Bagger</a>", index)
        Assert.Contains("href=""style.css""", index)

        Dim page1 As String = File.ReadAllText(Path.Combine(target, "page1.html"))
        Assert.Contains("<h1>Der Kran</h1>", page1)
        Assert.Contains("Zeile 1<br />", page1)
        Assert.Contains("src=""bilder/pic1.jpg""", page1)
        Assert.Contains("href=""page2.html""", page1)
        Assert.Contains("href=""index.html""", page1)
        ' Auto-play on page 1 is a refresh after the 7 seconds chosen, leading to page 2.
        Assert.Contains("content=""7; url=page2.html""", page1)
        ' The first page has no link back.
        Assert.DoesNotContain("Zurück", page1)
        ' The text-left layout puts the text ahead of the picture in the markup.
        Assert.True(page1.IndexOf("Zeile 1") < page1.IndexOf("pic1.jpg"))

        Dim page2 As String = File.ReadAllText(Path.Combine(target, "page2.html"))
        Assert.Contains("href=""page1.html""", page2)
        ' The last page has neither a forward link nor a refresh.
        Assert.DoesNotContain("Weiter", page2)
        Assert.DoesNotContain("refresh", page2)

        ' A second run without overwriting stops before it writes anything.
        File.Delete(Path.Combine(target, "bilder", "pic2.jpg"))
        Dim again As Wizard = New Wizard(HtmlGallery.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) DirectCast(parametersStep, HtmlGallery.ParametersControl).CFolder.Text = target).Run(project)
        ' Overwriting was not enabled this time, so the existing files stop the run. The deleted
        ' picture is not written again.
        Assert.False(again.Form.WasPublishingSuccessfullyFinished)
        Assert.False(File.Exists(Path.Combine(target, "bilder", "pic2.jpg")))
    End Sub

    <Fact>
    Public Sub AProjectNeverPublishedStartsWithNoDestinationChosen()
        Dim seen As New List(Of Object)
        ' WhenShown runs the action once the form is shown. Closing the form ends StartWizard, and
        ' the Using block ends the watch.
        Using WhenShown(Of PublishForm)( _
            Sub(form As PublishForm)
                Dim welcome As PublishStepWelcome = FindAll(Of PublishStepWelcome)(form).Single
                seen.AddRange(New Object() {form.CForward.Enabled, welcome.CDescription.Text})
                welcome.CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(HtmlGallery.PublisherFactory.FactoryId)
                seen.Add(form.CForward.Enabled)
                form.Close()
            End Sub)
            Call New PublishForm().StartWizard(NewProject(NewFolder), Nothing)
        End Using
        ' Forward starts disabled with an empty description and becomes enabled only after a
        ' service is selected.
        Assert.Equal(New Object() {False, "", True}, seen.ToArray)
    End Sub

    <Fact>
    Public Sub TheDestinationStepFollowsThePanelOfANewlyChosenService()
        Dim seen As New List(Of Boolean)
        Using WhenShown(Of PublishForm)( _
            Sub(form As PublishForm)
                Dim welcome As PublishStepWelcome = FindAll(Of PublishStepWelcome)(form).Single
                welcome.CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(HtmlGallery.PublisherFactory.FactoryId)
                form.CForward.PerformClick()
                ' A folder filled in makes the HTML gallery step complete, so Forward is enabled.
                FindAll(Of HtmlGallery.ParametersControl)(form).Single.CFolder.Text = NewFolder()
                seen.Add(form.CForward.Enabled)
                ' A folder publisher for a project without images has no folder yet.
                form.CBack.PerformClick()
                welcome.CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(FileSystem.PublisherFactory.FactoryId)
                form.CForward.PerformClick()
                seen.Add(form.CForward.Enabled)
                form.Close()
            End Sub)
            Call New PublishForm().StartWizard(New Project, Nothing)
        End Using
        ' The first value comes from the gallery step, the second from the folder publisher's
        ' step. For an empty project that step has no folder, so Forward stays off.
        Assert.Equal(New Boolean() {True, False}, seen.ToArray)
    End Sub

    <Fact>
    Public Sub HtmlGalleryTakesTypedSecondsAndKeepsTheSubfolderForTheNextRun()
        Dim folder As String = NewFolder()
        Dim project As Project = NewProject(folder)
        Dim first As Wizard = New Wizard(HtmlGallery.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase)
                Dim control As HtmlGallery.ParametersControl = DirectCast(parametersStep, HtmlGallery.ParametersControl)
                control.CImagesSubfolderName.Text = "bilder"
                control.CFolder.Text = Path.Combine(folder, "eins")
                ' Typed into the box's own text box; the click on "Weiter" takes the focus from it.
                Dim seconds As TextBox = FindAll(Of TextBox)(control.CAutoPlaySeconds).Single
                seconds.Focus()
                seconds.Text = "5"
            End Sub).Run(project)
        Assert.True(first.Form.WasPublishingSuccessfullyFinished)
        Assert.Contains("content=""5; url=page2.html""", File.ReadAllText(Path.Combine(folder, "eins", "page1.html")))
        ' Records the run in the project, so the second wizard starts from "bilder" and 5 seconds.
        first.Record(project)

        ' In the next run the step is left and entered again, which binds a new panel before the
        ' stored values come in; editing the folder then validates the step and writes every box back.
        ' The arrow comes last, with the focus elsewhere.
        Dim second As Wizard = New Wizard(HtmlGallery.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase)
                Dim form As PublishForm = DirectCast(parametersStep.ParentForm, PublishForm)
                form.CBack.PerformClick()
                form.CForward.PerformClick()
                Dim control As HtmlGallery.ParametersControl = FindAll(Of HtmlGallery.ParametersControl)(form).Single
                control.CFolder.Text = Path.Combine(folder, "zwei")
                ' One step up from the stored 5 gives the 6 seconds checked below.
                control.CAutoPlaySeconds.UpButton()
            End Sub).Run(project)
        Assert.True(second.Form.WasPublishingSuccessfullyFinished)
        ' The subfolder was not set in this run, yet "bilder" is used, so the stored value came
        ' back.
        Assert.True(File.Exists(Path.Combine(folder, "zwei", "bilder", "pic1.jpg")))
        Assert.Contains("content=""6; url=page2.html""", File.ReadAllText(Path.Combine(folder, "zwei", "page1.html")))
    End Sub

    <Fact>
    Public Sub AFailedPreparationShowsTheErrorAndAsksNothingMore()
        Dim folder As String = NewFolder()
        ' An existing style.css in the target folder makes the preparation fail, because this run
        ' does not allow overwriting.
        File.WriteAllText(Path.Combine(folder, "style.css"), "")
        Dim run As Wizard = New Wizard(HtmlGallery.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) DirectCast(parametersStep, HtmlGallery.ParametersControl).CFolder.Text = folder).Run(NewProject(folder))
        Assert.False(run.Form.WasPublishingSuccessfullyFinished)
        ' The error alone: the question whether to open the start page is not asked.
        Assert.Single(run.Messages)
    End Sub

    <Fact>
    Public Sub TheEngineRunsFromThePreparationToTheEndWithNothingStarted()
        Dim folder As String = NewFolder()
        ' The engine reports back to the thread it started on, which in the wizard is the UI thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        ' The empty project finishes on its own. The project with images is aborted right after
        ' starting.
        For Each project As Project In New Project() {New Project, NewProject(folder)}
            ' The factory returns a general publisher, so the cast reaches the folder publisher's
            ' own Parameters.
            Dim publisher As FileSystem.Publisher = DirectCast(New FileSystem.PublisherFactory().CreatePublisher, FileSystem.Publisher)
            publisher.Project = project
            publisher.Parameters.TargetFolderName = Path.Combine(folder, "ziel")
            Dim engine As New PublishingEngine(project, publisher, Nothing)
            Dim finished As Boolean = False
            ' The flag is set by the engine's finish event, which PumpUntil waits for.
            AddHandler engine.PublishingFinished, Sub() finished = True
            ' The run is wrapped in ClosingMessageBoxes, so any message box shown during it is
            ' closed rather than left waiting.
            ClosingMessageBoxes( _
                Sub()
                    engine.StartPublishing()
                    ' An abort during the preparation leaves every image undone.
                    If project.ImageSources.Count > 0 Then engine.AbortPublishing()
                    PumpUntil(Function() finished)
                End Sub)
            ' Neither run finished any image.
            Assert.Equal(0, engine.FinishedItems)
        Next
        ' GetFiles throws for a missing folder, so the target folder must exist after the runs but
        ' hold no file.
        Assert.Empty(Directory.GetFiles(Path.Combine(folder, "ziel")))
    End Sub

End Class
