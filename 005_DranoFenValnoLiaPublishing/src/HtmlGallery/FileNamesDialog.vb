' Edits the file name prefixes and HTML suffix that a Parameters object holds for publishing a
' gallery. SetParameters stores the object and copies its values into the controls. The OK handler
' validates each prefix box, writes the values back and closes the dialog with OK. All four prefix
' boxes share one key filter based on Parameters.IsNameValid. Nothing reaches the Parameters
' object until OK succeeds.
Namespace HtmlGallery
''' <summary>
''' Dialog used to define the file names and extensions used for publishing the HTML gallery.
''' </summary>
Public Class FileNamesDialog

    ''' <summary>
    ''' Set by SetParameters; COK_Click writes the edited values into this same object, so the
    ''' caller sees them without copying anything back.
    ''' </summary>
    Private myParameters As Parameters

    Private Sub HandleKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Control characters such as Backspace pass through so editing keys still work. Pasted
        ' text does not raise KeyPress, so CheckPrefix checks the whole text again on OK.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Parameters.IsNameValid(e.KeyChar) Then
            'No control character and no valid name character --> Beep and don't let it be hadled by the control
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing an error and focusing the box, either for empty text or for text
    ''' that IsNameValid rejects.
    ''' </summary>
    Private Function CheckPrefix(ByVal prefixControl As TextBox) As Boolean
        If prefixControl.Text.Length = 0 Then
            MessageBox.Show(Me, "Bitte geben Sie mindestens ein Zeichen ein.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prefixControl.Focus()
            Return False
        End If

        If Not Parameters.IsNameValid(prefixControl.Text) Then
            MessageBox.Show(Me, "Nur 0 - 9, a - z und A - Z sind gültige Zeichen in Präfixen.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            prefixControl.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub COK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COK.Click
        ' Checks stop at the first failure, so only one message appears and focus lands on that
        ' box. DialogResult stays unset, which keeps the dialog open.
        If Not CheckPrefix(CCssFilePrefix) Then Return
        If Not CheckPrefix(CIndexFilePrefix) Then Return
        If Not CheckPrefix(CPageFilePrefix) Then Return
        If Not CheckPrefix(CImageFilePrefix) Then Return

        'Ready to save the data:
        myParameters.CssFilePrefix = CCssFilePrefix.Text
        myParameters.IndexFilePrefix = CIndexFilePrefix.Text
        myParameters.PageFilePrefix = CPageFilePrefix.Text
        ' The combo index is cast directly to the enum, so the list item order must match the
        ' HtmlFileSuffixes values. SetParameters and CSetDefaults use the same mapping in reverse.
        myParameters.HtmlFileSuffix = CType(CHtmlFileSuffix.SelectedIndex, Parameters.HtmlFileSuffixes)
        myParameters.ImageFilePrefix = CImageFilePrefix.Text

        DialogResult = DialogResult.OK
    End Sub

    Private Sub CHtmlFileSuffix_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHtmlFileSuffix.SelectedIndexChanged
        'Use same suffix for index and page files:
        Dim suffix As String = Parameters.GetHtmlFileSuffixText(CType(CHtmlFileSuffix.SelectedIndex, Parameters.HtmlFileSuffixes))
        ' Index and page files show the same suffix because only one suffix setting exists.
        CIndexFileSuffix.Text = suffix
        CPageFileSuffix.Text = suffix
    End Sub

    ''' <summary>
    ''' Only the controls change here, and the Parameters object is updated only on OK. When
    ''' SelectedIndex actually changes, the change handler refreshes both suffix labels.
    ''' </summary>
    Private Sub CSetDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSetDefaults.Click
        CCssFilePrefix.Text = Parameters.DefaultCssFilePrefix
        CIndexFilePrefix.Text = Parameters.DefaultIndexFilePrefix
        CPageFilePrefix.Text = Parameters.DefaultPageFilePrefix
        CHtmlFileSuffix.SelectedIndex = CInt(Parameters.DefaultHtmlFileSuffix)
        CImageFilePrefix.Text = Parameters.DefaultImageFilePrefix
    End Sub

    Private Sub CCssFilePrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CCssFilePrefix.KeyPress
        HandleKeyPress(e)
    End Sub

    Private Sub CIndexFilePrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CIndexFilePrefix.KeyPress
        HandleKeyPress(e)
    End Sub

    Private Sub CPageFilePrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CPageFilePrefix.KeyPress
        HandleKeyPress(e)
    End Sub

    Private Sub CImageFilePrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CImageFilePrefix.KeyPress
        HandleKeyPress(e)
    End Sub

    ''' <summary>
    ''' Set the parameters object.
    ''' </summary>
    ''' <param name="parameters">The parameters object that stores the data holding information.</param>
    ''' <remarks>The dialog put the data into the controls on the form.</remarks>
    Public Sub SetParameters(ByVal parameters As Parameters)
        If parameters Is Nothing Then Throw New ArgumentNullException("parameters")

        myParameters = parameters

        CCssFilePrefix.Text = myParameters.CssFilePrefix
        CIndexFilePrefix.Text = myParameters.IndexFilePrefix
        CPageFilePrefix.Text = myParameters.PageFilePrefix
        ' This uses the same index-to-enum mapping as COK_Click, and a changed index also
        ' refreshes the suffix labels.
        CHtmlFileSuffix.SelectedIndex = CInt(myParameters.HtmlFileSuffix)
        CImageFilePrefix.Text = myParameters.ImageFilePrefix
    End Sub
End Class
End Namespace
