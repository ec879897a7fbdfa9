' Shows one ImageInfo as a thumbnail with title, description and publish inputs, and sends every
' change through a CommandHistory. Setting Image or Commands releases the property recorders that
' tie the three inputs to the image, then rebuilds them, but only when a history with a project
' and an image are both present. Thumbnails are requested from the shared ThumbnailGenerator and
' applied when the image raises ThumbnailChanged. A wait label shows while a thumbnail is pending,
' and a drawn red cross shows when loading failed. Editing and rotating run commands on the
' history and then raise ImageEdited, and focus in the text fields raises WasFocused.
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands

Public Class ImageInfoControl
    Inherits UserControl
    Implements IFocusable

#Region "Events"

    ''' <summary>
    ''' Raised after the edit dialog or a rotation has run its command, not for text or checkbox
    ''' changes made through the recorders.
    ''' </summary>
    Public Event ImageEdited As EventHandler

    Protected Sub OnImageEdited()
        RaiseEvent ImageEdited(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Raised when the title or description box receives focus.
    ''' </summary>
    Public Event WasFocused As EventHandler Implements IFocusable.WasFocused

    Protected Sub OnWasFocused()
        RaiseEvent WasFocused(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Members"

    ''' <summary>
    ''' Declared WithEvents so ThumbnailChanged from whichever image is currently assigned reaches
    ''' myImage_ThumbnailChanged.
    ''' </summary>
    Private WithEvents myImage As ImageInfo

    Private myCommands As CommandHistory

    ''' <summary>
    ''' Filled only by CreateBindings and emptied only by ReleaseBindings; both property setters
    ''' call release before the swap and create after it.
    ''' </summary>
    Private myRecorders As New List(Of IPropertyRecorderCommon)

    ''' <summary>
    ''' Built once, at the image box's client size at first use, and reused after that even if the
    ''' box is resized.
    ''' </summary>
    Private errorImage As Bitmap

    ''' <summary>
    ''' Zero means the title label shows no number.
    ''' </summary>
    Private myImageNumber As Integer

#End Region

#Region "Private Methods"

    Private Sub BoldTitlesChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        TitleFontSetting.Instance.CheckFont(CTitle)
    End Sub

    Private Sub CreateBindings()
        ' If the history, its project or the image is missing, no recorders are created and the
        ' inputs are not bound to anything.
        If myCommands IsNot Nothing AndAlso myCommands.Project IsNot Nothing AndAlso myImage IsNot Nothing Then
            myRecorders.Add(New StringPropertyRecorder(myCommands, CTitle, myImage, "Title"))
            myRecorders.Add(New StringPropertyRecorder(myCommands, CDescription, myImage, "Description"))
            myRecorders.Add(New BooleanPropertyRecorder(myCommands, CPublish, myImage, "Publish"))
        End If
    End Sub

    Private Sub ReleaseBindings()
        For Each recorder As IPropertyRecorderCommon In myRecorders
            recorder.ReleaseBindings()
        Next
        myRecorders.Clear()
    End Sub

    Private Function GetErrorImage() As Bitmap
        If errorImage Is Nothing Then
            errorImage = New Bitmap(CImageBox.ClientSize.Width, CImageBox.ClientSize.Height)
            Using g As Graphics = Graphics.FromImage(errorImage)
                g.FillRectangle(SystemBrushes.Control, 0, 0, _
                                errorImage.Width, errorImage.Height)
                Using p As New Pen(Color.Red, 3)
                    ' Insetting by 1 and shrinking by 3 keeps the 3-pixel pen inside the bitmap,
                    ' e.g. a 100x80 box gets a frame from (1,1) sized 97x77 and diagonals
                    ' (1,1)-(97,77) and (1,77)-(97,1).
                    g.DrawRectangle(p, 1, 1, errorImage.Width - 3, errorImage.Height - 3)
                    g.DrawLine(p, 1, 1, errorImage.Width - 3, errorImage.Height - 3)
                    g.DrawLine(p, 1, errorImage.Height - 3, errorImage.Width - 3, 1)
                End Using
            End Using
        End If
        Return errorImage
    End Function

    Private Sub SetDefaultTooltip()
        CToolTip.SetToolTip( _
            CImageBox, _
            String.Format("Doppelklicken zum Bearbeiten von {0}", myImage.FileName))
    End Sub

    Private Sub RequestThumbnail()
        ThumbnailGenerator.Instance.RequestThumbnail(myImage, ThumbnailWidth, ThumbnailHeight, True)
    End Sub

    ''' <summary>
    ''' Picks one of four states: no image, ready thumbnail, failed thumbnail with the exception
    ''' message in the tooltip, or pending with the wait label.
    ''' </summary>
    Private Sub UpdateThumbnail()
        If myImage Is Nothing Then
            CImageBox.Image = Nothing
            CWaitLabel.Visible = False
            CImageBox.Visible = True
            CToolTip.SetToolTip(CImageBox, String.Empty)
        ElseIf myImage.Thumbnail IsNot Nothing Then
            CImageBox.Image = myImage.Thumbnail
            CWaitLabel.Visible = False
            CImageBox.Visible = True
            SetDefaultTooltip()
        ElseIf myImage.ThumbnailException IsNot Nothing Then
            CImageBox.Image = GetErrorImage()
            CWaitLabel.Visible = False
            CImageBox.Visible = True
            CToolTip.SetToolTip( _
                CImageBox, _
                String.Format("Fehler: {0} ({1})", myImage.ThumbnailException.Message, myImage.FileName))
        Else
            CImageBox.Image = Nothing
            CWaitLabel.Visible = True
            CImageBox.Visible = False
            SetDefaultTooltip()
        End If
        ' A new request is made only in the pending state, so a known failure is not retried here,
        ' and the request uses the current box size.
        If myImage IsNot Nothing AndAlso myImage.Thumbnail Is Nothing AndAlso myImage.ThumbnailException Is Nothing Then
            RequestThumbnail()
        End If
    End Sub

    Private Sub EditImage()
        Dim Dialog As New ImageEditorDialog()
        Try
            ' Runs the child controls' validation first so pending input is handled before the
            ' image is cloned.
            ValidateChildren(ValidationConstraints.None)
            ' ValidateChildren on the openning Form fails, here
            ' We are responsible for the validation inside the Dialog
            ' but in the currently opened child
            Dialog.Image = myImage.Clone()
            If Dialog.ShowDialog(Me) = DialogResult.OK Then
                myCommands.Execute(New DranoFen.ValnoLia.ObjectModel.Commands.EditImage(myImage, Dialog.Image))
                OnImageEdited()
            End If
        Catch
            ' Any exception from cloning, the dialog or the command ends here. The dialog is
            ' disposed in every case.
            MessageBox.Show(Me, "Das Bild kann nicht bearbeitet werden.", Me.ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            Dialog.Dispose()
        End Try
    End Sub

    Private Sub TurnLeft()
        myCommands.Execute(New RotateImageLeft(myImage))
        ' The old thumbnail stays visible until the generator raises ThumbnailChanged for the
        ' rotated image.
        RequestThumbnail()
        OnImageEdited()
    End Sub

    Private Sub TurnRight()
        myCommands.Execute(New RotateImageRight(myImage))
        RequestThumbnail()
        OnImageEdited()
    End Sub

#End Region

#Region "Eventhandlers"

    Private Sub CImageBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CImageBox.Click
        ' A single click only moves focus to this control; opening the editor needs a double
        ' click.
        Me.Focus()
    End Sub

    Private Sub CImageBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles CImageBox.DoubleClick
        Me.Focus()
        EditImage()
    End Sub

    Private Sub CEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CEdit.Click
        EditImage()
    End Sub

    Private Sub CTurnLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CTurnLeft.Click
        TurnLeft()
    End Sub

    Private Sub CTurnRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CTurnRight.Click
        TurnRight()
    End Sub

    Private Sub CTitle_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles CTitle.GotFocus
        OnWasFocused()
    End Sub

    Private Sub CDescription_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles CDescription.GotFocus
        OnWasFocused()
    End Sub

    Private Sub CDescription_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDescription.MouseEnter
        ' Forces a repaint of the description box whenever the pointer enters or leaves it.
        CDescription.Invalidate()
    End Sub

    Private Sub CDescription_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDescription.MouseLeave
        CDescription.Invalidate()
    End Sub

    Private Sub myImage_ThumbnailChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.ThumbnailChanged
        UpdateThumbnail()
    End Sub

#End Region

#Region "Public Interface"

    Public Sub New()
        InitializeComponent()
        ' Subscribes to the shared title font setting and applies the current setting once at
        ' construction.
        AddHandler TitleFontSetting.Instance.BoldTitlesChanged, AddressOf BoldTitlesChangedHandler
        TitleFontSetting.Instance.CheckFont(CTitle)
    End Sub

    Public Property Commands() As CommandHistory
        Get
            Return myCommands
        End Get
        Set(ByVal value As CommandHistory)
            ' Assigning the same history again is ignored, so the recorders are not rebuilt.
            If value Is myCommands Then
                Exit Property
            End If
            ReleaseBindings()
            myCommands = value
            CreateBindings()
        End Set
    End Property

    Public Property Image() As ImageInfo
        Get
            Return myImage
        End Get
        Set(ByVal value As ImageInfo)
            If value Is myImage Then
                Exit Property
            End If
            ' The recorders still reference the old image, so they are released before the field
            ' changes, and the new ones are built afterwards. UpdateThumbnail then shows the new
            ' image's state and requests a thumbnail if needed.
            ReleaseBindings()
            myImage = value
            CreateBindings()
            UpdateThumbnail()
        End Set
    End Property

    Public Property TopBar() As Boolean
        Get
            Return CTopBar.Visible
        End Get
        Set(ByVal value As Boolean)
            CTopBar.Visible = value
        End Set
    End Property

    Public Property BottomBar() As Boolean
        Get
            Return CBottomBar.Visible
        End Get
        Set(ByVal value As Boolean)
            CBottomBar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The thumbnail size follows the image box's client area, so resizing the box changes the size
    ''' of later requests.
    ''' </summary>
    Public ReadOnly Property ThumbnailWidth() As Integer
        Get
            Return CImageBox.ClientRectangle.Width
        End Get
    End Property

    Public ReadOnly Property ThumbnailHeight() As Integer
        Get
            Return CImageBox.ClientRectangle.Height
        End Get
    End Property

    Public Property ImageNumber() As Integer
        Get
            Return myImageNumber
        End Get
        Set(ByVal value As Integer)
            ' Negative values throw before the equality check, so the stored number is never
            ' negative.
            If value < 0 Then
                Throw New ArgumentOutOfRangeException("ImageNumber", "ImageNumber must not be negative.")
            End If
            If value = myImageNumber Then
                Exit Property
            End If
            myImageNumber = value
            If myImageNumber = 0 Then
                CTitleLabel.Text = "Titel:"
            Else
                ' N0 adds culture-specific group separators, e.g. 1234 becomes "Titel (1,234):"
                ' under an English culture.
                CTitleLabel.Text = String.Format("Titel ({0:N0}):", myImageNumber)
            End If
        End Set
    End Property

    Public Sub FocusTitle()
        ' Focusing the title box triggers its GotFocus handler, which raises WasFocused.
        CTitle.Focus()
    End Sub

    Public Sub FocusDescription()
        CDescription.Focus()
    End Sub

#End Region

End Class
