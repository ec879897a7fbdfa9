' Holds one photo's project settings: file name, rotation, clipping, color adjustments, sharpness,
' publish flag and publishing order, plus a cached thumbnail and cached statistics. Each setter
' validates its range, stores only changed values and raises a matching change event. Publish,
' publishing-order, title and description changes also go through OnStatisticsChanged, which drops
' the cached ImageStatistics and notifies listeners, unless DeferStatisticsChanged holds them back
' for one later event. Render rotates a bitmap, crops it by the clipping, scales it down to fit,
' draws it through a combined color matrix and gamma, then optionally sharpens it.
' RenderAsPublished then passes that result through ImageScaler to meet the published file-size
' limit.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Xml.Serialization


''' <summary>
''' Represents a photo within a project
''' </summary>
Public Class ImageInfo
    Inherits DescribedObject
    Implements IStatisticsProvider


#Region "Events"


    ' *** Enable ThumbnailChanged event
    ' Allows GUI to update image list view
    Public Event ThumbnailChanged As EventHandler


    ''' <summary>
    ''' Raised by the Thumbnail and ThumbnailException setters and by ResetThumbnail, and so by both
    ''' rotate methods; listeners learn about new pictures and new errors through the same event.
    ''' </summary>
    Protected Sub OnThumbnailChanged()
        RaiseEvent ThumbnailChanged(Me, EventArgs.Empty)
    End Sub


    Public Event PublishChanged As EventHandler


    ''' <summary>
    ''' Publishing status counts toward the statistics, so besides PublishChanged this also
    ''' invalidates them.
    ''' </summary>
    Protected Sub OnPublishChanged()
        RaiseEvent PublishChanged(Me, EventArgs.Empty)
        OnStatisticsChanged()
    End Sub


    Public Event BrightnessChanged As EventHandler


    ''' <summary>
    ''' Brightness, contrast, saturation, gamma, sharpness and rotation changes raise only their own
    ''' event and leave the cached statistics untouched.
    ''' </summary>
    Protected Sub OnBrightnessChanged()
        RaiseEvent BrightnessChanged(Me, EventArgs.Empty)
    End Sub


    Public Event ContrastChanged As EventHandler


    Protected Sub OnContrastChanged()
        RaiseEvent ContrastChanged(Me, EventArgs.Empty)
    End Sub


    Public Event SaturationChanged As EventHandler


    Protected Sub OnSaturationChanged()
        RaiseEvent SaturationChanged(Me, EventArgs.Empty)
    End Sub


    Public Event GammaChanged As EventHandler


    Protected Sub OnGammaChanged()
        RaiseEvent GammaChanged(Me, EventArgs.Empty)
    End Sub


    Public Event SharpnessChanged As EventHandler


    Protected Sub OnSharpnessChanged()
        RaiseEvent SharpnessChanged(Me, EventArgs.Empty)
    End Sub


    Public Event RotationChanged As EventHandler


    Protected Sub OnRotationChanged()
        RaiseEvent RotationChanged(Me, EventArgs.Empty)
    End Sub


    Public Event PublishingOrderChanged As EventHandler


    ''' <summary>
    ''' Like publishing status, the order also invalidates the statistics.
    ''' </summary>
    Protected Sub OnPublishingOrderChanged()
        RaiseEvent PublishingOrderChanged(Me, EventArgs.Empty)
        OnStatisticsChanged()
    End Sub


    Public Event StatisticsChanged As EventHandler _
        Implements IStatisticsProvider.StatisticsChanged


    ''' <summary>
    ''' While DeferStatisticsChanged is True, the call only records that an event is owed, and the
    ''' cached statistics stay as they are until the deferral ends. Any number of calls during a
    ''' batch collapse into a single later event.
    ''' </summary>
    Protected Sub OnStatisticsChanged() _
        Implements IStatisticsProvider.OnStatisticsChanged
        If myDeferStatisticsChanged Then
            ' *** Defer StatisticsChanged event after current batch
            myRaiseStatisticsChangedDeferred = True
        Else
            ' Cleared before raising, so handlers that read Statistics get a fresh ImageStatistics
            ' built from current values.
            myStatistics = Nothing
            RaiseEvent StatisticsChanged(Me, EventArgs.Empty)

        End If
    End Sub


    ''' <summary>
    ''' A title change also invalidates the statistics, after the base class has handled it.
    ''' </summary>
    Protected Overrides Sub OnTitleChanged()
        ' *** Inherited
        MyBase.OnTitleChanged()

        OnStatisticsChanged()
    End Sub


    Protected Overrides Sub OnDescriptionChanged()
        MyBase.OnDescriptionChanged()

        OnStatisticsChanged()
    End Sub


#End Region


#Region "Private fields"


    ''' <summary>
    ''' Stays empty only for the parameterless constructor; the filename constructor and the
    ''' FileName setter both refuse empty values.
    ''' </summary>
    Private myFileName As String = String.Empty

    ' *** The rotation is part of the metadata of the image
    ' No need to store the image in rotated format
    Private myRotation As RotationType

    ' Clipping info belongs directly to ImageInfo
    ' One clipping info belongs to each image
    Private myClipping As New ClipInfo

    ''' <summary>
    ''' Runtime-only; the Thumbnail property is excluded from XML serialization.
    ''' </summary>
    Private myThumbnail As Bitmap

    ''' <summary>
    ''' New images are published by default.
    ''' </summary>
    Private myPublish As Boolean = True

    ''' <summary>
    ''' Adjustment values where 0 means no change; Render skips the matching matrix, gamma or
    ''' sharpening step at 0. The property setters enforce the ranges.
    ''' </summary>
    Private myBrightness As Integer
    Private myContrast As Integer
    Private mySaturation As Integer
    Private myGamma As Integer
    Private mySharpness As Integer


    ' ThumbnailException contains exception if retrieving thumbnail
    ' failed (unsupported image formats etc.)
    Private myThumbnailException As Exception


    ''' <summary>
    ''' Integer.MaxValue until set, the largest value the setter allows, so an image with no
    ''' assigned order compares greater than any image with one.
    ''' </summary>
    Private myPublishingOrder As Integer = Integer.MaxValue


    ' Cached statistics
    Private myStatistics As ImageStatistics


    ''' <summary>
    ''' The first flag suspends StatisticsChanged; the second records that at least one event was
    ''' suppressed while suspended.
    ''' </summary>
    Private myDeferStatisticsChanged As Boolean
    Private myRaiseStatisticsChangedDeferred As Boolean


#End Region


#Region "Constructors"


    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor; an instance made this way keeps an
    ''' empty file name until FileName is set.
    ''' </summary>
    Public Sub New()
        ' *** Inherited
        MyBase.New()
    End Sub


    Public Sub New(ByVal fileName As String)
        ' *** Inherited constructor
        Me.New()

        ' Empty names are rejected with ArgumentNullException as well, the same as in the FileName
        ' setter.
        If String.IsNullOrEmpty(fileName) Then Throw New ArgumentNullException("fileName")
        myFileName = fileName
    End Sub


#End Region


#Region "Rendering helpers"


    ' These functions generate color matrices for changing brightness, etc.
    '
    '    http://www.albumprinter.com/labs/unsharp/
    '    http://www.codeproject.com/KB/GDI-plus/ImageProcessing2.aspx?msg=1395229


    Private Function GetBrightnessMatrix() As ColorMatrix

        ' Channels run 0..1, so Brightness 100 adds 0.6 to red, green and blue, and -50 subtracts
        ' 0.3.
        Dim bias As Single = 0.006F * myBrightness

        ' GDI+ color matrices act on row vectors (R, G, B, A, 1), so the fifth row adds the bias
        ' to the three color channels and leaves alpha alone.
        Dim result As New ColorMatrix(New Single()() {New Single() {1, 0, 0, _
                0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, _
                New Single() {0, 0, 0, 1, 0}, _
                New Single() {bias, bias, bias, 0, 1}})

        Return result
    End Function


    Private Function GetContrastMatrix() As ColorMatrix

        ' Positive values grow quadratically: 50 gives c = 0.975² ≈ 0.951, and 100 gives ≈ 3.80.
        ' Negative values are linear, so -100 gives c = -0.9.
        Dim c As Single
        If myContrast > 0 Then
            ' *** For positive contrast values, the "rise" is squared
            c = 0.0195F * myContrast
            c = c * c
        Else
            ' *** For negative values, the "rise" just gets compressed
            c = 0.009F * myContrast
        End If

        ' Scaling by 1+c and shifting by -c/2 keeps mid-grey fixed, since 0.5·(1+c) - c/2 = 0.5.
        ' With c = -0.9, cA is 0.1 and the shift is +0.45, so black maps to 0.45 and white to
        ' 0.55.
        Dim cA As Single = 1 + c
        Dim cB As Single = c / 2

        Dim result As New ColorMatrix(New Single()() {New Single() {cA, 0, 0, _
                0, 0}, New Single() {0, cA, 0, 0, 0}, New Single() {0, 0, cA, _
                0, 0}, New Single() {0, 0, 0, 1, 0}, _
                New Single() {-cB, -cB, -cB, 0, 1}})

        Return result
    End Function


    Private Function GetSaturationMatrix() As ColorMatrix

        Dim s As Single
        ' Saturation 100 gives s = 2.5 and -100 gives s = 0.25; s = 1 would be the identity and s
        ' = 0 full greyscale.
        If mySaturation > 0 Then
            s = 1 + 0.015F * mySaturation
        Else
            s = 1 - 0.0075F * -mySaturation
        End If

        ' The weights sum to 1, so for a grey pixel with R = G = B = g each output is g·(1-s) +
        ' g·s = g. Greys therefore stay unchanged while colors move away from or toward their
        ' grey.
        Dim t As Single = (1 - s) * 0.3086F
        Dim u As Single = (1 - s) * 0.6094F
        Dim v As Single = (1 - s) * 0.082F

        Dim result As New ColorMatrix(New Single()() {New Single() {t + s, t, t, 0, _
                0}, New Single() {u, u + s, u, 0, 0}, New Single() {v, v, v + _
                s, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, _
                0, 1}})

        Return result
    End Function


    Private Function GetGamma() As Single
        Dim result As Single

        ' Positive values lower the value handed to SetGamma, with 100 giving 0.15; negative
        ' values raise it, with -100 giving 3.5. Render never calls this at 0.
        If myGamma > 0 Then
            result = 1 - 0.0085F * myGamma
        Else
            result = 1 + 0.025F * -myGamma
        End If

        Return result
    End Function


    ''' <summary>
    ''' Ordinary 5×5 product m1·m2, where element (j, i) is row j of m1 times column i of m2. With
    ''' row vectors, the result applies m1 first and then m2.
    ''' </summary>
    Private Shared Function CombineMatrix(ByVal m1 As ColorMatrix, ByVal m2 As ColorMatrix) As ColorMatrix

        ' Starts from zeros; the loop overwrites every cell.
        Dim result As New ColorMatrix(New Single()() {New Single() {0, 0, 0, 0, _
                0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, _
                0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, _
                0}})

        For i As Integer = 0 To 4
            For j As Integer = 0 To 4
                result(j, i) = m1(j, 0) * m2(0, i) + _
                    m1(j, 1) * m2(1, i) + _
                    m1(j, 2) * m2(2, i) + _
                    m1(j, 3) * m2(3, i) + _
                    m1(j, 4) * m2(4, i)
            Next
        Next

        Return result
    End Function


    ''' <summary>
    ''' Multiplies contrast, then brightness, then saturation into the identity, so a pixel is
    ''' contrasted before it is brightened and brightened before its saturation changes. Reordering
    ''' these steps changes the output.
    ''' </summary>
    Private Function GetImagingMatrix() As ColorMatrix
        Dim result As New ColorMatrix(New Single()() {New Single() {1, 0, 0, _
                0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, _
                0, 0}, New Single() {0, 0, 0, 1, 0}, _
                New Single() {0, 0, 0, 0, 1}})
        Dim anyChange As Boolean

        If myContrast <> 0 Then
            result = CombineMatrix(result, GetContrastMatrix)
            anyChange = True
        End If
        If myBrightness <> 0 Then
            result = CombineMatrix(result, GetBrightnessMatrix)
            anyChange = True
        End If
        If mySaturation <> 0 Then
            result = CombineMatrix(result, GetSaturationMatrix)
            anyChange = True
        End If

        ' Nothing lets Render skip ImageAttributes entirely when only gamma is set, or nothing at
        ' all.
        If Not anyChange Then
            ' *** Avoid creating an identity matrix
            Return Nothing
        Else
            Return result
        End If
    End Function


#End Region


#Region "File and image"


    ''' <summary>
    ''' Specifies the filename but not necessarily its location
    ''' </summary>
    Public Property FileName() As String
        ' NOTE: Can assume non-empty value
        Get
            Return myFileName
        End Get
        Set(ByVal value As String)

            ' Empty is refused like Nothing, and a new name raises no change event.
            If String.IsNullOrEmpty(value) Then Throw New ArgumentNullException("FileName")

            ' *** Set
            myFileName = value
        End Set
    End Property


    ''' <summary>
    ''' Determines whether the file name is valid
    ''' </summary>
    Public ReadOnly Property IsFileNameValid() As Boolean
        Get
            ' Checks the disk on every read; a name without a directory is resolved against the
            ' process's current directory.
            Return File.Exists(myFileName)
        End Get
    End Property


    ''' <summary>
    ''' Specifies the rotation for presenting this image in the physical world
    ''' </summary>
    ''' <remarks>
    ''' This information needs to be stored with the project / metadata
    ''' </remarks>
    Public Property Rotation() As RotationType
        Get
            Return myRotation
        End Get
        Set(ByVal value As RotationType)
            ' Assigning the same value raises no RotationChanged.
            If myRotation <> value Then
                myRotation = value

                OnRotationChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Specifies top, bottom, left, and right border lines from full image
    ''' </summary>
    Public Property Clipping() As ClipInfo
        Get
            Return myClipping
        End Get
        Set(value As ClipInfo)
            ' Nothing is replaced by a fresh ClipInfo, so the getter never returns Nothing and
            ' Render and the rotate methods can use it directly. This setter raises no event.
            If value Is Nothing Then
                myClipping = New ClipInfo
            Else
                myClipping = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Image thumbnail
    ''' </summary>
    ''' <remarks>
    ''' In the future might turn into a collection of thumbnails. -> Thumbnails collection
    ''' </remarks>
    <XmlIgnore()> Public Property Thumbnail() As Bitmap
        Get
            Return myThumbnail
        End Get
        Set(ByVal value As Bitmap)
            ' Compared by reference, so passing the same Bitmap again raises nothing, while a
            ' different Bitmap with identical pixels still raises ThumbnailChanged.
            If value IsNot myThumbnail Then
                myThumbnail = value

                OnThumbnailChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Unlike the Thumbnail setter, raises ThumbnailChanged even when no thumbnail was set.
    ''' </summary>
    Public Sub ResetThumbnail()
        myThumbnail = Nothing
        OnThumbnailChanged()
    End Sub


    ' *** Load image, but don't catch any exceptions
    ' *** You need to dispose of the bitmap reference
    Public Function LoadImage() As Bitmap
        ' Each call opens the file again; a missing or unreadable file surfaces as the Bitmap
        ' constructor's exception.
        Return New Bitmap(myFileName)
    End Function


#End Region


#Region "Adjustments"


    ''' <summary>
    ''' Brightness adjustment
    ''' </summary>
    Public Property Brightness() As Integer
        Get
            Return myBrightness
        End Get
        Set(ByVal value As Integer)
            ' Or evaluates both comparisons; an out-of-range value throws before the field or any
            ' event is touched.
            If value < MinBrightness Or _
            value > MaxBrightness Then
                Throw New ArgumentOutOfRangeException( _
                    "Brightness", _
                    String.Format("Brightness must be within the range from {0} to {1}.", _
                    MinBrightness, MaxBrightness))
            End If

            ' Only a real change is stored and announced; the other adjustment setters follow the
            ' same pattern.
            If value <> myBrightness Then
                myBrightness = value

                OnBrightnessChanged()
            End If
        End Set
    End Property

    Public Const MinBrightness As Integer = -100
    Public Const MaxBrightness As Integer = 100


    ''' <summary>
    ''' Contrast adjustment
    ''' </summary>
    Public Property Contrast() As Integer
        Get
            Return myContrast
        End Get
        Set(ByVal value As Integer)
            If value < MinContrast Or _
                value > MaxContrast Then
                Throw New ArgumentOutOfRangeException( _
                    "Contrast", _
                    String.Format("Contrast must be within the range from {0} to {1}.", _
                    MinContrast, MaxContrast))
            End If

            If value <> myContrast Then
                myContrast = value

                OnContrastChanged()
            End If
        End Set
    End Property

    Public Const MinContrast As Integer = -100
    Public Const MaxContrast As Integer = 100


    ''' <summary>
    ''' Saturation adjustment
    ''' </summary>
    Public Property Saturation() As Integer
        Get
            Return mySaturation
        End Get
        Set(ByVal value As Integer)
            If value < MinSaturation Or _
                value > MaxSaturation Then
                Throw New ArgumentOutOfRangeException( _
                    "Saturation", _
                    String.Format("Saturation must be within the range from {0} to {1}.", _
                    MinSaturation, MaxSaturation))
            End If

            If value <> mySaturation Then
                mySaturation = value

                OnSaturationChanged()
            End If
        End Set
    End Property

    Public Const MinSaturation As Integer = -100
    Public Const MaxSaturation As Integer = 100


    ''' <summary>
    ''' Gamma adjustment
    ''' </summary>
    Public Property Gamma() As Integer
        Get
            Return myGamma
        End Get
        Set(ByVal value As Integer)
            If value < MinGamma Or _
                value > MaxGamma Then
                Throw New ArgumentOutOfRangeException( _
                    "Gamma", _
                    String.Format("Gamma must be within the range from {0} to {1}.", _
                    MinGamma, MaxGamma))
            End If

            If value <> myGamma Then
                myGamma = value

                OnGammaChanged()
            End If
        End Set
    End Property

    Public Const MinGamma As Integer = -100
    Public Const MaxGamma As Integer = 100


    ''' <summary>
    ''' Sharpness adjustment
    ''' </summary>
    ''' <value>Value must be a number so the sharpness filter 
    ''' can hand it over to the kernel generator code</value>
    Public Property Sharpness() As Integer
        Get
            Return mySharpness
        End Get
        Set(ByVal value As Integer)

            ' Unlike the other adjustments, Sharpness is not signed: 0 leaves the image
            ' unsharpened, and 1 to 4 are passed to ImageSharper in Render.
            If value < MinSharpness Or _
                value > MaxSharpness Then
                Throw New ArgumentOutOfRangeException( _
                    "Sharpness", _
                    String.Format("Sharpness must be between {0} and {1}.", _
                    MinSharpness, MaxSharpness))
            End If

            If value <> mySharpness Then
                mySharpness = value

                OnSharpnessChanged()
            End If
        End Set
    End Property

    Public Const MinSharpness As Integer = 0
    Public Const MaxSharpness As Integer = 4


#End Region


#Region "Publishing info"


    Public Property Publish() As Boolean
        Get
            Return myPublish
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change raises PublishChanged, which in turn invalidates the statistics.
            If value <> myPublish Then
                myPublish = value

                OnPublishChanged()
            End If
        End Set
    End Property


    <XmlIgnore()> Public Property DeferStatisticsChanged() As Boolean
        Get
            Return myDeferStatisticsChanged
        End Get
        Set(ByVal value As Boolean)
            ' Only the switch from True to False with an owed event raises it. For example, set
            ' True, change Publish and then Title, then set False: exactly one StatisticsChanged
            ' fires. Any other assignment just stores the value, and an owed flag survives while
            ' deferral stays on.
            If myRaiseStatisticsChangedDeferred And myDeferStatisticsChanged _
                And Not value Then
                ' *** Transition from True to False
                ' Raise StatisticsChanged event
                myRaiseStatisticsChangedDeferred = False

                ' Must be False before the call below, otherwise OnStatisticsChanged would take
                ' its deferring branch again and the event would never fire.
                myDeferStatisticsChanged = False

                OnStatisticsChanged()
            Else
                myDeferStatisticsChanged = value
            End If
        End Set
    End Property


    Public Property PublishingOrder() As Integer
        Get
            Return myPublishingOrder
        End Get
        Set(ByVal value As Integer)

            ' Zero is allowed; only negative values throw.
            If value < 0 Then Throw New ArgumentOutOfRangeException("PublishingOrder", _
                "PublishingOrder must not be negative.")

            If value <> myPublishingOrder Then
                myPublishingOrder = value

                OnPublishingOrderChanged()
            End If
        End Set
    End Property


#End Region


#Region "Auto clipping"


    Public Sub RotateLeft()

        ' Goes one quarter turn to the left, wrapping Rotate0 to Rotate270. Assigning through the
        ' Rotation property raises RotationChanged.
        If Rotation = RotationType.Rotate0 Then
            Rotation = RotationType.Rotate270
        Else
            Rotation -= 1
        End If

        ' The stored clipping gets the matching RotateLeft call so it stays in step with the new
        ' rotation.
        Clipping.RotateLeft()

        ' The old thumbnail shows the previous orientation, so it is dropped. Clearing a stored
        ' thumbnail error raises a second ThumbnailChanged only if an error was present.
        ResetThumbnail()
        ThumbnailException = Nothing
    End Sub


    Public Sub RotateRight()

        ' Mirror of RotateLeft, wrapping Rotate270 back to Rotate0.
        If Rotation = RotationType.Rotate270 Then
            Rotation = RotationType.Rotate0
        Else
            Rotation += 1
        End If

        Clipping.RotateRight()

        ResetThumbnail()
        ThumbnailException = Nothing
    End Sub


#End Region


    ''' <summary>
    ''' Reports thumbnail error to user
    ''' </summary>
    <XmlIgnore()> Public Property ThumbnailException() As Exception
        Get
            Return myThumbnailException
        End Get
        Set(ByVal value As Exception)
            ' Raises ThumbnailChanged rather than an event of its own, so whatever shows the
            ' thumbnail also learns about a failure.
            If value IsNot myThumbnailException Then
                myThumbnailException = value
                OnThumbnailChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Creates a new, complete but unconnected copy of another object
    ''' </summary>
    ''' <returns>A new instance</returns>
    Public Overloads Function Clone() As ImageInfo
        ' Base properties come from MyBase.Clone; the assignments below go through the setters, so
        ' each may raise its change event on the new copy.
        Dim result As ImageInfo = MyBase.Clone

        With result
            ' *** General properties
            .FileName = FileName
            .Rotation = Rotation
            ' The clipping is cloned, so the copy and the original can be cropped independently;
            ' the copy starts with no thumbnail and no thumbnail error.
            .Clipping = Clipping.Clone

            .Thumbnail = Nothing
            .Publish = Publish

            ' *** Adjustments
            .Brightness = Brightness
            .Contrast = Contrast
            .Saturation = Saturation
            .Gamma = Gamma
            .Sharpness = Sharpness

            ' *** Runtime
            .ThumbnailException = Nothing
        End With

        Return result
    End Function


    Public Overloads Sub CopyFrom(ByVal source As ImageInfo, _
        ByVal includeUseDefault As Boolean)
        ' A null source throws before anything is copied.
        If source Is Nothing Then Throw New ArgumentNullException("source")

        ' *** Inherited
        MyBase.CopyFrom(source, includeUseDefault)

        ' Copies into this instance: the existing clipping object keeps its identity and receives
        ' the source's values, while the thumbnail ends up sharing the source's Bitmap reference.
        ' Each assignment goes through a setter, so every differing value raises its own event.
        FileName = source.FileName

        ' *** Rotation
        Rotation = source.Rotation

        ' *** Clipping
        Clipping.CopyFrom(source.Clipping)

        ' *** Publishing info
        Publish = source.Publish

        ' *** Adjustments
        Brightness = source.Brightness
        ' These fields are only ever set through range-checked setters, so source values pass the
        ' same checks here.
        Contrast = source.Contrast
        Saturation = source.Saturation
        Gamma = source.Gamma
        Sharpness = source.Sharpness

        ' *** Thumbnail
        If source.Thumbnail Is Nothing Then
            ' A missing source thumbnail resets this one, which raises ThumbnailChanged even if
            ' this instance had none.
            ResetThumbnail()
        Else
            Thumbnail = source.Thumbnail
        End If

        ' *** Set ThumbnailException
        ThumbnailException = source.ThumbnailException
    End Sub


    ' *** Renders photo
    ' *** Up to right, left, top, and bottom -> MaxXXXX
    Public Function Render() As Bitmap
        ' Uses the project-wide published size limits and single-threaded sharpening.
        Return Render(Limits.MaxPublishedWidth, Limits.MaxPublishedHeight)
    End Function


    Public Function Render(ByVal useAllProcessors As Boolean) As Bitmap
        Return Render(Limits.MaxPublishedWidth, Limits.MaxPublishedHeight, _
            useAllProcessors)
    End Function


    Public Function Render(ByVal maxWidth As Integer, ByVal maxHeight As Integer) _
        As Bitmap

        ' Defaults to not using all processors for sharpening.
        Return Render(maxWidth, maxHeight, False)
    End Function


    Public Function Render(ByVal maxWidth As Integer, ByVal maxHeight As Integer, _
        ByVal useAllProcessors As Boolean) As Bitmap

        ' The loaded bitmap is disposed as soon as rendering returns. Render draws into a new
        ' Bitmap, so the result stays valid, and the in-place rotation only affects this temporary
        ' bitmap.
        Using rawImage As Bitmap = LoadImage()

            Return Render(rawImage, maxWidth, maxHeight, True, useAllProcessors)

        End Using
    End Function


    ' *** maxWidth and maxHeight are fixed for the current project
    ' (rendering setting thing)
    ' fullImage needed by ClipInfo.Limit
    Public Function Render(ByVal fullImage As Image, ByVal maxWidth As Integer, _
        ByVal maxHeight As Integer, ByVal respectClipping As Boolean) As Bitmap

        Return Render(fullImage, maxWidth, maxHeight, respectClipping, False)
    End Function


    Public Function Render(ByVal fullImage As Image, ByVal maxWidth As Integer, _
        ByVal maxHeight As Integer, ByVal respectClipping As Boolean, _
        ByVal useAllProcessors As Boolean) As Bitmap

        ' Worked example for this method: a 4000×3000 crop fitted into 800×600 ties the aspect
        ' comparison, so scale = 600/3000 = 0.2 and the output is 800×600.
        If fullImage Is Nothing Then Throw New ArgumentNullException("fullImage")

        ' *** Rotate image
        Select Case Rotation
            ' RotateFlip turns fullImage in place, so a caller-supplied image comes back rotated;
            ' passing the same image to a second call rotates it again.
            Case RotationType.Rotate0
                ' Do nothing
            Case RotationType.Rotate90
                fullImage.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case RotationType.Rotate180
                fullImage.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case RotationType.Rotate270
                fullImage.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select


        Dim horzCrop As Integer
        Dim vertCrop As Integer
        Dim croppedWidth As Integer
        Dim croppedHeight As Integer

        If respectClipping Then
            ' *** Limit clipping to rotated image
            Dim clip As ClipInfo = Me.Clipping
            ' clip is the image's own ClipInfo, not a copy, so anything Limit changes stays on
            ' this ImageInfo. Rotate0 is passed because fullImage has already been rotated.
            clip.Limit(fullImage, RotationType.Rotate0)

            horzCrop = clip.Left
            vertCrop = clip.Top
            ' For example, a 4000-wide image with Left 100 and Right 300 gives croppedWidth 3600,
            ' and the source rectangle starts at x = 100.
            croppedWidth = fullImage.Width - clip.Left - clip.Right
            croppedHeight = fullImage.Height - clip.Top - clip.Bottom
        Else
            ' *** Do not respect clipping
            horzCrop = 0
            vertCrop = 0
            croppedWidth = fullImage.Width
            croppedHeight = fullImage.Height
        End If


        ' *** Determine scaling factor ***
        ' (a) autofit
        ' We never scale up. We only scale down to fit into the limits.
        ' Without clipping, FullImage.Width x FullImage.Height determines aspect ratio
        Dim scale As Single

        ' Cross-multiplying compares aspect ratios without division. For 3000×4000 into 800×600,
        ' 1,800,000 is not greater than 3,200,000, so height limits: scale = 600/4000 = 0.15,
        ' giving 450×600.
        If croppedWidth * maxHeight > croppedHeight * maxWidth Then
            scale = maxWidth / croppedWidth
        Else
            scale = maxHeight / croppedHeight
        End If

        ' *** If scale would scale up, adjust to no scaling at all
        If scale > 1 Then
            ' NOTE: NOT scale = scale / scale, as this would assign NaN if scale was 0.0F
            scale = 1.0F
        End If


        ' *** Create destination bitmap ***
        Dim newImage As New Bitmap( _
            croppedWidth * scale, croppedHeight * scale, PixelFormat.Format24bppRgb)


        ' *** Check adjustment data and possibly create new ImageAttributes object
        ' for weighing color
        ' NOTE: ImageAttributes instance should not be freed before DrawImage
        ' is executed
        Dim attr As ImageAttributes

        ' Only the Graphics object is disposed at the end of this block; newImage outlives it and
        ' is returned.
        Using newGraphics As Graphics = Graphics.FromImage(newImage)

            ' *** Fully white background (but next step draws over)
            ' NOTE: Avoids ugly black borders in case the final aspect
            ' does not match the original aspect ratio
            newGraphics.FillRectangle(Brushes.White, 0, 0, newImage.Width, newImage.Height)

            ' *** Copy original image with pixel transfer to destination
            newGraphics.SmoothingMode = SmoothingMode.HighQuality
            newGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            newGraphics.PixelOffsetMode = PixelOffsetMode.HighQuality

            ' With contrast, brightness, saturation and gamma all 0, the plain DrawImage overload
            ' below is used and no ImageAttributes is created.
            Dim m As ColorMatrix = GetImagingMatrix()
            If m IsNot Nothing Or myGamma <> 0 Then
                ' NOTE: ImageAttributes may not be freed before DrawImage is called!
                attr = New ImageAttributes
                If m IsNot Nothing Then
                    attr.SetColorMatrix(m)
                End If
                If myGamma <> 0 Then
                    attr.SetGamma(GetGamma)
                End If
                ' The source rectangle (horzCrop, vertCrop, croppedWidth, croppedHeight) is drawn
                ' into the whole destination, so cropping and resizing happen in one draw.
                newGraphics.DrawImage(fullImage, _
                    New Rectangle(0, 0, newImage.Width, newImage.Height), _
                    horzCrop, vertCrop, croppedWidth, croppedHeight, _
                    GraphicsUnit.Pixel, attr)
                attr.Dispose()

            Else
                newGraphics.DrawImage(fullImage, _
                    New Rectangle(0, 0, newImage.Width, newImage.Height), _
                    horzCrop, vertCrop, croppedWidth, croppedHeight, _
                    GraphicsUnit.Pixel)

            End If

        End Using

        ' *** Apply sharpening if applicable
        If Sharpness > 0 Then
            ' Sharpening runs after scaling, on newImage itself, so it works at the output
            ' resolution.
            ImageSharper.SharpenBitmap(newImage, Sharpness, useAllProcessors)
        End If

        Return newImage
    End Function


    ''' <summary>
    ''' Any failure in loading, rendering or scaling is turned into Nothing, so callers check for
    ''' Nothing rather than catching exceptions.
    ''' </summary>
    Public Function RenderAsPublished(ByVal useAllProcessors As Boolean) As Bitmap
        Try
            Using renderedImage As Bitmap = Render(useAllProcessors)

                Dim scaler As New ImageScaler
                With scaler
                    ' Both upper size bounds get the same published limit and the quality floor is
                    ' 0; ImageScaler interprets these settings.
                    .MinimalUpperFileSizeInKB = Limits.MaxPublishedSizeInKB
                    .MaximalUpperFileSizeInKB = Limits.MaxPublishedSizeInKB
                    .MinimalQuality = 0
                End With

                ' The returned image is decoded from ImageScaler's stream, so it stays usable
                ' after renderedImage is disposed at the end of the Using block.
                Return Image.FromStream(scaler.GetScaledPictureStream(renderedImage))

            End Using
        Catch
            Return Nothing
        End Try
    End Function


    <XmlIgnore()> Public ReadOnly Property OriginalImageSize() As Long
        Get
            ' Reads the length from the file on every access; a missing file throws from the
            ' FileStream constructor.
            Using fs As New FileStream(Me.myFileName, FileMode.Open, FileAccess.Read)
                Return fs.Length
            End Using
        End Get
    End Property


#Region "Statistics"


    Public ReadOnly Property Statistics() As ImageStatistics _
        Implements IStatisticsProvider.Statistics
        Get
            ' Built on first read and kept until OnStatisticsChanged clears it, so repeated reads
            ' share one ImageStatistics.
            If myStatistics Is Nothing Then
                myStatistics = New ImageStatistics(Me)
            End If

            Return myStatistics
        End Get
    End Property


#End Region


End Class
