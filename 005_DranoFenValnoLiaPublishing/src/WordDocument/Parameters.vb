' Holds the settings for publishing pictures and their descriptions into a new Word document: a
' template name, four paragraph style names and three on/off switches. Each property setter stores
' a new value and raises its own change event only when the value really differs. Serialize writes
' all eight values into a PublisherSettingValueCollection under fixed setting names, and
' TakeValues reads them back under the same names. Description builds a German summary of the
' current values, and FactoryId links these parameters to PublisherFactory.
#Region " Parameters.vb Last Modified: 2003-03-31 "
Option Explicit On
Option Strict On

Imports System.Text
Imports DranoFen.ValnoLia.ObjectModel

Namespace WordDocument

  Public Class Parameters
    Inherits PublisherParametersBase

#Region " Members "

#Region " Events "

    ''' <summary>
    ''' One event per setting, so listeners can react to a single value instead of reloading
    ''' everything; each is raised with Me as sender and EventArgs.Empty.
    ''' </summary>
    Public Event TemplateNameChanged As EventHandler
    Public Event StyleProjectTitleChanged As EventHandler
    Public Event StyleProjectDescriptionChanged As EventHandler
    Public Event StyleImageTitleChanged As EventHandler
    Public Event StyleImageDescriptionChanged As EventHandler
    Public Event IgnoreDuplicatePictureTitlesChanged As EventHandler
    Public Event PicturesInLeftColumnChanged As EventHandler
    Public Event RemoveDuplicateParagraphMarksChanged As EventHandler

#End Region ' Events

#Region " setting names "

    ''' <summary>
    ''' Keys shared by Serialize and TakeValues; renaming one means a previously stored value under
    ''' the old key is no longer found on reading.
    ''' </summary>
    Private Const TemplateNameName As String = "TemplateName"
    Private Const StyleProjectTitleName As String = "StyleProjectTitle"
    Private Const StyleProjectDescriptionName As String = "StyleProjectDescription"
    Private Const StyleImageTitleName As String = "StyleImageTitle"
    Private Const StyleImageDescriptionName As String = "StyleImageDescription"
    Private Const IgnoreDuplicatePictureTitlesName As String = "IgnoreDuplicatePictureTitles"
    Private Const PicturesInLeftColumnName As String = "PicturesInLeftColumn"
    Private Const RemoveDuplicateParagraphMarksName As String = "RemoveDuplicateParagraphMarks"

#End Region ' setting names

#Region " values "

    ''' <summary>
    ''' Defaults that apply until a setter or TakeValues replaces them; an empty template name is
    ''' what Description reports as the NORMAL.DOT case.
    ''' </summary>
    Private myTemplateName As String = String.Empty
    Private myStyleProjectTitle As String = "Überschrift 1"
    Private myStyleProjectDescription As String = "Standard"
    Private myStyleImageTitle As String = "Überschrift 2"
    Private myStyleImageDescription As String = "Standard"
    Private myIgnoreDuplicatePictureTitles As Boolean = True
    Private myPicturesInLeftColumn As Boolean = True
    Private myRemoveDuplicateParagraphMarks As Boolean = True

#End Region ' values

#End Region ' Members

#Region " Publishing-specific Properties "

#Region " events "

    ''' <summary>
    ''' Protected raisers, one per event, so a derived class can fire the same notifications the
    ''' setters fire.
    ''' </summary>
    Protected Sub OnTemplateNameChanged()
      RaiseEvent TemplateNameChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnStyleProjectTitleChanged()
      RaiseEvent StyleProjectTitleChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnStyleProjectDescriptionChanged()
      RaiseEvent StyleProjectDescriptionChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnStyleImageTitleChanged()
      RaiseEvent StyleImageTitleChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnStyleImageDescriptionChanged()
      RaiseEvent StyleImageDescriptionChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnIgnoreDuplicatePictureTitlesChanged()
      RaiseEvent IgnoreDuplicatePictureTitlesChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnPicturesInLeftColumnChanged()
      RaiseEvent PicturesInLeftColumnChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnRemoveDuplicateParagraphMarksChanged()
      RaiseEvent RemoveDuplicateParagraphMarksChanged(Me, EventArgs.Empty)
    End Sub

#End Region ' events

#Region " value-driven properties "

    ''' <summary>
    ''' An empty name stands for "no explicit template", which Description turns into the NORMAL.DOT
    ''' sentence.
    ''' </summary>
    Public Property TemplateName() As String
      Get
        Return myTemplateName
      End Get
      Set(ByVal Value As String)
        ' Nothing is turned into an empty string so the getter never returns Nothing and later
        ' calls such as TemplateName.Length in Description cannot fail.
        If Value Is Nothing Then
          Value = String.Empty
        End If
        ' The event fires only on a real change, so assigning the current value again (for example
        ' "Standard" to "Standard") is silent.
        If Value <> myTemplateName Then
          myTemplateName = Value
          OnTemplateNameChanged()
        End If
      End Set
    End Property

    ''' <summary>
    ''' The four style-name properties follow the same pattern as TemplateName: Nothing becomes
    ''' String.Empty, and storing plus raising the event happen only when the text differs.
    ''' </summary>
    Public Property StyleProjectTitle() As String
      Get
        Return myStyleProjectTitle
      End Get
      Set(ByVal Value As String)
        If Value Is Nothing Then
          Value = String.Empty
        End If
        If Value <> myStyleProjectTitle Then
          myStyleProjectTitle = Value
          OnStyleProjectTitleChanged()
        End If
      End Set
    End Property

    Public Property StyleProjectDescription() As String
      Get
        Return myStyleProjectDescription
      End Get
      Set(ByVal Value As String)
        If Value Is Nothing Then
          Value = String.Empty
        End If
        If Value <> myStyleProjectDescription Then
          myStyleProjectDescription = Value
          OnStyleProjectDescriptionChanged()
        End If
      End Set
    End Property

    Public Property StyleImageTitle() As String
      Get
        Return myStyleImageTitle
      End Get
      Set(ByVal Value As String)
        If Value Is Nothing Then
          Value = String.Empty
        End If
        If Value <> myStyleImageTitle Then
          myStyleImageTitle = Value
          OnStyleImageTitleChanged()
        End If
      End Set
    End Property

    Public Property StyleImageDescription() As String
      Get
        Return myStyleImageDescription
      End Get
      Set(ByVal Value As String)
        If Value Is Nothing Then
          Value = String.Empty
        End If
        If Value <> myStyleImageDescription Then
          myStyleImageDescription = Value
          OnStyleImageDescriptionChanged()
        End If
      End Set
    End Property

    ''' <summary>
    ''' The Boolean switches need no null handling, so each setter only compares, stores and raises
    ''' its event.
    ''' </summary>
    Public Property IgnoreDuplicatePictureTitles() As Boolean
      Get
        Return myIgnoreDuplicatePictureTitles
      End Get
      Set(ByVal Value As Boolean)
        If Value <> myIgnoreDuplicatePictureTitles Then
          myIgnoreDuplicatePictureTitles = Value
          OnIgnoreDuplicatePictureTitlesChanged()
        End If
      End Set
    End Property

    Public Property PicturesInLeftColumn() As Boolean
      Get
        Return myPicturesInLeftColumn
      End Get
      Set(ByVal Value As Boolean)
        If Value <> myPicturesInLeftColumn Then
          myPicturesInLeftColumn = Value
          OnPicturesInLeftColumnChanged()
        End If
      End Set
    End Property

    Public Property RemoveDuplicateParagraphMarks() As Boolean
      Get
        Return myRemoveDuplicateParagraphMarks
      End Get
      Set(ByVal Value As Boolean)
        If Value <> myRemoveDuplicateParagraphMarks Then
          myRemoveDuplicateParagraphMarks = Value
          OnRemoveDuplicateParagraphMarksChanged()
        End If
      End Set
    End Property

#End Region ' value-driven properties

#End Region ' Publishing-specific Properties

#Region " overrides "

    ''' <summary>
    ''' Returns the id of PublisherFactory rather than one of its own, so these parameters are
    ''' identified with that factory.
    ''' </summary>
    Public Overrides ReadOnly Property FactoryId() As Guid
      Get
        Return PublisherFactory.FactoryId
      End Get
    End Property

    ''' <summary>
    ''' Rebuilt from the current property values on every read, so it always reflects the latest
    ''' settings; nothing is cached.
    ''' </summary>
    Public Overrides ReadOnly Property Description() As String
      Get
        Dim builder As New StringBuilder("Die Bilder und ihre Beschreibungen werden in einem neuem Microsoft Word-Dokument dargestellt.")
        ' Example: with TemplateName = "" the text names NORMAL.DOT; with "Bericht.dot" that name
        ' is inserted through String.Format instead.
        If TemplateName.Length = 0 Then
          builder.Append(" Das Dokument wir auf der Dokumentvorlage NORMAL.DOT basieren.")
        Else
          builder.Append(String.Format(" Das Dokument wir auf der Dokumentvorlage {0} basieren.", TemplateName))
        End If
        builder.Append(" Der aktuelle Inhalt der Windows-Zwischenablage wird dabei gelöscht.")
        builder.Append(ControlChars.NewLine)
        builder.Append(ControlChars.NewLine)
        builder.Append("Folgende Formatvorlagen werden verwendet:")
        builder.Append(ControlChars.NewLine)
        builder.Append("Projekttitel: ")
        builder.Append(StyleProjectTitle)
        builder.Append(ControlChars.NewLine)
        builder.Append("Projektbeschreibung: ")
        builder.Append(StyleProjectDescription)
        builder.Append(ControlChars.NewLine)
        builder.Append("Bildtitel: ")
        builder.Append(StyleImageTitle)
        builder.Append(ControlChars.NewLine)
        builder.Append("Bildbeschreibung: ")
        builder.Append(StyleImageDescription)
        builder.Append(ControlChars.NewLine)
        builder.Append(ControlChars.NewLine)
        ' The sentence is finished by one of two verbs, chosen by IgnoreDuplicatePictureTitles:
        ' suppressed when True, output when False.
        builder.Append("Mehrfach aufeinanderfolgende gleiche Bildtitel werden ")
        If IgnoreDuplicatePictureTitles Then
          builder.Append("unterdrückt.")
        Else
          builder.Append("ausgeben.")
        End If
        builder.Append(" Doppelte Zeilenschaltungen in Beschreibungen werden")
        ' Reads the backing field instead of the property; both hold the same value, so the result
        ' does not change. The word "nicht" is inserted only when the switch is off.
        If Not myRemoveDuplicateParagraphMarks Then
          builder.Append(" nicht")
        End If
        builder.Append(" entfernt.")
        ' The last sentence describes the column layout: pictures on the left with descriptions
        ' beside them when True, the reverse when False.
        If PicturesInLeftColumn Then
          builder.Append(" Bilder werden links eingefügt, die Bildbeschreibungen rechts daneben.")
        Else
          builder.Append(" Bildbeschreibungen werden links eingefügt, die Bilder rechts daneben.")
        End If
        Return builder.ToString()
      End Get
    End Property

#End Region ' overrides

#Region " interface methods "

    ''' <summary>
    ''' Produces a new collection on each call with all eight entries. Strings and Booleans are
    ''' added under their constant names, which is what TakeValues expects to find.
    ''' </summary>
    Public Overrides Function Serialize() As PublisherSettingValueCollection
      Dim result As New PublisherSettingValueCollection()
      result.Add(TemplateNameName, TemplateName)
      result.Add(StyleProjectTitleName, StyleProjectTitle)
      result.Add(StyleProjectDescriptionName, StyleProjectDescription)
      result.Add(StyleImageTitleName, StyleImageTitle)
      result.Add(StyleImageDescriptionName, StyleImageDescription)
      result.Add(IgnoreDuplicatePictureTitlesName, IgnoreDuplicatePictureTitles)
      result.Add(PicturesInLeftColumnName, PicturesInLeftColumn)
      result.Add(RemoveDuplicateParagraphMarksName, RemoveDuplicateParagraphMarks)
      Return result
    End Function

    ''' <summary>
    ''' A null source is rejected up front; otherwise each setting is looked up by the same names
    ''' Serialize used.
    ''' </summary>
    Public Overrides Sub TakeValues(ByVal source As PublisherSettingValueCollection)
      If source Is Nothing Then
        Throw New ArgumentNullException("source")
      End If
      ' If Find takes its value argument ByRef, Visual Basic passes each property by copy-in and
      ' copy-out, so the setter runs after the call. Its normal rules then apply: Nothing becomes
      ' an empty string, and an event is raised only when the stored value differs.
      source.Find(TemplateNameName, TemplateName)
      source.Find(StyleProjectTitleName, StyleProjectTitle)
      source.Find(StyleProjectDescriptionName, StyleProjectDescription)
      source.Find(StyleImageTitleName, StyleImageTitle)
      source.Find(StyleImageDescriptionName, StyleImageDescription)
      source.Find(IgnoreDuplicatePictureTitlesName, IgnoreDuplicatePictureTitles)
      source.Find(PicturesInLeftColumnName, PicturesInLeftColumn)
      source.Find(RemoveDuplicateParagraphMarksName, RemoveDuplicateParagraphMarks)
    End Sub

#End Region ' interface methods

  End Class

End Namespace
#End Region ' Parameters.vb Last Modified: 2003-03-31
