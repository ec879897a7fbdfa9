Imports System.Drawing.Imaging
Imports System.IO
Imports DranoFen.ValnoLia.ObjectModel

''' <summary>
''' Represents one item to be published.
''' </summary>
''' <remarks>Instances of this class may be encounted at many different stages 
''' of the publishing process. Since all members are public, you may check
''' which publishing stage applies currently on basis of these members.<list>
''' <item>Property <see cref="State">State</see> gives a general impression of the publishing stage</item>
''' <item>Member <see cref="Image">Image</see> returns the original image</item>
''' <item>Member <see cref="Quality">Quality</see> give a positiv result if compressing was successful</item>
''' </list></remarks>
Public Class PublishingItem

    Private myImage As ImageInfo
    Private myIndex As Integer
    Private myState As PublishingItemState
    Private myException As Exception
    ''' <summary>
    ''' -1 marks the quality as not yet determined; the setter accepts only 0 to 100.
    ''' </summary>
    Private myQuality As Integer = -1
    ''' <summary>
    ''' -1 marks the size as not yet determined; the setter rejects negative values.
    ''' </summary>
    Private mySize As Long = -1
    ''' <summary>
    ''' The engine sets this only for publishers without multithreading support.
    ''' </summary>
    Private myScaledImageStream As MemoryStream
    ''' <summary>
    ''' Creates a new instance of this class.
    ''' </summary>
    ''' <param name="image">An instance of the image that is to be published.</param>
    ''' <param name="index">An index indicating the initial order.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal image As ImageInfo, ByVal index As Integer)

        If image Is Nothing Then Throw New ArgumentNullException("image")
        If index < 0 Then Throw New ArgumentOutOfRangeException("index", "index must not be negative.")

        Me.myImage = image
        Me.myIndex = index
        Me.myState = PublishingItemState.Ready

    End Sub
    ''' <summary>
    ''' Fetches the image that is associated with this item.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Inorder to verify, whether the image can be rendered, its decay ratio, size, greatest dimensions
    ''' should be verified.</remarks>
    Public ReadOnly Property Image() As ImageInfo
        Get
            Return Me.myImage
        End Get
    End Property
    ''' <summary>
    ''' Fetches the index, in which this item has been created.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Index() As Integer
        Get
            Return myIndex
        End Get
    End Property
    ''' <summary>
    ''' Fetches or assigns the state of this item.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The state may be assigned or updated any time.</remarks>
    Public Property State() As PublishingItemState
        Get
            Return Me.myState
        End Get
        Set(ByVal value As PublishingItemState)
            Me.myState = value
        End Set
    End Property

    ''' <summary>
    ''' Fetches or assigns the exception that possibly occured while publishing.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The exception property may be assigned or updated any time.
    ''' If property is assigned, the error state is set automatically.</remarks>
    Public Property Exception() As Exception
        Get
            Return myException
        End Get
        Set(ByVal value As Exception)
            myException = value
            ' Assigning Nothing clears the exception but leaves the state as it is.
            If Not (myException Is Nothing) Then Me.State = PublishingItemState.Failed
        End Set
    End Property
    ''' <summary>
    ''' Fetches a localized string that describes the current state of publishing.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StateText() As String
        Get
            ' The texts are German. Any enum value not listed here throws.
            Select Case myState
                Case PublishingItemState.Ready
                    Return "Bereit"
                Case PublishingItemState.Imaging
                    Return "Bild erzeugen"
                Case PublishingItemState.Compressing
                    Return "Komprimieren"
                Case PublishingItemState.Publishing
                    Return "Veröffentlichen"
                Case PublishingItemState.Finished
                    Return "Fertig"
                Case PublishingItemState.Aborted
                    Return "Abgebrochen"
                Case PublishingItemState.Failed
                    Return "Fehlgeschlagen"
                Case Else
                    Throw New NotImplementedException
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Fetches or assigns the size of this image in bytes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Since the size belongs to the scaled image and not
    ''' to the original image, it may be fetched only during publish state
    ''' and following. If thie property is accessed during an earlier state 
    ''' a value that is smaller than zero is returned.
    ''' The setter throws an exception if the value to assign is smaller
    ''' than zero.
    ''' Publishers should call this setter after publishing.</remarks>
    Public Property Size() As Long
        Get
            Return Me.mySize
        End Get
        Set(ByVal value As Long)
            If value < 0 Then Throw New ArgumentOutOfRangeException("Size", "Size must not be negative.")
            mySize = value
        End Set
    End Property
    ''' <summary>
    ''' Fetches the size in kilo octet.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Kilo octet devided by size rounded to the largest whole number.
    ''' One kilo octet equals 1024 octet.</remarks>
    Public ReadOnly Property SizeInKB() As Integer
        Get
            ' Rounds up to whole KB: 1 byte gives 1 and 1025 bytes give 2. An unknown size of -1
            ' gives 0.
            Return CInt((mySize + 1023) \ 1024)
        End Get
    End Property
    ''' <summary>
    ''' Fetches a localized string that describes the size of this image.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The string is formatted like following: <example>1.024 KB</example>.</remarks>
    Public ReadOnly Property SizeText() As String
        Get
            ' An unknown size shows as an empty string rather than 0 KB.
            If Me.mySize < 0 Then
                Return String.Empty
            Else
                Return Me.SizeInKB.ToString("N0") & " KB"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fetches or assigns the quality of this image that was reached by compressing.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The quality may be assigned during publishing stage.
    ''' If the image has not reached the poublishing stage, this property
    ''' fetches a value tht is smaller than zero.
    ''' The publisher assigns this value.</remarks>
    Public Property Quality() As Integer
        Get
            Return Me.myQuality
        End Get
        Set(ByVal value As Integer)
            ' Both bounds are inclusive.
            If value < 0 Or value > 100 Then Throw New ArgumentOutOfRangeException("Quality", "Quality must be within the range from 0 to 100.")
            Me.myQuality = value
        End Set
    End Property
    ''' <summary>
    ''' Fetches a localized string that represents the quality of this image.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>A value smaller than zero results in an empty string.
    ''' Values smaller than zero may be fetched usually when the state of the item
    ''' did not reach a state.
    ''' Values up to 100 are regular values.</remarks>
    Public ReadOnly Property QualityText() As String
        Get
            Return GetQualityText(Me.myQuality)
        End Get
    End Property
    ''' <summary>
    ''' Fetches an image's quality text.
    ''' </summary>
    ''' <param name="quality"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQualityText(ByVal quality As Integer) As String
        ' A negative value means not yet determined and shows as an empty string.
        If quality < 0 Then
            Return String.Empty
        Else
            Return quality.ToString & " %"
        End If
    End Function

    ''' <summary>
    ''' Fetches or assigns a stream that contains the scaled image.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The stream is created in the thread. So it is accessable 
    ''' freely.</remarks>
    Public Property ScaledImageStream() As MemoryStream
        Get
            Return Me.myScaledImageStream
        End Get
        Set(ByVal value As MemoryStream)
            Me.myScaledImageStream = value
        End Set
    End Property

End Class
''' <summary>
''' Represents a collection of publishing items.
''' </summary>
''' <remarks></remarks>
Public Class PublishingItemCollection
    Inherits System.Collections.ObjectModel.Collection(Of PublishingItem)

    ''' <summary>
    ''' Returns the number of all items that produced an error.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorCount() As Integer
        Get
            ' Counts items that carry an exception, regardless of their state.
            Dim counter As Integer
            For Each item As PublishingItem In Me
                If Not (item.Exception Is Nothing) Then counter += 1
            Next
            Return counter
        End Get
    End Property

End Class
''' <summary>
''' Represents the change of state of a specific publishing item.
''' </summary>
''' <remarks></remarks>
Public Class PublishingStateChangedEventArgs
    Inherits EventArgs

    Private myItem As PublishingItem
    Public Sub New(ByVal item As PublishingItem)
        If item Is Nothing Then Throw New ArgumentNullException("item")
        Me.myItem = item
    End Sub
    ''' <summary>
    ''' Fetches the changed item.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Item() As PublishingItem
        Get
            Return Me.myItem
        End Get
    End Property

End Class
