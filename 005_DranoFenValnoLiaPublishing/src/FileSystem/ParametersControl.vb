Namespace FileSystem
''' <summary>
''' Wizard step for the folder publisher. It binds the folder and prefix boxes to the parameters,
''' mirrors the overwrite flag into two check boxes, and allows going forward only while
''' IsUsableTargetFolder accepts the folder.
''' </summary>
Public Class ParametersControl

    Private myPublisher As Publisher

    Private Sub CheckGoForward()
        ' Re-evaluated on entering the step and on each change of the folder name, including
        ' changes that come through the binding.
        CanGoForward = IsUsableTargetFolder(myPublisher.Parameters.TargetFolderName)
    End Sub

    Private Sub ParametersControl_PublishingStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PublishingStateChanged
        If PublishingState IsNot Nothing Then
            ' The cast expects this step's own Publisher type in the publishing state.
            myPublisher = DirectCast(PublishingState.Publisher, Publisher)
            ' Bound by property name; the TargetFolderNameChanged event lets the box show changes
            ' made elsewhere.
            CFolder.DataBindings.Add("Text", myPublisher.Parameters, "TargetFolderName")
            CPrefix.DataBindings.Add("Text", myPublisher.Parameters, "Prefix")
            ' The flag drives two check boxes in opposite ways, so it is mirrored by a handler
            ' instead of a single binding.
            AddHandler myPublisher.Parameters.OverwriteExistingFilesChanged, AddressOf OverwriteExistingFilesChanged
            AddHandler myPublisher.Parameters.TargetFolderNameChanged, AddressOf TargetFolderNameChangedHandler
        End If
    End Sub

    Public Overrides Sub EnterStep()
        MyBase.EnterStep()
        ' The folder may have appeared or vanished since this step was last shown.
        CheckGoForward()
    End Sub

    Private Sub TargetFolderNameChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        CheckGoForward()
    End Sub

    Private Sub OverwriteExistingFilesChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Setting COverwriteExistingFiles re-enters its CheckedChanged handler. That handler
        ' writes the same value back, and the setter's equality check stops the loop.
        COverwriteExistingFiles.Checked = myPublisher.Parameters.OverwriteExistingFiles
        CAbortOnExistingFile.Checked = Not myPublisher.Parameters.OverwriteExistingFiles
    End Sub

    Private Sub CBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBrowse.Click
        If CFolderBrowserDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Setting Text raises TextChanged, which validates at once and so pushes the chosen
            ' path into the parameters.
            CFolder.Text = CFolderBrowserDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Bindings copy text into Parameters only on validation, so each edit is validated at once.
    ''' </summary>
    Private Sub CText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFolder.TextChanged, CPrefix.TextChanged
        ValidateChildren()
    End Sub

    Private Sub COverwriteExistingFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COverwriteExistingFiles.CheckedChanged
        myPublisher.Parameters.OverwriteExistingFiles = COverwriteExistingFiles.Checked
    End Sub

End Class
End Namespace
