Namespace Commands
  Public Class AddFiles
    Inherits ChainedCommand

    ''' <summary>
    ''' Names that are not images get no subcommand. An empty array gives an empty chain.
    ''' </summary>
    Public Sub New(ByVal fileNames() As String)
      MyBase.New("Einzelbilder hinzufügen")
      If fileNames Is Nothing Then
        Throw New ArgumentNullException("fileNames")
      End If
      Dim lastIdx As Integer = fileNames.Count(AddressOf ImageSourceBase.IsImage) - 1
      Dim currentIdx As Integer = 0
      ' Only the last subcommand notifies on execute, and only the first one notifies on undo,
      ' which runs last because undo is reversed. With three images, the first gets (False, True)
      ' and the third gets (True, False).
      For Each fileName As String In fileNames
        If ImageSourceBase.IsImage(fileName) Then
          Subcommands.Add(New AddFile( _
              New FileImageSource(fileName), _
              currentIdx = lastIdx, _
              currentIdx = 0 _
              ))
          currentIdx += 1
        End If
      Next
    End Sub
  End Class
End Namespace
