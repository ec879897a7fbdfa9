''' <summary>
''' Keeps the undo and redo stacks for one project and routes every command through them. Execute
''' attaches the project to a new command, runs it, pushes it onto the undo stack and discards any
''' redo history. UndoLastCommand and RedoLastUndoneCommand undo or re-execute the top command and
''' then move it to the other stack. The four events let a UI keep its undo and redo controls and
''' captions current. During these moves the Can events fire only when a stack changes between empty
''' and non-empty, while the description events fire after every move.
''' </summary>
Public Class CommandHistory
  Public Sub New(ByVal project As Project)
    If project Is Nothing Then
      Throw New ArgumentNullException("project")
    End If
    myProject = project
    OnCanUndoChanged()
    OnCanRedoChanged()
    OnUndoDescriptionChanged()
    OnRedoDescriptionChanged()
  End Sub

#Region "Properties"
  Private myProject As Project
  Public ReadOnly Property Project() As Project
    Get
      Return myProject
    End Get
  End Property

  Public ReadOnly Property CanUndo() As Boolean
    Get
      Return myUndoStack.Count > 0
    End Get
  End Property

  Public ReadOnly Property CanRedo() As Boolean
    Get
      Return myRedoStack.Count > 0
    End Get
  End Property

  Public ReadOnly Property UndoDescription() As String
    Get
      If CanUndo Then
        Return myUndoStack.Peek.Description
      End If
      Return String.Empty
    End Get
  End Property

  Public ReadOnly Property RedoDescription() As String
    Get
      If CanRedo Then
        Return myRedoStack.Peek.Description
      End If
      Return String.Empty
    End Get
  End Property
#End Region

#Region "Events"
  Public Event CanUndoChanged As EventHandler
  Protected Sub OnCanUndoChanged()
    RaiseEvent CanUndoChanged(Me, EventArgs.Empty)
  End Sub

  Public Event UndoDescriptionChanged As EventHandler
  Protected Sub OnUndoDescriptionChanged()
    RaiseEvent UndoDescriptionChanged(Me, EventArgs.Empty)
  End Sub

  Public Event CanRedoChanged As EventHandler
  Protected Sub OnCanRedoChanged()
    RaiseEvent CanRedoChanged(Me, EventArgs.Empty)
  End Sub

  Public Event RedoDescriptionChanged As EventHandler
  Protected Sub OnRedoDescriptionChanged()
    RaiseEvent RedoDescriptionChanged(Me, EventArgs.Empty)
  End Sub
#End Region

  Private myUndoStack As New Stack(Of Commands.CommandBase)
  Private myRedoStack As New Stack(Of Commands.CommandBase)

  Public Sub Execute(ByVal command As Commands.CommandBase)
    If command Is Nothing Then
      Throw New ArgumentNullException("command")
    End If
    ' A command with Project already set has been executed before, for example as a subcommand or
    ' through a history, so it can enter the history only once.
    If command.Project Is Nothing Then
      command.Project = myProject
      command.Execute()
      ' CanUndo is read before the push so that CanUndoChanged fires only when the stack goes from
      ' empty to one entry.
      If CanUndo Then
        myUndoStack.Push(command)
      Else
        myUndoStack.Push(command)
        OnCanUndoChanged()
      End If
      OnUndoDescriptionChanged()
      ' A new command makes the redo history invalid. The redo events fire only if there was
      ' something to discard.
      If CanRedo Then
        myRedoStack.Clear()
        OnCanRedoChanged()
        OnRedoDescriptionChanged()
      End If
    Else
      Throw New ArgumentException("command may not be executed already.", "command")
    End If
  End Sub

  Public Sub UndoLastCommand()
    If CanUndo Then
      ' The command is undone while it is still on the stack and popped only afterwards, so if
      ' Undo throws, it stays on the undo stack.
      myUndoStack.Peek.Undo()
      If CanRedo Then
        myRedoStack.Push(myUndoStack.Pop)
      Else
        myRedoStack.Push(myUndoStack.Pop)
        OnCanRedoChanged()
      End If
      OnRedoDescriptionChanged()
      If Not CanUndo Then
        OnCanUndoChanged()
      End If
      OnUndoDescriptionChanged()
    End If
  End Sub

  Public Sub RedoLastUndoneCommand()
    If CanRedo Then
      ' Redo calls Execute again, and the command keeps the Project it received on its first
      ' execution.
      myRedoStack.Peek.Execute()
      If CanUndo Then
        myUndoStack.Push(myRedoStack.Pop)
      Else
        myUndoStack.Push(myRedoStack.Pop)
        OnCanUndoChanged()
      End If
      OnUndoDescriptionChanged()
      If Not CanRedo Then
        OnCanRedoChanged()
      End If
      OnRedoDescriptionChanged()
    End If
  End Sub

  ''' <summary>
  ''' Empties both histories and raises all four events unconditionally, even if the stacks were
  ''' already empty.
  ''' </summary>
  Public Sub Clear()
    myUndoStack.Clear()
    myRedoStack.Clear()
    OnCanUndoChanged()
    OnUndoDescriptionChanged()
    OnCanRedoChanged()
    OnRedoDescriptionChanged()
  End Sub

End Class
