' A Category list that can return a sorted copy of itself and can search by id, depth-first,
' through every nested Subcategories collection.
Imports System.Collections.ObjectModel

Namespace FTCommunity
    Public Class CategoryCollection
        Inherits Collection(Of Category)

        Public Function GetItems(ByVal sorted As Boolean) As Category()
            ' The bounds 0 To Count - 1 produce an empty array when the collection is empty, so
            ' CopyTo and Sort still work.
            Dim items(0 To Count - 1) As Category
            CopyTo(items, 0)
            If sorted Then
                ' Only the copy is sorted, by name, through Category.CompareTo. The collection
                ' keeps its own order.
                Array.Sort(Of Category)(items)
            End If
            Return items
        End Function

        Public Function FindCategory(ByVal id As Integer) As Category
            ' The search is depth-first pre-order: each category is checked before its subtree, so
            ' the first match in that order wins. If no id matches anywhere, the method returns
            ' Nothing.
            For Each c As Category In Me
                If c.Id = id Then
                    Return c
                End If
                Dim cFound As Category = c.Subcategories.FindCategory(id)
                If Not cFound Is Nothing Then
                    Return cFound
                End If
            Next
            Return Nothing
        End Function
    End Class
End Namespace
