' Holds the user's settings for publishing to FTCommunity: target category id, optional new
' subcategory, file name prefix, log-on name, password and the loaded category tree. Each setter
' raises its change event only when the stored value really changes, and the string setters treat
' Nothing as "". Serialize and TakeValues handle only CategoryId, Subcategory and ImagePrefix. The
' tree, log-on name and password are XmlIgnore and are not saved. Description needs Categories to
' be loaded and to contain CategoryId.
Imports DranoFen.ValnoLia.ObjectModel
Imports System.Text

Imports System.Xml.Serialization

Namespace FTCommunity
    Public Class Parameters
        Inherits PublisherParametersBase

        Public Event CategoryIdChanged As EventHandler
        Protected Overloads Sub OnCategoryIdChanged()
            ' Each On... method raises its event with EventArgs.Empty. The setters call them after
            ' storing the new value, so handlers already read the new value.
            RaiseEvent CategoryIdChanged(Me, EventArgs.Empty)
        End Sub

        Public Event SubcategoryChanged As EventHandler
        Protected Overloads Sub OnSubcategoryChanged()
            RaiseEvent SubcategoryChanged(Me, EventArgs.Empty)
        End Sub

        Public Event ImagePrefixChanged As EventHandler
        Protected Overloads Sub OnImagePrefixChanged()
            RaiseEvent ImagePrefixChanged(Me, EventArgs.Empty)
        End Sub

        Public Event LogOnNameChanged As EventHandler
        Protected Overloads Sub OnLogOnNameChanged()
            RaiseEvent LogOnNameChanged(Me, EventArgs.Empty)
        End Sub

        Public Event PasswordChanged As EventHandler
        Protected Overloads Sub OnPasswordChanged()
            RaiseEvent PasswordChanged(Me, EventArgs.Empty)
        End Sub

        Public Overrides ReadOnly Property AbsoluteMaximumWidthInPixel() As Integer
            Get
                ' The width and height limits come from PictureLimit, and the size limit is fixed
                ' at 400 KB. Description quotes all three.
                Return PictureLimit.FTCommunityMaxPublishedWidth
            End Get
        End Property

        Public Overrides ReadOnly Property AbsoluteMaximumHeightInPixel() As Integer
            Get
                Return PictureLimit.FTCommunityMaxPublishedHeight
            End Get
        End Property

        Public Overrides ReadOnly Property AbsoluteMaximumKB() As Integer
            Get
                Return 400
            End Get
        End Property

        Private mySubcategory As String = String.Empty
        Public Property Subcategory() As String
            Get
                Return mySubcategory
            End Get
            Set(ByVal Value As String)
                ' Mapping Nothing to "" means that setting Nothing on an already empty value
                ' raises no event. The same pattern is used for ImagePrefix, LogOnName and
                ' Password.
                If Value Is Nothing Then
                    Value = String.Empty
                End If
                If Value <> mySubcategory Then
                    mySubcategory = Value
                    OnSubcategoryChanged()
                End If
            End Set
        End Property

        ''' <summary>
        ''' -1 means no category has been chosen. It is the smallest value the setter accepts.
        ''' </summary>
        Public Const UndefinedCategoryId As Integer = -1
        Private myCategoryId As Integer = UndefinedCategoryId
        ''' <summary>
        ''' This name serves both as the key in Serialize/TakeValues and as the parameter name in
        ''' the range exception.
        ''' </summary>
        Private Const CategoryIdName As String = "CategoryId"
        Public Property CategoryId() As Integer
            Get
                Return myCategoryId
            End Get
            Set(ByVal Value As Integer)
                ' An unchanged value returns before validation, so no event is raised. Values
                ' below -1 throw before anything is stored.
                If Value <> myCategoryId Then
                    If Value < UndefinedCategoryId Then
                        Throw New ArgumentOutOfRangeException(CategoryIdName, "CategoryId must not be smaller than -1.")
                    End If
                    myCategoryId = Value
                    OnCategoryIdChanged()
                End If
            End Set
        End Property

        Private myImagePrefix As String = String.Empty
        Public Property ImagePrefix() As String
            Get
                Return myImagePrefix
            End Get
            Set(ByVal Value As String)
                If Value Is Nothing Then
                    Value = String.Empty
                End If
                If Value <> myImagePrefix Then
                    myImagePrefix = Value
                    OnImagePrefixChanged()
                End If
            End Set
        End Property

        ''' <summary>
        ''' This field has no default, so it stays Nothing until it is assigned. Because of
        ''' XmlIgnore, it is not saved with the settings.
        ''' </summary>
        Private myCategories As CategoryCollection
        <XmlIgnore()> _
        Public Property Categories() As CategoryCollection
            Get
                Return myCategories
            End Get
            Set(ByVal Value As CategoryCollection)
                myCategories = Value
            End Set
        End Property

        Private myLogOnName As String = String.Empty
        <XmlIgnore()> _
        Public Property LogOnName() As String
            Get
                Return myLogOnName
            End Get
            Set(ByVal Value As String)
                If Value Is Nothing Then
                    Value = String.Empty
                End If
                If Value <> myLogOnName Then
                    myLogOnName = Value
                    OnLogOnNameChanged()
                End If
            End Set
        End Property

        Private myPassword As String = String.Empty
        <XmlIgnore()> _
        Public Property Password() As String
            Get
                Return myPassword
            End Get
            Set(ByVal Value As String)
                If Value Is Nothing Then
                    Value = String.Empty
                End If
                If Value <> myPassword Then
                    myPassword = Value
                    OnPasswordChanged()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property FactoryId() As System.Guid
            Get
                Return PublisherFactory.FactoryId
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Dim sb As New StringBuilder()
                ' An empty Subcategory means the existing category is used; otherwise the text
                ' names a new category below it. Both branches call
                ' FindCategory(myCategoryId).FullPath. With Categories unset, CategoryId -1 or an
                ' unknown id, this raises a NullReferenceException.
                If mySubcategory.Length = 0 Then
                    sb.Append("Die Bilder werden in die bereits existierende Kategorie '")
                    sb.Append(myCategories.FindCategory(myCategoryId).FullPath())
                    sb.Append("' übertragen.")
                Else
                    sb.Append("Die Bilder werden in die neu anzulegende Kategorie '")
                    ' Spaced separators make the text read like "A / B / Neu", with the new
                    ' subcategory added last.
                    sb.Append(myCategories.FindCategory(myCategoryId).FullPath(" / "))
                    sb.Append(" / ")
                    sb.Append(mySubcategory)
                    sb.Append("' übertragen.")
                End If
                If myImagePrefix.Length = 0 Then
                    sb.Append(" Die Dateinamen enthalten nur eine laufende Nummer.")
                Else
                    sb.Append(" Die Dateinamen werden aus dem Präfix '")
                    sb.Append(myImagePrefix)
                    sb.Append("' und einer laufenden Nummer gebildet.")
                End If
                sb.Append(" Für die Veröffentlichung wird eine Anmeldung unter dem Benutzernamen '")
                sb.Append(myLogOnName)
                sb.Append("' vorgenommen.")
                ' N0 formats each number with the current culture's group separators and no
                ' decimals.
                sb.Append(String.Format(" Hinweis: Die Bilder werden auf max. {0:N0} * {1:N0} Pixel und {2:N0} KB begrenzt.", AbsoluteMaximumWidthInPixel, AbsoluteMaximumHeightInPixel, AbsoluteMaximumKB))
                Return sb.ToString()
            End Get
        End Property

        Private Const SubcategoryName As String = "Subcategory"
        Private Const ImagePrefixName As String = "ImagePrefix"

        ''' <summary>
        ''' Writes three values under fixed keys. The log-on name and password are never included.
        ''' </summary>
        Public Overrides Function Serialize() As PublisherSettingValueCollection
            Dim result As New PublisherSettingValueCollection()

            result.Add(CategoryIdName, CategoryId)
            result.Add(SubcategoryName, Subcategory)
            result.Add(ImagePrefixName, ImagePrefix)

            Return result
        End Function

        Public Overrides Sub TakeValues(ByVal source As PublisherSettingValueCollection)
            If source Is Nothing Then
                Throw New ArgumentNullException("source")
            End If

            ' Properties are passed as arguments here. When a property is passed to a ByRef
            ' parameter, VB writes the result back through its setter after the call, so the range
            ' check and change events still apply.
            source.Find(CategoryIdName, CategoryId)
            source.Find(SubcategoryName, Subcategory)
            source.Find(ImagePrefixName, ImagePrefix)
        End Sub
    End Class
End Namespace
