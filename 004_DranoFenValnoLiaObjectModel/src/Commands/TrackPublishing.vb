' Records a publishing attempt in the project's publisher settings through Track. Before doing so
' it snapshots the whole settings list, so Undo can restore it by clearing the list and re-adding
' the saved entries.
Namespace Commands

    Public Class TrackPublishing
        Inherits CommandBase

        Private savedSettings() As PublisherSetting

        Private myPublisherId As Guid
        Private myParameters As PublisherSettingValueCollection
        Private mySuccessful As Boolean


        Public Sub New(ByVal publisherId As Guid, ByVal successful As Boolean, ByVal parameters As PublisherSettingValueCollection)
            ' An empty Guid counts as a missing publisher id, hence ArgumentNullException.
            If publisherId = Guid.Empty Then
                Throw New ArgumentNullException("publisherId")
            ElseIf parameters Is Nothing Then
                Throw New ArgumentNullException("parameters")
            End If

            Me.myPublisherId = publisherId
            Me.myParameters = parameters
            Me.mySuccessful = successful
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Veröffentlichung im Projekt festhalten"
            End Get
        End Property


        Public Overrides Sub Execute()
            With MyBase.Project.PublisherSettings
                ' The snapshot is retaken on every Execute, so a redo after Undo saves the
                ' restored list again. A count of zero gives an empty array.
                ReDim Me.savedSettings(0 To .Count - 1)
                .CopyTo(Me.savedSettings, 0)
                .Track(Me.myPublisherId, Me.mySuccessful, Me.myParameters)
            End With
        End Sub

        Public Overrides Sub Undo()
            With MyBase.Project.PublisherSettings
                ' Undo relies on a previous Execute to have filled savedSettings.
                .Clear()
                For Each setting As PublisherSetting In Me.savedSettings
                    .Add(setting)
                Next
            End With
        End Sub

    End Class

End Namespace
