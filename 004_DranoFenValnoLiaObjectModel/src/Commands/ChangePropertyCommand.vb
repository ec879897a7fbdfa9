' Sets one named property on any object through reflection and remembers how to put it back. The
' PropertyInfo is looked up once, in the constructor, from the target's runtime type. For a
' DefaultableObject, Execute takes a SaveProperties snapshot and Undo restores the whole snapshot.
' For any other object, only the single old value is kept and written back.
Imports System.Reflection

Namespace Commands
  Public Class ChangePropertyCommand(Of PropertyType As IComparable)
    Inherits CommandBase

    Private myTarget As Object
    Private myTargetPropertyName As String
    Private myProperty As PropertyInfo
    Private myOldValue As PropertyType
    Private myNewValue As PropertyType

    Public Sub New(ByVal target As Object, _
                    ByVal targetPropertyName As String, _
                    ByVal newValue As PropertyType _
                    )

      If target Is Nothing Then
        Throw New ArgumentNullException("target")
      End If
      If String.IsNullOrEmpty(targetPropertyName) Then
        Throw New ArgumentNullException("targetPropertyName")
      End If
      myTarget = target
      myTargetPropertyName = targetPropertyName
      myProperty = target.GetType().GetProperty(targetPropertyName)
      myNewValue = newValue
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return myTargetPropertyName & " ändern"
      End Get
    End Property

    Private savedProperties As Object

    Public Overrides Sub Execute()
      If TypeOf myTarget Is DefaultableObject Then
        savedProperties = CType(myTarget, DefaultableObject).SaveProperties
      Else
        myOldValue = CType(myProperty.GetValue(myTarget, Nothing), PropertyType)
      End If
      myProperty.SetValue(myTarget, myNewValue, Nothing)
    End Sub

    Public Overrides Sub Undo()
      ' savedProperties is set only on the DefaultableObject path, so whether it is set decides
      ' which restore to use.
      If savedProperties IsNot Nothing Then
        CType(myTarget, DefaultableObject).RestoreProperties(savedProperties)
      Else
        myProperty.SetValue(myTarget, myOldValue, Nothing)
      End If
    End Sub
  End Class
End Namespace
