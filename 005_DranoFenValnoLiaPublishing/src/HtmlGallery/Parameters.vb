Imports System.Text
Imports DranoFen.ValnoLia.ObjectModel
Imports System.Text.RegularExpressions

Namespace HtmlGallery
  ''' <summary>
  ''' Publishing settings for the HTML gallery. Every setter ignores a value equal to the current
  ''' one, and the saved keys and enum numbers must stay stable for stored settings to load.
  ''' </summary>
  Public Class Parameters : Inherits PublisherParametersBase

    ' Konstanten
    Public Const MaxAutoPlaySeconds As Integer = 86400
    ''' <summary>
    ''' These defaults bypass the setters, so they must themselves pass IsNameValid and be
    ''' non-empty.
    ''' </summary>
    Public Const DefaultCssFilePrefix As String = "style"
    ''' <summary>
    ''' Like the CSS default, these file-name defaults contain only letters, so they pass
    ''' IsNameValid. With all defaults, Description names the files style.css, index.html,
    ''' page#.html and pic#.jpg.
    ''' </summary>
    Public Const DefaultIndexFilePrefix As String = "index"
    Public Const DefaultPageFilePrefix As String = "page"
    ''' <summary>
    ''' Html maps to ".html" in GetHtmlFileSuffixText, so pages get the longer extension until
    ''' HtmlFileSuffix is changed.
    ''' </summary>
    Public Const DefaultHtmlFileSuffix As HtmlFileSuffixes = HtmlFileSuffixes.Html
    Public Const DefaultImageFilePrefix As String = "pic"

    ' Konstanten: Namen
    Private Const TargetFolderNameName As String = "TargetFolderName"
    ''' <summary>
    ''' Each of these key constants names one stored value in both Serialize and TakeValues.
    ''' ArgumentException and ArgumentOutOfRangeException also use them as the parameter name. The
    ''' stored key for the images subfolder uses a lowercase "f", unlike the constant's own name.
    ''' </summary>
    Private Const OverwriteExistingFilesName As String = "OverwriteExistingFiles"
    Private Const ImagesSubFolderNameName As String = "ImagesSubfolderName"
    Private Const LayoutName As String = "Layout"
    Private Const AutoPlaySecondsName As String = "AutoPlaySeconds"
    Private Const CssFilePrefixName As String = "CssFilePrefix"
    Private Const IndexFilePrefixName As String = "IndexFilePrefix"
    Private Const PageFilePrefixName As String = "PageFilePrefix"
    Private Const HtmlFileSuffixName As String = "HtmlFileSuffix"
    Private Const ImageFilePrefixName As String = "ImageFilePrefix"

    ' Member-Variablen
    Private myTargetFolderName As String = String.Empty
    ''' <summary>
    ''' Starts as False, so by default Description says publishing stops when a target file already
    ''' exists.
    ''' </summary>
    Private myOverwriteExistingFiles As Boolean
    Private myImagesSubfolderName As String = String.Empty
    ''' <summary>
    ''' The default layout puts the description text below the image ("unter" in Description).
    ''' </summary>
    Private myLayout As HtmlLayout = HtmlLayout.TextBottomImageTop
    ''' <summary>
    ''' Zero means pages do not switch on their own; the AutoPlaySeconds setter keeps this field
    ''' within 0 to MaxAutoPlaySeconds.
    ''' </summary>
    Private myAutoPlaySeconds As Integer = 0
    Private myCssFilePrefix As String = Parameters.DefaultCssFilePrefix
    Private myIndexFilePrefix As String = Parameters.DefaultIndexFilePrefix
    Private myPageFilePrefix As String = Parameters.DefaultPageFilePrefix
    Private myHtmlFileSuffix As HtmlFileSuffixes = Parameters.DefaultHtmlFileSuffix
    Private myImageFilePrefix As String = Parameters.DefaultImageFilePrefix

    ' Ereignisse
    Public Event TargetFolderNameChanged As EventHandler
    ''' <summary>
    ''' Each On...Changed method is called only from its own setter, after the field has been
    ''' updated, so handlers already see the new value. Being Protected, they can also be called
    ''' from derived classes.
    ''' </summary>
    Protected Sub OnTargetFolderNameChanged()
      RaiseEvent TargetFolderNameChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event OverwriteExistingFilesChanged As EventHandler
    Protected Sub OnOverwriteExistingFilesChanged()
      RaiseEvent OverwriteExistingFilesChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event ImagesSubfolderNameChanged As EventHandler
    Protected Sub OnImagesSubfolderNameChanged()
      RaiseEvent ImagesSubfolderNameChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event LayoutChanged As EventHandler
    Protected Sub OnLayoutChanged()
      RaiseEvent LayoutChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event AutoPlaySecondsChanged As EventHandler
    Protected Sub OnAutoPlaySecondsChanged()
      RaiseEvent AutoPlaySecondsChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event CssFilePrefixChanged As EventHandler
    Protected Sub OnCssFilePrefixChanged()
      RaiseEvent CssFilePrefixChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event IndexFilePrefixChanged As EventHandler
    Protected Sub OnIndexFilePrefixChanged()
      RaiseEvent IndexFilePrefixChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event PageFilePrefixChanged As EventHandler
    Protected Sub OnPageFilePrefixChanged()
      RaiseEvent PageFilePrefixChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event ImageFilePrefixChanged As EventHandler
    Protected Sub OnImageFilePrefixChanged()
      RaiseEvent ImageFilePrefixChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Event HtmlFileSuffixChanged As EventHandler
    Protected Sub OnHtmlFileSuffixChanged()
      RaiseEvent HtmlFileSuffixChanged(Me, System.EventArgs.Empty)
    End Sub

    ' HTML-Dateinamenserweiterung
    Public Enum HtmlFileSuffixes
      Html
      Htm
    End Enum
    ''' <summary>
    ''' Values outside the enum, such as an Integer 2 cast to it, throw. A new member needs a case
    ''' here too.
    ''' </summary>
    Public Shared Function GetHtmlFileSuffixText(ByVal suffix As HtmlFileSuffixes) As String
      Select Case suffix
        Case HtmlFileSuffixes.Html
          Return ".html"
        Case HtmlFileSuffixes.Htm
          Return ".htm"
        Case Else
          ' Reached for any HtmlFileSuffixes value that has no case above. The HtmlFileSuffix
          ' setter does not check its input, so a bad number stored there makes
          ' GetHtmlFileSuffixText and Description throw.
          Throw New NotImplementedException
      End Select
    End Function
    Public Function GetHtmlFileSuffixText() As String
      ' This instance overload is used by Description for both the index file and the page files.
      Return Parameters.GetHtmlFileSuffixText(myHtmlFileSuffix)
    End Function

    ' Namen prüfen
    Public Shared Function IsNameValid(ByVal name As String) As Boolean
      ' The pattern uses "*", so an empty string is valid, which lets ImagesSubfolderName be
      ' empty. Only ASCII letters and digits pass: "my-style" and "Bilder_1" fail on "-" and "_".
      ' A null input is not handled here, so callers normalize or reject Nothing first.
      Dim result As Boolean = Regex.IsMatch(name, "^[0-9a-zA-Z]*$")
      Return result
    End Function

    ' Eigenschaften
    Public Property TargetFolderName() As String
      Get
        Return myTargetFolderName
      End Get
      Set(ByVal value As String)
        ' Nothing becomes an empty string, so later code such as Description can use the value
        ' without a null check. This property has no character check, unlike the prefixes.
        If value Is Nothing Then
          value = String.Empty
        End If
        If value <> myTargetFolderName Then
          myTargetFolderName = value
          OnTargetFolderNameChanged()
        End If
      End Set
    End Property

    Public Property OverwriteExistingFiles() As Boolean
      Get
        Return myOverwriteExistingFiles
      End Get
      Set(ByVal value As Boolean)
        If value <> myOverwriteExistingFiles Then
          myOverwriteExistingFiles = value
          OnOverwriteExistingFilesChanged()
        End If
      End Set
    End Property

    Public Property ImagesSubfolderName() As String
      Get
        Return myImagesSubfolderName
      End Get
      Set(ByVal value As String)
        If value Is Nothing Then
          value = String.Empty
        End If
        If value <> myImagesSubfolderName Then
          ' Validation runs only after the inequality test, so assigning the current value never
          ' throws. An empty string passes and means the images go in the same folder as the
          ' pages.
          If IsNameValid(value) = True Then
            myImagesSubfolderName = value
            OnImagesSubfolderNameChanged()
          Else
            Throw New ArgumentException("ImagesSubfolderName contains invalid characters.", ImagesSubFolderNameName)
          End If
        End If
      End Set
    End Property

    Public Property Layout() As HtmlLayout
      Get
        Return myLayout
      End Get
      Set(ByVal value As HtmlLayout)
        If value <> myLayout Then
          myLayout = value
          OnLayoutChanged()
        End If
      End Set
    End Property

    Public Property AutoPlaySeconds() As Integer
      Get
        Return myAutoPlaySeconds
      End Get
      Set(ByVal value As Integer)
        ' The range check runs before the equality test, so an out-of-range value always throws
        ' even when nothing would change. For example, 86400 is accepted and 86401 or -1 throws.
        If value < 0 Or value > MaxAutoPlaySeconds Then
          Throw New ArgumentOutOfRangeException(AutoPlaySecondsName, String.Format("AutoPlaySeconds must be between 0 and {0}.", MaxAutoPlaySeconds))
        End If
        If value <> myAutoPlaySeconds Then
          myAutoPlaySeconds = value
          OnAutoPlaySecondsChanged()
        End If
      End Set
    End Property

    Public Property CssFilePrefix() As String
      Get
        Return myCssFilePrefix
      End Get
      Set(ByVal value As String)
        ' Null and empty are both rejected here with ArgumentNullException. The character check
        ' follows, so "" reports a null argument rather than invalid characters. The three other
        ' prefix setters follow the same order.
        If String.IsNullOrEmpty(value) = True Then
          Throw New ArgumentNullException(CssFilePrefixName)
        End If
        If IsNameValid(value) = False Then
          Throw New ArgumentException("CssFilePrefix contains invalid characters.", CssFilePrefixName)
        End If
        If myCssFilePrefix <> value Then
          myCssFilePrefix = value
          OnCssFilePrefixChanged()
        End If
      End Set
    End Property

    Public Property IndexFilePrefix() As String
      Get
        Return myIndexFilePrefix
      End Get
      Set(ByVal value As String)
        If String.IsNullOrEmpty(value) = True Then
          Throw New ArgumentNullException(IndexFilePrefixName)
        End If
        If IsNameValid(value) = False Then
          Throw New ArgumentException("IndexFilePrefix contains invalid characters.", IndexFilePrefixName)
        End If
        If myIndexFilePrefix <> value Then
          myIndexFilePrefix = value
          OnIndexFilePrefixChanged()
        End If
      End Set
    End Property

    Public Property PageFilePrefix() As String
      Get
        Return myPageFilePrefix
      End Get
      Set(ByVal value As String)
        If String.IsNullOrEmpty(value) = True Then
          Throw New ArgumentNullException(PageFilePrefixName)
        End If
        If IsNameValid(value) = False Then
          Throw New ArgumentException("PageFilePrefix contains invalid characters.", PageFilePrefixName)
        End If
        If myPageFilePrefix <> value Then
          myPageFilePrefix = value
          OnPageFilePrefixChanged()
        End If
      End Set
    End Property

    Public Property HtmlFileSuffix() As HtmlFileSuffixes
      Get
        Return myHtmlFileSuffix
      End Get
      Set(ByVal value As HtmlFileSuffixes)
        ' Any Integer cast to the enum is accepted here without a check. Only TakeValues filters
        ' values with Enum.IsDefined.
        If value <> myHtmlFileSuffix Then
          myHtmlFileSuffix = value
          OnHtmlFileSuffixChanged()
        End If
      End Set
    End Property

    Public Property ImageFilePrefix() As String
      Get
        Return myImageFilePrefix
      End Get
      Set(ByVal value As String)
        If String.IsNullOrEmpty(value) = True Then
          Throw New ArgumentNullException(ImageFilePrefixName)
        End If
        If IsNameValid(value) = False Then
          Throw New ArgumentException("ImageFilePrefix contains invalid characters.", ImageFilePrefixName)
        End If
        If myImageFilePrefix <> value Then
          myImageFilePrefix = value
          OnImageFilePrefixChanged()
        End If
      End Set
    End Property

    ' Beschreibung
    Public Overrides ReadOnly Property Description() As String
      Get
        ' Builds a German summary from the current field values in a fixed order: target folder,
        ' overwrite rule, images folder, layout, auto-play, then file names. The file names come
        ' from the prefixes, the suffix text, a "#" for the running image number, and fixed ".css"
        ' and ".jpg" extensions.
        Dim result As New StringBuilder
        result.Append("Die Bilder werden in eine HTML-Bildergallerie im Ordner '")
        result.Append(myTargetFolderName)
        result.Append("' gespeichert.")
        If myOverwriteExistingFiles = True Then
          result.Append(" Vorhandene Zieldateien werden ohne Rückfrage überschrieben.")
        Else
          result.Append(" Falls eine Zieldatei bereits vorhanden sein sollte, wird die Veröffentlichung abgebrochen.")
        End If
        ' An empty subfolder name is the only case that means images sit beside the HTML pages.
        If myImagesSubfolderName.Length = 0 Then
          result.Append(" Die Bilder werden in denselben Ordner wie die HTML-Seiten gespeichert.")
        Else
          result.Append(" Die Bilder werden in einen Unterordner '")
          result.Append(myImagesSubfolderName)
          result.Append("' gespeichert.")
        End If
        result.Append(" Bildbeschreibungen werden ")
        ' There is no Case Else, so an undefined layout value leaves the sentence without a
        ' position word.
        Select Case myLayout
          Case HtmlLayout.TextTopImageBottom
            result.Append("über")
          Case HtmlLayout.TextLeftImageRight
            result.Append("links von")
          Case HtmlLayout.TextBottomImageTop
            result.Append("unter")
          Case HtmlLayout.TextRightImageLeft
            result.Append("rechts von")
        End Select
        result.Append(" den Bildern erscheinen.")
        ' Zero turns automatic page switching off; any other value from 1 to MaxAutoPlaySeconds is
        ' printed as the delay.
        If myAutoPlaySeconds = 0 Then
          result.Append(" Beim Aufruf einer Seite wird nicht automatisch zur nächsten Seite geschaltet.")
        Else
          result.Append(" Beim Aufruf einer Seite wird nach ")
          ' "N0" groups digits by the current culture, for example 86400 as "86.400" in German.
          result.Append(myAutoPlaySeconds.ToString("N0"))
          result.Append(" Sekunden automatisch zur nächsten Seite gewechselt.")
        End If
        result.Append(" Die Dateien werden wie folgt benannt (# steht für die laufende Bildnummer): Formatierungsdatei: ")
        result.Append(CssFilePrefix)
        result.Append(".css. Startdatei: ")
        result.Append(IndexFilePrefix)
        ' Calls GetHtmlFileSuffixText, so an undefined HtmlFileSuffix makes the whole Description
        ' throw NotImplementedException.
        result.Append(Me.GetHtmlFileSuffixText())
        result.Append(". Seitendateien: ")
        result.Append(PageFilePrefix)
        result.Append("#"c)
        result.Append(Me.GetHtmlFileSuffixText())
        result.Append(". Bilddateien: ")
        result.Append(ImageFilePrefix)
        result.Append("#"c)
        result.Append(".jpg.")
        Return result.ToString
      End Get
    End Property

    ' Factory ID
    Public Overrides ReadOnly Property FactoryId() As Guid
      Get
        ' Returns the id of PublisherFactory, so these settings are tied to that factory rather
        ' than carrying an id of their own.
        Return PublisherFactory.FactoryId
      End Get
    End Property

    ''' <summary>
    ''' Schreibt die Werte in eine Collection.
    ''' </summary>
    Public Overrides Function Serialize() As PublisherSettingValueCollection
      ' Writes ten values under the key constants. The two enums are stored as their Integer
      ' values via CInt, so renumbering HtmlLayout or HtmlFileSuffixes would change what older
      ' stored settings mean.
      Dim destination As New PublisherSettingValueCollection
      destination.Add(TargetFolderNameName, TargetFolderName)
      destination.Add(OverwriteExistingFilesName, OverwriteExistingFiles)
      destination.Add(ImagesSubFolderNameName, ImagesSubfolderName)
      destination.Add(LayoutName, CInt(Layout))
      destination.Add(AutoPlaySecondsName, AutoPlaySeconds)
      destination.Add(CssFilePrefixName, CssFilePrefix)
      destination.Add(IndexFilePrefixName, IndexFilePrefix)
      destination.Add(PageFilePrefixName, PageFilePrefix)
      destination.Add(HtmlFileSuffixName, CInt(HtmlFileSuffix))
      destination.Add(ImageFilePrefixName, ImageFilePrefix)
      Return destination
    End Function

    ''' <summary>
    ''' Liest die Werte aus einer Collection.
    ''' </summary>
    Public Overrides Sub TakeValues(ByVal source As PublisherSettingValueCollection)
      ' A null collection is rejected before anything is read, so no property changes.
      If source Is Nothing Then Throw New ArgumentNullException("source")
      ' Passing a property here lets Visual Basic write Find's result back through the setter. The
      ' same checks and change events therefore apply as for a direct assignment, and a stored
      ' value a setter rejects makes TakeValues throw partway through.
      source.Find(TargetFolderNameName, TargetFolderName)
      source.Find(OverwriteExistingFilesName, OverwriteExistingFiles)
      source.Find(ImagesSubFolderNameName, ImagesSubfolderName)
      ' The enum is stored as an Integer (see Serialize), so it is read into an Integer first and
      ' then converted.
      Dim tempLayout As Integer
      source.Find(LayoutName, tempLayout)
      Try
        ' A number outside the enum converts without error, so it is left out here.
        If [Enum].IsDefined(GetType(HtmlLayout), tempLayout) Then Layout = CType(tempLayout, HtmlLayout)
      Catch ex As Exception
        ' Wenn der Wert ungültig war, bleibt der aktuelle Wert erhalten.
      End Try
      ' A stored number outside 0 to MaxAutoPlaySeconds throws from the setter, leaving the values
      ' after this point unread.
      source.Find(AutoPlaySecondsName, AutoPlaySeconds)
      ' An empty or non-alphanumeric stored prefix throws here, for the same reason as above.
      source.Find(CssFilePrefixName, CssFilePrefix)
      source.Find(IndexFilePrefixName, IndexFilePrefix)
      source.Find(PageFilePrefixName, PageFilePrefix)
      ' This starts at 0, which is Html. If Find leaves it untouched, the suffix is set to Html.
      Dim tempHtmlFileSuffix As Integer
      source.Find(HtmlFileSuffixName, tempHtmlFileSuffix)
      Try
        ' Only the numbers 0 and 1 are defined, so any other stored number leaves the current
        ' suffix in place instead of reaching the setter.
        If [Enum].IsDefined(GetType(HtmlFileSuffixes), tempHtmlFileSuffix) Then HtmlFileSuffix = CType(tempHtmlFileSuffix, HtmlFileSuffixes)
      Catch ex As Exception
        ' Wenn der Wert ungültig war, bleibt der aktuelle Wert erhalten.
      End Try
      ' Read last, so an exception from an earlier property stops this prefix from being loaded.
      source.Find(ImageFilePrefixName, ImageFilePrefix)
    End Sub
  End Class
End Namespace
