' Removes one image from a folder source and restores it on undo. Execute saves every publishing
' order via PublishingOrderMemory and records the image's index before removing it. Undo restores
' those orders and reinserts the image at the recorded index.
Namespace Commands
  Public Class RemoveImageInfo
    Inherits CommandBase

    Private mySource As FolderImageSource
    Private myImage As ImageInfo
    Private myInsertIndex As Integer
    Private memory As PublishingOrderMemory

    Public Sub New(ByVal source As FolderImageSource, _
                   ByVal image As ImageInfo)
      If source Is Nothing Then
        Throw New ArgumentNullException("source")
      End If
      If image Is Nothing Then
        Throw New ArgumentNullException("image")
      End If
      ' The image must already be among the source's images when the command is built.
      If Array.IndexOf(Of ImageInfo)(source.GetAllImages, image) < 0 Then
        Throw New ArgumentException("image muss in source enthalten sein.", "image")
      End If
      mySource = source
      myImage = image
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return "Bild entfernen: " & myImage.FileName
      End Get
    End Property

    Public Overrides Sub Execute()
      memory = New PublishingOrderMemory(Project)
      memory.SavePublishingOrders()
      myInsertIndex = mySource.IndexOf(myImage)
      mySource.RemoveImage(myInsertIndex)
    End Sub

    Public Overrides Sub Undo()
      memory.RestorePublishingOrders()
      mySource.InsertAt(myInsertIndex, myImage)
    End Sub


  End Class
End Namespace
