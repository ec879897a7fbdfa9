' Command that adds a folder image source to the project; loading, positioning, notification and
' undo come from AddImageSourceBase.
Namespace Commands
  Public Class AddFolder
    Inherits AddImageSourceBase(Of FolderImageSource)

    Public Sub New(ByVal source As FolderImageSource)
      MyBase.New(source)
    End Sub

    Public Sub New(ByVal source As FolderImageSource, ByVal raiseListChangedOnExecute As Boolean, ByVal raiseListChangedOnUndo As Boolean)
      MyBase.New(source, raiseListChangedOnExecute, raiseListChangedOnUndo)
    End Sub
  End Class
End Namespace
