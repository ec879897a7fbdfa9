Public Class OptionDialog

    Private Sub CResetLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CResetLimits.Click
        ' Bound controls show these values immediately.
        My.Settings.MaxPublishedWidth = 800
        My.Settings.MaxPublishedHeight = 800
        My.Settings.MaxPublishedSizeInKB = 80
    End Sub

    Private Sub COK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COK.Click
        Me.UseWaitCursor = True
        Try
            My.Settings.Save()
        Finally
            Me.UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' Bindings write every edit straight into the settings, so reloading here discards them unless
    ''' COK_Click already saved them.
    ''' </summary>
    Private Sub OptionDialog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ungespeicherte Änderungen verwerfen
        My.Settings.Reload()
    End Sub
End Class
