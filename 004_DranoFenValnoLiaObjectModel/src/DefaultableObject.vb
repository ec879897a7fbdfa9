''' <summary>
''' Ein Objekt, das Standardeinstellungen erben bzw. vererben kann.
''' </summary>
''' <remarks>Objekte dieser Klasse können Standardeinstellungen an nachgelagerte Objekte (=Eigenschaften) weiterreichen.</remarks>
Public MustInherit Class DefaultableObject

    ''' <summary>
    ''' Name der Eigenschaft <see cref="UseDefault">UseDefault</see>.
    ''' </summary>
    Public Const UseDefaultPropertyName As String = "UseDefault"

    ''' <summary>
    ''' Wird ausgelöst, wenn sich die Standardeinstellungen des Objektes geändert haben.
    ''' </summary>
    Public Event PropagateDefaults As EventHandler

    ''' <summary>
    ''' Löst das PropagateDefaults-Ereignis aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnPropagateDefaults()
        RaiseEvent PropagateDefaults(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Wird ausgelöst, wenn sich geändert hat, ob Standardeinstellungen benutzt werden.
    ''' </summary>
    Public Event UseDefaultChanged As EventHandler

    ''' <summary>
    ''' Löst das UseDefaultChanged-Ereigins aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnUseDefaultChanged()
        RaiseEvent UseDefaultChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Wird ausgelöst, wenn sich Standardeinstellungen geändert haben und das Objekt diese übernehmen soll.
    ''' </summary>
    Public Event InheritDefaults As EventHandler

    ''' <summary>
    ''' Löst das InheritDefaults-Ereigins aus.
    ''' </summary>
    ''' <remarks>Diese Methode kann von abgeleiteten Klassen dazu verwendet werden, um das entsprechende Ereignis auszulösen.</remarks>
    Protected Sub OnInheritDefaults()
        RaiseEvent InheritDefaults(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Speichert, ob bei Ex- und Import Standardeinstellungen verwendet werden
    ''' </summary>
    Private myUseDefault As Boolean = True

    ''' <summary>
    ''' Speichert, ob beim nächsten Aufruf der Eigenschaft <see cref="UseDefault">UseDefault</see> die Standardeinstellungen verwendet werden. 
    ''' </summary>
    Private myResetUseDefaultOnPropertyChange As Boolean

    ''' <summary>
    ''' Verändert den internen Zustand einer defaultableObject-Instanz nicht.
    ''' </summary>
    Protected Sub New()
    End Sub


    ''' <summary>
    ''' Wenn <code>true</code> werden Standardeinstellungen verwendet, denn auch in der Metadatenstruktur abgelegt.
    ''' </summary>
    ''' <remarks>Beim Hinzufügen oder zuweisen von neuen Bildleagern können für die Standardeinstellungen von '''Metadata.Photographer geerbt werden.</remarks>
    Public Property UseDefault() As Boolean
        Get
            Return myUseDefault
        End Get
        Set(ByVal value As Boolean)
            ' Nothing happens when the value is unchanged, so setting True on an object that
            ' already uses defaults does not copy them again.
            If value <> myUseDefault Then
                myUseDefault = value
                ' InheritDefaults is raised only on the switch to True, and only after the
                ' field holds True, so handlers see the object as using defaults.
                If value Then
                    OnInheritDefaults()
                End If
                ' Stored again because a handler of InheritDefaults can copy values into this
                ' object. With ResetUseDefaultOnPropertyChange set, such a copy switches
                ' UseDefault back to False in a nested call. Storing again keeps the requested
                ' value, which UseDefaultChanged then reports.
                myUseDefault = value
                OnUseDefaultChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls <code>True</code> wird beim nächsten Versuch, <see cref="UseDefault">UseDefault</see> festzulegen, der Wert zuvor auf <code>False</code> gesetzt.
    ''' </summary>
    ''' <remarks>
    ''' Die festgelegte Eigenschaft dient der automatischen Definition von <code>False</code>, wenn man von außen die Eigenschaften ändert. Dies wird über WithEvents nicht abgebildet, da der interne <see cref="UseDefault">UseDefault</see>-Wert sonst nicht beliebig durch das beim Importhergestellt werden kann.
    ''' </remarks>
    Friend Property ResetUseDefaultOnPropertyChange() As Boolean
        Get
            Return myResetUseDefaultOnPropertyChange
        End Get
        Set(ByVal value As Boolean)
            ' This only stores the flag, and it stays in effect until assigned again. Every
            ' later change to a property that checks it turns UseDefault off, not just the
            ' next one.
            myResetUseDefaultOnPropertyChange = value
        End Set
    End Property

    ''' <summary>
    ''' Interface für das Speichern des Objektes zur Änderungsverfolgung
    ''' </summary>
    Public MustOverride Function SaveProperties() As Object

    ''' <summary>
    ''' Interface für das Wiederherstellen des Objektes zur Änderungsverfolgung
    ''' </summary>
    Public MustOverride Sub RestoreProperties(ByVal savedProperties As Object)

End Class
