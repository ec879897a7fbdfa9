''' <summary>
''' Runs a modal wizard that walks the user through a fixed sequence of publishing steps for a
''' project, showing one step panel at a time inside CWizardPanel. StartWizard creates one shared
''' PublishingState, registers four steps in order, shows the first and opens the dialog. Back and
''' Forward move currentStepIndex, and ShowStep enters and reveals the selected panel. Steps raise
''' CanGoBackChanged and CanGoForwardChanged, which refresh the buttons through UpdateInfos. After
''' the dialog closes, callers read the chosen publisher's parameters and the success flag.
''' </summary>
Public Class PublishForm

    Private WithEvents FinalPublishingStep As PublishStepPublish

    Private publishSteps As List(Of PublishStepBase)
    ''' <summary>
    ''' -1 means no step is shown yet; StartWizard sets it to 0 before the first CurrentStep call.
    ''' </summary>
    Private currentStepIndex As Integer = -1

    Private state As PublishingState
    Private checkAbortRequests As Boolean
    Private myWasPublishingSuccessfullyFinished As Boolean

    Private Sub RegisterStep(ByVal wizardStep As PublishStepBase)

        publishSteps.Add(wizardStep)
        AddHandler wizardStep.CanGoBackChanged, AddressOf CanGoBackChangedHandler
        AddHandler wizardStep.CanGoForwardChanged, AddressOf CanGoForwardChangedHandler
        wizardStep.Visible = False
        Me.CWizardPanel.Controls.Add(wizardStep)
        wizardStep.Dock = DockStyle.Fill
        ' Every step gets the same PublishingState instance, so values set in an earlier step are
        ' visible to later ones; state must exist before steps are registered.
        wizardStep.PublishingState = state

    End Sub

    Private Function CurrentStep() As PublishStepBase

        Return Me.publishSteps(Me.currentStepIndex)

    End Function

    Private Sub UpdateInfos()

        Me.CTitle.Text = Me.CurrentStep().FriendlyName
        ' With four steps at index 1 this shows "Schritt 2 von 4".
        Me.CStepNumber.Text = String.Format("Schritt {0} von {1}", Me.currentStepIndex + 1, Me.publishSteps.Count)

        Me.CBack.Enabled = (Me.currentStepIndex > 0) AndAlso Me.CurrentStep.CanGoBack
        Me.CForward.Enabled = (Me.currentStepIndex < (Me.publishSteps.Count - 1)) AndAlso Me.CurrentStep.CanGoForward
        ' Finish takes over from Forward only on the last step, e.g. index 3 of 4, and still needs
        ' the step's permission.
        Me.CFinish.Enabled = (Me.currentStepIndex = (Me.publishSteps.Count - 1)) AndAlso Me.CurrentStep.CanGoForward
        Me.CCancel.Enabled = Not Me.CFinish.Enabled
        If Me.CFinish.Enabled Then
            'Hack: Disable Abort-Check for finishing the wizard
            Me.AcceptButton = Me.CFinish
            Me.checkAbortRequests = False
        Else
            Me.AcceptButton = Me.CForward
        End If

    End Sub

    Private Sub ShowStep()

        For Each loopStep As PublishStepBase In Me.publishSteps
            ' EnterStep runs before the panel becomes visible, so a step can reload from the
            ' shared state each time it is shown, including on return via Back.
            If loopStep Is Me.CurrentStep() Then
                loopStep.EnterStep()
                loopStep.Visible = True
                loopStep.Focus()
            Else
                loopStep.Visible = False
            End If
        Next

        Me.UpdateInfos()

    End Sub

    Private Sub GoBack()

        ' No lower bound is checked here; UpdateInfos keeps CBack disabled at index 0.
        Me.currentStepIndex -= 1
        Me.ShowStep()

    End Sub

    Private Sub GoForward()

        If Me.CurrentStep() IsNot Nothing Then
            ' A step whose CommitStep returns False keeps the wizard on that step.
            If Not Me.CurrentStep().CommitStep() Then
                Return
            End If
        End If
        Me.currentStepIndex += 1
        Me.ShowStep()

    End Sub

    Private Sub CanGoForwardChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        UpdateInfos()
    End Sub

    Private Sub CanGoBackChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        UpdateInfos()
    End Sub

    Private Sub PublishForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' Skipped while abort checks are off, which UpdateInfos does once Finish is enabled.
        If Me.checkAbortRequests AndAlso (Me.currentStepIndex >= 0) Then
            e.Cancel = Not Me.CurrentStep().AllowAbort()
            If Not Me.checkAbortRequests Then
                'Außerhalb des Hacks hinzugefügt wg. Absturz bei Deploy
                e.Cancel = True
            End If
        End If
    End Sub

#Region "Click Handler"

    Private Sub CFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFinish.Click
        ' Setting DialogResult closes the modal dialog; FormClosing lets it through because
        ' reaching Finish turned abort checks off.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub CBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBack.Click
        Me.GoBack()
    End Sub

    Private Sub CForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CForward.Click
        Me.GoForward()
    End Sub

#End Region

#Region "EventHandlers Events"
    Private Sub FinalPublishingStep_PublishingSuccessfullyFinished(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinalPublishingStep.PublishingSuccessfullyFinished
        ' Raised by the last step; once set, the flag stays True.
        Me.myWasPublishingSuccessfullyFinished = True
    End Sub
#End Region

#Region "Public Interface"
    ''' <summary>
    ''' Starts the Wizard
    ''' </summary>
    ''' <param name="project">Project to publish</param>
    ''' <param name="parent">Main Form</param>
    Public Sub StartWizard(ByVal project As ObjectModel.Project, ByVal parent As IWin32Window)
        Me.state = New PublishingState(project)
        Me.publishSteps = New List(Of PublishStepBase)
        Me.RegisterStep(New PublishStepWelcome)
        Me.RegisterStep(New PublishStepParameters)
        Me.RegisterStep(New PublishStepReady)
        Me.FinalPublishingStep = New PublishStepPublish
        ' Also held in a WithEvents field so its success event reaches this form.
        Me.RegisterStep(Me.FinalPublishingStep)

        Me.currentStepIndex = 0
        Me.ShowStep()
        ' Turned on after the first step is shown and before ShowDialog, which blocks until the
        ' dialog closes.
        Me.checkAbortRequests = True
        Me.ShowDialog(parent)

    End Sub

    ''' <summary>
    ''' Retreives the PublisherParameters from the LAST Wizard Step
    ''' </summary>
    ''' <remarks>Will return Nothing when Called before the last Step is selected or when no publisher is selected</remarks>
    Public ReadOnly Property PublishingParameters() As PublisherParametersBase
        Get
            ' With four steps, any index below 3 yields Nothing.
            If Me.currentStepIndex < (Me.publishSteps.Count - 1) OrElse Me.state Is Nothing OrElse Me.state.Publisher Is Nothing Then
                Return Nothing
            Else
                Return Me.state.Publisher.PublisherParameters
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a value indicating whether the wizard was successfully executed
    ''' </summary>
    Public ReadOnly Property WasPublishingSuccessfullyFinished() As Boolean
        Get
            Return Me.myWasPublishingSuccessfullyFinished
        End Get
    End Property

#End Region

End Class
