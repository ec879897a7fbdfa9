''' <summary>
''' Base user control for one page of a multi-step publishing sequence. It tracks whether moving
''' back or forward is allowed and raises a change event only when a flag actually changes. A shared
''' PublishingState can be assigned once, and that assignment raises PublishingStateChanged so
''' subclasses can attach to the state. Subclasses override EnterStep, CommitStep and AllowAbort; by
''' default these do nothing and allow both commit and abort.
''' </summary>
Public Class PublishStepBase
    Inherits System.Windows.Forms.UserControl

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Public Event CanGoBackChanged As EventHandler
    Protected Sub OnCanGoBackChanged()
        RaiseEvent CanGoBackChanged(Me, EventArgs.Empty)
    End Sub
    Public Event CanGoForwardChanged As EventHandler
    Protected Sub OnCanGoForwardChanged()
        RaiseEvent CanGoForwardChanged(Me, EventArgs.Empty)
    End Sub
    Public Event PublishingStateChanged As EventHandler
    Protected Sub OnPublishingStateChanged()
        RaiseEvent PublishingStateChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Subclasses must override this, because reading it on the base class throws
    ''' NotImplementedException.
    ''' </summary>
    Public Overridable ReadOnly Property FriendlyName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Back navigation starts allowed and forward navigation starts blocked, so a step must enable
    ''' forward itself.
    ''' </summary>
    Private myCanGoForward As Boolean
    Private myCanGoBack As Boolean = True
    Public Property CanGoBack() As Boolean
        Get
            Return myCanGoBack
        End Get
        Protected Set(ByVal value As Boolean)
            ' Assigning the current value raises no event, so listeners see only real changes.
            If value <> myCanGoBack Then
                myCanGoBack = value
                OnCanGoBackChanged()
            End If
        End Set
    End Property
    Public Property CanGoForward() As Boolean
        Get
            Return myCanGoForward
        End Get
        Protected Set(ByVal value As Boolean)
            If value <> myCanGoForward Then
                myCanGoForward = value
                OnCanGoForwardChanged()
            End If
        End Set
    End Property

    Private myPublishingState As PublishingState
    Public Property PublishingState() As PublishingState
        Get
            Return myPublishingState
        End Get
        Friend Set(ByVal value As PublishingState)
            ' Only the first non-Nothing assignment is accepted, and Nothing or any later
            ' assignment throws, so PublishingStateChanged fires at most once.
            If value Is Nothing Then Throw New ArgumentNullException("PublishingState")
            If myPublishingState IsNot Nothing Then Throw New InvalidOperationException("PublishingState may be set only once.")
            myPublishingState = value
            OnPublishingStateChanged()
        End Set
    End Property

    Public Overridable Sub EnterStep()
    End Sub
    Public Overridable Function CommitStep() As Boolean
        Return True
    End Function
    Public Overridable Function AllowAbort() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A folder to publish into: a non-blank name of valid path characters that exists or whose
    ''' parent exists.
    ''' </summary>
    Protected Shared Function IsUsableTargetFolder(ByVal folderName As String) As Boolean
        ' The name must be non-blank after trimming and free of invalid path characters, and then
        ' either it or its parent directory must exist, so a new folder under an existing
        ' directory passes.
        Return folderName.Trim().Length > 0 AndAlso _
               folderName.IndexOfAny(IO.Path.GetInvalidPathChars()) < 0 AndAlso _
               (IO.Directory.Exists(folderName) OrElse IO.Directory.Exists(IO.Path.GetDirectoryName(folderName)))
    End Function

End Class
