' Wraps an image list control with buttons for adding a folder, adding files and moving the
' current image up or down, and sends every edit through a shared command history. Assigning
' Commands first detaches the old history and disables the add buttons, then attaches the new one
' and enables them only when it is not Nothing. When the inner list's current image changes, the
' move buttons are refreshed and the change is raised again to outside listeners.
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands

Public Class ImageSourceCollectionControl

#Region "Events"

    'A public event that raises when the current image changes
    Public Event CurrentImageChanged As EventHandler

    'Method to raise the CurrentImageChanged event
    Protected Sub OnCurrentImageChanged()
        RaiseEvent CurrentImageChanged(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Private fields and methods"

    ''' <summary>
    ''' Shared history that executes every edit; while it is Nothing the add buttons stay disabled.
    ''' </summary>
    Private myCommands As CommandHistory

    ''' <summary>
    ''' Disabling the add buttons here keeps their handlers from calling Execute while no history is
    ''' set.
    ''' </summary>
    Private Sub RemoveRelations()
        CImageListControl.Commands = Nothing
        CAddFolder.Enabled = False
        CAddFile.Enabled = False

    End Sub
    Private Sub AddRelations()

        If Not myCommands Is Nothing Then

            CAddFolder.Enabled = True
            CAddFile.Enabled = True

            CImageListControl.Commands = myCommands

        End If

    End Sub

    Private Sub EnableMoveButtons()
        CMoveUp.Enabled = CImageListControl.MoveUpPossible
        CMoveDown.Enabled = CImageListControl.MoveDownPossible
    End Sub

    ''' <summary>
    ''' The image is read before the command runs so it can be reselected afterwards, keeping the
    ''' moved image current without focusing its description.
    ''' </summary>
    Private Sub MoveCurrentImage(ByVal direction As ChangeImageOrder.MoveDirection)
        Dim image As ImageInfo = Me.CImageListControl.CurrentImage
        myCommands.Execute(New ChangeImageOrder(image, direction))
        CImageListControl.SelectImage(image, False)
    End Sub

#End Region

#Region "Event handlers"

    Private Sub CImageListControl_CurrentImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageListControl.CurrentImageChanged

        ' Move buttons are updated before listeners are told, so they see matching button states.
        EnableMoveButtons()
        OnCurrentImageChanged()


    End Sub

    Private Sub CAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAddFolder.Click

        With Me.CFolderBrowserDialog

            ' Only OK adds a folder; a cancelled dialog leaves the history untouched.
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                myCommands.Execute(New AddFolder(New FolderImageSource(.SelectedPath)))
            End If

        End With

    End Sub

    Private Sub CAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAddFile.Click

        With Me.COpenFileDialog

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' All chosen files go into one AddFiles command.
                myCommands.Execute(New AddFiles(.FileNames))

            End If
        End With

    End Sub

    Private Sub CMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMoveUp.Click
        MoveCurrentImage(ChangeImageOrder.MoveDirection.Up)
    End Sub

    Private Sub CMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMoveDown.Click
        MoveCurrentImage(ChangeImageOrder.MoveDirection.Down)
    End Sub

#End Region

#Region "Properties"

    Public Property Commands() As CommandHistory
        Get
            Return myCommands
        End Get
        Set(ByVal value As CommandHistory)
            ' Remove, assign, then add, so assigning Nothing leaves the controls detached and
            ' disabled.
            RemoveRelations()
            myCommands = value
            AddRelations()

            EnableMoveButtons()

        End Set
    End Property

    Public ReadOnly Property CurrentImage() As ImageInfo
        Get
            Return Me.CImageListControl.CurrentImage
        End Get
    End Property


#End Region

#Region "Public methods"

    Public Sub GoToImageNumber(ByVal imageNumber As Integer)
        Me.CImageListControl.GoToImageNumber(imageNumber)
    End Sub

    Public Sub GoToImage(ByVal image As ImageInfo)
        Me.CImageListControl.SelectImage(image, False)
    End Sub


    Public Sub SelectImage(ByVal image As ImageInfo, ByVal focusDescription As Boolean)
        Me.CImageListControl.SelectImage(image, focusDescription)
    End Sub

#End Region

End Class
