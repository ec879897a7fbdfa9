''' <summary>
''' Eine Person, die an der Erstellung teilgenommen hat.
''' </summary>
Public Class Person
    Inherits DefaultableObject

    ''' <summary>
    ''' Wird ausgelöst, wenn sich der Name der Person geändert hat.
    ''' </summary>
    Public Event NameChanged As EventHandler

    ''' <summary>
    ''' Löst das NameChanged-Ereignis aus.
    ''' </summary>
    Protected Sub OnNameChanged()
        RaiseEvent NameChanged(Me, EventArgs.Empty)
        ' Also raised as PropagateDefaults, so a change to a project-level name reaches the
        ' images through the relay in DescribedObject.
        OnPropagateDefaults()
    End Sub

    Private myDefaultValueSource As Person

    ''' <summary>
    ''' Wenn die Standardeinstellungen des Bildautors erben sollen, werden Standardeinstellungen an für nachgelagerte Objekte (=Bilder) weitergereicht.
    ''' </summary>
    Private Sub Person_InheritDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.InheritDefaults
        ' Copies only the name. includeUseDefault is False so the copy does not set UseDefault
        ' again while its setter is still running.
        If myDefaultValueSource IsNot Nothing Then
            Me.CopyFrom(myDefaultValueSource, False)
        End If
    End Sub

    ''' <summary>
    ''' Erzeugt eine neue Person.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Speichert den Namen der Person.
    ''' </summary>
    Private myName As String = String.Empty

    ''' <summary>
    ''' Holt oder legt den Namen der Person fest.
    ''' </summary>
    ''' <remarks>Wenn ein leerer String (null oder system.string.empty) zugewiesen wird, wird automatisch ein leerer Name der Person zugewiesen.</remarks>
    Public Property Name() As String
        Get
            Return myName
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            If value <> myName Then
                myName = value
                OnNameChanged()
                ' Marks the person as individually edited. When this runs inside a switch to
                ' UseDefault True, the outer setter restores True afterwards.
                If Me.ResetUseDefaultOnPropertyChange Then Me.UseDefault = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Erzeugt einen Klon der Person.
    ''' </summary>
    Public Function Clone() As Person
        Dim result As New Person

        ' Name and UseDefault are set while the new object's ResetUseDefaultOnPropertyChange
        ' is still False, so copying the name cannot clear the copied UseDefault.
        ' DefaultValueSource is shared, not cloned.
        result.Name = Me.Name
        result.UseDefault = Me.UseDefault
        result.DefaultValueSource = Me.DefaultValueSource
        result.ResetUseDefaultOnPropertyChange = True

        Return result
    End Function

    ''' <summary>
    ''' Kopiert die Daten einer anderen Person in die vorhandene Instanz.
    ''' </summary>
    ''' <param name="source">Die Person, von der kopiert werden soll.</param>
    ''' <param name="includeUseDefault">Wenn <code>Tru</code> wird auch der Wert der Eigenschaft <see cref="UseDefault">UseDefault</see> kopiert.</param>
    Public Sub CopyFrom(ByVal source As Person, ByVal includeUseDefault As Boolean)
        If source Is Nothing Then Throw New ArgumentNullException("source")

        Me.Name = source.Name
        If includeUseDefault Then
            Me.UseDefault = source.UseDefault
        End If
    End Sub

    ''' <summary>
    ''' Interface für das Speichern der Person zur Änderungsverfolgung
    ''' </summary>
    Public Overrides Function SaveProperties() As Object
        Return Clone()
    End Function


    ''' <summary>
    ''' Interface für das Wiederherstellen der Person zur Änderungsverfolgung
    ''' </summary>
    Public Overrides Sub RestoreProperties(ByVal savedProperties As Object)
        ' Nothing ends in ArgumentNullException from CopyFrom, and an object of another type
        ' throws InvalidCastException.
        CopyFrom(DirectCast(savedProperties, Person), True)
    End Sub

    ''' <summary>
    ''' Not written to XML. After loading, Project.PropagateDefaultsToImages sets it again.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property DefaultValueSource() As Person
        Get
            Return myDefaultValueSource
        End Get
        Set(ByVal value As Person)
            myDefaultValueSource = value
        End Set
    End Property
End Class
