''' <summary>
''' Wizard step that, on entry, shows the selected publisher's parameter description and then lets
''' the user move forward.
''' </summary>
Public Class PublishStepReady

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return "Bereit zur Veröffentlichung"
        End Get
    End Property

    Public Overrides Sub EnterStep()
        MyBase.EnterStep()
        CParametersDescription.Text = PublishingState.Publisher.PublisherParameters.Description
        CanGoForward = True

    End Sub
End Class
