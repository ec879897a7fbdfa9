''' <summary>
''' Ein mit Titel, Beschreibung und Metadaten beschriebenes Projektobjekt.
''' </summary>
<System.Xml.Serialization.XmlInclude(GetType(ImageInfo)), System.Xml.Serialization.XmlInclude(GetType(Project))> _
Public MustInherit Class DescribedObject

    ''' <summary>
    ''' Wird ausgelöst, wenn sich der Bezeichner des Objektes geändert hat.
    ''' </summary>
    Public Event IdentifierChanged As EventHandler

    ''' <summary>
    ''' Löst das IdentifierChanged-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnIdentifierChanged()
        RaiseEvent IdentifierChanged(Me, EventArgs.Empty)
    End Sub

    ''' <Summary>
    ''' Wird ausgelöst, wenn sich Standardeinstellungen des Objektes geändert haben sich diese auf untergeordnete Objekte auswirken.
    ''' </Summary>
    Public Event PropagateDefaults As EventHandler

    ''' <summary>
    ''' Löst das PropagateDefaults-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnPropagateDefaults()
        RaiseEvent PropagateDefaults(Me, EventArgs.Empty)
    End Sub

    ''' <Summary>
    ''' Wird ausgelöst, wenn sich Standardeinstellungen des Objektes geändert haben und untergeordnete Objekte diese übernehmen sollten.
    ''' </Summary>
    Public Event InheritDefaults As EventHandler

    ''' <summary>
    ''' Löst das InheritDefaults-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnInheritDefaults()
        RaiseEvent InheritDefaults(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Wird ausgelöst, wenn sich der Titel des Objektes geändert hat.
    ''' </summary>
    Public Event TitleChanged As EventHandler

    ''' <summary>
    ''' Löst das TitleChanged-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Overridable Sub OnTitleChanged()
        RaiseEvent TitleChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Wird ausgelöst, wenn sich die Beschreibung des Objektes geändert hat.
    ''' </summary>
    Public Event DescriptionChanged As EventHandler

    ''' <summary>
    ''' Löst das DescriptionChanged-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Overridable Sub OnDescriptionChanged()
        RaiseEvent DescriptionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Speichert den Bezeichner des Objektes.
    ''' </summary>
    Private myIdentifier As Guid = Guid.NewGuid

    ''' <summary>
    ''' Speichert den Titel des Objektes.
    ''' </summary>
    Private myTitle As String = String.Empty

    ''' <summary>
    ''' Speichert die Beschreibung des Objektes.
    ''' </summary>
    Private myDescription As String = String.Empty

    ''' <summary>
    ''' Speichert den Bildautor.
    ''' </summary>
    Private WithEvents myConstructor As Person = New Person

    ''' <summary>
    ''' Speichert den Bildleager.
    ''' </summary>
    Private WithEvents myPhotographer As Person = New Person

    ''' <summary>
    ''' Speichert die Beschränkungen für die Veröffentlichung der Bilder.
    ''' </summary>
    Private WithEvents myLimits As PictureLimit = New PictureLimit

    ''' <summary>
    ''' Wenn die Standardeinstellungen des Bildautors erben sollen, werden Standardeinstellungen an für nachgelagerte Objekte (=Bilder) weitergereicht.
    ''' </summary>
    Private Sub myConstructor_InheritDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myConstructor.InheritDefaults
        ' Events from the author, photographer and limits objects are relayed as this object's
        ' own events. This lets a Project that handles Me.PropagateDefaults react to changes
        ' made inside its child objects.
        OnInheritDefaults()
    End Sub

    ''' <summary>
    ''' Wenn die Standardeinstellungen für Bildautoren geändert wurden, werden die Standardeinstellungen an nachgelagerte Objekte weitergereicht.
    ''' </summary>
    Private Sub myConstructor_PropagateDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myConstructor.PropagateDefaults
        OnPropagateDefaults()
    End Sub

    ''' <summary>
    ''' Wenn die Standardeinstellungen des Bildleagers erben sollen, werden Standardeinstellungen an für nachgelagerte Objekte (=Bilder) weitergereicht.
    ''' </summary>
    Private Sub myPhotographer_InheritDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myPhotographer.InheritDefaults
        OnInheritDefaults()
    End Sub

    ''' <summary>
    ''' Wenn die Standardeinstellungen für Bildleager geändert wurden, werden die Standardeinstellungen an nachgelagerte Objekte weitergereicht.
    ''' </summary>
    Private Sub myPhotographer_PropagateDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myPhotographer.PropagateDefaults
        OnPropagateDefaults()
    End Sub

    ''' <summary>
    ''' Wenn die Standardeinstellungen für die Beschränkungs erben sollen, werden Standardeinstellungen an für nachgelagerte Objekte (=Bilder) weitergereicht.
    ''' </summary>
    Private Sub myLimits_InheritDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myLimits.InheritDefaults
        OnInheritDefaults()
    End Sub

    ''' <summary>
    ''' Wenn die Standardeinstellungen für die Beschränkungen geändert wurden, werden die Standardeinstellungen an nachgelagerte Objekte weitergereicht.
    ''' </summary>
    Private Sub myLimits_PropagateDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles myLimits.PropagateDefaults
        OnPropagateDefaults()
    End Sub

    ''' <summary>
    ''' Erzeugt ein neues beschriebenes Objekt.
    ''' </summary>
    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Holt oder setzt den Bezeichner des Objektes.
    ''' </summary>
    ''' <remarks>
    ''' Wenn ein leerer Bezeichner gesetzt wird, erzeugt das Objekt automatisch einen neuen Bezeichner.
    ''' </remarks>
    Public Property Identifier() As Guid
        Get
            Return myIdentifier
        End Get
        Set(ByVal value As Guid)
            ' An empty Guid is never stored. Assigning Guid.Empty yields a fresh Guid, which
            ' always differs from the current one and so always raises IdentifierChanged.
            If value = Guid.Empty Then
                value = Guid.NewGuid
            End If

            If value <> myIdentifier Then
                myIdentifier = value
                OnIdentifierChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holt oder legt den Titel des Objektes fest.
    ''' </summary>
    ''' <remarks>Wenn ein leerer String (null oder system.string.empty) zugewiesen wird, wird automatich ein leerer Titel gesetzt.</remarks>
    Public Property Title() As String
        Get
            Return myTitle
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so Title never returns Nothing.
            ' TitleChanged fires only when the text actually differs.
            If value Is Nothing Then
                value = String.Empty
            End If
            If value <> myTitle Then
                myTitle = value
                OnTitleChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Holt oder legt die Beschreibung des Bildes fest.
    ''' </summary>
    ''' <remarks>Wenn ein leerer String (null oder system.string.empty) zugewiesen wird, wird automatisch eine leere Beschreibung gesetzt.</remarks>
    Public Property Description() As String
        Get
            Return myDescription
        End Get
        Set(ByVal value As String)
            ' Same rule as Title: Nothing becomes an empty string, and DescriptionChanged
            ' fires only on a real change.
            If value Is Nothing Then
                value = String.Empty
            End If
            If value <> myDescription Then
                myDescription = value
                OnDescriptionChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rückgabe der Beschreibung und entfernt Leerzeichen am Beginn oder Ende von Zeilen, etc.
    ''' </summary>
    ''' <param name="removeDuplicateNewLines">Wenn True an Stelle mehrfacher Absatzschaltungen lediglich Eine stehen.</param>
    Public Function GetCleanedDescription(ByVal removeDuplicateNewLines As Boolean) As String
        Dim result As String = Me.Description
        Dim unchangedResult As String

        ' Each pass removes only one space at each line edge, because Replace does not rescan
        ' its own output, so the loop repeats until a pass removes nothing. Every replacement
        ' shortens the text, so an unchanged length means nothing was replaced. Example: "Hi"
        ' followed by three spaces and a line break loses one space per pass and takes four
        ' passes, the last one confirming no change.
        Do
            unchangedResult = result
            ' Trim also drops leading and trailing line breaks of the whole text.
            result = result.Trim.Replace(" " & System.Environment.NewLine, System.Environment.NewLine).Replace(System.Environment.NewLine & " ", System.Environment.NewLine)
            ' With the flag set, three consecutive line breaks become two in the first pass
            ' and one in the second.
            If removeDuplicateNewLines Then result = result.Replace(System.Environment.NewLine & System.Environment.NewLine, System.Environment.NewLine)
        Loop While result.Length <> unchangedResult.Length

        Return result
    End Function

    ''' <summary>
    ''' Holt oder setzt den Bildautor.
    ''' </summary>
    ''' <remarks>Beim hinzufügen oder zuweisen von Neuen Bildautoren können Standardeinstellungen von '''Metadata.Photographer geerbt werden.</remarks>
    Public Property Constructor() As Person
        Get
            Return myConstructor
        End Get
        Set(ByVal value As Person)
            ' Nothing is replaced by an empty Person. Assigning the WithEvents field detaches
            ' the relay handlers from the previous Person and attaches them to the new one, so
            ' only the current object's events are relayed. A replacement Person starts
            ' without a DefaultValueSource.
            If value Is Nothing Then
                myConstructor = New Person
            Else
                myConstructor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holt oder setzt den Bildleager.
    ''' </summary>
    ''' <remarks>Beim Hinzufügen oder zuweisen von neuen Bildleagern können für die Standardeinstellungen von '''Metadata.Photographer geerbt werden.</remarks>
    Public Property Photographer() As Person
        Get
            Return myPhotographer
        End Get
        Set(ByVal value As Person)
            ' Same replacement and handler rewiring as for Constructor.
            If value Is Nothing Then
                myPhotographer = New Person
            Else
                myPhotographer = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holt oder setzt die Beschränkung.
    ''' </summary>
    ''' <remarks>Beim Hinzufügen oder zuweisen von neuen Bildleagern können für die Standardeinstellungen von '''Metadata.Limits geerbt werden.</remarks>
    Public Property Limits() As PictureLimit
        Get
            Return myLimits
        End Get
        Set(ByVal value As PictureLimit)
            ' Assigning the WithEvents field moves the relay handlers to the new limits
            ' object.
            myLimits = value
        End Set
    End Property

    ''' <summary>
    ''' Erzeugt einen Klon des Objektes.
    ''' </summary>
    Public Function Clone() As DescribedObject
        ' MemberwiseClone copies every field, so the clone keeps this object's Identifier,
        ' Title and Description.
        Dim result As DescribedObject = Me.MemberwiseClone

        ' Assigning through the properties gives the clone its own copies of the three child
        ' objects and wires the clone's handlers to them. The original keeps its own objects
        ' and handlers.
        result.Constructor = myConstructor.Clone
        result.Photographer = myPhotographer.Clone
        result.Limits = myLimits.Clone

        Return result
    End Function

    ''' <summary>
    ''' Kopiert  eine andere Instanz des DescribedObject in diese Instanz
    ''' </summary>
    ''' <param name="source">Das Objekt, von dem wir kopieren wollen</param>
    ''' <param name="includeUseDefault">Der Wert denn wir vom Objekt übernehmen</param>
    Public Sub CopyFrom(ByVal source As DescribedObject, ByVal includeUseDefault As Boolean)
        ' Values are copied into the existing child objects instead of replacing them, so
        ' their event wiring and DefaultValueSource stay in place. The Identifier is not
        ' copied.
        If source Is Nothing Then Throw New ArgumentNullException("source")

        Me.Title = source.Title
        Me.Description = source.Description
        ' With includeUseDefault False the target's UseDefault flags are not copied, although
        ' a name change can still clear UseDefault when ResetUseDefaultOnPropertyChange is
        ' set.
        Me.Constructor.CopyFrom(source.Constructor, includeUseDefault)
        Me.Photographer.CopyFrom(source.Photographer, includeUseDefault)
        Me.Limits.CopyFrom(source.Limits, includeUseDefault)
    End Sub

End Class
