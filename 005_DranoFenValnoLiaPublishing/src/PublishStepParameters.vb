Public Partial Class PublishStepParameters
    Inherits PublishStepBase


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub



    ''' <summary>
    ''' WithEvents lets the handlers below follow whichever panel is currently assigned. This step
    ''' copies that panel's back and forward state.
    ''' </summary>
    Private WithEvents parameterControl As PublishStepBase


    Private Sub PublishStepParameters_PublishingStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PublishingStateChanged
        ' PublishingState is set only once, so this handler is attached only once.
        AddHandler Me.PublishingState.PublisherChanged, AddressOf PublisherChangedHandler
    End Sub

    Private Sub PublisherChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Removes the previous service's panel before the new one is added.
        Me.Controls.Clear()
        If Me.PublishingState.Publisher IsNot Nothing Then
            parameterControl = Me.PublishingState.Publisher.CreateParametersControl()
            Me.Controls.Add(parameterControl)
            parameterControl.Dock = DockStyle.Fill
            parameterControl.PublishingState = PublishingState
            ' The new panel's state holds from the start, not only after its next change.
            Me.CanGoBack = parameterControl.CanGoBack
            Me.CanGoForward = parameterControl.CanGoForward
        End If
    End Sub

    Private Sub parameterControl_CanGoBackChanged(ByVal sender As Object, ByVal e As EventArgs) Handles parameterControl.CanGoBackChanged
        Me.CanGoBack = parameterControl.CanGoBack
    End Sub

    Private Sub parameterControl_CanGoForwardChanged(ByVal sender As Object, ByVal e As EventArgs) Handles parameterControl.CanGoForwardChanged
        Me.CanGoForward = parameterControl.CanGoForward
    End Sub


    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return "Ziel festlegen"
        End Get
    End Property

    Public Overrides Sub EnterStep()

        MyBase.EnterStep()

        ' The warning appears only when the service supplies a message. N0 shows 1234 as "1,234"
        ' under an English culture.
        If Me.PublishingState.Publisher IsNot Nothing AndAlso Me.PublishingState.Publisher.WantsMetadataMessage.Length > 0 Then
            Dim missing As Integer = Me.PublishingState.Project.ImageSources.UnfilledMetadataCount()
            If missing > 0 Then
                MessageBox.Show(Me, missing.ToString("N0") & " zu veröffentlichende Elemente des Projektes haben Titel oder Beschreibung nicht ausgefüllt." & vbNewLine & vbNewLine & Me.PublishingState.Publisher.WantsMetadataMessage, ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

        ' The saved settings for this service are copied into its parameters before the panel's
        ' EnterStep, so the panel starts with the stored values. Without a service there is no
        ' panel.
        If Me.PublishingState.Publisher IsNot Nothing Then
            Dim setting As ObjectModel.PublisherSetting = Me.PublishingState.Project.PublisherSettings.Find(Me.PublishingState.Publisher.PublisherParameters.FactoryId)
            If setting IsNot Nothing Then Me.PublishingState.Publisher.PublisherParameters.TakeValues(setting.Parameters)

            parameterControl.EnterStep()
        End If

    End Sub


    Public Overrides Function CommitStep() As Boolean
        Return parameterControl.CommitStep
    End Function


End Class
