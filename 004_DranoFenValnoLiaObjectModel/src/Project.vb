Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Ein Projekt.
''' </summary>
Public Class Project
    Inherits DescribedObject
    Implements IStatisticsProvider

    ''' <summary>
    ''' Wird ausgelöst, wenn sich die Statistikinformationen geändert haben.
    ''' </summary>
    Public Event StatisticsChanged As EventHandler Implements IStatisticsProvider.StatisticsChanged

    ''' <summary>
    ''' Löst das StatisticsChanged-Ereignis aus.
    ''' </summary>
    Public Sub OnStatisticsChanged() Implements IStatisticsProvider.OnStatisticsChanged
        RaiseEvent StatisticsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Bringt eine Sicherheitskopie der angegebenen Datei in Sicherheit.
    ''' </summary>
    ''' <param name="fileName">Name der zu sichernden Datei</param>
    Private Shared Sub CreateBackupFile(ByVal fileName As String)

        If System.IO.File.Exists(fileName) Then
            ' The backup sits next to the file with its extension replaced, so project.xml
            ' becomes project.FTCPUBBAK. Any older backup is deleted first, since File.Move
            ' fails when the target exists.
            Dim backupFileName As String = IO.Path.ChangeExtension(fileName, ".FTCPUBBAK")
            If System.IO.File.Exists(backupFileName) Then
                System.IO.File.Delete(backupFileName)
            End If
            If System.IO.File.Exists(fileName) Then
                ' After the move the file itself is gone. If writing then fails, the previous
                ' content remains only in the backup.
                System.IO.File.Move(fileName, backupFileName)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Überträgt den Standard des Bildtextautors auf ein einzelnes Bild.
    ''' </summary>
    ''' <param name="fromPerson">Standard Bildautor</param>
    ''' <param name="toPerson">Informationen über einen Bildautor, der den Standardwert erbt.</param>
    Private Shared Sub PropagateDefault(ByVal fromPerson As Person, ByVal toPerson As Person)
        If toPerson.UseDefault Then
            ' Only images still using defaults take the project value.
            toPerson.Name = fromPerson.Name
            ' Restores True in case assigning Name cleared it through
            ' ResetUseDefaultOnPropertyChange.
            toPerson.UseDefault = True
        End If
        ' Set even for individually edited images, so switching their UseDefault back to True
        ' copies from the project person. The reset flag comes last so the first propagation
        ' is not counted as a user edit.
        toPerson.DefaultValueSource = fromPerson
        toPerson.ResetUseDefaultOnPropertyChange = True
    End Sub

    ''' <summary>
    ''' Überträgt die beim Bild festgelegten Standardwerte.
    ''' </summary>
    ''' <param name="fromLimit">Bildbeschränkungen</param>
    ''' <param name="toLimit">Informationen über eine Bildbeschränkung, welche die Standardwerte erben soll.</param>
    Private Shared Sub PropagateDefault(ByVal fromLimit As PictureLimit, ByVal toLimit As PictureLimit)
        If toLimit.UseDefault Then
            toLimit.MaxPublishedWidth = fromLimit.MaxPublishedWidth
            toLimit.MaxPublishedHeight = fromLimit.MaxPublishedHeight
            toLimit.MaxPublishedSizeInKB = fromLimit.MaxPublishedSizeInKB
            ' Same order as the Person overload: True is restored after the value assignments.
            toLimit.UseDefault = True
        End If
        toLimit.DefaultValueSource = fromLimit
        toLimit.ResetUseDefaultOnPropertyChange = True
    End Sub

    ''' <summary>
    ''' Nachdem die Standardeinstellungen des Projekts geändert wurden, setzt <see cref="PropagateDefaultsToImages">PropagateDefaultsToImages</see> alle Einstellungen der Bilder, welche die Standardeinstellung des Projekts verwendeten, auf den neuen Wert.
    ''' </summary>
    Private Sub Project_PropagateDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropagateDefaults
        PropagateDefaultsToImages()
    End Sub

    Private Sub myImageSources_ListChanged(ByVal sender As Object, ByVal e As ImageSourceCollectionChangedEventArgs) Handles myImageSources.ListChanged
        ' After any change to the source list, every image is given the project defaults and
        ' DefaultValueSource links again.
        PropagateDefaultsToImages()
    End Sub

    Private Sub myImageSources_StatisticsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImageSources.StatisticsChanged
        OnStatisticsChanged()
    End Sub

    ''' <summary>
    ''' Erzeugt ein neues Projekt.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Field initializers have already run, so myImageSources exists here. This also sets
        ' the reset flags on the project's own defaults.
        PropagateDefaultsToImages()
    End Sub

    ''' <summary>
    ''' Legt die individuellen Einstellungswerte für Autor, Photograph und Bildbeschränkung auf die Projekteinstellungen.
    ''' </summary>
    Public Sub PropagateDefaultsToImages()
        Dim imageSource As ImageSourceBase

        Me.Constructor.ResetUseDefaultOnPropertyChange = True
        Me.Photographer.ResetUseDefaultOnPropertyChange = True
        Me.Limits.ResetUseDefaultOnPropertyChange = True

        ' Visits every image of every source, and it runs on each list change and each default
        ' change.
        For Each imageSource In Me.myImageSources
            For Each image As ImageInfo In imageSource.GetAllImages
                PropagateDefault(Me.Constructor, image.Constructor)
                PropagateDefault(Me.Photographer, image.Photographer)
                PropagateDefault(Me.Limits, image.Limits)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Liest ein Projekt aus der angegebenen Datei.
    ''' </summary>
    ''' <param name="fileName">Die einzulesende Datei.</param>
    ''' <returns>Das eingelesene Projekt.</returns>
    Public Shared Function FromFile(ByVal fileName As String) As Project
        Using fileStream As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
            Using reader As New XmlTextReader(fileStream)
                ' A DTD in the file makes reading fail with an XmlException.
                reader.DtdProcessing = DtdProcessing.Prohibit
                Dim serializer As New XmlSerializer(GetType(Project))
                Dim loadedProject As Project = CType(serializer.Deserialize(reader), Project)
                ' DefaultValueSource links are not stored in XML, so they are rebuilt after
                ' loading.
                loadedProject.PropagateDefaultsToImages()
                Return loadedProject
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Erstellt eine Datei mit dem angegebenen Namen.
    ''' </summary>
    ''' <param name="fileName">Der Name der zu schreibenden Datei.</param>
    Public Sub Save(ByVal fileName As String)
        Dim serializer As XmlSerializer

        If fileName Is Nothing OrElse fileName.Length = 0 Then
            Throw New ArgumentNullException("fileName")
        End If

        ' The backup must come first, because the writer below creates the file anew and would
        ' overwrite the old content.
        CreateBackupFile(fileName)

        Using writer As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            serializer = New XmlSerializer(GetType(Project))
            serializer.Serialize(writer, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Speichert die Bildquellen des Projektes.
    ''' </summary>
    Private WithEvents myImageSources As ImageSourceCollection = New ImageSourceCollection

    ''' <summary>
    ''' Ruft die Sammlung aller Bildquellen des Projektes ab.
    ''' </summary>
    ''' <returns>Die Sammlung aller Bildquellen des Projektes.</returns>
    Public ReadOnly Property ImageSources() As ImageSourceCollection
        Get
            ' Read-only, since XmlSerializer fills this existing collection on load.
            Return Me.myImageSources
        End Get
    End Property

    ''' <summary>
    ''' Die Sammlung der Veröffentlichungseinstellungen.
    ''' </summary>
    Private myPublisherSettings As PublisherSettingCollection = New PublisherSettingCollection

    ''' <summary>
    ''' Die Sammlung der Beröffentlichungseinstellungen ab.
    ''' </summary>
    Public ReadOnly Property PublisherSettings() As PublisherSettingCollection
        Get
            Return Me.myPublisherSettings
        End Get
    End Property

    ''' <summary>
    ''' Statistikinformationen zu allen Bildern des Projektes.
    ''' </summary>
    Public ReadOnly Property Statistics() As ImageStatistics Implements IStatisticsProvider.Statistics
        Get
            Return Me.myImageSources.Statistics
        End Get
    End Property

End Class
