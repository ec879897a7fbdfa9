' Connects a NumericUpDown to a named Integer property of a target object, taking edits on
' Validated.
Imports DranoFen.ValnoLia.ObjectModel

Public Class IntegerPropertyRecorder
    Inherits PropertyRecorder(Of Integer, NumericUpDown)

    ''' <summary>
    ''' NumericUpDown.Value is Decimal, so an Integer such as 5 is turned into 5D here.
    ''' </summary>
    Protected Overrides Function ToControlValue(ByVal value As Object) As Object

        Return Convert.ToDecimal(value)
    End Function


    Sub New(ByVal commands As CommandHistory, _
            ByVal control As NumericUpDown, _
            ByVal target As Object, _
            ByVal targetPropertyName As String)
        MyBase.New(commands, control, "Validated", "Value", target, targetPropertyName)
    End Sub

End Class
