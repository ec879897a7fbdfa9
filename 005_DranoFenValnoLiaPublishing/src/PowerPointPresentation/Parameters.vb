Imports System.Text
Imports DranoFen.ValnoLia.ObjectModel

Namespace PowerPointPresentation

  ''' <summary>
  ''' Settings for building a PowerPoint presentation from a project's pictures and descriptions.
  ''' Each setting has a key, a backing field with a default, a property and a change event.
  ''' </summary>
  Public Class Parameters
    Inherits PublisherParametersBase

    ''' <summary>
    ''' Each event is raised only by its matching On... method, which the property setter calls
    ''' after storing a new value; the sender is this instance and the arguments are always
    ''' EventArgs.Empty.
    ''' </summary>
    Public Event LayoutChanged As EventHandler
    Public Event RemoveDotsChanged As EventHandler
    Public Event UseProjectTitleForMissingImageTitlesChanged As EventHandler
    Public Event MaximizeImageSpaceChanged As EventHandler
    Public Event RemoveDuplicateParagraphMarksChanged As EventHandler

    ''' <summary>
    ''' These strings are the keys of saved settings.
    ''' </summary>
    Private Const LayoutName As String = "Layout"
    ''' <summary>
    ''' Serialize writes and TakeValues reads each setting under the same constant, so changing one
    ''' of these strings means values saved under the old key are no longer asked for.
    ''' </summary>
    Private Const RemoveDotsName As String = "RemoveDots"
    Private Const UseProjectTitleForMissingImageTitlesName As String = "UseProjectTitleForMissingImageTitles"
    Private Const MaximizeImageSpaceName As String = "MaximizeImageSpace"
    Private Const RemoveDuplicateParagraphMarksName As String = "RemoveDuplicateParagraphMarks"

    ''' <summary>
    ''' These initial values are what a new instance reports and serializes until a setter or
    ''' TakeValues changes them: the image-left layout with every option switched on.
    ''' </summary>
    Private myLayout As Layouts = Layouts.WithTitleImageLeftDescriptionRight
    Private myRemoveDots As Boolean = True
    Private myUseProjectTitleForMissingImageTitles As Boolean = True
    Private myMaximizeImageSpace As Boolean = True
    Private myRemoveDuplicateParagraphMarks As Boolean = True

    ''' <summary>
    ''' Protected so that a derived class can raise the event too; the Layout setter calls it only
    ''' after myLayout already holds the new value, so a handler that reads Layout sees that value.
    ''' </summary>
    Protected Sub OnLayoutChanged()
      RaiseEvent LayoutChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnRemoveDotsChanged()
      RaiseEvent RemoveDotsChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnUseProjectTitleForMissingImageTitlesChanged()
      RaiseEvent UseProjectTitleForMissingImageTitlesChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnMaximizeImageSpaceChanged()
      RaiseEvent MaximizeImageSpaceChanged(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnRemoveDuplicateParagraphMarksChanged()
      RaiseEvent RemoveDuplicateParagraphMarksChanged(Me, EventArgs.Empty)
    End Sub

    Public Property Layout() As Layouts
      Get
        Return myLayout
      End Get
      Set(ByVal value As Layouts)
        ' Comparing first means that assigning the current value raises no event; the other four
        ' properties follow the same pattern.
        If value <> myLayout Then
          myLayout = value
          OnLayoutChanged()
        End If
      End Set
    End Property

    Public Property RemoveDots() As Boolean
      Get
        Return myRemoveDots
      End Get
      Set(ByVal value As Boolean)
        If value <> myRemoveDots Then
          myRemoveDots = value
          OnRemoveDotsChanged()
        End If
      End Set
    End Property

    Public Property UseProjectTitleForMissingImageTitles() As Boolean
      Get
        Return myUseProjectTitleForMissingImageTitles
      End Get
      Set(ByVal value As Boolean)
        If value <> myUseProjectTitleForMissingImageTitles Then
          myUseProjectTitleForMissingImageTitles = value
          OnUseProjectTitleForMissingImageTitlesChanged()
        End If
      End Set
    End Property

    Public Property MaximizeImageSpace() As Boolean
      Get
        Return myMaximizeImageSpace
      End Get
      Set(ByVal value As Boolean)
        If value <> myMaximizeImageSpace Then
          myMaximizeImageSpace = value
          OnMaximizeImageSpaceChanged()
        End If
      End Set
    End Property

    Public Property RemoveDuplicateParagraphMarks() As Boolean
      Get
        Return myRemoveDuplicateParagraphMarks
      End Get
      Set(ByVal value As Boolean)
        If value <> myRemoveDuplicateParagraphMarks Then
          myRemoveDuplicateParagraphMarks = value
          OnRemoveDuplicateParagraphMarksChanged()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Every layout but WithoutTitleImageOnly has a title placeholder.
    ''' </summary>
    Public Shared Function LayoutContainsTitle(ByVal layout As Layouts) As Boolean
      Return layout <> Layouts.WithoutTitleImageOnly
    End Function

    Public Function LayoutContainsDescription() As Boolean
      ' Answers for the current layout by passing myLayout to the shared overload.
      Return LayoutContainsDescription(myLayout)
    End Function

    ''' <summary>
    ''' The two image-only layouts have no text placeholder for the description.
    ''' </summary>
    Public Shared Function LayoutContainsDescription(ByVal layout As Layouts) As Boolean
      ' Example: WithTitleImageOnly gives False and WithTitleDescriptionTopImageBottom gives True;
      ' WithoutTitleImageOnly gives False here and in LayoutContainsTitle, so it is the only
      ' layout with neither title nor description.
      Return layout <> Layouts.WithTitleImageOnly AndAlso layout <> Layouts.WithoutTitleImageOnly
    End Function

    Public Overrides ReadOnly Property FactoryId() As Guid
      Get
        ' Resolves to PublisherFactory in this namespace, so these settings carry that factory's
        ' shared identifier.
        Return PublisherFactory.FactoryId
      End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
      Get
        ' The text is rebuilt from the current fields on each read. With the defaults it holds the
        ' two fixed sentences, a blank line, "Folien mit Titel, Bild links und Beschreibung
        ' rechts.", the three option sentences, and "Doppelte Zeilenschaltungen in Beschreibungen
        ' werden entfernt."
        Dim builder As New StringBuilder("Die Bilder und ihre Beschreibungen werden in einer neuen Microsoft PowerPoint-Präsentation dargestellt, ein Bild je Folie nach dem Titelblatt.")
        builder.Append(" Der aktuelle Inhalt der Windows-Zwischenablage wird dabei gelöscht.")
        builder.Append(ControlChars.NewLine)
        builder.Append(ControlChars.NewLine)
        ' A layout value that matches none of these six cases adds no layout sentence, and the
        ' option sentences then follow the blank line directly.
        Select Case myLayout
          Case Layouts.WithTitleDescriptionLeftImageRight
            builder.Append("Folien mit Titel, Beschreibung links und Bild rechts.")
          Case Layouts.WithTitleImageLeftDescriptionRight
            builder.Append("Folien mit Titel, Bild links und Beschreibung rechts.")
          Case Layouts.WithTitleDescriptionTopImageBottom
            builder.Append("Folien mit Titel, Beschreibung oben und Bild unten.")
          Case Layouts.WithTitleImageTopDescriptionBottom
            builder.Append("Folien mit Titel, Bild oben und Beschreibung unten.")
          Case Layouts.WithTitleImageOnly
            builder.Append("Folien mit Titel und Bild.")
          Case Layouts.WithoutTitleImageOnly
            builder.Append("Folien nur mit dem Bild.")
        End Select
        If myRemoveDots Then
          builder.Append(" Punkte am Absatzende werden entfernt.")
        End If
        If myUseProjectTitleForMissingImageTitles Then
          builder.Append(" Bilder ohne Titel erhalten den Projekttitel.")
        End If
        If myMaximizeImageSpace Then
          builder.Append(" Fehlen Titel oder Beschreibung, erhält das Bild den freien Platz.")
        End If
        ' Unlike the three sentences above, this one is always written, and only its negation
        ' depends on the option: with RemoveDuplicateParagraphMarks False it ends "werden nicht
        ' entfernt."
        builder.Append(" Doppelte Zeilenschaltungen in Beschreibungen werden")
        If Not myRemoveDuplicateParagraphMarks Then
          builder.Append(" nicht")
        End If
        builder.Append(" entfernt.")
        Return builder.ToString()
      End Get
    End Property

    Public Overrides Function Serialize() As PublisherSettingValueCollection
      Dim result As New PublisherSettingValueCollection()
      ' The layout is saved by its numeric enum value, so renumbering the Layouts members would
      ' change what saved settings mean.
      result.Add(LayoutName, CInt(Layout))
      result.Add(RemoveDotsName, RemoveDots)
      result.Add(UseProjectTitleForMissingImageTitlesName, UseProjectTitleForMissingImageTitles)
      result.Add(MaximizeImageSpaceName, MaximizeImageSpace)
      result.Add(RemoveDuplicateParagraphMarksName, RemoveDuplicateParagraphMarks)
      Return result
    End Function

    Public Overrides Sub TakeValues(ByVal source As PublisherSettingValueCollection)
      If source Is Nothing Then
        Throw New ArgumentNullException("source")
      End If
      ' The enum is stored as an Integer (see Serialize), so it is read into an Integer first.
      Dim tempLayout As Integer = CInt(Layout)
      ' The stored number is taken only when Find reports it and it names a Layouts member, so a
      ' number that names no member leaves the layout as it was. Assigning through the property
      ' raises LayoutChanged only if the value differs.
      If source.Find(LayoutName, tempLayout) AndAlso [Enum].IsDefined(GetType(Layouts), tempLayout) Then
        Layout = CType(tempLayout, Layouts)
      End If
      ' If Find takes its second argument ByRef, VB passes the property by copying its value in
      ' and assigning it back through the setter after the call, so RemoveDotsChanged and the
      ' other events fire only when the found value differs.
      source.Find(RemoveDotsName, RemoveDots)
      source.Find(UseProjectTitleForMissingImageTitlesName, UseProjectTitleForMissingImageTitles)
      source.Find(MaximizeImageSpaceName, MaximizeImageSpace)
      source.Find(RemoveDuplicateParagraphMarksName, RemoveDuplicateParagraphMarks)
    End Sub

  End Class

End Namespace
