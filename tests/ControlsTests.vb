Imports System.IO
Imports DranoFen.ValnoLia.Controls
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports Xunit

''' <summary>
''' Each test builds its controls on a form that is shown, so that handles exist and layout runs
''' before the assertions read any state.
''' </summary>
Public Class ControlsTests

    <Fact>
    Public Sub ImageListShowsAThumbnailForEachImageOrTheError()
        Dim folder As String = NewFolder()
        Dim files As New List(Of String)(MakeImages(folder, "bild", 3, 400, 300))
        ' The file has a picture extension but text content, so loading its thumbnail has to fail;
        ' it is added last and ends up as the fourth sorted image.
        Dim broken As String = Path.Combine(folder, "kaputt.jpg")
        File.WriteAllText(broken, "kein Bild")
        files.Add(broken)
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(files.ToArray))
        Dim images() As SortedImageInfo = project.ImageSources.GetSortedImages(False)

        Using form As New Form, control As New ImageSourceCollectionControl
            form.Size = New Size(900, 1000)
            control.Dock = DockStyle.Fill
            form.Controls.Add(control)
            form.Show()
            control.Commands = commands
            ' The wait ends once each of the four images has either a thumbnail or a recorded
            ' exception, which covers both the loaded and the failed case.
            PumpUntil(Function() images.All(Function(i) i.Image.Thumbnail IsNot Nothing OrElse i.Image.ThumbnailException IsNot Nothing))
            ' After the wait the list gets some time to lay out the rows that show these results.
            Pump(200)

            For i As Integer = 0 To 2
                Assert.NotNull(images(i).Image.Thumbnail)
            Next
            ' A failed load leaves Thumbnail empty and stores the error instead, so exactly one of
            ' the two is set for the broken file.
            Assert.Null(images(3).Image.Thumbnail)
            Assert.NotNull(images(3).Image.ThumbnailException)
            ' Only visible rows that hold an image count, since the list may keep hidden or empty
            ' row controls.
            Dim shown As List(Of ImageInfoControl) = FindAll(Of ImageInfoControl)(form).Where(Function(c) c.Visible AndAlso c.Image IsNot Nothing).ToList
            Dim first As ImageInfoControl = shown.First(Function(c) c.Image Is images(0).Image)
            ' The row shows the image's own thumbnail object and not a copy of it.
            Assert.Same(images(0).Image.Thumbnail, first.CImageBox.Image)
            ' The thumbnail of a 400 by 300 picture must fit the row's thumbnail box in both
            ' directions.
            Assert.True(images(0).Image.Thumbnail.Width <= first.ThumbnailWidth AndAlso images(0).Image.Thumbnail.Height <= first.ThumbnailHeight)
            Dim failed As ImageInfoControl = shown.First(Function(c) c.Image Is images(3).Image)
            ' The failed row still shows some picture in its image box, and its tooltip carries
            ' the error text.
            Assert.NotNull(failed.CImageBox.Image)
            Assert.StartsWith("Fehler:", failed.CToolTip.GetToolTip(failed.CImageBox))
        End Using
    End Sub

    <Fact>
    Public Sub DraggingInTheCutterCropsAndEscapePutsItBack()
        Dim image As New ImageInfo(MakeImages(NewFolder, "zuschnitt", 1, 200, 100)(0))
        Using form As New Form, cutter As New ImageCutter
            form.ClientSize = New Size(300, 200)
            ' 216 by 116 is the 200 by 100 image plus the 8 pixel border on each side, so the
            ' preview needs no scaling and control pixels map to image pixels with an offset of 8.
            cutter.Size = New Size(216, 116)
            form.Controls.Add(cutter)
            form.Show()
            cutter.Image = image
            Pump(300)

            ' The preview is 1:1 inside an 8 pixel border: the left top handle sits at (8, 8).
            Raise(cutter, "OnMouseDown", Mouse(8, 8))
            ' Moving the handle by (20, 10) gives a left clipping of 20 and a top clipping of 10;
            ' Left and Top are margins measured from the image edges.
            Raise(cutter, "OnMouseMove", Mouse(28, 18))
            Raise(cutter, "OnMouseUp", Mouse(28, 18))
            Assert.Equal(20, image.Clipping.Left)
            Assert.Equal(10, image.Clipping.Top)

            ' Dragging the frame moves it as a whole.
            Raise(cutter, "OnMouseDown", Mouse(100, 50))
            ' The frame spans image x 20 to 200, and the press at control x 100 (image x 92) falls
            ' inside it; a move of -10 shifts both edges, so Left becomes 10 and Right, the margin
            ' from the right edge, goes from 0 to 10.
            Raise(cutter, "OnMouseMove", Mouse(90, 50))
            Raise(cutter, "OnMouseUp", Mouse(90, 50))
            Assert.Equal(10, image.Clipping.Left)
            Assert.Equal(10, image.Clipping.Right)

            ' Escape during a drag of the right bottom handle restores the clipping from before it.
            Raise(cutter, "OnMouseDown", Mouse(198, 108))
            Raise(cutter, "OnMouseMove", Mouse(150, 80))
            Assert.Equal(58, image.Clipping.Right)
            Raise(cutter, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Escape)))
            Raise(cutter, "OnMouseUp", Mouse(150, 80))
            ' Escape restores the values from before the press, so the following mouse up keeps
            ' Right at 10 and Bottom at 0.
            Assert.Equal(10, image.Clipping.Right)
            Assert.Equal(0, image.Clipping.Bottom)

            ' A press outside the frame starts nothing.
            Raise(cutter, "OnMouseDown", Mouse(3, 60))
            Raise(cutter, "OnMouseMove", Mouse(50, 60))
            Raise(cutter, "OnMouseUp", Mouse(50, 60))
            Assert.Equal(10, image.Clipping.Left)

            ' The left handle dragged past the right edge turns the frame over; the former right
            ' edge stays where it was while the mouse goes on.
            Raise(cutter, "OnMouseDown", Mouse(18, 63))
            Raise(cutter, "OnMouseMove", Mouse(203, 63))
            Raise(cutter, "OnMouseMove", Mouse(206, 63))
            Raise(cutter, "OnMouseUp", Mouse(206, 63))
            Assert.Equal(190, image.Clipping.Left)
            Assert.Equal(2, image.Clipping.Right)
        End Using
    End Sub

    <Fact>
    Public Sub ImageEditorDialogReturnsTheEditedCopy()
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", 1, 300, 200)))
        ' The project holds one source made from the single added file, and its first image is the
        ' one being edited.
        Dim image As ImageInfo = project.ImageSources(0).FirstImage
        Using form As New Form, control As New ImageInfoControl
            form.Controls.Add(control)
            form.Show()
            control.Commands = commands
            control.Image = image
            Dim edited As ImageInfo = Nothing
            Using timer As Windows.Forms.Timer = WhenShown(Of ImageEditorDialog)( _
                Sub(dialog)
                    ' The editor renders its preview once the dialog's message loop is idle.
                    Application.RaiseIdle(EventArgs.Empty)
                    edited = dialog.Image
                    dialog.CImageEditor.CTurnRight.PerformClick()
                    dialog.CImageEditor.CBrightness.Value = 30
                    ' Lets the preview refresh that the changes scheduled run before the dialog closes.
                    Pump(300)
                    dialog.COK.PerformClick()
                End Sub)
                ' The click opens the editor dialog; the callback set up above fills it in and
                ' confirms it while it is shown, so this line returns only after the dialog has
                ' closed.
                control.CEdit.PerformClick()
            End Using

            ' The dialog works on a copy, so the preview changes never touch the project's image
            ' before OK.
            Assert.NotSame(image, edited)
            Assert.Equal(RotationType.Rotate90, image.Rotation)
            Assert.Equal(30, image.Brightness)
            ' Rotation and brightness come back as one history step, and a single undo resets both
            ' of them.
            Assert.Equal("Bild bearbeiten", commands.UndoDescription)
            commands.UndoLastCommand()
            Assert.Equal(RotationType.Rotate0, image.Rotation)
            Assert.Equal(0, image.Brightness)
        End Using
    End Sub

    <Fact>
    Public Sub ImageListScrollsByVisibleRowsPastCollapsedSources()
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        For Each name As String In New String() {"a", "b", "c"}
            ' Each call makes its own folder with three images, so sources a, b and c hold three
            ' images each.
            commands.Execute(New AddFolder(New FolderImageSource(Path.GetDirectoryName(MakeImages(NewFolder, name, 3)(0)))))
        Next
        ' With b collapsed, only its header takes a row in the list.
        project.ImageSources(1).IsExpanded = False
        Dim last As ImageInfo = project.ImageSources(2).GetAllImages(2)

        Using form As New Form, list As New ImageListControl
            form.ClientSize = New Size(700, 500)
            list.Width = 660
            form.Controls.Add(list)
            form.Show()
            ' The commands are set while the list has no height, and only then is a height given;
            ' this tests that the list copes with having no row to measure yet.
            list.Height = 0
            ' Without height there is no row to measure yet.
            list.Commands = commands
            list.Height = 420
            Pump(100)

            ' The wheel brings the header of c to the top: the collapsed b takes one row, its
            ' header. The last image of c shows only in part.
            Raise(list, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, (list.CScrollBar.Value - 5) * 120))
            Assert.Equal(5, list.CScrollBar.Value)
            list.SelectImage(last, False)
            ' The image comes in at the bottom, below the one before it.
            Assert.Equal(7, list.CScrollBar.Value)
            Assert.Same(last, list.CurrentImage)

            ' Tabbing onto the receivers above and below the rows scrolls one row.
            Raise(Receiver(list, "ScrollUpFocusReceiver"), "OnGotFocus", EventArgs.Empty)
            Assert.Equal(6, list.CScrollBar.Value)
            Raise(Receiver(list, "ScrollDownFocusReceiver"), "OnGotFocus", EventArgs.Empty)
            Assert.Equal(7, list.CScrollBar.Value)
        End Using
    End Sub

    Private Shared Function Receiver(ByVal list As ImageListControl, ByVal name As String) As Control
        ' The property is read through reflection because it is not public. If no instance
        ' property has this name, GetProperty returns Nothing and the call fails.
        Return DirectCast(GetType(ImageListControl).GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(list), Control)
    End Function

    <Fact>
    Public Sub PreviewShowsTheImageSetBeforeItOpensAndNothingAfterItIsTakenAway()
        Dim image As New ImageInfo(MakeImages(NewFolder, "vorschau", 1, 200, 100)(0))
        ' The image is set before Show, so the window has to render it on opening.
        Using preview As New PreviewWindow
            preview.Image = image
            preview.Show()
            PumpUntil(Function() preview.CPictureBox.Visible)
            Assert.Same(image, preview.Image)

            ' One render runs and another waits when the image is taken away.
            preview.Image = image
            preview.Image = image
            preview.Image = Nothing
            PumpUntil(Function() Not preview.CBackgroundWorker.IsBusy)
            ' The wait past IsBusy lets any render result that is still queued reach the window
            ' before the check.
            Pump(300)
            Assert.False(preview.CPictureBox.Visible)
            ' With no image the picture box is hidden and the label asks for one.
            Assert.Equal("Bitte wählen Sie ein Bild.", preview.CLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub APanelUsedOnAnObjectRecordsItsEditsAndDisposedOnesLeaveTheTitleFont()
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", 1)))
        Dim image As ImageInfo = project.ImageSources(0).FirstImage
        image.Title = "Alt"
        Using form As New Form, panel As New DescribedObjectControl
            form.Controls.Add(panel)
            form.Show()
            ' Use binds the panel to the object and to the history, so edits made in the panel
            ' become undoable commands.
            panel.Use(image, commands)
            Assert.Equal("Alt", panel.CTitle.Text)
            panel.CTitle.Text = "Kran"
            ' ValidateChildren commits the typed title; a single undo puts the old one back.
            panel.ValidateChildren()
            Assert.Equal("Kran", image.Title)
            commands.UndoLastCommand()
            Assert.Equal("Alt", image.Title)
        End Using

        ' The setting is shared by every title control, so the test keeps its old value and
        ' restores it in the Finally block for later tests.
        Dim bold As Boolean = TitleFontSetting.Instance.BoldTitles
        Dim disposed As New DescribedObjectControl, disposedInfo As New ImageInfoControl
        disposed.Dispose()
        disposedInfo.Dispose()
        Try
            TitleFontSetting.Instance.BoldTitles = Not bold
            ' Controls that are already disposed must not follow the change, so their title font
            ' keeps the old boldness.
            Assert.Equal(bold, disposed.CTitle.Font.Bold)
            Assert.Equal(bold, disposedInfo.CTitle.Font.Bold)
        Finally
            TitleFontSetting.Instance.BoldTitles = bold
        End Try
    End Sub

End Class
