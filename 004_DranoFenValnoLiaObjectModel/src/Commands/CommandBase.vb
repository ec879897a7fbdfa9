Namespace Commands
  ''' <summary>
  ''' Base for undoable actions. Project is Nothing until CommandHistory or a chain assigns it, and
  ''' the history uses that to tell new commands from run ones.
  ''' </summary>
  Public MustInherit Class CommandBase

    ' Operation to perform the action
    Public MustOverride Sub Execute()
    ' Operation to undo the execute
    Public MustOverride Sub Undo()
    ' Description provided for display on UI
    Public MustOverride ReadOnly Property Description() As String

    Private myProject As Project
    Public Overridable Property Project() As Project
      Get
        Return myProject
      End Get
      Friend Set(ByVal value As Project)
        If value Is Nothing Then
          Throw New ArgumentNullException("Project")
        End If
        myProject = value
      End Set
    End Property
  End Class
End Namespace
