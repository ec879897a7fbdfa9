''' <summary>
''' Snapshots and restores each image's PublishingOrder across all of the project's image sources.
''' SavePublishingOrders clears the dictionary and records every image's current order keyed by its
''' ImageInfo. RestorePublishingOrders writes the saved values back and skips images that were not
''' saved, so images added later keep their own order. A restore before any save changes nothing.
''' </summary>
Public Class PublishingOrderMemory

    Public Sub New(ByVal project As Project)
        If project Is Nothing Then Throw New ArgumentNullException("project")
        myProject = project
    End Sub


    Private myProject As Project


    ' *** Stores image --> publishing order
    Private savedPublishingOrders As New Dictionary(Of ImageInfo, Integer)


    Public Sub SavePublishingOrders()
        savedPublishingOrders.Clear()

        For Each source As ImageSourceBase In myProject.ImageSources
            For Each photo As ImageInfo In source.GetAllImages()
                savedPublishingOrders(photo) = photo.PublishingOrder
            Next
        Next
    End Sub


    Public Sub RestorePublishingOrders()
        For Each source As ImageSourceBase In myProject.ImageSources
            For Each photo As ImageInfo In source.GetAllImages()
                If savedPublishingOrders.ContainsKey(photo) Then
                    photo.PublishingOrder = savedPublishingOrders(photo)
                End If
            Next
        Next
    End Sub


End Class
