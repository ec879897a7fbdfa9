Public Class GoToImageNumberDialog

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>Zeigt das Dialogfenster und gibt die ausgewählte Bildnummer zurück</summary>
    ''' <param name="imageCount">Anzahl der verfügbaren Bilder</param>
    ''' <returns>Bildindex entsprechend der Nummer, die ausgewählt wurde. -1, wenn der Benutzer den Dialog ohne Auswahl geschlossen hat.</returns>
    Public Shared Function GetImageNumber(ByVal imageCount As Integer) As Integer

        ' A count of zero or less skips the dialog and returns -1.
        If imageCount > 0 Then
            Using dialog As New GoToImageNumberDialog
                ' The designer sets Minimum to 1, so input stays within 1 to imageCount.
                dialog.CImageNumber.Maximum = imageCount
                If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Shown numbers are 1-based, so number 1 yields index 0.
                    Return dialog.CImageNumber.IntegerValue - 1
                End If
            End Using
        End If
        Return -1

    End Function


End Class
