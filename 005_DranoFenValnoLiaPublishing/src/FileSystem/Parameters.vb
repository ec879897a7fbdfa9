Imports System.Text
Imports DranoFen.ValnoLia.ObjectModel

Namespace FileSystem

    ''' <summary>
    ''' Settings for saving the scaled images into one folder. Each setting has a key, a backing
    ''' field, a property and a change event for data binding.
    ''' </summary>
    Public Class Parameters
        Inherits PublisherParametersBase

        ''' <summary>
        ''' Each event is named after its property plus Changed. Windows Forms data binding
        ''' recognizes this pattern and refreshes bound controls when the value changes elsewhere.
        ''' </summary>
        Public Event TargetFolderNameChanged As EventHandler
        Public Event PrefixChanged As EventHandler
        Public Event OverwriteExistingFilesChanged As EventHandler

        ''' <summary>
        ''' The keys under which Serialize stores each value and TakeValues looks it up. Renaming a
        ''' key means values stored under the old name are no longer found.
        ''' </summary>
        Private Const TargetFolderNameName As String = "TargetFolderName"
        Private Const PrefixName As String = "Prefix"
        Private Const OverwriteExistingFilesName As String = "OverwriteExistingFiles"

        ''' <summary>
        ''' The fields start as empty strings, not Nothing, which matches the setters' rule.
        ''' </summary>
        Private myTargetFolderName As String = String.Empty
        Private myPrefix As String = String.Empty
        Private myOverwriteExistingFiles As Boolean

        Protected Sub OnTargetFolderNameChanged()
            RaiseEvent TargetFolderNameChanged(Me, EventArgs.Empty)
        End Sub

        Protected Sub OnPrefixChanged()
            RaiseEvent PrefixChanged(Me, EventArgs.Empty)
        End Sub

        Protected Sub OnOverwriteExistingFilesChanged()
            RaiseEvent OverwriteExistingFilesChanged(Me, EventArgs.Empty)
        End Sub

        Public Property TargetFolderName() As String
            Get
                Return myTargetFolderName
            End Get
            Set(ByVal value As String)
                ' Nothing becomes the empty string, so the getter never returns Nothing and
                ' clearing a bound text box compares against an empty field.
                If value Is Nothing Then
                    value = String.Empty
                End If
                ' The event fires only on a real change, so writing the same value again, as
                ' binding does on each validation, raises nothing.
                If value <> myTargetFolderName Then
                    myTargetFolderName = value
                    OnTargetFolderNameChanged()
                End If
            End Set
        End Property

        Public Property Prefix() As String
            Get
                Return myPrefix
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    value = String.Empty
                End If
                If value <> myPrefix Then
                    myPrefix = value
                    OnPrefixChanged()
                End If
            End Set
        End Property

        Public Property OverwriteExistingFiles() As Boolean
            Get
                Return myOverwriteExistingFiles
            End Get
            Set(ByVal value As Boolean)
                ' Same guard as for the texts: an unchanged flag raises no event, which ends round
                ' trips between the check boxes and this property.
                If value <> myOverwriteExistingFiles Then
                    myOverwriteExistingFiles = value
                    OnOverwriteExistingFilesChanged()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property FactoryId() As Guid
            Get
                ' The id of this publisher's factory, which the main form records together with
                ' the serialized values after a run.
                Return PublisherFactory.FactoryId
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Dim result As New StringBuilder
                ' Example: folder "Bilder" and prefix "ftc_" give a text naming the folder
                ' 'Bilder' and files ftc_#.jpg, followed by the sentence that matches the
                ' overwrite flag.
                result.Append("Die Bilder werden im Ordner '")
                result.Append(myTargetFolderName)
                result.Append("' gespeichert. Die Dateien werden ")
                result.Append(myPrefix)
                result.Append("#.jpg benannt (# steht für die laufende Bildnummer).")
                If myOverwriteExistingFiles Then
                    result.Append(" Vorhandene Zieldateien werden ohne Rückfrage überschrieben.")
                Else
                    result.Append(" Falls eine Zieldatei bereits vorhanden sein sollte, wird die Veröffentlichung abgebrochen.")
                End If
                Return result.ToString
            End Get
        End Property

        Public Overrides Function Serialize() As PublisherSettingValueCollection
            Dim result As New PublisherSettingValueCollection
            result.Add(TargetFolderNameName, TargetFolderName)
            result.Add(PrefixName, Prefix)
            ' The flag is stored as a Boolean, not as text, next to the two strings.
            result.Add(OverwriteExistingFilesName, OverwriteExistingFiles)
            Return result
        End Function

        Public Overrides Sub TakeValues(ByVal source As PublisherSettingValueCollection)
            If source Is Nothing Then
                ' A Nothing source is rejected before any lookup. The three keys looked up are
                ' exactly those that Serialize writes.
                Throw New ArgumentNullException("source")
            End If
            source.Find(TargetFolderNameName, TargetFolderName)
            source.Find(PrefixName, Prefix)
            source.Find(OverwriteExistingFilesName, OverwriteExistingFiles)
        End Sub

    End Class

End Namespace
