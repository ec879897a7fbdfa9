' Shared Execute and Undo for commands that put one image source into the project's ImageSources.
' Execute loads the source's images and then appends or inserts the source. It can optionally
' raise ListChanged pointing at the source's last image. Undo removes the same object again. The
' two flags let a chained command notify only once for a whole batch.
Namespace Commands
  Public MustInherit Class AddImageSourceBase(Of T As ImageSourceBase)
    Inherits CommandBase

    ''' <summary>
    ''' -1 means append at the end; any value from 0 upward is an insert index.
    ''' </summary>
    Private Const AtEndAddPosition As Integer = -1

    Protected Sub New(ByVal source As T)
      If source Is Nothing Then
        Throw New ArgumentNullException("source")
      End If
      mySource = source
    End Sub
    Protected Sub New(ByVal source As T, _
                      ByVal raiseListChangedOnExecute As Boolean, _
                      ByVal raiseListChangedOnUndo As Boolean)
      If source Is Nothing Then
        Throw New ArgumentNullException("source")
      End If
      mySource = source
      myRaiseListChangedOnExecute = raiseListChangedOnExecute
      myRaiseListChangedOnUndo = raiseListChangedOnUndo
    End Sub

    Private mySource As ImageSourceBase
    Protected ReadOnly Property Source() As ImageSourceBase
      Get
        Return mySource
      End Get
    End Property

    Private myAddPosition As Integer = AtEndAddPosition
    Public Property AddPosition() As Integer
      Get
        Return myAddPosition
      End Get
      Set(ByVal value As Integer)
        If value < AtEndAddPosition Then
          Throw New ArgumentOutOfRangeException("AddPosition", "AddPosition darf nicht kleiner als -1 sein.")
        End If
        myAddPosition = value
      End Set
    End Property

    ''' <summary>
    ''' Both flags default to True, so a command built with the one-argument constructor notifies on
    ''' both execute and undo.
    ''' </summary>
    Private myRaiseListChangedOnExecute As Boolean = True
    Private myRaiseListChangedOnUndo As Boolean = True

    Public Overrides Sub Execute()
      mySource.LoadImages()
      Dim sources As ImageSourceCollection = Project.ImageSources
      ' With the default of -1 the source is appended. With AddPosition 3 it is inserted at index
      ' 3, ahead of the entry that was there.
      If myAddPosition < 0 Then
        sources.Add(mySource)
      Else
        sources.Insert(myAddPosition, mySource)
      End If
      If myRaiseListChangedOnExecute Then
        sources.OnListChanged( _
                  New ImageSourceCollectionChangedEventArgs(mySource.LastImage))
      End If
    End Sub

    Public Overrides Sub Undo()
      Dim sources As ImageSourceCollection = Project.ImageSources
      ' The source is removed by passing the object itself, not by using AddPosition.
      sources.Remove(mySource)
      If myRaiseListChangedOnUndo Then
        sources.OnListChanged( _
                  New ImageSourceCollectionChangedEventArgs(mySource.LastImage))
      End If
    End Sub

    Public Overrides ReadOnly Property Description() As String
      Get
        Return String.Format( _
            "{0} hinzufügen ({1})", _
            mySource.SourceTypeName, _
            mySource.Path _
            )
      End Get
    End Property
  End Class
End Namespace
