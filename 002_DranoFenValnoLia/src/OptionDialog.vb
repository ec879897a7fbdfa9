Imports DranoFen.ValnoLia.ObjectModel

Public Class OptionDialog

    Private Sub CResetLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CResetLimits.Click
        ' Set through the bound boxes, which write them into the settings at once: under Mono the
        ' boxes do not follow a change made to the settings themselves.
        CLimitsMaxPublishedWidth.IntegerValue = PictureLimit.FTCommunityMaxPublishedWidth
        CLimitsMaxPublishedHeight.IntegerValue = PictureLimit.FTCommunityMaxPublishedHeight
        CLimitsMaxPublishedSizeInKB.IntegerValue = PictureLimit.FTCommunityMaxPublishedSizeInKB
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
    ''' Bindings write every edit straight into the settings, so reloading here discards them. After
    ''' OK nothing is reloaded: Mono closes the dialog before COK_Click runs and saves them.
    ''' </summary>
    Private Sub OptionDialog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ungespeicherte Änderungen verwerfen
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            My.Settings.Reload()
        End If
    End Sub
End Class
