' Sets UseDefault to True on the Constructor, Photographer and Limits of every image in the
' project, as one undoable step. The subcommands are built in Execute, once Project is set, and
' then run by the base.
Namespace Commands
  Public Class EnforceDefaults
    Inherits ChainedCommand

    Public Sub New()
      MyBase.New("Standardwerte erzwingen")
    End Sub

    Private Sub SetDefault(ByVal target As DefaultableObject)
      Subcommands.Add(New ChangePropertyCommand(Of Boolean)( _
          target, "UseDefault", True))
    End Sub

    Public Overrides Sub Execute()
      For Each sourceBase As ImageSourceBase In Project.ImageSources
        For Each image As ImageInfo In sourceBase.GetAllImages
          SetDefault(image.Constructor)
          SetDefault(image.Photographer)
          SetDefault(image.Limits)
        Next
      Next
      MyBase.Execute()
    End Sub

  End Class
End Namespace
