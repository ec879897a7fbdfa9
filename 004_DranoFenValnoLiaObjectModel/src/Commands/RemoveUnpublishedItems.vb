' Removal command that selects every image whose Publish flag is off, dropping a whole source once
' all its images are unpublished.
Namespace Commands

    Public Class RemoveUnpublishedItems
        Inherits RemoveSeveralItemsBase

        Public Sub New(ByVal project As Project)
            MyBase.New(project, "Nicht zu veröffentlichende Bilder entfernen")
        End Sub


        Protected Overrides Function RemoveConditionMet(ByVal image As ImageInfo) As Boolean
            Return Not image.Publish
        End Function

    End Class

End Namespace
