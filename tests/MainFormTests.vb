Imports System.Collections.Specialized
Imports System.IO
Imports DranoFen.ValnoLia.Controls
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports DranoFen.ValnoLia.Publishing
Imports Xunit
Imports Settings = DranoFen.ValnoLia.My.MySettings

Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own main window.
    ''' </summary>
    Private ReadOnly myForm As New MainForm

    ''' <summary>
    ''' Each test works on a shown main window with an empty project, as after the start.
    ''' </summary>
    Public Sub New()
        myForm.Show()
        Pump(100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myForm.Dispose()
        ' What a test changed and did not save does not reach the next test.
        Settings.Default.Reload()
    End Sub

    Private ReadOnly Property Project() As Project
        Get
            ' Both properties are read through the form each time, so after New or Open they
            ' return the project that replaced the old one.
            Return myForm.CImageSources.Commands.Project
        End Get
    End Property

    Private ReadOnly Property Commands() As CommandHistory
        Get
            Return myForm.CImageSources.Commands
        End Get
    End Property

    Private Function AddImages(ByVal count As Integer) As SortedImageInfo()
        Commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", count)))
        Return Project.ImageSources.GetSortedImages(False)
    End Function

    <Fact>
    Public Sub NewProjectTakesTheDefaultsFromTheSettings()
        Settings.Default.Constructor = "Hans"
        Settings.Default.Photographer = "Grete"
        Settings.Default.MaxPublishedWidth = 640
        Settings.Default.MaxPublishedSizeInKB = 50
        ' The New command copies the settings into the new project when it is made; changing them
        ' later does not affect it.
        myForm.CNew.PerformClick()

        Assert.Equal("Hans", Project.Constructor.Name)
        Assert.Equal("Grete", Project.Photographer.Name)
        Assert.Equal(640, Project.Limits.MaxPublishedWidth)
        Assert.Equal(50, Project.Limits.MaxPublishedSizeInKB)
        Assert.Equal("Hans", myForm.CProjectControl.CAuthoringConstructorName.Text)
        Assert.StartsWith("Unbenannt", myForm.Text)
        Assert.Equal("(keine Bilder)", myForm.CStatistics.Text)
    End Sub

    <Fact>
    Public Sub ProjectsOpenFromTheRecentListAndSaveWithABackup()
        Dim folder As String = NewFolder()
        Dim saved As New Project
        saved.Title = "Gespeichert"
        Dim fileName As String = Path.Combine(folder, "kran.ftcpub")
        saved.Save(fileName)
        Dim broken As String = Path.Combine(folder, "kaputt.ftcpub")
        File.WriteAllText(broken, "kein Projekt")
        Settings.Default.RecentProjects = New StringCollection
        Settings.Default.RecentProjects.AddRange(New String() {broken, fileName})
        Using form As New MainForm
            form.Show()
            Assert.Equal(2, form.CRecentProjects.DropDownItems.Count)
            ' The second entry is the readable file; opening it moves it to the top of the recent
            ' list.
            form.CRecentProjects.DropDownItems(1).PerformClick()
            Assert.Equal("Gespeichert", form.CImageSources.Commands.Project.Title)
            Assert.StartsWith("kran.ftcpub", form.Text)
            Assert.Equal(fileName, Settings.Default.RecentProjects(0))

            form.CProjectControl.CTitle.Text = "Geändert"
            form.CSave.PerformClick()
            Assert.Equal("Geändert", Project.FromFile(fileName).Title)
            ' Saving keeps the previous file content as a backup with the FTCPUBBAK extension.
            Assert.Equal("Gespeichert", Project.FromFile(Path.ChangeExtension(fileName, ".FTCPUBBAK")).Title)

            ' A file that cannot be read leaves the current project open.
            Dim current As Project = form.CImageSources.Commands.Project
            ' After the reorder, entry 1 is now the unreadable file: one message box is shown and
            ' the open project stays.
            Assert.Single(ClosingMessageBoxes(Sub() form.CRecentProjects.DropDownItems(1).PerformClick()))
            Assert.Same(current, form.CImageSources.Commands.Project)
        End Using
    End Sub

    <Fact>
    Public Sub UndoAndRedoFollowTheHistory()
        Assert.False(myForm.CUndo.Enabled)
        AddImages(2)
        ' Neither added image has a title or description, and both are to be published.
        Assert.Equal("2 Bilder (1 - 2), alle zu veröffentlichen, 2 fehlende Titel, 2 fehlende Beschreibungen", myForm.CStatistics.Text)
        Assert.True(myForm.CUndo.Enabled)
        Assert.Contains("Einzelbilder hinzufügen", myForm.CUndo.Text)
        myForm.CUndo.PerformClick()
        Assert.Equal(0, Project.ImageSources.ImageCount)
        Assert.False(myForm.CUndo.Enabled)
        Assert.True(myForm.CRedo.Enabled)
        Assert.Contains("Einzelbilder hinzufügen", myForm.CRedo.Text)
        myForm.CRedo.PerformClick()
        Assert.Equal(2, Project.ImageSources.ImageCount)
        Assert.False(myForm.CRedo.Enabled)
    End Sub

    ''' <summary>
    ''' The texts of the image sources that the list shows.
    ''' </summary>
    Private Function ListedSources() As String()
        Return FindAll(Of ImageSourceHeaderControl)(myForm.CImageSources).Where(Function(c) c.Visible).Select(Function(c) c.CDescription.Text).ToArray
    End Function

    <Fact>
    Public Sub TheListFollowsAddsWhoseFirstOrLastNameIsNoImage()
        Dim folder As String = NewFolder()
        Dim images() As String = MakeImages(folder, "bild", 2)
        Dim note As String = Path.Combine(folder, "notiz.txt")
        File.WriteAllText(note, "")

        ' Only the image of the two names becomes a source; the text note is skipped.
        Commands.Execute(New AddFiles(New String() {images(0), note}))
        Assert.Equal(New String() {"Bild: " & images(0)}, ListedSources)
        ' The list shows the image added last.
        Commands.Execute(New AddImagesViaDragDrop(New String() {note, images(1)}))
        Assert.Contains("Bild: " & images(1), ListedSources)
        myForm.CUndo.PerformClick()
        Assert.DoesNotContain("Bild: " & images(1), ListedSources)
    End Sub

    <Fact>
    Public Sub ProjectMenuCommandsThatChangeNothingAddNoUndoStep()
        ' With the only image already titled, both commands have nothing to change, and neither
        ' may add an undo step.
        AddImages(1)(0).Image.Title = "Kran"
        Dim undo As String = myForm.CUndo.Text
        Dim messages As List(Of String) = ClosingMessageBoxes(Sub() myForm.CUseFileNamesAsTitles.PerformClick())
        myForm.CConvertFolders.PerformClick()
        Assert.Single(messages)
        Assert.Equal(undo, myForm.CUndo.Text)
    End Sub

    <Fact>
    Public Sub RecentProjectsOutlastACancelledOptionsDialog()
        Dim fileName As String = Path.Combine(NewFolder, "kran.ftcpub")
        ' Opening from the recent list in another main window records the file in the settings.
        Call New Project().Save(fileName)
        Settings.Default.RecentProjects = New StringCollection
        Settings.Default.RecentProjects.Add(fileName)
        Using form As New MainForm
            form.Show()
            form.CRecentProjects.DropDownItems(0).PerformClick()
        End Using
        ' Cancelling the options dialog must not overwrite the recent list that was saved.
        Using timer As Windows.Forms.Timer = WhenShown(Of OptionDialog)(Sub(dialog) dialog.CCancel.PerformClick())
            myForm.COptions.PerformClick()
        End Using
        ' As at the next start.
        Settings.Default.Reload()
        Assert.Equal(fileName, Settings.Default.RecentProjects(0))
    End Sub

    <Fact>
    Public Sub ProjectMenuCommandsCanBeUndone()
        Dim images() As SortedImageInfo = AddImages(3)
        Dim folder As String = NewFolder()
        ' The folder's two images make five images in all, in four sources.
        MakeImages(folder, "ordner", 2)
        Commands.Execute(New AddFolder(New FolderImageSource(folder)))
        images(0).Image.Publish = False

        Assert.Single(ClosingMessageBoxes(Sub() myForm.CRemoveUnpublishedItems.PerformClick()))
        ' One unpublished image is removed, 5 to 4, and undo brings it back.
        Assert.Equal(4, Project.ImageSources.ImageCount)
        myForm.CUndo.PerformClick()
        Assert.Equal(5, Project.ImageSources.ImageCount)

        File.Delete(images(1).Image.FileName)
        ' The file behind one image is deleted, so removing invalid items drops that image again.
        Assert.Single(ClosingMessageBoxes(Sub() myForm.CRemoveInvalidItems.PerformClick()))
        Assert.Equal(4, Project.ImageSources.ImageCount)

        ' After that removal there are three sources: two single files and the folder. Turning the
        ' folder's two images into single sources gives four.
        myForm.CConvertFolders.PerformClick()
        Assert.Equal(4, Project.ImageSources.Count)
        myForm.CUndo.PerformClick()
        Assert.Equal(3, Project.ImageSources.Count)

        Assert.Single(ClosingMessageBoxes(Sub() myForm.CUseFileNamesAsTitles.PerformClick()))
        ' Undo resets the title to empty, as it was before the command.
        Assert.Equal("bild3", images(2).Image.Title)
        myForm.CUndo.PerformClick()
        Assert.Equal("", images(2).Image.Title)

        Project.Photographer.Name = "Fotograf"
        images(2).Image.Photographer.Name = "Eigener"
        ' Enforcing defaults overwrites the image's own photographer with the project's.
        myForm.CEnforceDefaults.PerformClick()
        Assert.Equal("Fotograf", images(2).Image.Photographer.Name)
        myForm.CUndo.PerformClick()
        Assert.Equal("Eigener", images(2).Image.Photographer.Name)
    End Sub

    <Fact>
    Public Sub GoToImageNumberSelectsThatImage()
        Dim images() As SortedImageInfo = AddImages(3)
        Using timer As Windows.Forms.Timer = WhenShown(Of GoToImageNumberDialog)( _
            Sub(dialog)
                ' The number is counted from 1, so 3 selects the third image, images(2).
                dialog.CImageNumber.IntegerValue = 3
                dialog.COK.PerformClick()
            End Sub)
            myForm.CGoToImageNumber.PerformClick()
        End Using
        Assert.Same(images(2).Image, myForm.CImageSources.CurrentImage)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheCurrentImageAsPublished()
        Dim images() As SortedImageInfo = AddImages(2)
        ' The limit is lowered after adding, so the preview has to apply it and show the image 40
        ' pixels wide.
        Project.Limits.MaxPublishedWidth = 40
        myForm.CImageSources.SelectImage(images(1).Image, False)
        myForm.CPreview.PerformClick()
        Dim preview As PreviewWindow = Application.OpenForms.OfType(Of PreviewWindow).Single
        PumpUntil(Function() preview.CPictureBox.Image IsNot Nothing)
        Assert.Equal(40, preview.CPictureBox.Image.Width)

        preview.Location = New Point(30, 40)
        ' Closing the main window stores the preview window's position.
        myForm.Close()
        Assert.Equal(New Point(30, 40), Settings.Default.PreviewWindowLocation)
    End Sub

    <Fact>
    Public Sub WindowAndDisplaySettingsAreTakenAndKept()
        Settings.Default.BoldTitles = False
        Settings.Default.SortFtcCategories = False
        Using form As New MainForm
            form.Show()
            Assert.False(TitleFontSetting.Instance.BoldTitles)
            Assert.False(FTCommunity.Settings.Instance.SortFtcCategories)
            form.WindowState = FormWindowState.Normal
            form.ClientSize = New Size(1010, 500)
            ' Exit hides the window and stores its client size and that it is not maximized.
            form.CExit.PerformClick()
            Assert.False(form.Visible)
        End Using
        Assert.Equal(New Size(1010, 500), Settings.Default.MainWindowClientSize)
        Assert.False(Settings.Default.MainWindowMaximized)
        ' The Reload drops the unsaved False, so the next window takes the saved boldness.
        Settings.Default.Reload()
        Using form As New MainForm
            form.Show()
            Assert.True(TitleFontSetting.Instance.BoldTitles)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndApplied()
        Dim constructor As String = Settings.Default.Constructor
        Using timer As Windows.Forms.Timer = WhenShown(Of OptionDialog)( _
            Sub(dialog)
                dialog.CDefaultConstructor.Text = "Optionen"
                dialog.CBoldTitles.Checked = False
                dialog.COK.PerformClick()
            End Sub)
            ' OK applies the bold setting at once and saves the constructor; the saved values are
            ' reset afterwards, since they outlast the Reload in Dispose.
            myForm.COptions.PerformClick()
        End Using
        Assert.False(TitleFontSetting.Instance.BoldTitles)
        Settings.Default.Reload()
        Assert.Equal("Optionen", Settings.Default.Constructor)
        Settings.Default.Constructor = constructor
        Settings.Default.BoldTitles = True
        Settings.Default.Save()
    End Sub

    <Fact>
    Public Sub TheStandardLimitsShowAtOnce()
        Dim shown As Integer
        Using timer As Windows.Forms.Timer = WhenShown(Of OptionDialog)( _
            Sub(dialog)
                dialog.CLimitsMaxPublishedWidth.IntegerValue = 1024
                ' Reset shows the standard width in the field at once, before the dialog is
                ' cancelled.
                dialog.CResetLimits.PerformClick()
                shown = dialog.CLimitsMaxPublishedWidth.IntegerValue
                dialog.CCancel.PerformClick()
            End Sub)
            myForm.COptions.PerformClick()
        End Using
        Assert.Equal(800, shown)
    End Sub

    <Fact>
    Public Sub PublishingIsRecordedInTheProject()
        AddImages(2)
        Dim target As String = Path.Combine(NewFolder, "ziel")
        Dim run As Wizard = New Wizard(FileSystem.PublisherFactory.FactoryId, _
            Sub(parametersStep As PublishStepBase) DirectCast(parametersStep, FileSystem.ParametersControl).CFolder.Text = target) _
            .Drive(Sub() myForm.CPublish.PerformClick())

        Assert.True(run.Form.WasPublishingSuccessfullyFinished)
        Assert.Equal(2, Directory.GetFiles(target).Length)
        ' The run is recorded in the project's publisher settings, with its success and its target
        ' folder, as a step that can be undone.
        Dim setting As PublisherSetting = Project.PublisherSettings.Find(FileSystem.PublisherFactory.FactoryId)
        Assert.True(setting.LastPublishingWasSuccessful)
        Dim folder As String = Nothing
        Assert.True(setting.Parameters.Find("TargetFolderName", folder))
        Assert.Equal(target, folder)
        Assert.Contains("Veröffentlichung im Projekt festhalten", myForm.CUndo.Text)
    End Sub

    <Fact>
    Public Sub InfoShowsTheBuildDate()
        Dim version As String = Nothing
        Using timer As Windows.Forms.Timer = WhenShown(Of InfoDialog)( _
            Sub(dialog)
                version = dialog.LabelVersion.Text
                dialog.OKButton.PerformClick()
            End Sub)
            myForm.CInfo.PerformClick()
        End Using
        ' The build number counts days from the first of January 2000, so the dialog must show
        ' that date in the short date format.
        Dim build As Integer = GetType(MainForm).Assembly.GetName.Version.Build
        Assert.Contains(New Date(2000, 1, 1).AddDays(build).ToString("d"), version)
        Assert.True(build > 9000)
    End Sub

End Class
