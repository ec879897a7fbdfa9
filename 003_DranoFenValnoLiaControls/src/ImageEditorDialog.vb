' A dialog around CImageEditor that passes its Image through, remembers across dialogs whether the
' window was maximized, and takes Escape and Enter away from the Cancel and OK buttons while the
' editor signals it needs those keys.
Imports DranoFen.ValnoLia.ObjectModel

Public Partial Class ImageEditorDialog

    ''' <summary>
    ''' Shared, so one flag serves every instance; it stays False until a dialog closes maximized.
    ''' </summary>
    Private Shared ImageEditorMaximized As Boolean

    Private Sub ImageEditorDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ImageEditorMaximized = True Then
            WindowState = Windows.Forms.FormWindowState.Maximized
        End If
    End Sub

    Private Sub ImageEditorDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Die Fenstergröße wird für das nächste Mal gespeichert
        ImageEditorMaximized = (WindowState = Windows.Forms.FormWindowState.Maximized)

        ' Ressourcen freigeben
        CImageEditor.ReleaseResources()
    End Sub

    ''' <summary>
    ''' Without a CancelButton, Escape no longer closes the dialog until EndIgnoreEscapeKey restores
    ''' CCancel.
    ''' </summary>
    Private Sub CImageEditor_BeginIgnoreEscapeKey(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CImageEditor.BeginIgnoreEscapeKey
        ' Escape deaktivieren

        CancelButton = Nothing
    End Sub

    ''' <summary>
    ''' Clearing AcceptButton keeps Enter from pressing COK while the description has input.
    ''' </summary>
    Private Sub CImageEditor_DescriptionEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageEditor.DescriptionEntered
        ' OK-Button deaktivieren

        AcceptButton = Nothing
    End Sub

    Private Sub CImageEditor_DescriptionLeaved(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageEditor.DescriptionLeaved
        ' OK-Button aktivieren

        AcceptButton = COK
    End Sub

    Private Sub CImageEditor_EndIgnoreEscapeKey(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CImageEditor.EndIgnoreEscapeKey
        ' Escape aktivieren

        CancelButton = CCancel
    End Sub

    ''' <summary>
    ''' Holds no state of its own; reads and writes go straight to the editor.
    ''' </summary>
    Public Property Image() As ImageInfo
        Get
            Return CImageEditor.Image
        End Get
        Set(ByVal value As ImageInfo)
            CImageEditor.Image = value
        End Set
    End Property

End Class
