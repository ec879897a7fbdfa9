' Applies an edit to an image in place and can revert it. The constructor clones the original
' before anything changes. Execute copies the edited image's values into the original, and Undo
' copies the clone's values back. Throughout, myOriginalImage stays the same object.
Namespace Commands
  Public Class EditImage
    Inherits CommandBase

    Private myOriginalImage As ImageInfo
    Private myUnEditedImage As ImageInfo
    Private myEditedImage As ImageInfo

    Public Sub New(ByVal originalImage As ImageInfo, _
                    ByVal editedImage As ImageInfo)
      If originalImage Is Nothing Then
        Throw New ArgumentNullException("originalImage")
      End If
      If editedImage Is Nothing Then
        Throw New ArgumentNullException("editedImage")
      End If
      If originalImage Is editedImage Then
        Throw New ArgumentException("originalImage and editedImage must be different objects")
      End If
      myOriginalImage = originalImage
      myUnEditedImage = originalImage.Clone
      myEditedImage = editedImage
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Bild bearbeiten"
      End Get
    End Property

    Public Overrides Sub Execute()
      myOriginalImage.CopyFrom(myEditedImage, True)
    End Sub

    Public Overrides Sub Undo()
      myOriginalImage.CopyFrom(myUnEditedImage, True)
    End Sub
  End Class
End Namespace
