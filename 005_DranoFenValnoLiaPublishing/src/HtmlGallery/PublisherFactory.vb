Namespace HtmlGallery
    ''' <summary>
    ''' Builds the HTML gallery publisher and is known to the host by a fixed identifier.
    ''' </summary>
    Public Class PublisherFactory
        Implements IPublisherFactory

        Public Shared ReadOnly Property FactoryId() As Guid
            Get
                ' Built from the same text on every read, so comparisons by value hold.
                Return New Guid("6C3E2A4D-8B1F-4E57-9D20-3F4A7B5C1E88")
            End Get
        End Property

        Public ReadOnly Property Identifier() As System.Guid Implements IPublisherFactory.Identifier
            Get
                Return FactoryId
            End Get
        End Property

        Public ReadOnly Property FriendlyName() As String Implements IPublisherFactory.FriendlyName
            Get
                Return "HTML-Bildergalerie"
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IPublisherFactory.Description
            Get
                Return "Erstellt in einem Ordner im Dateisystem eine HTML-Bildergalerie mit einer Startseite und einer Seite je Bild, die sich mit jedem Web-Browser ansehen oder auf eine Website kopieren lässt."
            End Get
        End Property

        Public Function CreatePublisher() As IPublisher Implements IPublisherFactory.CreatePublisher
            Return New Publisher()
        End Function

    End Class
End Namespace
