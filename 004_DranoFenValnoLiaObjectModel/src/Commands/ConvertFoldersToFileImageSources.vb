' Replaces each folder source in a project with one file source per image, as one undoable step.
' For each folder, the constructor queues silent AddFile inserts placed right after the folder,
' followed by a silent RemoveImageSource for the folder. Execute and Undo then raise a single
' ListChanged.
Namespace Commands
  Public Class ConvertFoldersToFileImageSources
    Inherits ChainedCommand

    Private myFirstChangedImage As ImageInfo
    Private proj As Project

    Public Sub New(ByVal project As Project)
      MyBase.New("Ordner in Einzelbilder auflösen")
      If project Is Nothing Then
        Throw New ArgumentNullException("project")
      End If
      proj = project
      Dim addFileCommand As AddFile
      With project.ImageSources
        ' Walking backwards means the later folders' subcommands run first, so their insertions
        ' never shift the indices already computed for earlier folders.
        For idx As Integer = .Count - 1 To 0 Step -1
          Dim source As ImageSourceBase = .Item(idx)
          If TypeOf source Is FolderImageSource Then
            Dim extendIdx As Integer = 1
            For Each image As ImageInfo In source.GetAllImages()
              addFileCommand = New AddFile( _
                  New FileImageSource(image), False, False)
              ' For a folder at index 2 with three images, the files go to indices 3, 4 and 5, and
              ' removing the folder moves them to 2, 3 and 4.
              addFileCommand.AddPosition = idx + extendIdx
              extendIdx += 1
              Subcommands.Add(addFileCommand)
            Next
            Subcommands.Add(New RemoveImageSource(source, False, False))
            ' Overwritten for each folder, so it ends on the folder nearest the start of the list.
            myFirstChangedImage = source.FirstImage
          End If
        Next
      End With
    End Sub

    Public Overrides Property Project() As Project
      Get
        Return MyBase.Project
      End Get
      Friend Set(ByVal value As Project)
        ' Only the constructor's project is accepted, because the insert indices were computed
        ' from its list.
        If value IsNot proj Then
          Throw New ArgumentException("Project may not be set to different values.", "Project")
        End If
        MyBase.Project = value
      End Set
    End Property
    Public Overrides Sub Execute()
      MyBase.Execute()
      If myFirstChangedImage IsNot Nothing Then
        proj.ImageSources.OnListChanged( _
            New ImageSourceCollectionChangedEventArgs(myFirstChangedImage))
      End If
    End Sub

    Public Overrides Sub Undo()
      MyBase.Undo()
      If myFirstChangedImage IsNot Nothing Then
        Project.ImageSources.OnListChanged( _
            New ImageSourceCollectionChangedEventArgs(myFirstChangedImage))
      End If
    End Sub
  End Class
End Namespace
