' Describes and creates the Word publisher through IPublisherFactory: a fixed GUID identifies it,
' a German name and description describe it, and CreatePublisher hands out a fresh
' WordDocument.Publisher on each call. The shared FactoryId exposes the identity without an
' instance, and the instance Identifier forwards to it, so both give the same value.
Namespace WordDocument

    ''' -----------------------------------------------------------------------------
    ''' Project	 : DranoFen.ValnoLia.Publishing
    ''' Class	 : WordDocument.PublisherFactory
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Implementiert den <see cref="IPublisherFactory"/> für die veröffentlichung in ein 
    ''' Microsoft Word-Dokument.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class PublisherFactory
        Implements IPublisherFactory

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt die GUID dieser Publisher-Factory zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Shared ReadOnly Property FactoryId() As Guid
            Get
                ' A new Guid is built on each call from the same constant string, so every caller
                ' gets an equal value; changing this string changes the identity Identifier
                ' reports.
                Return New Guid("A063B9DE-BD61-405b-A25C-DD773B6E60C4")
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt die guid dieser Factory zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property Identifier() As System.Guid Implements IPublisherFactory.Identifier
            Get
                ' Forwards to the shared FactoryId so the instance and shared identities cannot
                ' differ.
                Return PublisherFactory.FactoryId
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt den lesbaren Namen dieses Publishers zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property FriendlyName() As String Implements IPublisherFactory.FriendlyName
            Get
                Return "Microsoft Word-Dokument"
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gibt eine Beschreibung des Publishers zurück.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property Description() As String Implements IPublisherFactory.Description
            Get
                ' The clipboard warning matches the publisher's behaviour: it puts each image on
                ' the clipboard to paste it into Word and calls Clipboard.Clear after the last
                ' item.
                Return "Erstellt ein Microsoft Word-Dokument mit einer tabellarischen Aufstellung der zu veröffentlichenden Bilder. Microsoft Word muss hierfür installiert sein. Hinweis: Der aktuelle Inhalt der Windows-Zwischenablage wird dabei gelöscht."
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Erstellt eine Instanz des Publishers.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Function CreatePublisher() As IPublisher Implements IPublisherFactory.CreatePublisher
            ' Each call returns a separate Publisher with its own Parameters, Word reference and
            ' last-title state, so runs do not share the duplicate-title check.
            Return New Publisher()
        End Function

    End Class
End Namespace
