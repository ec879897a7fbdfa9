' Builds snapshots of a project and its images that can be written as XML for FTCommunity
' publishing. The base class copies the identifier, title, description and the constructor and
' photographer names from a DescribedObject, turning line breaks into "[br]". FtcProjectInfo adds
' the user name, category id, an optional new subcategory name and one FtcImageInfo per publishing
' item, each with a generated file name and a 1-based order. Every setter throws, so values come
' only from the constructors; the parameterless constructors and XmlInclude let XmlSerializer
' handle the types.
Imports DranoFen.ValnoLia.ObjectModel
Imports System.Text
Imports System.Xml.Serialization

Namespace FTCommunity

    ''' <summary>
    ''' XmlInclude tells XmlSerializer about both derived types wherever this abstract base type is
    ''' declared.
    ''' </summary>
    <XmlInclude(GetType(FtcProjectInfo)), XmlInclude(GetType(FtcImageInfo))> _
    Public MustInherit Class FtcDescribedObjectInfo

        Private Shared Function LineFeedsReplaced(ByVal s As String) As String
            ' First CRLF becomes CR, then every CR becomes "[br]". Both "a" CRLF "b" and "a" CR
            ' "b" therefore give "a[br]b". A lone LF is left unchanged.
            Return s.Replace(vbCrLf, vbCr).Replace(vbCr, "[br]")
        End Function

        Protected Sub New()
            ' nur für XML-Serialisierung
        End Sub

        ''' <summary>
        ''' obj.Description, obj.Constructor and obj.Photographer are used directly. If any of them
        ''' is Nothing, a NullReferenceException is raised here.
        ''' </summary>
        Protected Sub New(ByVal obj As DescribedObject)
            If obj Is Nothing Then
                Throw New ArgumentNullException("obj")
            End If
            myIdentifier = obj.Identifier
            myTitle = obj.Title
            myDescription = LineFeedsReplaced(obj.Description)
            myConstructor = obj.Constructor.Name
            myPhotographer = obj.Photographer.Name
        End Sub

        Private myIdentifier As Guid
        Private myTitle As String = String.Empty
        Private myDescription As String = String.Empty
        Private myConstructor As String = String.Empty
        Private myPhotographer As String = String.Empty

        Public Property Identifier() As Guid
            Get
                Return myIdentifier
            End Get
            Set(ByVal value As Guid)
                ' Assigning always throws. This holds for every setter in this file: values are
                ' fixed by the constructors.
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property Title() As String
            Get
                Return myTitle
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property Description() As String
            Get
                Return myDescription
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property Constructor() As String
            Get
                Return myConstructor
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property Photographer() As String
            Get
                Return myPhotographer
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

    End Class

    Public Class FtcProjectInfo
        Inherits FtcDescribedObjectInfo

        ''' <summary>
        ''' Keeps ASCII letters, writes German umlauts and ß as two letters, drops every other
        ''' character, then lowercases the result. Example: "Über Brücke 2" becomes
        ''' "UE"+"ber"+"Br"+"ue"+"cke", then "ueberbruecke".
        ''' </summary>
        Public Shared Function CleanText(ByVal dirtyText As String) As String
            If dirtyText Is Nothing Then
                Throw New ArgumentNullException("dirtyText")
            End If

            Dim result As New StringBuilder()
            Dim i As Integer
            For i = 0 To dirtyText.Length - 1
                Dim code As Integer = AscW(dirtyText(i))
                ' Code points 97 to 122 are a-z, and 65 to 90 are A-Z.
                If (code >= 97 AndAlso code <= 122) OrElse (code >= 65 AndAlso code <= 90) Then
                    result.Append(dirtyText(i))
                Else
                    ' There is no Case Else, so digits, spaces, punctuation and other letters add
                    ' nothing to the result.
                    Select Case code
                        Case 228 ' ä
                            result.Append("ae")
                        Case 246 ' ö
                            result.Append("oe")
                        Case 252 ' ü
                            result.Append("ue")
                        Case 196 ' Ä
                            result.Append("AE")
                        Case 214 ' Ö
                            result.Append("OE")
                        Case 220 ' Ü
                            result.Append("UE")
                        Case 223 ' ß
                            result.Append("ss")
                    End Select
                End If
            Next
            Return result.ToString().ToLower()
        End Function

        Public Sub New()
            ' nur für XML-Serialisierung
        End Sub

        ''' <summary>
        ''' categoryId must be 0 or more, so the -1 used as "undefined" in Parameters is rejected
        ''' here. newSubcategoryName may be empty but not Nothing.
        ''' </summary>
        Public Sub New(ByVal project As Project, ByVal items As PublishingItemCollection, ByVal ftcUserName As String, ByVal imagePrefix As String, ByVal categoryId As Integer, ByVal newSubcategoryName As String)
            MyBase.New(project)
            If items Is Nothing Then
                Throw New ArgumentNullException("items")
            ElseIf String.IsNullOrEmpty(ftcUserName) OrElse ftcUserName.ToLower.Length = 0 Then
                Throw New ArgumentNullException("ftcUserName")
            ElseIf String.IsNullOrEmpty(imagePrefix) Then
                Throw New ArgumentNullException("imagePrefix")
            ElseIf categoryId < 0 Then
                Throw New ArgumentOutOfRangeException("categoryId", "categoryId kann nicht negativ sein.")
            ElseIf newSubcategoryName Is Nothing Then
                Throw New ArgumentNullException("newSubcategoryName")
            End If

            myFtcUserName = ftcUserName

            ' Emptiness is checked again after cleaning. For example, "123" passes the earlier
            ' check but CleanText turns it into "", so the ArgumentException below is thrown.
            imagePrefix = CleanText(imagePrefix)

            myCategoryId = categoryId
            myNewSubcategoryName = newSubcategoryName

            If imagePrefix.Length = 0 Then
                Throw New ArgumentException("imagePrefix enthält keine gültigen Zeichen", "imagePrefix")
            End If

            ' Liste der Bilder erzeugen:
            Dim counter As Integer = 0
            ' The format has one zero per digit of items.Count. With 12 items it is "00", so Index
            ' 0 gives "01".
            Dim numberFormat As String = New String("0"c, items.Count.ToString.Length)

            For Each item As PublishingItem In items
                counter = counter + 1
                ' The file name uses item.Index + 1, while the order uses the loop counter, which
                ' follows enumeration order. Example: prefix "bruecke", 12 items and Index 4 give
                ' "bruecke05.jpg".
                myImages.Add(New FtcImageInfo(item.Image, imagePrefix & (item.Index + 1).ToString(numberFormat) & ".jpg", counter))
            Next
        End Sub

        Private myCategoryId As Integer
        Private myNewSubcategoryName As String
        Private myFtcUserName As String = String.Empty
        ''' <summary>
        ''' Filled only in the constructor. Images is read-only, but it returns this live
        ''' collection.
        ''' </summary>
        Private myImages As New System.Collections.ObjectModel.Collection(Of FtcImageInfo)

        Public Property CategoryId() As Integer
            Get
                Return myCategoryId
            End Get
            Set(ByVal value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property NewSubcategoryName() As String
            Get
                Return myNewSubcategoryName
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property FtcUserName() As String
            Get
                Return myFtcUserName
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Images() As System.Collections.ObjectModel.Collection(Of FtcImageInfo)
            Get
                Return myImages
            End Get
        End Property
    End Class

    Public Class FtcImageInfo
        Inherits FtcDescribedObjectInfo

        ''' <summary>
        ''' Only for XML-serialisation
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' publishingOrder must be at least 1. FtcProjectInfo passes its 1-based loop counter.
        ''' </summary>
        Public Sub New(ByVal image As ImageInfo, ByVal publishedFileName As String, ByVal publishingOrder As Integer)
            MyBase.new(image)
            If String.IsNullOrEmpty(publishedFileName) Then
                Throw New ArgumentNullException("publishedFileName")
            ElseIf publishingOrder < 1 Then
                Throw New ArgumentOutOfRangeException("publishingOrder", "publishingOrder must be greater than 0.")
            End If
            myPublishedFileName = publishedFileName
            myPublishingOrder = publishingOrder
        End Sub

        Private myPublishedFileName As String
        Private myPublishingOrder As Integer

        Public Property PublishedFileName() As String
            Get
                Return myPublishedFileName
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property PublishingOrder() As Integer
            Get
                Return myPublishingOrder
            End Get
            Set(ByVal value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property

    End Class

End Namespace
