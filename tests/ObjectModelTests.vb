Imports System.IO
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports Xunit

Public Class ObjectModelTests

    ''' <summary>
    ''' Builds an empty project, adds `count` generated images through an AddFiles command and hands
    ''' the history back through `commands`. The history is needed because the function's return
    ''' value is already taken by the project. Because the images go in through the history, the
    ''' addition is itself the first undoable step. The undo tests depend on that: undoing it
    ''' returns the project to zero images.
    ''' </summary>
    Private Shared Function NewProjectWithImages(ByVal count As Integer, ByRef commands As CommandHistory) As Project
        Dim project As New Project
        ' The history wraps this project, so every command executed on it acts on `project`. It
        ' must exist before the first Execute.
        commands = New CommandHistory(project)
        ' AddFiles makes one image source per file. With three files, RemovingItemsCountsAndUndoes
        ' counts three sources before its folder is added. By the assertions below, the files are
        ' named bild1, bild2 and bild3.
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", count)))
        Return project
    End Function

    <Fact>
    Public Sub SavedProjectReadsBackWithItsContentAndKeepsABackup()
        ' `folder` receives the single image, the project file and its backup. The folder source
        ' reads its images from a different new folder.
        Dim folder As String = NewFolder()
        ' Checks that a project saved twice reads back with its content, and that the earlier save
        ' survives as a backup beside the file.
        Dim project As New Project
        project.Title = "Kran"
        ' The line break inside the description checks that multi-line text survives the round
        ' trip unchanged.
        project.Description = "Ein Kran" & vbCrLf & "aus Teilen"
        Dim commands As New CommandHistory(project)
        ' The folder source is built from the directory of the first generated file, so it covers
        ' both "ordner" images. It is added first, so it stays at index 0, which the loaded
        ' project is checked against.
        commands.Execute(New AddFolder(New FolderImageSource(Path.GetDirectoryName(MakeImages(NewFolder, "ordner", 2)(0)))))
        ' One more file gives a second source: 2 sources and 3 images in total.
        commands.Execute(New AddFiles(MakeImages(folder, "einzel", 1)))
        ' Passing False includes unpublished images, so indices 0 to 2 cover all three images. The
        ' loaded project must sort the same way for the index-by-index checks below to line up.
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        images(0).Image.Title = "Erstes"
        images(1).Image.Description = "Zweites Bild"
        ' The third image is both unpublished and rotated once to the right. That gives the reload
        ' a non-default Publish flag and RotationType.Rotate90 to restore.
        images(2).Image.Publish = False
        images(2).Image.RotateRight()
        ' A String and a Boolean parameter check that both value types keep their type through the
        ' file.
        Dim parameters As New PublisherSettingValueCollection
        parameters.Add("Prefix", "kran")
        parameters.Add("Overwrite", True)
        Dim publisherId As Guid = Guid.NewGuid
        ' Tracked with True under a fresh Guid, which later reads back as
        ' LastPublishingWasSuccessful.
        project.PublisherSettings.Track(publisherId, True, parameters)

        Dim fileName As String = Path.Combine(folder, "kran.xml")
        ' The first save writes the title "Kran".
        project.Save(fileName)
        project.Title = "Kran 2"
        ' Saving again to the same name moves the previous content to kran.FTCPUBBAK, whose
        ' extension replaces ".xml". The backup therefore holds "Kran", while the file holds "Kran
        ' 2".
        project.Save(fileName)

        Assert.True(File.Exists(Path.Combine(folder, "kran.FTCPUBBAK")))
        ' The backup is itself a readable project file.
        Assert.Equal("Kran", Project.FromFile(Path.Combine(folder, "kran.FTCPUBBAK")).Title)
        Dim loaded As Project = Project.FromFile(fileName)
        Assert.Equal("Kran 2", loaded.Title)
        Assert.Equal(project.Description, loaded.Description)
        Assert.Equal(2, loaded.ImageSources.Count)
        Assert.IsType(Of FolderImageSource)(loaded.ImageSources(0))
        Assert.Equal(project.ImageSources(1).Path, loaded.ImageSources(1).Path)
        Dim loadedImages() As SortedImageInfo = loaded.ImageSources.GetSortedImages(False)
        Assert.Equal(3, loadedImages.Length)
        Assert.Equal("Erstes", loadedImages(0).Image.Title)
        Assert.Equal("Zweites Bild", loadedImages(1).Image.Description)
        Assert.False(loadedImages(2).Image.Publish)
        Assert.Equal(RotationType.Rotate90, loadedImages(2).Image.Rotation)
        ' Parameters.Find returns whether the name exists and fills the ByRef variable, so
        ' `prefix` and `overwrite` only carry values after a True result.
        Dim setting As PublisherSetting = loaded.PublisherSettings.Find(publisherId)
        Dim prefix As String = Nothing
        Dim overwrite As Boolean
        Assert.True(setting.LastPublishingWasSuccessful)
        Assert.True(setting.Parameters.Find("Prefix", prefix))
        Assert.Equal("kran", prefix)
        Assert.True(setting.Parameters.Find("Overwrite", overwrite) AndAlso overwrite)
    End Sub

    <Fact>
    Public Sub ProjectDefaultsReachOnlyImagesThatUseThem()
        Dim commands As CommandHistory = Nothing
        Dim project As Project = NewProjectWithImages(2, commands)
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        Dim own As ImageInfo = images(1).Image
        ' Setting a value on the image clears its UseDefault, as the assertion further down shows.
        ' This happens before the project defaults change, so their later change cannot reach
        ' these fields.
        own.Photographer.Name = "Eigener"
        own.Limits.MaxPublishedWidth = 300

        ' The project values are set after the images exist. The shared image must still reflect
        ' them, so images read the defaults rather than keep a copy.
        project.Constructor.Name = "Konstrukteur"
        project.Photographer.Name = "Fotograf"
        project.Limits.MaxPublishedWidth = 640
        ' MaxPublishedSizeInKB is set on the project without being checked here.
        project.Limits.MaxPublishedSizeInKB = 50

        ' The trailing underscore is there only because Shared is a keyword.
        Dim shared_ As ImageInfo = images(0).Image
        Assert.Equal("Konstrukteur", shared_.Constructor.Name)
        Assert.Equal("Fotograf", shared_.Photographer.Name)
        Assert.Equal(640, shared_.Limits.MaxPublishedWidth)
        ' The edited image set no constructor of its own, so it still follows the project for that
        ' field.
        Assert.Equal("Konstrukteur", own.Constructor.Name)
        Assert.False(own.Photographer.UseDefault)
        Assert.Equal("Eigener", own.Photographer.Name)
        Assert.Equal(300, own.Limits.MaxPublishedWidth)

        ' Enforcing the defaults hands the project values to the edited image, and undo gives its own back.
        commands.Execute(New EnforceDefaults)
        Assert.Equal("Fotograf", own.Photographer.Name)
        Assert.Equal(640, own.Limits.MaxPublishedWidth)
        ' Undo restores both the photographer and the width limit, so EnforceDefaults must keep
        ' each image's previous values.
        commands.UndoLastCommand()
        Assert.Equal("Eigener", own.Photographer.Name)
        Assert.Equal(300, own.Limits.MaxPublishedWidth)
    End Sub

    <Fact>
    Public Sub CommandsUndoAndRedoThroughTheHistory()
        Dim commands As CommandHistory = Nothing
        Dim project As Project = NewProjectWithImages(3, commands)
        Assert.Equal(3, project.ImageSources.ImageCount)
        ' The description is that of AddFiles, the only command executed so far.
        Assert.Equal("Einzelbilder hinzufügen", commands.UndoDescription)
        commands.UndoLastCommand()
        Assert.Equal(0, project.ImageSources.ImageCount)
        ' With the only command undone, nothing is left to undo.
        Assert.False(commands.CanUndo)
        commands.RedoLastUndoneCommand()
        Assert.Equal(3, project.ImageSources.ImageCount)

        ' The array holds the ImageInfo objects themselves. Assert.Same against new sorted arrays
        ' therefore tracks each image's position across commands.
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        Dim last As ImageInfo = images(2).Image
        ' Moving the last of three images up swaps it with its neighbour: sorted position 2
        ' becomes 1.
        commands.Execute(New ChangeImageOrder(last, ChangeImageOrder.MoveDirection.Up))
        Assert.Same(last, project.ImageSources.GetSortedImages(False)(1).Image)
        commands.UndoLastCommand()
        Assert.Same(last, project.ImageSources.GetSortedImages(False)(2).Image)
        ' The first image cannot move up; undoing that changes nothing either.
        commands.Execute(New ChangeImageOrder(images(0).Image, ChangeImageOrder.MoveDirection.Up))
        commands.UndoLastCommand()
        ' The first image is still at position 0 and the last still at 2, so both the no-op
        ' command and its undo left the order alone.
        Assert.Same(images(0).Image, project.ImageSources.GetSortedImages(False)(0).Image)
        Assert.Same(last, project.ImageSources.GetSortedImages(False)(2).Image)

        ' Only images with an empty title receive their file name. The kept title makes
        ' ChangedTitles 2 rather than 3.
        images(0).Image.Title = "Behalten"
        Dim useNames As New UseFileNamesAsTitles
        commands.Execute(useNames)
        Assert.Equal(2, useNames.ChangedTitles)
        Assert.Equal("Behalten", images(0).Image.Title)
        ' The title is the file name without its extension: "bild2".
        Assert.Equal("bild2", images(1).Image.Title)
        commands.UndoLastCommand()
        ' Undo puts the earlier empty title back.
        Assert.Equal("", images(1).Image.Title)
        Assert.Equal("Dateinamen als Titel übernehmen", commands.RedoDescription)
        commands.RedoLastUndoneCommand()
        ' Redo applies the command again, so the third image takes "bild3".
        Assert.Equal("bild3", images(2).Image.Title)

        ' A new command drops what could be redone.
        commands.UndoLastCommand()
        commands.Execute(New RotateImageLeft(images(0).Image))
        ' The rotation was executed after an undo. The undone renaming is discarded, so there is
        ' nothing left to redo.
        Assert.False(commands.CanRedo)
    End Sub

    <Fact>
    Public Sub RemovingItemsCountsAndUndoes()
        Dim commands As CommandHistory = Nothing
        Dim project As Project = NewProjectWithImages(3, commands)
        Dim folder As String = NewFolder()
        MakeImages(folder, "ordner", 2)
        ' Three single-file sources plus a folder of 2 images: 4 sources and 5 images.
        commands.Execute(New AddFolder(New FolderImageSource(folder)))
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        images(1).Image.Publish = False
        ' Two images are unpublished.
        images(4).Image.Publish = False

        Dim removal As New RemoveUnpublishedItems(project)
        commands.Execute(removal)
        ' The two unpublished images count as one whole source and one image taken from inside a
        ' source, so 5 images become 3.
        Assert.Equal(1, removal.RemovedImageSources)
        Assert.Equal(1, removal.RemovedImageInfos)
        Assert.Equal(3, project.ImageSources.ImageCount)
        commands.UndoLastCommand()
        Assert.Equal(5, project.ImageSources.ImageCount)

        ' With its file gone, the first image's single-file source no longer points at anything.
        ' It is the one source RemoveInvalidItems drops, leaving 4 images in 3 sources.
        File.Delete(images(0).Image.FileName)
        Dim cleanup As New RemoveInvalidItems(project)
        commands.Execute(cleanup)
        Assert.Equal(1, cleanup.RemovedImageSources)
        Assert.Equal(4, project.ImageSources.ImageCount)

        ' The folder's 2 images become 2 FileImageSources: 2 file sources plus 2 new ones make 4
        ' sources, all of them FileImageSource. Undo brings back the folder, for 3 sources.
        commands.Execute(New ConvertFoldersToFileImageSources(project))
        Assert.Equal(4, project.ImageSources.Count)
        Assert.All(project.ImageSources, Sub(source) Assert.IsType(Of FileImageSource)(source))
        commands.UndoLastCommand()
        Assert.Equal(3, project.ImageSources.Count)
    End Sub

    <Fact>
    Public Sub SortedImagesAreRenumberedWithoutGaps()
        Dim commands As CommandHistory = Nothing
        Dim project As Project = NewProjectWithImages(3, commands)
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)
        images(0).Image.PublishingOrder = 9
        images(1).Image.PublishingOrder = 4
        images(2).Image.PublishingOrder = 4
        images(1).Image.Publish = False
        Dim statisticsChanges As Integer = 0
        ' The handler is attached after the manual edits, so the count covers only what
        ' GetSortedImages itself raises.
        AddHandler project.ImageSources.StatisticsChanged, Sub() statisticsChanges += 1

        Dim published() As SortedImageInfo = project.ImageSources.GetSortedImages(True)
        ' The renumbering is told once.
        Assert.Equal(1, statisticsChanges)
        ' The unpublished image is left out of the result but still takes part in the numbering.
        Assert.Equal(2, published.Length)
        Assert.Same(images(2).Image, published(0).Image)
        Assert.Same(images(0).Image, published(1).Image)
        Assert.Equal(0, images(1).Image.PublishingOrder)
        Assert.Equal(1, images(2).Image.PublishingOrder)
        Assert.Equal(2, images(0).Image.PublishingOrder)
    End Sub

    <Fact>
    Public Sub APictureTooBigEvenAtTheLowestQualityIsStillRendered()
        Dim fileName As String = Path.Combine(NewFolder, "rauschen.jpg")
        ' A fixed seed makes the noise identical on every run. Random noise compresses poorly, so
        ' an 800 x 600 JPEG cannot fit 1 KB.
        Dim random As New Random(1)
        Using noise As New Bitmap(800, 600)
            For y As Integer = 0 To noise.Height - 1
                For x As Integer = 0 To noise.Width - 1
                    noise.SetPixel(x, y, Color.FromArgb(random.Next(256), random.Next(256), random.Next(256)))
                Next
            Next
            noise.Save(fileName, Imaging.ImageFormat.Jpeg)
        End Using
        Dim image As New ImageInfo(fileName)
        image.Limits.MaxPublishedSizeInKB = 1
        Using rendered As Bitmap = image.RenderAsPublished(False)
            ' Rendering must still hand back a bitmap when the size limit cannot be met.
            Assert.NotNull(rendered)
        End Using
    End Sub

    <Fact>
    Public Sub SharpeningKeepsFlatAreasAndTreatsEveryRowAlike()
        ' The pixel format is fixed explicitly, so SharpenBitmap works on 24-bit RGB data.
        Using picture As New Bitmap(20, 12, Imaging.PixelFormat.Format24bppRgb)
            ' A dark left half and a light right half: every row is the same.
            For y As Integer = 0 To picture.Height - 1
                For x As Integer = 0 To picture.Width - 1
                    picture.SetPixel(x, y, If(x < 10, Color.FromArgb(100, 100, 100), Color.FromArgb(150, 150, 150)))
                Next
            Next
            ' The second argument is the sharpening amount that the assertions below depend on.
            ImageSharper.SharpenBitmap(picture, 1)
            ' Columns 4 and 15 lie well inside their flat halves, so nothing changes there.
            Assert.Equal(100, picture.GetPixel(4, 5).R)
            Assert.Equal(150, picture.GetPixel(15, 5).R)
            ' The edge is steeper than before.
            Assert.True(picture.GetPixel(9, 5).R < 100 AndAlso picture.GetPixel(10, 5).R > 150)
            For x As Integer = 0 To picture.Width - 1
                ' Rows 2 through 10 are compared against row 1. The first and last rows sit at the
                ' border and are left out of the comparison.
                For y As Integer = 2 To picture.Height - 2
                    Assert.Equal(picture.GetPixel(x, 1), picture.GetPixel(x, y))
                Next
            Next
        End Using
    End Sub

End Class
