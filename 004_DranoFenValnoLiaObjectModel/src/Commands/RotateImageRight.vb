' Undoable command that rotates one image right on Execute and reverses it by rotating left on
' Undo.
Namespace Commands

    Public Class RotateImageRight
        Inherits CommandBase

        Private myImage As ImageInfo

        Public Sub New(ByVal image As ImageInfo)
            ' A null image is rejected here, so Execute and Undo need no checks of their own.
            If image Is Nothing Then
                Throw New ArgumentNullException("image")
            End If

            Me.myImage = image
        End Sub


        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Bild nach rechts drehen"
            End Get
        End Property

        Public Overrides Sub Execute()
            Me.myImage.RotateRight()
        End Sub

        Public Overrides Sub Undo()
            Me.myImage.RotateLeft()
        End Sub

    End Class

End Namespace
