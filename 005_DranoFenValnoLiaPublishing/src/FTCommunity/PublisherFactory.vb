Imports DranoFen.ValnoLia.ObjectModel

Namespace FTCommunity
''' <summary>
''' Factory that identifies the ft Community publisher by a fixed Guid, a display name and a
''' description, and creates Publisher instances.
''' </summary>
Public Class PublisherFactory
    Implements IPublisherFactory

    ''' <summary>
    ''' Shared, so callers can compare an identifier without creating a factory. Each call parses
    ''' the same string, so every returned Guid is equal.
    ''' </summary>
    Public Shared ReadOnly Property FactoryId() As Guid
        Get
            Return New Guid("66AD4CBE-7593-4c34-A7F3-AD041F759D9F")
        End Get
    End Property

    Public ReadOnly Property Identifier() As Guid Implements IPublisherFactory.Identifier
        Get
            Return FactoryId
        End Get
    End Property

    Public ReadOnly Property FriendlyName() As String Implements IPublisherFactory.FriendlyName
        Get
            Return "ft Community Website"
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IPublisherFactory.Description
        Get
            ' A fresh Parameters instance is used only to read its default size limits for the
            ' text.
            Dim parameters As New Parameters

            ' N0 formats the limits with thousands separators and no decimals. Placeholder {3}
            ' appears twice, which produces an empty line before the request text.
            Return String.Format("Überträgt die zu veröffentlichenden Bilder und ihre Beschreibungen auf die ft Community Website. " & _
                                 "Hinweis: Die Bilder werden auf max. {0:N0} * {1:N0} Pixel und {2:N0} KB begrenzt.{3}{3}" & _
                                 "BITTE veröffentlichen Sie nur aussagekräftige und gute Fotos. " & _
                                 "Unterbelichtete oder zu unscharfe Fotos werden nicht freigeschaltet. " & _
                                 "Tipps dazu finden Sie unter http://www.ftcommunity.de/fotografieren.", _
                                 parameters.AbsoluteMaximumWidthInPixel, _
                                 parameters.AbsoluteMaximumHeightInPixel, _
                                 parameters.AbsoluteMaximumKB, _
                                 Environment.NewLine)
        End Get
    End Property

    Public Function CreatePublisher() As IPublisher Implements IPublisherFactory.CreatePublisher
        ' Returns a new Publisher on each call, so each publishing run keeps its own project,
        ' parameters and talker.
        Return New Publisher
    End Function
End Class
End Namespace
