' Registers the file-system publisher. It reports a fixed identifier and a German name and
' description, and creates a new Publisher on each request.
Namespace FileSystem
    Public Class PublisherFactory
        Implements IPublisherFactory

        Public Shared ReadOnly Property FactoryId() As Guid
            Get
                ' A new Guid is built from a constant string on each access, so the identifier is
                ' the same every time.
                Return New Guid("F8492BAF-4BD7-477e-8833-BF9713A713B3")
            End Get
        End Property

        Public ReadOnly Property Identifier() As System.Guid Implements IPublisherFactory.Identifier
            Get
                Return FactoryId
            End Get
        End Property

        Public ReadOnly Property FriendlyName() As String Implements IPublisherFactory.FriendlyName
            Get
                Return "Ordner im Dateisystem"
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IPublisherFactory.Description
            Get
                Return "Stellt die zu veröffentlichenden Bilder in einem Ordner im Dateisystem zur Verfügung."
            End Get
        End Property

        Public Function CreatePublisher() As IPublisher Implements IPublisherFactory.CreatePublisher
            ' Each call returns a separate Publisher with its own Parameters, so settings are not
            ' shared between instances.
            Return New Publisher()
        End Function

    End Class

End Namespace
