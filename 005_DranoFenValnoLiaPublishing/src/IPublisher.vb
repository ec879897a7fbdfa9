''' -----------------------------------------------------------------------------
''' <summary>
''' Definiert einen Publisher, der die Bilder eines Projekts veröffentlicht.
''' </summary>
''' -----------------------------------------------------------------------------
Public Interface IPublisher

    Property Project() As DranoFen.ValnoLia.ObjectModel.Project

    ReadOnly Property WantsMetadataMessage() As String

    ReadOnly Property MaxTitleLength() As Integer

    ReadOnly Property MaxDescriptionLength() As Integer

    ReadOnly Property SupportsMultithreading() As Boolean

    ReadOnly Property PublisherParameters() As PublisherParametersBase

    Function CreateParametersControl() As PublishStepBase

    Function PreparePublishing(ByVal items As PublishingItemCollection) As Boolean

    ''' <summary>
    ''' The Word implementation treats item.Index 0 as the start of a run and Index totalItems - 1
    ''' as its end, so items must arrive in order starting at zero.
    ''' </summary>
    Function Publish(ByVal item As PublishingItem, _
                     ByVal scaledImageStream As System.IO.MemoryStream, _
                     ByVal totalItems As Integer) As Boolean

    ReadOnly Property EstimatedFinishingTimePercentage() As Integer

    ''' <summary>
    ''' The Word implementation releases its Word instance here whether or not wasAborted is set.
    ''' </summary>
    Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean)

    Sub QueryUserAfterPublishing(ByVal dialogParent As System.Windows.Forms.IWin32Window, ByVal wasAborted As Boolean)

End Interface
