Imports System.Drawing.Imaging
Imports System.Web

Imports DranoFen.ValnoLia.ObjectModel
Imports DranoFen.ValnoLia.Controls

Namespace FTCommunity
''' <summary>
''' Implements IPublisher by keeping the project, the parameters and the item list, and handing all
''' network work to a WebTalker. PreparePublishing must run before Publish and FinishPublishing,
''' because only PreparePublishing creates the talker that those methods call.
''' </summary>
Public Class Publisher
    Implements IPublisher

    Private myProject As Project
    ''' <summary>
    ''' Created once per Publisher and returned by both Parameters and PublisherParameters, so a
    ''' change made through either property is seen by the other and by the WebTalker calls.
    ''' </summary>
    Private myParameters As New Parameters
    ''' <summary>
    ''' Stays Nothing until PreparePublishing runs; Publish and FinishPublishing dereference it
    ''' without a check.
    ''' </summary>
    Private talker As WebTalker
    ''' <summary>
    ''' Keeps the collection given to PreparePublishing; FinishPublishing passes this stored
    ''' collection to RemoveFiles, not its own items argument.
    ''' </summary>
    Private myItems As PublishingItemCollection

    Public ReadOnly Property Parameters() As Parameters
        Get
            Return myParameters
        End Get
    End Property

    Public Property Project() As Project Implements IPublisher.Project
        Get
            Return myProject
        End Get
        Set(ByVal value As Project)
            myProject = value
            ' Setting a project fills Subcategory with the title and ImagePrefix with the cleaned
            ' title. Setting Nothing leaves the previous parameter values in place.
            If myProject IsNot Nothing Then
                myParameters.Subcategory = myProject.Title
                myParameters.ImagePrefix = FtcProjectInfo.CleanText(myProject.Title)
            End If
        End Set
    End Property

    Public Function CreateParametersControl() As PublishStepBase Implements IPublisher.CreateParametersControl
        Return New ParametersControl
    End Function

    Public Function PreparePublishing(ByVal items As PublishingItemCollection) As Boolean Implements IPublisher.PreparePublishing
        myItems = items

        ' A new talker is built for each run from the current logon values; its constructor throws
        ' ArgumentNullException when the user name is empty.
        talker = New WebTalker(myParameters.LogOnName, myParameters.Password)

        ' CheckLogOn also stores the FTP user name and password sent back by the server, so it has
        ' to succeed before SaveProjectFile opens any FTP request.
        If talker.CheckLogOn() = False Then
            Throw New FTCommunityPublishingException("Name oder Kennwort sind falsch.")
        End If

        ' Creates the remote project directory and uploads the project XML. It also builds the
        ' talker's project info, which SaveImage needs to look up each image's published file
        ' name.
        talker.SaveProjectFile(myProject, items, myParameters.ImagePrefix, myParameters.CategoryId, myParameters.Subcategory)

        Return True
    End Function

    Public Function Publish(ByVal item As PublishingItem, ByVal scaledImageStream As System.IO.MemoryStream, ByVal totalItems As Integer) As Boolean Implements IPublisher.Publish
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If
        If scaledImageStream Is Nothing Then
            Throw New ArgumentNullException("scaledImageStream")
        End If

        ' Uploads the scaled bytes under the file name recorded for this item's image in the
        ' project info saved during preparation.
        talker.SaveImage(item, scaledImageStream)

        Return True
    End Function

    Public Sub FinishPublishing(ByVal items As PublishingItemCollection, ByVal wasAborted As Boolean) Implements IPublisher.FinishPublishing
        ' The Finally block removes the temporary remote files even when the move script fails.
        ' The move script runs only when the run was not aborted.
        Try
            If Not wasAborted Then
                talker.CallMoveScript(myProject)
            End If
        Finally
            ' The directory removal inside RemoveFiles is not wrapped in a Try, so an error there
            ' leaves this method even after a successful move.
            talker.RemoveFiles(myProject, myItems)
        End Try
    End Sub

    Public ReadOnly Property PublisherParameters() As PublisherParametersBase Implements IPublisher.PublisherParameters
        Get
            Return myParameters
        End Get
    End Property

    Public Sub QueryUserAfterPublishing(ByVal dialogParent As IWin32Window, ByVal wasAborted As Boolean) Implements IPublisher.QueryUserAfterPublishing
        If wasAborted Then
            Return
        End If

        MessageBox.Show(dialogParent, _
                        "Die veröffentlichten Bilder werden erst sichtbar sein, wenn Sie von einem Administrator der ft Community freigeschaltet wurden.", _
                        "Veröffentlichung auf der ft Community", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public ReadOnly Property EstimatedFinishingTimePercentage() As Integer Implements IPublisher.EstimatedFinishingTimePercentage
        Get
            ' Tells the caller that finishing is expected to take about 10 percent of the total
            ' publishing time.
            Return 10
        End Get
    End Property

    Public ReadOnly Property SupportsMultithreading() As Boolean Implements IPublisher.SupportsMultithreading
        Get
            ' Returns True, so Publish may be called from several threads against the same talker.
            Return True
        End Get
    End Property

    Public ReadOnly Property WantsMetadataMessage() As String Implements IPublisher.WantsMetadataMessage
        Get
            Return "Im Sinne aller Besucher der ft Community Website werden Sie herzlich gebeten, das Projekt erst zu veröffentlichen, wenn zu jedem Element ein Titel und eine aussagekräftige Beschreibung erfasst wurden. Wenn Sie dieser Bitte nachkommen möchten, brechen Sie die Veröffentlichung jetzt ab, erfassen alle Titel und Beschreibungen und veröffentlichen Sie dann das Projekt." & ControlChars.NewLine & _
                   ControlChars.NewLine & _
                   "Wir danken Ihnen im Namen aller Besucher der ft Community sehr für Ihre Mühe."
        End Get
    End Property

    Public ReadOnly Property MaxTitleLength() As Integer Implements IPublisher.MaxTitleLength
        Get
            ' Titles are limited to 100 characters.
            Return 100
        End Get
    End Property

    Public ReadOnly Property MaxDescriptionLength() As Integer Implements IPublisher.MaxDescriptionLength
        Get
            ' Descriptions are limited to 65535 characters.
            Return 65535
        End Get
    End Property
End Class
End Namespace
