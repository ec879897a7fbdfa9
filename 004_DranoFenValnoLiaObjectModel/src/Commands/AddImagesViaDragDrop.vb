' Turns a list of dropped file-system names into one undoable command. Existing directories become
' AddFolder subcommands, image files become AddFile subcommands, and any other name is skipped.
' lastIdx counts only the names that produce a subcommand. For example, with a folder, a text file
' and an image, the notify-on-execute flag lands on the image.
Imports System.IO

Namespace Commands
  Public Class AddImagesViaDragDrop
    Inherits ChainedCommand

    Public Sub New(ByVal names() As String)
      MyBase.New("Elemente mit Ziehen und Ablegen hinzufügen")
      If names Is Nothing Then
        Throw New ArgumentNullException("names")
      End If
      Dim lastIdx As Integer = names.Count(Function(name) Directory.Exists(name) OrElse ImageSourceBase.IsImage(name)) - 1
      Dim currentIdx As Integer = 0
      For Each fsysName As String In names
        If Directory.Exists(fsysName) Then
          ' Same end-only notification flags as AddFiles: the last subcommand notifies on
          ' execute, the first on undo.
          Subcommands.Add(New AddFolder(New FolderImageSource(fsysName), _
                                        currentIdx = lastIdx, _
                                        currentIdx = 0))
        ElseIf ImageSourceBase.IsImage(fsysName) Then
          Subcommands.Add(New AddFile(New FileImageSource(fsysName), _
                                      currentIdx = lastIdx, _
                                      currentIdx = 0))
        Else
          Continue For
        End If
        currentIdx += 1
      Next
    End Sub
  End Class
End Namespace
