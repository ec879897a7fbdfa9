Imports System.IO
Imports DranoFen.ValnoLia.Controls
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands
Imports Xunit

Public Class ControlsTests

    <Fact>
    Public Sub ImageListShowsAThumbnailForEachImageOrTheError()
        Dim folder As String = NewFolder()
        Dim files As New List(Of String)(MakeImages(folder, "bild", 3, 400, 300))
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
            PumpUntil(Function() images.All(Function(i) i.Image.Thumbnail IsNot Nothing OrElse i.Image.ThumbnailException IsNot Nothing))
            Pump(200)

            For i As Integer = 0 To 2
                Assert.NotNull(images(i).Image.Thumbnail)
            Next
            Assert.Null(images(3).Image.Thumbnail)
            Assert.NotNull(images(3).Image.ThumbnailException)
            Dim shown As List(Of ImageInfoControl) = FindAll(Of ImageInfoControl)(form).Where(Function(c) c.Visible AndAlso c.Image IsNot Nothing).ToList
            Dim first As ImageInfoControl = shown.First(Function(c) c.Image Is images(0).Image)
            Assert.Same(images(0).Image.Thumbnail, first.CImageBox.Image)
            Assert.True(images(0).Image.Thumbnail.Width <= first.ThumbnailWidth AndAlso images(0).Image.Thumbnail.Height <= first.ThumbnailHeight)
            Dim failed As ImageInfoControl = shown.First(Function(c) c.Image Is images(3).Image)
            Assert.NotNull(failed.CImageBox.Image)
            Assert.StartsWith("Fehler:", failed.CToolTip.GetToolTip(failed.CImageBox))
        End Using
    End Sub

    <Fact>
    Public Sub DraggingInTheCutterCropsAndEscapePutsItBack()
        Dim image As New ImageInfo(MakeImages(NewFolder, "zuschnitt", 1, 200, 100)(0))
        Using form As New Form, cutter As New ImageCutter
            form.ClientSize = New Size(300, 200)
            cutter.Size = New Size(216, 116)
            form.Controls.Add(cutter)
            form.Show()
            cutter.Image = image
            Pump(300)

            ' The preview is 1:1 inside an 8 pixel border: the left top handle sits at (8, 8).
            Raise(cutter, "OnMouseDown", Mouse(8, 8))
            Raise(cutter, "OnMouseMove", Mouse(28, 18))
            Raise(cutter, "OnMouseUp", Mouse(28, 18))
            Assert.Equal(20, image.Clipping.Left)
            Assert.Equal(10, image.Clipping.Top)

            ' Dragging the frame moves it as a whole.
            Raise(cutter, "OnMouseDown", Mouse(100, 50))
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
            Assert.Equal(10, image.Clipping.Right)
            Assert.Equal(0, image.Clipping.Bottom)

            ' A press outside the frame starts nothing.
            Raise(cutter, "OnMouseDown", Mouse(3, 60))
            Raise(cutter, "OnMouseMove", Mouse(50, 60))
            Raise(cutter, "OnMouseUp", Mouse(50, 60))
            Assert.Equal(10, image.Clipping.Left)
        End Using
    End Sub

    <Fact>
    Public Sub ImageEditorDialogReturnsTheEditedCopy()
        Dim project As New Project
        Dim commands As New CommandHistory(project)
        commands.Execute(New AddFiles(MakeImages(NewFolder, "bild", 1, 300, 200)))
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
                control.CEdit.PerformClick()
            End Using

            Assert.NotSame(image, edited)
            Assert.Equal(RotationType.Rotate90, image.Rotation)
            Assert.Equal(30, image.Brightness)
            Assert.Equal("Bild bearbeiten", commands.UndoDescription)
            commands.UndoLastCommand()
            Assert.Equal(RotationType.Rotate0, image.Rotation)
            Assert.Equal(0, image.Brightness)
        End Using
    End Sub

End Class
