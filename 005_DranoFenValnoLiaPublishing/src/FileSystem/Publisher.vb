' Writes scaled images as numbered JPEG files into a folder. Assigning Project seeds Parameters
' from the first image found: the target is a "published" subfolder next to that image, and the
' prefix is the name of the image's folder. PreparePublishing creates the target folder, which
' must exist before Publish opens a FileStream there. QueryUserAfterPublishing offers to open the
' folder, and FinishPublishing does nothing.
Imports DranoFen.ValnoLia.ObjectModel
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports DranoFen.ValnoLia.Controls

Namespace FileSystem
    Public Class Publisher
        Implements IPublisher

        Private myProject As Project
        Private myParameters As New Parameters()

        Public Property Project() As Project Implements IPublisher.Project
            Get
                Return myProject
            End Get
            Set(ByVal value As Project)
                myProject = value
                ' Assigning Nothing is accepted and leaves the parameters as they were.
                If Not myProject Is Nothing Then
                    For Each source As ImageSourceBase In myProject.ImageSources
                        Dim images() As ImageInfo = source.GetAllImages
                        For Each image As ImageInfo In images
                            ' Only the first image of the first source that has any images is
                            ' used, because Exit Property leaves both loops. For
                            ' D:\Bilder\Kran\a.jpg the target becomes D:\Bilder\Kran\published and
                            ' the prefix "Kran".
                            myParameters.TargetFolderName = Path.Combine(Path.GetDirectoryName(image.FileName), DefaultSubfolderName)
                            myParameters.Prefix = Path.GetFileName(Path.GetDirectoryName(image.FileName))
                            Exit Property
                        Next
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property Parameters() As Parameters
            Get
                Return myParameters
            End Get
        End Property

        Public Function CreateParametersControl() As PublishStepBase Implements IPublisher.CreateParametersControl
            Return New ParametersControl
        End Function

        Public Const DefaultSubfolderName As String = "published"

        Public Function PreparePublishing(ByVal items As PublishingItemCollection) As Boolean Implements IPublisher.PreparePublishing
            ' The method always returns True, and failures surface as exceptions. CreateDirectory
            ' also creates any missing parent folders.
            If Directory.Exists(myParameters.TargetFolderName) Then
                Return True
            End If
            ' Alle benötigten Verzeichnisse anlegen:
            Directory.CreateDirectory(myParameters.TargetFolderName)
            Return True
        End Function

        Public Function Publish(ByVal item As PublishingItem, ByVal scaledImageStream As IO.MemoryStream, ByVal totalItems As Integer) As Boolean Implements IPublisher.Publish
            If item Is Nothing Then
                Throw New ArgumentNullException("item")
            ElseIf scaledImageStream Is Nothing Then
                Throw New ArgumentNullException("scaledImageStream")
            End If

            Dim targetFilename As String
            ' The number width follows the digits of totalItems: 150 gives "000", so Index 6 gives
            ' Prefix & "007.jpg". The prefix is used as stored, without CleanText.
            targetFilename = Path.Combine(myParameters.TargetFolderName, myParameters.Prefix & (item.Index + 1).ToString(New String("0"c, (totalItems.ToString.Length))) & ".jpg")

            ' An existing file throws only when overwriting is off. Otherwise FileMode.Create
            ' replaces the file or creates a new one.
            If File.Exists(targetFilename) And Not myParameters.OverwriteExistingFiles Then
                Throw New ApplicationException(String.Format("Die Datei '{0}' konnte nicht erstellt werden, weil sie bereits existiert.", targetFilename))
            End If

            Using fsOutput As New FileStream(targetFilename, FileMode.Create)
                ' WriteTo copies the whole content of the MemoryStream, whatever its current
                ' Position.
                scaledImageStream.WriteTo(fsOutput)
            End Using

            Return True
        End Function

        Public Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean) Implements IPublisher.FinishPublishing
            ' hier gibts nichts zu tun
        End Sub

        Public ReadOnly Property PublisherParameters() As PublisherParametersBase Implements IPublisher.PublisherParameters
            Get
                Return myParameters
            End Get
        End Property

        Public Sub QueryUserAfterPublishing(ByVal dialogParent As System.Windows.Forms.IWin32Window, ByVal wasAborted As Boolean) Implements IPublisher.QueryUserAfterPublishing
            If MessageBox.Show(dialogParent, String.Format("Soll der Ordner '{0}' geöffnet werden?", myParameters.TargetFolderName), "Veröffentlichen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Process.Start with a folder path lets the shell open that folder.
                Process.Start(myParameters.TargetFolderName)
            End If
        End Sub

        Public ReadOnly Property EstimatedFinishingTimePercentage() As Integer Implements IPublisher.EstimatedFinishingTimePercentage
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property SupportsMultithreading() As Boolean Implements IPublisher.SupportsMultithreading
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property WantsMetadataMessage() As String Implements IPublisher.WantsMetadataMessage
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property MaxTitleLength() As Integer Implements IPublisher.MaxTitleLength
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property MaxDescriptionLength() As Integer Implements IPublisher.MaxDescriptionLength
            Get
                Return 0
            End Get
        End Property
    End Class
End Namespace
