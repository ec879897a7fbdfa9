' Encodes a bitmap as JPEG and binary-searches the quality setting so the output size lands near a
' target. Each trial encoding is reported through the Sized event and an optional broker.
' GetScaledPictureStream drives the search. GetFileSize re-encodes into one reused MemoryStream.
' CompareSize classifies each trial against one of two byte limits, chosen by whether the trial
' quality reaches MinimalQuality. The setters keep the two KB limits ordered, and the returned
' stream holds the last encoding, rewound to its start.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Public Class ImageScalerSizedEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' JPEG quality of the trial, 0 to 100.
    ''' </summary>
    Private myCompressionRatio As Integer
    Private mySize As Long

    Public Sub New(ByVal compressionRatio As Integer, ByVal size As Long)
        If compressionRatio < 0 Or compressionRatio > 100 Then
            Throw New ArgumentOutOfRangeException("compressionRatio")
        ElseIf size < 0 Then
            Throw New ArgumentOutOfRangeException("size")
        End If

        Me.myCompressionRatio = compressionRatio
        Me.mySize = size
    End Sub


    Public ReadOnly Property CompressionRatio() As Integer
        Get
            Return Me.myCompressionRatio
        End Get
    End Property

    Public ReadOnly Property Size() As Long
        Get
            Return Me.mySize
        End Get
    End Property

End Class

Public Class ImageScaler

    ''' <summary>
    ''' Outcome of one trial. MayBeBigger raises the lower bound, TooBig lowers the upper bound, and
    ''' Perfect ends the search.
    ''' </summary>
    Private Enum SizeState As Integer
        MayBeBigger = 0
        Perfect = 1
        TooBig = 2
    End Enum

    Public Event Sized As EventHandler(Of ImageScalerSizedEventArgs)

    Private codecInfo As ImageCodecInfo
    Private qualityEncoder As Imaging.Encoder

    Private myMinimalQuality As Integer
    ''' <summary>
    ''' Defaults give 80 KB and 100 KB targets.
    ''' </summary>
    Private myMinimalUpperFileSizeInKB As Integer = 80
    Private myMaximalUpperFileSizeInKB As Integer = 100
    Private myBroker As IScalerEventBroker


    Protected Sub OnSized(ByVal e As ImageScalerSizedEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e")
        End If

        RaiseEvent Sized(Me, e)

        If Me.myBroker IsNot Nothing Then
            ' The broker receives the same quality and size after the event handlers have run.
            Me.myBroker.ReportProgress(e.CompressionRatio, e.Size)
        End If
    End Sub

    Private Shared Function GetJpegCodecInfo() As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders
            If codec.MimeType = "image/jpeg" Then
                Return codec
            End If
        Next

        ' Nothing when the system lists no JPEG encoder.
        Return Nothing
    End Function

    Private Function GetFileSize(ByVal picture As Bitmap, ByVal compressionRatio As Integer, _
            ByVal stream As MemoryStream) As Long
        Dim compressionRatioParam As New EncoderParameter(Me.qualityEncoder, CLng(compressionRatio))
        Dim encoderParams As New EncoderParameters(1)
        encoderParams.Param(0) = compressionRatioParam

        ' Truncates the reused stream so its Length is only this trial's bytes.
        stream.SetLength(0)
        picture.Save(stream, Me.codecInfo, encoderParams)
        Me.OnSized(New ImageScalerSizedEventArgs(compressionRatio, stream.Length))
        Return stream.Length
    End Function

    Private Function CompareSize(ByVal fileSize As Long, ByVal compressionRatio As Integer) _
            As SizeState
        ' Limits in bytes, for example 80 KB becomes 81920. With MinimalQuality 50, a 90000-byte
        ' file at quality 50 is TooBig against 81920, while the same size at quality 25 is
        ' MayBeBigger against 102400.
        Dim min As Long = Me.myMinimalUpperFileSizeInKB * 1024L
        Dim max As Long = Me.myMaximalUpperFileSizeInKB * 1024L

        If compressionRatio >= Me.myMinimalQuality Then
            If fileSize < min Then
                Return SizeState.MayBeBigger
            ElseIf fileSize > min Then
                Return SizeState.TooBig
            Else
                Return SizeState.Perfect
            End If
        Else
            If fileSize < max Then
                Return SizeState.MayBeBigger
            ElseIf fileSize > max Then
                Return SizeState.TooBig
            Else
                Return SizeState.Perfect
            End If
        End If
    End Function


    Public Sub New()
        Me.codecInfo = GetJpegCodecInfo()
        Me.qualityEncoder = Encoder.Quality
    End Sub


    Public Property MinimalQuality() As Integer
        Get
            Return Me.myMinimalQuality
        End Get
        Set(ByVal value As Integer)
            If value < 0 Or value > 100 Then
                Throw New ArgumentOutOfRangeException("MinimialQuality", _
                    "MinimalQuality must be within the range from 0 to 100."
                )
            Else
                Me.myMinimalQuality = value
            End If
        End Set
    End Property

    Public Property MinimalUpperFileSizeInKB() As Integer
        Get
            Return Me.myMinimalUpperFileSizeInKB
        End Get
        Set(ByVal value As Integer)
            If value <= 0 Then
                Throw New ArgumentOutOfRangeException("MinimalUpperFileSizeInKB", _
                    "MinimalUpperFileSizeInKB must be greater than 0.")
            End If

            Me.myMinimalUpperFileSizeInKB = value
            ' Raising the minimum pulls the maximum up with it. For example, setting 120 while the
            ' maximum is 100 makes both 120.
            If Me.myMinimalUpperFileSizeInKB > Me.myMaximalUpperFileSizeInKB Then
                Me.myMaximalUpperFileSizeInKB = Me.myMinimalUpperFileSizeInKB
            End If
        End Set
    End Property

    Public Property MaximalUpperFileSizeInKB() As Integer
        Get
            Return Me.myMaximalUpperFileSizeInKB
        End Get
        Set(ByVal value As Integer)
            If value <= 0 Then
                Throw New ArgumentOutOfRangeException("MaximalUpperFileSizeInKB", _
                    "MaximalUpperFileSizeInKB must be greater than 0.")
            End If

            Me.myMaximalUpperFileSizeInKB = value
            ' Lowering the maximum below the minimum pulls the minimum down to match.
            If Me.myMaximalUpperFileSizeInKB < Me.myMinimalUpperFileSizeInKB Then
                Me.myMinimalUpperFileSizeInKB = Me.myMaximalUpperFileSizeInKB
            End If
        End Set
    End Property

    Public Property Broker() As IScalerEventBroker
        Get
            Return Me.myBroker
        End Get
        Set(ByVal value As IScalerEventBroker)
            Me.myBroker = value
        End Set
    End Property


    Public Function GetScaledPictureStream(ByVal picture As Bitmap) As MemoryStream
        Dim stream As New MemoryStream

        Dim lowerQuality As Integer = 0
        Dim currentQuality As Integer
        Dim upperQuality As Integer = 100
        Dim fileSize As Long = 0

        While True
            ' Midpoint by integer division. From 0 and 100 this tries 50; if TooBig it then tries
            ' 25, and if that is MayBeBigger it tries 37.
            currentQuality = (lowerQuality + upperQuality) \ 2
            fileSize = Me.GetFileSize(picture, currentQuality, stream)
            ' The encoding happens before this exit, so when the bounds meet the stream already
            ' holds that quality's bytes.
            If lowerQuality = upperQuality Then Exit While

            Select Case Me.CompareSize(fileSize, currentQuality)
                Case SizeState.MayBeBigger
                    ' With adjacent bounds such as 36 and 37 the midpoint equals lowerQuality.
                    ' Jumping to upperQuality makes the next pass encode at 37 and exit.
                    If lowerQuality < currentQuality Then
                        lowerQuality = currentQuality
                    Else
                        lowerQuality = upperQuality
                    End If
                Case SizeState.Perfect
                    Exit While
                Case SizeState.TooBig
                    upperQuality = currentQuality
            End Select
        End While

        ' Steps down one quality point, once, with no further size check. Quality 0 is the lowest
        ' and stays.
        If currentQuality > 0 AndAlso Me.CompareSize(fileSize, currentQuality) = SizeState.TooBig Then
            fileSize = Me.GetFileSize(picture, currentQuality - 1, stream)
        End If

        If stream IsNot Nothing Then
            ' Rewound so the caller reads the encoded image from its first byte.
            stream.Seek(0, SeekOrigin.Begin)
        End If

        Return stream
    End Function

End Class
