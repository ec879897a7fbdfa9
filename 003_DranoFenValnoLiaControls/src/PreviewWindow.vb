Imports DranoFen.ValnoLia.ObjectModel

Partial Public Class PreviewWindow
    Private myImage As ImageInfo 'the real image to display
    Private dispatchedImage As ImageInfo 'a clone of Image that will be rendered in the background

    ''' <summary>Handles the rendering of the dispatched image as soon as the window becomes 
    ''' visible.</summary>
    Private Sub DispatchWork()
        ' Only one render runs at a time. A pending clone waits until the window is visible and
        ' the worker is idle, and a newer Image overwrites it, so only the latest pending image
        ' gets rendered.
        If dispatchedImage IsNot Nothing AndAlso Visible AndAlso Not CBackgroundWorker.IsBusy Then
            Dim dispatched As ImageInfo = dispatchedImage
            ' The field is cleared before starting, so the DispatchWork call in RunWorkerCompleted
            ' does not render the same image twice.
            dispatchedImage = Nothing
            Text = "(Berechnet) Vorschau wie veröffentlicht"
            CLabel.Text = String.Empty
            CLabel.Visible = False
            CBackgroundWorker.RunWorkerAsync(dispatched)
        End If
    End Sub

#Region "BackgroundWorker"

    Private Sub CBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
     Handles CBackgroundWorker.DoWork
        ' This runs off the UI thread and touches only the ImageInfo passed as the argument, never
        ' the controls.
        e.Result = CType(e.Argument, ImageInfo).RenderAsPublished(True)
    End Sub

    Private Sub CBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
     Handles CBackgroundWorker.RunWorkerCompleted
        Text = "Vorschau wie veröffentlicht"
        If myImage Is Nothing Then
            ' The image was taken away while this render ran, so the prompt stays.
        ElseIf e.Error IsNot Nothing OrElse e.Result Is Nothing Then
            CPictureBox.Visible = False
            CPictureBox.Image = Nothing
            CLabel.Text = "Die Vorschau konnte nicht erstellt werden."
            CLabel.Visible = True
        Else
            ' A 32-bit copy: Mono draws nothing of a 24-bit picture that fills its whole box.
            CPictureBox.Image = New Bitmap(CType(e.Result, System.Drawing.Image))
            CPictureBox.Size = CPictureBox.Image.Size
            CLabel.Visible = False
            CPictureBox.Visible = True
            Me.ClientSize = CPictureBox.Image.Size
        End If
        ' This picks up any image that was set while this render was running.
        DispatchWork()
    End Sub

#End Region

    ''' <summary>Hides the window instead of closing it.</summary>
    Private Sub PreviewWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
     Handles MyBase.FormClosing
        ' Only closes by the user are turned into hiding. Other close reasons, such as application
        ' exit, let the form close normally.
        If e.CloseReason = CloseReason.UserClosing Then
            Visible = False
            e.Cancel = True
        End If
    End Sub

    ''' <summary>Shows the prompt unless an <see cref="Image">Image</see> was set before.</summary>
    Private Sub PreviewWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles MyBase.Load
        ' This shows the prompt to choose an image until the first Image is set. An image set
        ' before the window was shown is kept, and its render starts once the window is visible.
        If myImage Is Nothing Then
            Image = Nothing
        End If
    End Sub

    ''' <summary>Starts the rendering of the dispatched image if the window becomes visible.</summary>
    Private Sub PreviewWindow_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles Me.VisibleChanged

        ' Hiding starts nothing, because DispatchWork requires Visible. Showing the window again
        ' starts any pending render.
        DispatchWork()
    End Sub

    ''' <summary>Gets or sets the image that should be displayed.</summary>
    ''' <remarks>When setting the image, a clone of it is rendered in the background.
    ''' If a rendering process is active, the dispatchedImage is overwritten with the new clone
    ''' and rendered after the active process has finished.</remarks>
    Public Property Image() As ImageInfo
        Get
            Return myImage
        End Get
        Set(ByVal value As ImageInfo)
            myImage = value
            If myImage Is Nothing Then
                ' A clone still waiting is dropped with the image.
                dispatchedImage = Nothing
                CPictureBox.Visible = False
                CPictureBox.Image = Nothing
                CLabel.Text = "Bitte wählen Sie ein Bild."
                CLabel.Visible = True
            Else
                Text = "(Berechnet) Vorschau wie veröffentlicht"
                CLabel.Text = String.Empty
                CLabel.Visible = False
                dispatchedImage = myImage.Clone()
                DispatchWork()
            End If
        End Set
    End Property

End Class
