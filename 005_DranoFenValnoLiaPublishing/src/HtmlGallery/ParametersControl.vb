' Builds the HTML gallery's parameter step and ties its controls to the publisher's Parameters
' object, which it only gets once the publishing state arrives. The text boxes and the up-down box
' are data-bound to it, while the layout and overwrite choices are copied by hand in both
' directions through change events. Forward navigation is re-checked on entering the step and
' whenever the target folder changes. Most handlers use myPublisher directly, so they rely on the
' publishing state being set first.
Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.Controls

Namespace HtmlGallery
Public Class ParametersControl
    Inherits PublishStepBase

    ''' <summary>
    ''' The folder is read from Parameters rather than from CFolder, so it only counts once the
    ''' binding has pushed the edited text across.
    ''' </summary>
    Private Sub CheckGoForward()
        ' Going forward needs a usable folder and a valid images subfolder name.
        CanGoForward = IsUsableTargetFolder(myPublisher.Parameters.TargetFolderName) AndAlso _
                       Parameters.IsNameValid(CImagesSubfolderName.Text)
    End Sub

    Private Sub CBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBrowse.Click
        If CFolderBrowserDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            CFolder.Text = CFolderBrowserDialog.SelectedPath
            ValidateChildren()
        End If
    End Sub

    Private Sub TargetFolderNameChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        CheckGoForward()
    End Sub

    Private Sub SetCLayout()
        ' The enum's numeric value is used directly as the item index, so the combo items must
        ' stay in the enum's order.
        CLayout.SelectedIndex = CInt(myPublisher.Parameters.Layout)
    End Sub

    Private Sub LayoutChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        SetCLayout()
    End Sub

    Private Sub CFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFolder.TextChanged
        ' Under the default OnValidation update mode, validating is what writes the text into
        ' TargetFolderName, which in turn fires the handler that re-checks forward navigation.
        ValidateChildren()
    End Sub

    Public Overrides Sub EnterStep()
        MyBase.EnterStep()
        CheckGoForward()
    End Sub

    Private Sub OverwriteExistingFilesChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Both boxes are set from one flag, so exactly one of them is checked.
        COverwriteExistingFiles.Checked = myPublisher.Parameters.OverwriteExistingFiles
        CAbortOnExistingFile.Checked = Not myPublisher.Parameters.OverwriteExistingFiles
    End Sub

    Private myPublisher As Publisher

    Private Sub ParametersControl_PublishingStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PublishingStateChanged
        If PublishingState IsNot Nothing Then
            myPublisher = DirectCast(PublishingState.Publisher, Publisher)
            CFolder.DataBindings.Add("Text", myPublisher.Parameters, "TargetFolderName")
            CImagesSubfolderName.DataBindings.Add("Text", myPublisher.Parameters, "ImagesSubfolderName")
            ' Written on each change: Mono does not validate the up-down box when the focus leaves
            ' its text box.
            CAutoPlaySeconds.DataBindings.Add("IntegerValue", myPublisher.Parameters, "AutoPlaySeconds", False, DataSourceUpdateMode.OnPropertyChanged)
            AddHandler myPublisher.Parameters.OverwriteExistingFilesChanged, AddressOf OverwriteExistingFilesChanged
            AddHandler myPublisher.Parameters.TargetFolderNameChanged, AddressOf TargetFolderNameChangedHandler
            ' The combo box is set before subscribing so it shows the current layout at once.
            SetCLayout()
            AddHandler myPublisher.Parameters.LayoutChanged, AddressOf LayoutChangedHandler
        End If
    End Sub

    Private Sub COverwriteExistingFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COverwriteExistingFiles.CheckedChanged
        myPublisher.Parameters.OverwriteExistingFiles = COverwriteExistingFiles.Checked
    End Sub

    Private Sub CImagesSubfolderName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CImagesSubfolderName.KeyPress
        ' Control characters such as Backspace pass, so editing still works. Each typed character
        ' must be a valid name on its own.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Parameters.IsNameValid(CStr(e.KeyChar)) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    Private Sub CLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLayout.SelectedIndexChanged
        ' The selection can change before the publishing state arrives, when there is no publisher
        ' to write to yet.
        If myPublisher IsNot Nothing Then
            myPublisher.Parameters.Layout = CType(CLayout.SelectedIndex, HtmlLayout)
        End If
    End Sub

    Private Sub CFileNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFileNames.Click
        ' Using disposes the modal dialog once it closes.
        Using NamesDialog As New FileNamesDialog
            NamesDialog.SetParameters(myPublisher.Parameters)
            NamesDialog.ShowDialog(Me)
        End Using
    End Sub

End Class
End Namespace
