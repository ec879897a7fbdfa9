' Connects a CheckBox to a named Boolean property of a target object by giving the base recorder
' the CheckedChanged event and Checked property.
Imports DranoFen.ValnoLia.ObjectModel

Public Class BooleanPropertyRecorder
    Inherits PropertyRecorder(Of Boolean, CheckBox)

    Sub New(ByVal commands As CommandHistory, _
            ByVal control As CheckBox, _
            ByVal target As Object, _
            ByVal targetPropertyName As String)
        MyBase.New(commands, control, "CheckedChanged", "Checked", target, targetPropertyName)
    End Sub

End Class
