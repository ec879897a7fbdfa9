Option Strict On
Imports System.Collections.ObjectModel
''' <summary>
''' Contains all available publishers
''' </summary>
''' <remarks>This is a singleton, given the small size, lazy load is useless</remarks>
Public Class PublisherDirectory
  ''' <summary>
  ''' The order in which factories are added below fixes the indexes that IndexOfId returns.
  ''' </summary>
  Private myItems As New Collection(Of IPublisherFactory)
  ''' <summary>
  ''' Created eagerly, the first time the class is used.
  ''' </summary>
  Private Shared myInstance As New PublisherDirectory
  ''' <summary>
  ''' This is a singleton
  ''' </summary>
  Private Sub New()
    'Add all factories to the directory
    myItems.Add(New FTCommunity.PublisherFactory)
    myItems.Add(New FileSystem.PublisherFactory)
    myItems.Add(New HtmlGallery.PublisherFactory)
    myItems.Add(New WordDocument.PublisherFactory)
    myItems.Add(New PowerPointPresentation.PublisherFactory)
  End Sub

  ''' <summary>
  ''' Gives access to the only instance of this class
  ''' </summary>
  Public Shared ReadOnly Property Instance() As PublisherDirectory
    Get
      Return myInstance
    End Get
  End Property

  ''' <summary>
  ''' The publisher factories in the directory
  ''' </summary>
  Public ReadOnly Property Items() As Collection(Of IPublisherFactory)
    Get
      Return myItems
    End Get
  End Property

  ''' <summary>
  ''' Locates the index of an id in the list of factories
  ''' </summary>
  ''' <param name="publisherId">The id to be found</param>
  ''' <returns>The index of the factory with that id, or -1 if there is
  ''' no factory with the specified id.</returns>
  Public Function IndexOfId(ByVal publisherId As System.Guid) As Integer
    Dim index As Integer
    ' The index counts from 0 in collection order. If two factories share an id, only the first
    ' is ever found.
    For Each factory As IPublisherFactory In myItems
      If factory.Identifier = publisherId Then Return index
      index += 1
    Next
    Return -1   'not found
  End Function
End Class
