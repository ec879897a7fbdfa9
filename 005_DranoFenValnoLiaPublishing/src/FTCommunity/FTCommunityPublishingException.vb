' An exception type for FTCommunity publishing. It provides the three usual constructors and the
' protected serialization constructor, so instances can be serialized like other exceptions.
Namespace FTCommunity
    <Serializable()> _
    Public Class FTCommunityPublishingException
        Inherits Exception

        ' Standard-Konstruktoren
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub


        ' Konstruktor für die Deserialisierung
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Restores the message and inner exception from the SerializationInfo written when the
            ' exception was serialized.
            MyBase.New(info, context)
        End Sub

    End Class
End Namespace
