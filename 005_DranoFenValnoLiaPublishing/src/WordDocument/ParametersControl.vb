' Wizard step for editing the publisher's parameters: the Word template path, four style names,
' the duplicate-handling options and which column holds pictures. When the publishing state
' arrives, the text boxes and check boxes are data-bound to Parameters and its change events are
' hooked, so edits reach Parameters and come back as CheckGoForward or UpdateCLayout calls.
' CheckGoForward alone sets whether the wizard may advance. myPublisher is assigned only in the
' state-changed handler, so that must run before the step is entered or a button is clicked.
Namespace WordDocument
Public Class ParametersControl

    Private myPublisher As Publisher

    ''' <summary>
    ''' Advancing is allowed when the template name is empty (use the default) or names an existing
    ''' file, and all four style names are non-empty; for example, a path to a deleted file blocks
    ''' advancing even with every style filled in.
    ''' </summary>
    Private Sub CheckGoForward()
        Me.CanGoForward = _
                ((myPublisher.Parameters.TemplateName.Length = 0) OrElse (IO.File.Exists(myPublisher.Parameters.TemplateName))) _
            AndAlso _
                (myPublisher.Parameters.StyleProjectTitle.Length > 0) _
            AndAlso _
                (myPublisher.Parameters.StyleProjectDescription.Length > 0) _
            AndAlso _
                (myPublisher.Parameters.StyleImageTitle.Length > 0) _
            AndAlso _
                (myPublisher.Parameters.StyleImageDescription.Length > 0)
    End Sub

    Private Sub CBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBrowse.Click

        COpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Templates)
        With COpenFileDialog
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                CTemplateName.Text = .FileName
                ' Validation pushes the new text through the Text binding into TemplateName, whose
                ' change event re-runs CheckGoForward.
                Me.ValidateChildren()
            End If
        End With

    End Sub

    Private Sub NeededValueChangedHandler(ByVal sender As Object, ByVal e As EventArgs)

        CheckGoForward()

    End Sub


    Private Sub CTemplateName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTemplateName.TextChanged
        ' Validating on every keystroke keeps TemplateName, and with it the forward check, current
        ' while the user types.
        Me.ValidateChildren()
    End Sub

    Private Sub UpdateCLayout()

        CLayoutPicturesInLeftColumn.Checked = myPublisher.Parameters.PicturesInLeftColumn
        ' The right-column box is always the inverse of the left one, so a single Boolean drives
        ' both.
        CLayoutPicturesInRightColumn.Checked = (Not myPublisher.Parameters.PicturesInLeftColumn)

    End Sub
    Private Sub PicturesInLeftColumnChangedHandler(ByVal sender As Object, ByVal e As EventArgs)

        UpdateCLayout()

    End Sub

    Public Overrides Sub EnterStep()
        MyBase.EnterStep()

        CheckGoForward()

    End Sub

    Private Sub ParametersControl_PublishingStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PublishingStateChanged
        If Not (Me.PublishingState Is Nothing) Then
            myPublisher = DirectCast(Me.PublishingState.Publisher, Publisher)

            CTemplateName.DataBindings.Add("Text", myPublisher.Parameters, "TemplateName")

            CStyleProjectTitle.DataBindings.Add("Text", myPublisher.Parameters, "StyleProjectTitle")
            CStyleProjectDescription.DataBindings.Add("Text", myPublisher.Parameters, "StyleProjectDescription")
            CStyleImageTitle.DataBindings.Add("Text", myPublisher.Parameters, "StyleImageTitle")
            CStyleImageDescription.DataBindings.Add("Text", myPublisher.Parameters, "StyleImageDescription")

            CIgnoreDuplicatePictureTitles.DataBindings.Add("Checked", myPublisher.Parameters, "IgnoreDuplicatePictureTitles")
            CRemoveDuplicateParagraphMarks.DataBindings.Add("Checked", myPublisher.Parameters, "RemoveDuplicateParagraphMarks")

            AddHandler myPublisher.Parameters.TemplateNameChanged, AddressOf NeededValueChangedHandler
            AddHandler myPublisher.Parameters.StyleProjectTitleChanged, AddressOf NeededValueChangedHandler
            AddHandler myPublisher.Parameters.StyleProjectDescriptionChanged, AddressOf NeededValueChangedHandler
            AddHandler myPublisher.Parameters.StyleImageTitleChanged, AddressOf NeededValueChangedHandler
            AddHandler myPublisher.Parameters.StyleImageDescriptionChanged, AddressOf NeededValueChangedHandler

            AddHandler myPublisher.Parameters.PicturesInLeftColumnChanged, AddressOf PicturesInLeftColumnChangedHandler

            ' Sets the layout boxes from the current value, because the change handler only fires
            ' on later changes.
            UpdateCLayout()
        End If
    End Sub

    Private Sub CUseNormalDot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CUseNormalDot.Click

        ' An empty name passes CheckGoForward without any file check.
        myPublisher.Parameters.TemplateName = String.Empty
        CheckGoForward()

    End Sub

    Private Sub CLayoutPicturesInLeftColumn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CLayoutPicturesInLeftColumn.CheckedChanged
        ' Only the left box writes back; the right one follows through PicturesInLeftColumnChanged
        ' and UpdateCLayout.
        myPublisher.Parameters.PicturesInLeftColumn = CLayoutPicturesInLeftColumn.Checked
    End Sub

End Class
End Namespace
