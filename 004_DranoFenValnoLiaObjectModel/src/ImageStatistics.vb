' Gathers counts about images for a German summary text. The single-image constructor classifies
' one ImageInfo, Accumulate adds another instance's totals and number range into this one, and
' ToString renders the result. An empty instance starts with FirstNumber at Integer.MaxValue and
' LastNumber at Integer.MinValue, so the first real range replaces both. Merging an empty instance
' leaves the range as it was.
Imports System.Text

Public Class ImageStatistics

    Private myImageCount As Integer = 0
    Private myPublishedImages As Integer = 0
    Private myInvalidImages As Integer = 0
    Private myMissingTitles As Integer = 0
    Private myMissingDescriptions As Integer = 0
    ''' <summary>
    ''' Sentinels that any real PublishingOrder beats in Accumulate's minimum and maximum
    ''' comparisons.
    ''' </summary>
    Private myFirstNumber As Integer = Integer.MaxValue
    Private myLastNumber As Integer = Integer.MinValue


    Public Sub New()
    End Sub

    Public Sub New(ByVal image As ImageInfo)
        If image Is Nothing Then Throw New ArgumentNullException("image")

        Me.myImageCount = 1

        If image.Publish Then
            Me.myPublishedImages += 1
            ' Missing titles and descriptions are counted only for images that are to be
            ' published. A blank value is one that is empty after Trim.
            If image.Title.Trim.Length = 0 Then
                Me.myMissingTitles += 1
            End If
            If image.Description.Trim.Length = 0 Then
                Me.myMissingDescriptions += 1
            End If
        End If

        ' Invalid file names are counted whether or not the image is published.
        If image.IsFileNameValid = False Then
            Me.myInvalidImages += 1
        End If

        ' A single image's range starts and ends at its PublishingOrder.
        Me.myFirstNumber = image.PublishingOrder
        Me.myLastNumber = image.PublishingOrder
    End Sub


    Public Sub Accumulate(ByVal statistics As ImageStatistics)
        If statistics Is Nothing Then
            Throw New ArgumentNullException("statistics")
        End If

        With statistics
            ' Counts add up and the range widens by minimum and maximum. For example, ranges 3–7
            ' and 1–4 merge to 1–7.
            Me.myImageCount += .ImageCount
            Me.myPublishedImages += .PublishedImages
            Me.myInvalidImages += .InvalidImages
            Me.myMissingTitles += .MissingTitles
            Me.myMissingDescriptions += .MissingDescriptions

            If .FirstNumber < Me.myFirstNumber Then Me.myFirstNumber = .FirstNumber
            If .LastNumber > Me.myLastNumber Then Me.myLastNumber = .LastNumber
        End With
    End Sub

    Public ReadOnly Property ImageCount() As Integer
        Get
            Return Me.myImageCount
        End Get
    End Property

    Public ReadOnly Property PublishedImages() As Integer
        Get
            Return Me.myPublishedImages
        End Get
    End Property

    Public ReadOnly Property InvalidImages() As Integer
        Get
            Return Me.myInvalidImages
        End Get
    End Property

    Public ReadOnly Property MissingTitles() As Integer
        Get
            Return Me.myMissingTitles
        End Get
    End Property

    Public ReadOnly Property MissingDescriptions() As Integer
        Get
            Return Me.myMissingDescriptions
        End Get
    End Property

    Public ReadOnly Property FirstNumber() As Integer
        Get
            Return Me.myFirstNumber
        End Get
    End Property

    Public ReadOnly Property LastNumber() As Integer
        Get
            Return Me.myLastNumber
        End Get
    End Property


    Public Overloads Overrides Function ToString() As String
        Return Me.ToString(True)
    End Function

    Public Overloads Function ToString(ByVal includeImageNumbers As Boolean) As String
        Dim description As New StringBuilder

        ' With zero images only the empty marker is printed, whatever the other counters hold.
        If Me.myImageCount = 0 Then
            description.Append("(keine Bilder)")
        Else
            ' Numbers are shown only when LastNumber is below Integer.MaxValue, so LastNumber + 1
            ' stays within Integer range. The shown numbers are one-based, so order 0 prints as 1.
            If includeImageNumbers AndAlso Me.myLastNumber < Integer.MaxValue Then
                If Me.myImageCount = 1 Then
                    description.Append(String.Format("1 Bild ({0:N0})", Me.myFirstNumber + 1))
                Else
                    description.Append(String.Format("{0:N0} Bilder ({1:N0} - {2:N0})", _
                                                     Me.myImageCount, Me.myFirstNumber + 1, Me.myLastNumber + 1))
                End If
            Else
                If Me.myImageCount = 1 Then
                    description.Append("1 Bild")
                Else
                    description.Append(String.Format("{0:N0} Bilder", Me.myImageCount))
                End If
            End If

            ' For example, 3 of 3 published gives ", alle zu veröffentlichen" and 1 of 1 gives ",
            ' zu veröffentlichen". A single unpublished image gives ", nicht zu veröffentlichen",
            ' and otherwise the published count follows "davon", which can be 0.
            If Me.myPublishedImages = Me.myImageCount Then
                description.Append(", ")
                If Me.myImageCount > 1 Then description.Append("alle ")
                description.Append("zu veröffentlichen")
            ElseIf Me.myImageCount = 1 Then
                description.Append(", nicht zu veröffentlichen")
            Else
                description.Append(String.Format(", davon {0:N0} zu veröffentlichen", _
                                                 Me.myPublishedImages))
            End If

            If Me.myInvalidImages > 0 Then
                description.Append(String.Format(", {0:N0} ungültig", Me.myInvalidImages))
            End If

            If Me.myMissingTitles > 0 Then
                ' Singular and plural wording differ, so the count of one is spelled out
                ' separately.
                If Me.myMissingTitles = 1 Then
                    description.Append(", 1 fehlender Titel")
                Else
                    description.Append(String.Format(", {0:N0} fehlende Titel", Me.myMissingTitles))
                End If
            End If

            If Me.myMissingDescriptions > 0 Then
                If Me.myMissingDescriptions = 1 Then
                    description.Append(", 1 fehlende Beschreibung")
                Else
                    description.Append(String.Format(", {0:N0} fehlende Beschreibungen", Me.myMissingDescriptions))
                End If
            End If
        End If

        Return description.ToString
    End Function

End Class
