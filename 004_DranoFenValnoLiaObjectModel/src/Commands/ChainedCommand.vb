Namespace Commands
  ''' <summary>
  ''' Groups subcommands into one undo step under a single description.
  ''' </summary>
  Public Class ChainedCommand
    Inherits CommandBase

    '- Private variable to hold the property value
    Private myDescription As String
    '- Constructor that sets read-only description
    Public Sub New(ByVal description As String)
      ' An empty description is rejected too, still as ArgumentNullException.
      If String.IsNullOrEmpty(description) Then
        Throw New ArgumentNullException("description")
      End If
      myDescription = description
    End Sub
    '- Overridden description property
    Public Overrides ReadOnly Property Description() As String
      Get
        Return myDescription
      End Get
    End Property

    ' Wrapper that allows adding or removing multiple commands
    Private mySubcommands As New System.Collections.ObjectModel.Collection(Of CommandBase)
    Public ReadOnly Property Subcommands() As System.Collections.ObjectModel.Collection(Of CommandBase)
      Get
        Return mySubcommands
      End Get
    End Property

    '- Override Execute operation to call multiple subcommands
    Public Overrides Sub Execute()
      ' Each subcommand gets the chain's project on every run. The setter rejects Nothing, so the
      ' chain must have a project. If a subcommand throws, the ones already run stay executed.
      For Each command As CommandBase In mySubcommands
        command.Project = Project
        command.Execute()
      Next
    End Sub
    '- Override Undo function operation to call multiple subcommands
    ' In reverse order so they'll preserve their original order
    Public Overrides Sub Undo()
      For idx As Integer = mySubcommands.Count - 1 To 0 Step -1
        mySubcommands.Item(idx).Undo()
      Next
    End Sub
  End Class

End Namespace
