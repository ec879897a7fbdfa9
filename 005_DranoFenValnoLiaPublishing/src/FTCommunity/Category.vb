' Models one node of a category tree. Each node has a non-negative id and a non-empty name, owns
' its own Subcategories collection and keeps a link to its parent. Sorting compares names only.
' FullPath walks up the parent links to build the path from the root down to this node.
Namespace FTCommunity
    Public Class Category
        Implements IComparable

        ''' <summary>
        ''' Rejects negative ids and null or empty names. This ensures every instance has a name
        ''' that CompareTo and FullPath can use without further checks.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String)
            If id < 0 Then
                Throw New ArgumentOutOfRangeException("id", "id darf nicht negativ sein.")
            ElseIf String.IsNullOrEmpty(name) Then
                Throw New ArgumentNullException("name")
            End If
            myId = id
            myName = name
        End Sub

        Private myId As Integer
        Private myName As String
        Private mySubcategories As New CategoryCollection
        Private myParent As Category

        Public Property Parent() As Category
            Get
                Return myParent
            End Get
            Friend Set(ByVal Value As Category)
                myParent = Value
            End Set
        End Property

        Public ReadOnly Property Id() As Integer
            Get
                Return myId
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return myName
            End Get
        End Property

        Public ReadOnly Property Subcategories() As CategoryCollection
            Get
                Return mySubcategories
            End Get
        End Property

        ''' <summary>
        ''' Orders categories by Name using the culture-sensitive String.CompareTo. Id is ignored,
        ''' so two categories with the same name compare as 0. Array.Sort in
        ''' CategoryCollection.GetItems uses this comparison.
        ''' </summary>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If obj Is Nothing Then
                Throw New ArgumentNullException("obj")
            End If
            If TypeOf obj Is Category Then
                Return myName.CompareTo(DirectCast(obj, Category).Name)
            Else
                Throw New ArgumentException("obj must be of type Category.", "obj")
            End If
        End Function

        Public Overloads Function FullPath(ByVal separator As String) As String
            ' A root node returns only its own name. Otherwise the parent's path comes first: root
            ' "A", child "B" and grandchild "C" give "A / B / C" with separator " / ".
            If myParent Is Nothing Then
                Return myName
            Else
                Return myParent.FullPath(separator) & separator & myName
            End If
        End Function

        Public Overloads Function FullPath() As String
            ' The default separator is "/" without spaces, giving for example "A/B/C".
            Return FullPath("/")
        End Function

    End Class

End Namespace
