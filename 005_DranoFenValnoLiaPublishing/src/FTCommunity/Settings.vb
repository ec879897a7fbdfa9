Namespace FTCommunity
''' <summary>
''' Process-wide singleton: the private constructor and the shared field mean Instance always
''' returns the same object.
''' </summary>
Public Class Settings

    Private Shared myInstance As New Settings()

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Instance() As Settings
        Get
            Return myInstance
        End Get
    End Property

    ''' <summary>
    ''' Category sorting is on unless a caller turns it off.
    ''' </summary>
    Private mySortFtcCategories As Boolean = True

    Public Property SortFtcCategories() As Boolean
        Get
            Return mySortFtcCategories
        End Get
        Set(ByVal value As Boolean)
            mySortFtcCategories = value
        End Set
    End Property

End Class
End Namespace
