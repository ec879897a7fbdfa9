Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.ObjectModel.Commands

Partial Public Class ImageSourceHeaderControl
    Inherits UserControl
    Implements IFocusable

    ''' <summary>Gets raised when the expanded state of the source is changed.</summary>
    Public Event IsExpandedChanged As EventHandler
    ''' <summary>Gets raised when the focus is set to this control.</summary>
    ''' <remarks>This is used to activate the parent control.</remarks>
    Public Event WasFocused As EventHandler Implements IFocusable.WasFocused

    ''' <summary>
    ''' Assigning this WithEvents field rewires StatisticsChanged through its Handles clause
    ''' automatically. IsExpandedChanged is wired by hand through AddHandlers and RemoveHandlers.
    ''' </summary>
    Private WithEvents mySource As ImageSourceBase
    Private myCommands As CommandHistory
    Private myIsContinued As Boolean

    ''' <summary>Used to disconnect the events of the source from the
    ''' handlers.</summary>
    ''' <remarks>It removes
    ''' <see cref="SourceIsExpandedChangedHandler">SourceIsExpandedChangedHandler</see> from the source event 
    ''' <see cref="ImageSourceBase.IsExpandedChanged">ImageSourceBase.IsExpandedChanged</see></remarks>
    Private Sub RemoveHandlers()
        ' Source can still be Nothing on the first assignment, so there may be nothing to detach.
        If mySource IsNot Nothing Then
            RemoveHandler mySource.IsExpandedChanged, AddressOf SourceIsExpandedChangedHandler
        End If
    End Sub

    ''' <summary>Used to connect the events from the source with the
    ''' handlers.</summary>
    ''' <remarks>Creates a connetion between the source event 
    ''' <see cref="ImageSourceBase.IsExpandedChanged">ImageSourceBase.IsExpandedChanged</see> and a method that
    ''' will change the state of the expanded button</remarks>
    Private Sub AddHandlers()
        AddHandler mySource.IsExpandedChanged, AddressOf SourceIsExpandedChangedHandler
    End Sub

    ''' <summary>Updates the text.</summary>
    Private Sub SetText()
        If mySource Is Nothing Then
            CDescription.Text = String.Empty
        ElseIf myIsContinued Then
            ' SetText runs again whenever IsContinued or Source changes, so the prefix follows
            ' both.
            CDescription.Text = "(Fortsetzung) " & mySource.Description
        Else
            CDescription.Text = mySource.Description
        End If
    End Sub

    ''' <summary>Sets the state of the expanded button.</summary>
    Private Sub SetExpandedButton()
        If mySource.IsExpanded Then
            CToggle.Text = "-"
        Else
            CToggle.Text = "+"
        End If
    End Sub

    ''' <summary>Updates the source statistics.</summary>
    Private Sub UpdateInfo()
        If mySource Is Nothing Then
            CInfo.Text = String.Empty
        Else
            CInfo.Text = mySource.Statistics.ToString()
        End If
    End Sub

#Region "source event handlers"

    ''' <summary>Updates the statistics.</summary>
    Private Sub mySource_StatisticsChanged(ByVal sender As Object, ByVal e As EventArgs) _
     Handles mySource.StatisticsChanged
        UpdateInfo()
    End Sub

#End Region

#Region "own event handlers"

    ''' <summary>Raises <see cref="WasFocused">WasFocused</see>.</summary>
    Private Sub ImageSourceHeaderControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.GotFocus
        ' IFocusable consumers rely on this to activate the parent control.
        OnWasFocused()
    End Sub

#End Region

#Region "event handlers"

    ''' <summary>Updates the state of the expanded button and
    ''' raises the <see cref="IsExpandedChanged">IsExpandedChanged</see>
    ''' event.</summary>
    Private Sub SourceIsExpandedChangedHandler(sender As Object, e As EventArgs)
        ' The button is updated before the event is raised, so listeners see a consistent header.
        SetExpandedButton()
        OnIsExpandedChanged()
    End Sub

    ''' <summary>Executes the removal of the source from the project.</summary>
    Private Sub CRemove_Click(ByVal sender As Object, ByVal e As EventArgs) _
     Handles CRemove.Click
        ' Going through the command history makes the removal undoable. The button is disabled
        ' while Commands is Nothing, so myCommands is set whenever this runs.
        myCommands.Execute(New RemoveImageSource(mySource))
    End Sub

    ''' <summary>Opens the path of the source.</summary>
    Private Sub CDescription_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) _
     Handles CDescription.LinkClicked
        Try
            Process.Start(mySource.Path)

        Catch ex As Exception
            ' Failures from Process.Start, such as a missing path or no associated program, are
            ' reported to the user instead of propagating out of the click handler.
            MessageBox.Show(Me.ParentForm,
                   String.Format("'{0}' konnte nicht geöffnet werden: {1}", _
                                 mySource.Path, ex.Message),
                   Application.ProductName,
                   MessageBoxButtons.OK,
                   MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Toggles the expanded state of the source.</summary>
    Private Sub CToggle_Click(ByVal sender As Object, ByVal e As EventArgs) _
     Handles CToggle.Click
        ' Only the source is flipped here. The button text and IsExpandedChanged follow through
        ' SourceIsExpandedChangedHandler, so changes made elsewhere update the header the same
        ' way.
        mySource.IsExpanded = Not mySource.IsExpanded
    End Sub

#End Region

    ''' <summary>Gets or sets the source.</summary>
    Public Property Source() As ImageSourceBase
        Get
            Return mySource
        End Get
        Set(ByVal value As ImageSourceBase)
            ' This must run before the field is replaced, because it detaches from whatever
            ' mySource still holds. Otherwise the old source would keep driving this header.
            RemoveHandlers()
            mySource = value
            ' SetText clears the description when the source becomes Nothing.
            SetText()
            ' SetExpandedButton dereferences mySource, so these steps run only for a non-null
            ' source.
            If mySource IsNot Nothing Then
                SetExpandedButton()
                AddHandlers()
            End If

            ' This runs in both branches, so the statistics line is cleared when the source
            ' becomes Nothing.
            UpdateInfo()
        End Set
    End Property

    ''' <summary>Gets or sets the command history. </summary>
    Public Property Commands() As CommandHistory
        Get
            Return myCommands
        End Get
        Set(ByVal value As CommandHistory)
            myCommands = value

            CRemove.Enabled = myCommands IsNot Nothing
        End Set
    End Property

    ''' <summary>Gets or sets a value indicating whether the source is continued.</summary>
    ''' <value>If true a "(Fortsetzung) " will be added infront of the header text.</value>
    Public Property IsContinued() As Boolean
        Get
            Return myIsContinued
        End Get
        Set(ByVal value As Boolean)
            myIsContinued = value
            ' SetText tolerates a Nothing source, so IsContinued may be set before Source.
            SetText()
        End Set
    End Property

    ''' <summary>Raises <see cref="IsExpandedChanged">IsExpandedChanged</see>.</summary>
    Protected Sub OnIsExpandedChanged()
        RaiseEvent IsExpandedChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Raises <see cref="WasFocused">WasFocused</see>.</summary>
    ''' <remarks>This is used to activate the parent control.</remarks>
    Protected Sub OnWasFocused()
        RaiseEvent WasFocused(Me, EventArgs.Empty)
    End Sub
End Class
