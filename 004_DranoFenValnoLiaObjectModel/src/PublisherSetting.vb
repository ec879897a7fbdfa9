''' <summary>
''' Speichert den Namen und Wert einer Einstellung des AutoPublishers.
''' </summary>
Public Class PublisherSettingValue

    ''' <summary>
    ''' Erzeugt einen neuen PublisherSettingValue.
    ''' </summary>
    Public Sub New()
        ' XmlSerializer needs this parameterless constructor. An instance created this way has
        ' an empty Name and no Value until both are assigned.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Erzeugt einen neuen PublisherSettingValue.
    ''' </summary>
    ''' <param name="name">Der Name des neuen PublisherSettingValue.</param>
    ''' <param name="value">Der Wert des neuen PublisherSettingValue.</param>
    Public Sub New(ByVal name As String, ByVal value As Object)
        MyBase.New()
        ' An empty name is rejected like Nothing, with ArgumentNullException in both cases.
        If String.IsNullOrEmpty(name) Then
            Throw New ArgumentNullException("name")
        End If
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If

        myName = name
        myValue = value
    End Sub

    ''' <summary>
    ''' Speichert den Namen des Publisher-Einstellungswertes.
    ''' </summary>
    Private myName As String = String.Empty

    ''' <summary>
    ''' Holt oder legt den Namen des Publisher-Einstellungswertes fest.
    ''' </summary>
    ''' <exception cref="ArgumentNullException">
    ''' Wenn null oder ein Leerstring zugewiesen wird.
    ''' </exception>
    Public Property Name() As String
        Get
            Return myName
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then
                Throw New ArgumentNullException("Name")
            End If

            myName = value
        End Set
    End Property

    ''' <summary>
    ''' Speichert den Wert des Publisher-Einstellungswertes.
    ''' </summary>
    Private myValue As Object

    ''' <summary>
    ''' Holt oder legt den Wert des Publisher-Einstellungswertes fest.
    ''' </summary>
    ''' <exception cref="ArgumentNullException">
    ''' Wenn null zugewiesen wird.
    ''' </exception>
    Public Property Value() As Object
        Get
            Return myValue
        End Get
        Set(ByVal value As Object)
            If value Is Nothing Then
                Throw New ArgumentNullException("Value")
            End If

            myValue = value
        End Set
    End Property

End Class

''' <summary>
''' Speichert eine Liste von PublisherSettingValue.
''' </summary>
Public Class PublisherSettingValueCollection
    Inherits System.Collections.ObjectModel.Collection(Of PublisherSettingValue)

    ''' <summary>
    ''' Erzeugt eine neue Sammlung von PublisherSettingValue.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Liefert den Publisher-Einstellungswert, der den angegebenen Namen hat.
    ''' </summary>
    ''' <param name="name">Der gesuchte Name.</param>
    ''' <value>Die gesuchte PublisherSettingValue.</value>
    ''' <returns>Die gesuchte PublisherSettingValue oder null, wenn keine PublisherSettingValue mit dem angegebenen Namen gefunden wurde.</returns>
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As PublisherSettingValue
        Get
            ' Linear search that returns the first entry whose name matches, or Nothing.
            For Each result As PublisherSettingValue In Me
                If result.Name = name Then
                    Return result
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fügt einen neue PublisherSettingValue hinzu.
    ''' </summary>
    ''' <param name="name">Der Name des neuen PublisherSettingValue.</param>
    ''' <param name="value">Der Wert des neuen PublisherSettingValue.</param>
    Public Overloads Sub Add(ByVal name As String, ByVal value As Object)

        ' Only this overload rejects duplicate names. The inherited Add and Insert that take a
        ' PublisherSettingValue store any entry. The name and value checks run afterwards, in
        ' the PublisherSettingValue constructor.
        For Each setting As PublisherSettingValue In Me
            If setting.Name = name Then
                Throw New ArgumentException("name must be unique.", "name")
            End If
        Next

        Add(New PublisherSettingValue(name, value))
    End Sub

    ''' <summary>
    ''' Liefert den Wert des angegebenen Publisher-Einstellungswertes.
    ''' </summary>
    ''' <param name="name">Der Name des gesuchten Publisher-Einstellungswertes.</param>
    ''' <param name="value">Zu welchem Publisher-Einstellungswert der Wert geliefert werden soll.</param>
    ''' <returns>true, wenn der Wert gefunden wurde, ansonsten false.</returns>
    ''' <remarks>Die hier festgelegte API wird von TELTEVO CommunityPublisher verwendet und ist nicht CLS-konform.</remarks>
    Public Function Find(ByVal name As String, ByRef value As Integer) As Boolean
        Dim entry As PublisherSettingValue

        entry = Me.Item(name)
        If entry Is Nothing Then
            Return False
        Else
            Try
                ' DirectCast needs the stored object to be exactly a boxed Integer. A Long or
                ' the string "5" throws, which is reported as False. On False the ByRef value
                ' keeps what the caller passed in.
                value = DirectCast(entry.Value, Integer)
                Return True
            Catch
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Liefert den Wert des angegebenen Publisher-Einstellungswertes.
    ''' </summary>
    ''' <param name="name">Der Name des gesuchten Publisher-Einstellungswertes.</param>
    ''' <param name="value">Zu welchem Publisher-Einstellungswert der Wert geliefert werden soll.</param>
    ''' <returns>true, wenn der Wert gefunden wurde, ansonsten false.</returns>
    ''' <remarks>Die hier festgelegte API wird von TELTEVO CommunityPublisher verwendet und ist nicht CLS-konform.</remarks>
    Public Function Find(ByVal name As String, ByRef value As String) As Boolean
        Dim entry As PublisherSettingValue

        entry = Me.Item(name)
        If entry Is Nothing Then
            Return False
        Else
            Try
                ' Any non-string value ends as False and leaves the caller's value unchanged.
                value = DirectCast(entry.Value, String)
                Return True
            Catch
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Liefert den Wert des angegebenen Publisher-Einstellungswertes.
    ''' </summary>
    ''' <param name="name">Der Name des gesuchten Publisher-Einstellungswertes.</param>
    ''' <param name="value">Zu welchem Publisher-Einstellungswert der Wert geliefert werden soll.</param>
    ''' <returns>true, wenn der Wert gefunden wurde, ansonsten false.</returns>
    ''' <remarks>Die hier festgelegte API wird von TELTEVO CommunityPublisher verwendet und ist nicht CLS-konform.</remarks>
    Public Function Find(ByVal name As String, ByRef value As Boolean) As Boolean
        Dim entry As PublisherSettingValue

        entry = Me.Item(name)
        If entry Is Nothing Then
            Return False
        Else
            Try
                ' Only a boxed Boolean converts, so a stored string such as "True" gives
                ' False.
                value = DirectCast(entry.Value, Boolean)
                Return True
            Catch
                Return False
            End Try
        End If
    End Function

End Class

''' <summary>
''' Speichert, wann welcher Add On für das Projekt eingesetzt wurde.
''' </summary>
Public Class PublisherSetting

    ''' <summary>
    ''' Erzeugt eine neue PublisherSetting.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Erzeugt eine neue PublisherSetting.
    ''' </summary>
    ''' <param name="publisherId">Die ID des verwendeten Add Ons.</param>
    ''' <param name="successful">true, wenn die Veröffentlichung erfolgreich war, ansonsten false.</param>
    ''' <param name="lastPublishingSuccess">Das Datum der letzten erfolgreichen Veröffentlichung durch das Add On.</param>
    ''' <param name="parameters">Die verwendeten Einstellungen</param>
    Public Sub New(ByVal publisherId As Guid, ByVal successful As Boolean, ByVal lastPublishingSuccess As DateTime, ByVal parameters As PublisherSettingValueCollection)
        MyBase.New()

        ' Guid.Empty is rejected, matching the PublisherId setter.
        If publisherId.Equals(Guid.Empty) Then
            Throw New ArgumentNullException("publisherId")
        End If
        If parameters Is Nothing Then
            Throw New ArgumentNullException("parameters")
        End If

        myPublisherId = publisherId
        ' The collection is stored by reference, so later changes by the caller show up in
        ' this setting.
        myParameters = parameters
        ' On success, attempt and success share the same Now value, and
        ' LastPublishingWasSuccessful relies on this exact equality. On failure the earlier
        ' success date passed in is kept.
        myLastPublishingAttempt = Now
        If successful Then
            myLastPublishingSuccess = myLastPublishingAttempt
        Else
            myLastPublishingSuccess = lastPublishingSuccess
        End If
    End Sub

    ''' <summary>
    ''' Speichert die ID des verwendeten Add Ons. 
    ''' </summary>
    Private myPublisherId As Guid = System.Guid.Empty


    Public Property PublisherId() As Guid
        Get
            Return myPublisherId
        End Get
        Set(ByVal value As Guid)
            ' XmlSerializer assigns this property while loading, so a file that contains an
            ' empty PublisherId fails to deserialize.
            If value.Equals(Guid.Empty) Then
                Throw New ArgumentNullException("PublisherId")
            End If

            myPublisherId = value
        End Set
    End Property



    ''' <summary>
    ''' Datum an dem zum letzten Mal der Veröffentlichungsversuch gestartet wurde
    ''' </summary>
    Private myLastPublishingAttempt As Date = DateTime.MinValue

    ''' <summary>
    ''' Datum an dem zum letzten Mal der Veröffentlichungsversuch gestartet wurde
    ''' </summary>
    Public Property LastPublishingAttempt() As Date
        Get
            Return myLastPublishingAttempt
        End Get
        Set(ByVal Value As Date)
            myLastPublishingAttempt = Value
        End Set
    End Property


    ''' <summary>
    ''' Gibt <code>True</code> zurück, wenn der letzte Veröffentlichungsversuch erfolgreich war.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property LastPublishingWasSuccessful() As Boolean
        Get
            ' Computed, so it is excluded from XML. Example: a success at 10:00 sets both
            ' dates to 10:00 and gives True, while a failed attempt at 11:00 keeps success at
            ' 10:00 and gives False. MinValue means no success was recorded.
            If myLastPublishingSuccess > DateTime.MinValue AndAlso myLastPublishingSuccess = myLastPublishingAttempt Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Speichert das Datum der letzten erfolgreichen Veröffentlichung
    ''' </summary>
    Private myLastPublishingSuccess As Date = DateTime.MinValue

    ''' <summary>
    ''' Das Datum der letzten erfolgreichen Veröffentlichung
    ''' </summary>
    Public Property LastPublishingSuccess() As Date
        Get
            Return myLastPublishingSuccess
        End Get
        Set(ByVal Value As Date)
            myLastPublishingSuccess = Value
        End Set
    End Property

    ''' <summary>
    ''' Speichert die mit der Veröffentlichung verwendeten Einstellungen des Add Ons.
    ''' </summary>
    Private myParameters As New PublisherSettingValueCollection


    ''' <summary>
    ''' Ruft die mit der Veröffentlichung verwendeten Einstellungen ab.
    ''' </summary>
    Public ReadOnly Property Parameters() As PublisherSettingValueCollection
        Get
            ' Read-only is enough for XmlSerializer, which fills the existing collection on
            ' load.
            Return myParameters
        End Get
    End Property
End Class

''' <summary>
''' Eine Liste aller Veröffentlichungseinstellungen.
''' </summary>
Public Class PublisherSettingCollection
    Inherits System.Collections.ObjectModel.Collection(Of PublisherSetting)

    ''' <summary>
    ''' Erzeugt eine neue Liste aller Veröffentlichungseinstellungen
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fügt einem PublisherSetting hinzu
    ''' </summary>
    ''' <param name="publisherId">Die eindeutige Id der Publisher Erweiterung von der das Projekt in <see cref="DescribedObject"> exportiert wurde.</see></param>
    ''' <param name="successful">Enthält einen Wert, der angibt ob die Veröffentlichung erfolgreich war.</param>
    ''' <param name="parameters">Die Veröffentlichungseinstellungen</param>
    Sub Track(ByVal publisherId As Guid, ByVal successful As Boolean, ByVal parameters As PublisherSettingValueCollection)
        Dim i As Integer
        Dim lastPublishingSuccess As DateTime

        If publisherId.Equals(Guid.Empty) Then
            Throw New ArgumentNullException("publisherId")
        End If
        If parameters Is Nothing Then
            Throw New ArgumentNullException("parameters")
        End If

        ' Alte Einstellungen finden und die Zeit der letzten erfolgreichen Veröffentlichung
        i = 0
        ' i advances only when no entry is removed, so every entry with this id is removed,
        ' not just the first. The success date of the last match is carried into the new
        ' entry.
        lastPublishingSuccess = DateTime.MinValue
        While i < Me.Count
            If Me.Item(i).PublisherId = publisherId Then
                lastPublishingSuccess = Me.Item(i).LastPublishingSuccess
                Me.RemoveAt(i)
            Else
                i += 1
            End If
        End While

        ' The new entry is appended at the end, so each publisher ends up with exactly one
        ' entry. Example: two earlier entries for one id plus a failed attempt leave one entry
        ' holding the last match's success date.
        Me.Add(New PublisherSetting(publisherId, successful, lastPublishingSuccess, parameters))
    End Sub


    ''' <summary>
    ''' Sucht nach einem PublisherSetting mit der angegebenen ID.
    ''' </summary>
    ''' <param name="publisherId">Die eindeutige Id der Publisher Erweiterung von der das Projekt in <see cref="DescribedObject"> exportiert wurde.</see></param>
    ''' <returns>Eine vorhandene PublisherSetting oder null falls keines gefunden wurde.</returns>
    Function Find(ByVal publisherId As Guid) As PublisherSetting

        ' Returns the first match, or Nothing when the id is not tracked.
        For Each result As PublisherSetting In Me
            If result.PublisherId = publisherId Then
                Return result
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Sucht nach der ID des zuletzt veröffentlichten AutoPublishers.
    ''' </summary>
    ''' <returns>Die ID des zuletzt veröffentlichten AutoPublishers oder Guid.Empty.</returns>
    Public Function FindLastUsedPublisherId() As Guid
        Dim result As Guid = Guid.Empty
        Dim lastTime As DateTime = DateTime.MinValue

        For Each setting As PublisherSetting In Me
            ' Using >= lets a later entry win a tie, and Track appends new entries at the end.
            ' Every entry qualifies against MinValue, and an empty collection returns
            ' Guid.Empty.
            If setting.LastPublishingAttempt >= lastTime Then
                result = setting.PublisherId
                lastTime = setting.LastPublishingAttempt
            End If
        Next

        Return result
    End Function
End Class
