''' <summary>
''' Holds a project, fixed at construction and never null, together with a replaceable publisher,
''' and raises PublisherChanged whenever a different publisher object is assigned.
''' </summary>
Public Class PublishingState

#Region " Public Event PublisherChanged "

    Public Event PublisherChanged As EventHandler

    Protected Sub OnPublisherChanged()
        RaiseEvent PublisherChanged(Me, System.EventArgs.Empty)
    End Sub

#End Region

#Region " Private members "

    Private myProject As ObjectModel.Project
    ''' <summary>
    ''' Starts as Nothing until the Publisher setter assigns one.
    ''' </summary>
    Private myPublisher As IPublisher

#End Region

#Region " Constructor "

    Public Sub New(ByVal project As ObjectModel.Project)
        If project Is Nothing Then Throw New ArgumentNullException("project")
        Me.myProject = project
    End Sub

#End Region

#Region " Public properties "

#Region " Project "

    Public ReadOnly Property Project() As ObjectModel.Project
        Get
            Return Me.myProject
        End Get
    End Property

#End Region

#Region " Publisher "

    Public Property Publisher() As IPublisher
        Get
            Return Me.myPublisher
        End Get
        Set(ByVal value As IPublisher)
            ' Compares by reference, so assigning the same instance again raises no event, while
            ' assigning Nothing over a set publisher does raise it.
            If Not (value Is Me.myPublisher) Then
                Me.myPublisher = value
                OnPublisherChanged()
            End If
        End Set
    End Property

#End Region

#End Region

End Class
