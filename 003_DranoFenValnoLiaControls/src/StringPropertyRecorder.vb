' Connects a TextBox's Text to a named String property of a target object, taking edits on
' Validated and comparing values ordinally.
Imports DranoFen.ValnoLia.ObjectModel

Public Class StringPropertyRecorder
    Inherits PropertyRecorder(Of String, TextBox)

    Sub New(ByVal commands As CommandHistory, _
            ByVal control As TextBox, _
            ByVal target As Object, _
            ByVal targetPropertyName As String)
        MyBase.New(commands, control, "Validated", "Text", target, targetPropertyName)
    End Sub

    ''' <summary>
    ''' Ordinal comparison treats "a" and "A" as different and ignores culture rules; a null value
    ''' sorts before any string.
    ''' </summary>
    Protected Overrides Function Compare(ByVal value1 As IComparable, _
                                         ByVal value2 As IComparable) As Integer
        Return String.Compare(CType(value1, String), _
                              CType(value2, String), _
                              StringComparison.Ordinal)
    End Function
End Class
