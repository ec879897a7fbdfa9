' Gives RemoveSeveralItemsBase its description and a condition that holds for images whose
' IsFileNameValid is False.
Namespace Commands
  Public Class RemoveInvalidItems
    Inherits RemoveSeveralItemsBase

    Public Sub New(ByVal project As Project)
      MyBase.New(project, "Projekt bereinigen")
    End Sub

    Protected Overrides Function RemoveConditionMet(ByVal image As ImageInfo) As Boolean
      Return Not image.IsFileNameValid
    End Function
  End Class
End Namespace
