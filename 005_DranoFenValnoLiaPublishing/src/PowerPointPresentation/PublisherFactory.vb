' Describes the PowerPoint publisher with a fixed identifier, a display name and a description,
' and creates a new Publisher for each CreatePublisher call.
Namespace PowerPointPresentation
  Public Class PublisherFactory
    Implements IPublisherFactory

    ''' <summary>
    ''' PublisherDirectory.IndexOfId compares against this GUID through Identifier, so changing it
    ''' breaks lookups of stored settings.
    ''' </summary>
    Public Shared ReadOnly Property FactoryId() As System.Guid
      Get
        Return New System.Guid("04820EC2-70EB-4f1d-A1ED-F60B7C2A04B9")
      End Get
    End Property

    Public ReadOnly Property Identifier() As System.Guid Implements IPublisherFactory.Identifier
      Get
        Return FactoryId
      End Get
    End Property

    Public ReadOnly Property FriendlyName() As String Implements IPublisherFactory.FriendlyName
      Get
        Return "Microsoft PowerPoint-Präsentation"
      End Get
    End Property

    Public ReadOnly Property Description() As String Implements IPublisherFactory.Description
      Get
        ' The warning about the clipboard matches Publisher, which copies each image to the
        ' clipboard and clears it after the last one.
        Return "Erstellt eine Microsoft PowerPoint-Präsentation mit den zu veröffentlichenden Bildern. Microsoft PowerPoint muss hierfür installiert sein. Hinweis: Der aktuelle Inhalt der Windows-Zwischenablage wird dabei gelöscht."
      End Get
    End Property

    Public Function CreatePublisher() As IPublisher Implements IPublisherFactory.CreatePublisher
      Return New Publisher
    End Function
  End Class
End Namespace
