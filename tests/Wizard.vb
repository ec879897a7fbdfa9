Imports DranoFen.ValnoLia.Publishing

''' <summary>
''' Goes through the publish wizard as a user would: picks a publisher, lets the test fill the
''' parameters step, goes forward and finishes. Message boxes are answered with No.
''' </summary>
Public Class Wizard

    Public Form As PublishForm
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly myFactoryId As Guid
    Private ReadOnly myFill As Action(Of PublishStepBase)
    Private myFilled As Boolean

    Public Sub New(ByVal factoryId As Guid, ByVal fill As Action(Of PublishStepBase))
        myFactoryId = factoryId
        myFill = fill
    End Sub

    ''' <summary>
    ''' Starts the wizard on the project and returns once it is closed.
    ''' </summary>
    Public Function Run(ByVal project As ObjectModel.Project) As Wizard
        Return Drive(Sub() Call New PublishForm().StartWizard(project, Nothing))
    End Function

    ''' <summary>
    ''' Runs an action that opens the wizard and drives the wizard until it is closed.
    ''' </summary>
    Public Function Drive(ByVal open As Action) As Wizard
        myDeadline = Now.AddSeconds(60)
        Using timer As New Windows.Forms.Timer
            timer.Interval = 50
            AddHandler timer.Tick, Sub() Tick(timer)
            timer.Start()
            open()
        End Using
        Return Me
    End Function

    ''' <summary>
    ''' Records the run in the project, as the main window does after the wizard, so the next wizard
    ''' starts with its values.
    ''' </summary>
    Public Sub Record(ByVal project As ObjectModel.Project)
        Dim parameters As PublisherParametersBase = Form.PublishingParameters
        Call New DranoFen.ValnoLia.ObjectModel.CommandHistory(project).Execute( _
            New DranoFen.ValnoLia.ObjectModel.Commands.TrackPublishing(parameters.FactoryId, Form.WasPublishingSuccessfullyFinished, parameters.Serialize()))
    End Sub

    Private myBusy As Boolean
    Private myDeadline As Date

    ''' <summary>
    ''' Runs a step from the message loop rather than inside the timer's tick, so the timer can still
    ''' close a message box that the step shows.
    ''' </summary>
    Private Sub Act(ByVal action As Action)
        myBusy = True
        Form.BeginInvoke(Sub()
                             Try
                                 action()
                             Finally
                                 myBusy = False
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Clicks as the mouse does: the focus moves first, which validates the control that had it. A
    ''' cancelled validation keeps the focus, and the click does nothing.
    ''' </summary>
    Private Sub Click(ByVal button As Button)
        Act(Sub()
                If button.Focus() Then
                    button.PerformClick()
                End If
            End Sub)
    End Sub

    Private Sub Tick(ByVal timer As Windows.Forms.Timer)
        Form = Application.OpenForms.OfType(Of PublishForm).FirstOrDefault
        If Form Is Nothing OrElse Not Form.Visible OrElse CloseMessageBox(Messages) OrElse myBusy Then
            Return
        End If
        If Now > myDeadline Then
            ' A wizard that cannot go on is thrown away, so the test fails instead of waiting.
            timer.Stop()
            Form.Dispose()
            Return
        End If
        Dim current As PublishStepBase = Form.CWizardPanel.Controls.Cast(Of PublishStepBase).FirstOrDefault(Function(s) s.Visible)
        If TypeOf current Is PublishStepWelcome Then
            DirectCast(current, PublishStepWelcome).CPublishers.SelectedIndex = PublisherDirectory.Instance.IndexOfId(myFactoryId)
            Click(Form.CForward)
        ElseIf TypeOf current Is PublishStepParameters Then
            If Not myFilled Then
                myFilled = True
                myFill(DirectCast(current.Controls(0), PublishStepBase))
            ElseIf Form.CForward.Enabled Then
                Click(Form.CForward)
            End If
        ElseIf TypeOf current Is PublishStepReady Then
            Click(Form.CForward)
        ElseIf TypeOf current Is PublishStepPublish AndAlso Form.CFinish.Enabled Then
            timer.Stop()
            Click(Form.CFinish)
        End If
    End Sub

End Class
