''' -----------------------------------------------------------------------------
''' <summary>
''' Definiert eine Factory, die Publisher-Instanzen erstellt.
''' </summary>
''' -----------------------------------------------------------------------------
Public Interface IPublisherFactory

    ReadOnly Property Identifier() As System.Guid

    ReadOnly Property FriendlyName() As String

    ReadOnly Property Description() As String

    ''' <summary>
    ''' The Word factory returns a new Publisher on each call.
    ''' </summary>
    Function CreatePublisher() As IPublisher

End Interface
