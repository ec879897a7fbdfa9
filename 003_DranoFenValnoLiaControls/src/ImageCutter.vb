''' --------------------------------------------------------------------------------------------------------------------
''' <summary>
''' Erlaubt das Beschneiden / Zuschneiden des angegebenen Bildes
''' </summary>
''' <remarks>
''' </remarks>
Public Class ImageCutter
    Inherits Control

    ''' <remarks>
    ''' Constants
    ''' </remarks>
#Region "Constants"

    Private Const HandleSize As Integer = 8

    ''' <summary>
    ''' Member order matters. The loop over handles and the size of grabHandles depend on
    ''' FirstGrabHandle and LastGrabHandle, which must stay the first and last members.
    ''' </summary>
    Private Enum GrabHandle

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle in Mitte links
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        LeftMiddle

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle in Mitte rechts 
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        RightMiddle

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle in Mitte oben
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        TopMiddle

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle in Mitte unten
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        BottomMiddle

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle Ecke links oben
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        LeftTop

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle Ecke rechts oben
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        RightTop

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle Ecke links unten
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        LeftBottom

        ''' --------------------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Grab handle Ecke rechts unten
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        RightBottom
    End Enum

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitte alle Variablen und Konstanten, die öffentlich zum Zugriff zur Verfügung stehen sollen alphabetisch ordnen.
    ''' 
    ''' Diese Konstante markiert den ersten Wert (Handle).
    ''' </summary>
    ''' <remarks>
    ''' Es ist vorgesehen, dass LeftMiddle im ersten Wert immer den Anfangswert von GrabHandle darstellt. Diese Funktionalität
    ''' verwendet die Funktion initializeGrabHandles zum Durchlaufen des Enumerationstyps GrabHandle.
    ''' </remarks>
    Private Const FirstGrabHandle As GrabHandle = GrabHandle.LeftMiddle

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitte alle Variablen und Konstanten, die öffentlich zur Verfügung stehen sollen alphabetisch ordnen.
    ''' 
    ''' Diese Konstante markiert den letzten Wert (Handle).
    ''' </summary>
    ''' <remarks>
    ''' Es ist vorgesehen, dass RightBottom im letzten Wert immer den Endwert von GrabHandle darstellt. Diese Funktionalität
    ''' verwendet intern die Funktion initializeGrabHandles zum Durchlaufen des Enumerationstyps GrabHandle.
    ''' </remarks>
    Private Const LastGrabHandle As GrabHandle = GrabHandle.RightBottom

#End Region ' Constants

    ''' <remarks>
    ''' Declarations / Fields / Member Variables
    ''' </remarks>
#Region "Declarations / Fields / Member Variables"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Muss als Ansichtseigenschaft der Formularklasse umgewandelt werden, so dass Änderungen am ImageInfo im Formular
    ''' offensichtlich sind und von dort aus gespeichert werden können.
    ''' 
    ''' Stellt den Eigentümer des Bildes und die Bildmanipulationseinstellungen dar.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private WithEvents myImage As ObjectModel.ImageInfo

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wird verwendet, um Auswirkungen des Abschneidens auf das aktuelle Bild zu erkennen.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private WithEvents myClipping As ObjectModel.ClipInfo

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Steht für das eigentliche Bild.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private originalImage As Bitmap

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Stellt die bearbeitete und beschnittene Vorschau dar.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private previewImage As Bitmap

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitte alle Variablen und Konstanten, die öffentlich zum Zugriff zur Verfügung stehen sollen alphabetisch ordnen.
    ''' 
    ''' Erfasst den Status der beschnittenen Bildbreite
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private fullImageWidth As Integer

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitte alle Variablen und Konstanten, die öffentlich zum Zugriff zur Verfügung stehen sollen alphabetisch ordnen.
    ''' 
    ''' Deklariert die Bildhöhe
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private fullImageHeight As Integer

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Verwendet, um die Originalgröße für die Vorschau anzupassen.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private scaleFactor As Double

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rechteck, das die fokussierte Region definiert.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private focusRectangle As Rectangle

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Ein Array, das Greif-Handles (im Dialog einzeln anklickbar) zur Manipulation enthält.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private grabHandles(LastGrabHandle) As Rectangle

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' TRUE, während die Maustaste niedergedrückt ist.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private dragging As Boolean

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wird während des Abschneidens zur Wiederherstellung der alten Werte verwendet.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private dragStartClipping As ObjectModel.ClipInfo

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Diese Variable ist TRUE, wenn die Maus das Bild in der Mitte angeklickt hat (und nicht eines der einzelnen
    ''' Greif-Handles)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private draggingFocusRectangle As Boolean

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Das Greif-Handle, an dem gerade gearbeitet wird
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private draggedHandle As GrabHandle

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Enthält den Mauszeiger zum Startzeitpunkt des Anklickens
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private dragStart As Point

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Enthält die verknüpfte focusRectangle-Variable zum Startzeitpunkt des Anklickens
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private dragStartFocusRectangle As Rectangle

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wenn TRUE, wird das Rahmen-Rechteck geändert, doch die Clipping-Werte nicht geändert.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private inhibitSetRefreshImage As Boolean

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Individuelle Änderungen am Abschneiden sollten die Koordinaten seitens des Anwenders nicht ändern.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private ignoreSingleClippingChanges As Boolean

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Zähler (Timer-Ticks) bis zur Aktualisierung der Vorschau; negativ, solange die erste Aktualisierung im Leerlauf
    ''' aussteht.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private imageRefreshCountDown As Integer = -1

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wird verwendet, um nicht mehrfach in myClipping_ClippingChanged einzusteigen, wenn Clipping-Werte gesetzt
    ''' werden.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private ignoreClippingChanged As Boolean

#End Region ' Declarations / Fields / Member Variables

    ''' <remarks>
    ''' Dispose / Constructor / Destructor
    ''' </remarks>
#Region "Dispose / Constructor / Destructor"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Konstruktor 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
        InitializeComponent()

        ' The first preview is rendered from the Idle handler rather than here, because no image
        ' is set yet.
        AddHandler Windows.Forms.Application.Idle, AddressOf ApplicationIdleHandler
        AddHandler MouseDown, AddressOf ImageCutter_MouseDown
    End Sub

#End Region ' Dispose / Constructor / Destructor

    ''' <remarks>
    ''' Properties
    ''' </remarks>
#Region "Properties"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bitte alle Eigenschaften deklarieren, die öffentlich zum Zugriff zur Verfügung stehen sollen und alphabetisch
    ''' sortieren.
    ''' Das Bild, mit dem gearbeitet werden soll
    ''' </summary>
    ''' <value>Liest / schreibt das Bild, mit dem gearbeitet werden soll</value>
    ''' <returns>Gibt das Bild, mit dem gearbeitet werden soll, zurück.</returns>
    ''' <remarks>
    ''' Gibt an, welches Bild bearbeitet werden soll
    ''' </remarks>
    Public Property Image() As ObjectModel.ImageInfo
        Get
            Return myImage
        End Get
        Set(ByVal value As ObjectModel.ImageInfo)

            ' Double buffering avoids flicker while the frame and the dark bands are redrawn on
            ' every mouse move.
            DoubleBuffered = True

            If myImage IsNot value Then
                ' Assigning the WithEvents fields moves the handlers to the new image and
                ' clipping. myClipping is set before Limit, so any clipping events raised from
                ' here on reach this control. The value must not be Nothing, since its Clipping is
                ' read straight away.
                myImage = value
                '
                ' Clipping changed
                '
                myClipping = myImage.Clipping

                '
                ' Load the original image and clip to the image size. The bitmap of the
                ' previous image is released first.
                '
                If originalImage IsNot Nothing Then
                    originalImage.Dispose()
                End If
                originalImage = myImage.LoadImage()
                myImage.Clipping.Limit(originalImage, myImage.Rotation)

                ' Rendering is deferred through the countdown rather than done here.
                SetRefreshImage()
            End If
        End Set
    End Property

#End Region ' Properties

    ''' <remarks>
    ''' Events
    ''' </remarks>
#Region "Events"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wird aufgerufen, wenn die Escape-Taste aktuell ignoriert (ausgeblendet) wird ("ausgesetzt").
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Public Event BeginIgnoreEscapeKey As EventHandler

    Protected Sub OnBeginIgnoreEscapeKey()
        RaiseEvent BeginIgnoreEscapeKey(Me, EventArgs.Empty)
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Wird aufgerufen, wenn die Escape-Taste zur weiteren Verwendung freigegeben wird (von der Funktion 'ignorieren'
    ''' ausgeschlossen wird).
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Public Event EndIgnoreEscapeKey As EventHandler

    Protected Sub OnEndIgnoreEscapeKey()
        RaiseEvent EndIgnoreEscapeKey(Me, EventArgs.Empty)
    End Sub

#End Region ' Events

    ''' <remarks>
    ''' Methods
    ''' </remarks>
#Region "Methods"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnet die Bildbreite nach der Anwendung der Standard-Drehung
    ''' </summary>
    ''' <returns>Bildbreite nach der Drehung</returns>
    ''' <remarks>
    ''' Rotation ist abhängig von den Grad, in denen das Bild (0, 90, 180 oder 270 Grad) gedreht wird.
    ''' Rechtwinkelige Drehung des Bildes beeinflusst die Breite und Höhe des Bildes.
    ''' </remarks>
    Private Function OriginalImageWidth() As Integer
        ' For 90 and 270 degrees, width and height swap. Example: a 4000 x 3000 bitmap rotated 90
        ' degrees is 3000 wide and 4000 high. The clipping margins are measured against these
        ' rotated dimensions.
        Select Case myImage.Rotation
            Case ObjectModel.RotationType.Rotate0, ObjectModel.RotationType.Rotate180
                Return originalImage.Width

            Case ObjectModel.RotationType.Rotate90, ObjectModel.RotationType.Rotate270
                Return originalImage.Height
        End Select

    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnet die Bildhöhe nach der Anwendung der Standard-Drehung
    ''' </summary>
    ''' <returns>Bildhöhe nach der Drehung</returns>
    ''' <remarks>
    ''' Rotation ist abhängig von den Grad, in denen das Bild (0, 90, 180 oder 270 Grad) gedreht wird.
    ''' Rechtwinkelige Drehung des Bildes beeinflusst die Breite und Höhe des Bildes.
    ''' </remarks>
    Private Function OriginalImageHeight() As Integer
        Select Case myImage.Rotation
            Case ObjectModel.RotationType.Rotate0, ObjectModel.RotationType.Rotate180
                Return originalImage.Height

            Case ObjectModel.RotationType.Rotate90, ObjectModel.RotationType.Rotate270
                Return originalImage.Width
        End Select
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Überprüft, ob der Mauszeiger innerhalb oder außerhalb eines Rechtecks ist
    ''' </summary>
    ''' <param name="e">Wird verwendet, um die Cursorposition an SetCursor zu übergeben</param>
    ''' <param name="r">Wird verwendet, um zu erkennen, wo ein Rechteck im verstandenen Greif-Handle gehört</param>
    ''' <returns>Gibt TRUE zurück, wenn der Mauszeiger innerhalb eines Rechtecks ist, ansonsten FALSE</returns>
    ''' <remarks>
    ''' Wird verwendet, um die Richtung zu ändern und den Mauszeiger selbst anzupassen, sobald ein Handle zum Anklicken
    ''' passend gemacht wird.
    ''' </remarks>
    Private Overloads Function HitTest(ByVal e As MouseEventArgs, ByVal r As Rectangle) As Boolean

        ' hit-test: left, right, top, bottom
        If e.X < r.Left OrElse e.X > r.Right OrElse e.Y < r.Top OrElse e.Y > r.Bottom Then
            ' Points on the edges count as inside on all four sides, unlike Rectangle.Contains,
            ' which leaves out Right and Bottom.
            Return False
        End If
        Return True
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Überprüft, ob der Mauszeiger innerhalb eines der GrabHandles ist
    ''' </summary>
    ''' <param name="e">Wird verwendet, um die Cursorposition an SetCursor zu übergeben</param>
    ''' <param name="grabHandle">Greif-Handle, das gerade zum Anklicken bereit steht</param>
    ''' <returns>Gibt TRUE zurück, wenn der Mauszeiger innerhalb eines der GrabHandles ist, ansonsten FALSE</returns>
    ''' <remarks>
    ''' Wird verwendet, um die Richtung zu ändern und den Mauszeiger selbst anzupassen, sobald ein Handle zum Anklicken
    ''' passend gemacht wird.
    ''' </remarks>
    Private Overloads Function HitTest(ByVal e As MouseEventArgs, ByVal grabHandle As GrabHandle) As Boolean

        Return HitTest(e, grabHandles(grabHandle))
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnet das Rechteck im Bild.
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Sub ComputeFocusRectangle()
        With myImage.Clipping
            ' Screen coordinates are the original-pixel margins times scaleFactor, plus the
            ' 8-pixel border. Example: scale 0.5, width 1000, Left 100, Right 200 gives X 58 and
            ' Width 350.
            focusRectangle.X = 8 + CInt(.Left * scaleFactor)
            focusRectangle.Y = 8 + CInt(.Top * scaleFactor)
            focusRectangle.Width = CInt((OriginalImageWidth() - .Right - .Left) * scaleFactor)
            focusRectangle.Height = CInt((OriginalImageHeight() - .Bottom - .Top) * scaleFactor)
        End With
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnet die Greif-Handles an den Ecken und Seitenmitten des Fokus-Rechtecks.
    ''' </summary>
    ''' <remarks>
    ''' Jedes Handle ist HandleSize groß und mittig auf seinen Punkt gesetzt.
    ''' </remarks>
    Private Sub ComputeGrabHandles()
        Dim half As Integer = HandleSize \ 2
        Dim left As Integer = focusRectangle.Left - half
        Dim right As Integer = focusRectangle.Right - half
        Dim top As Integer = focusRectangle.Top - half
        Dim bottom As Integer = focusRectangle.Bottom - half
        Dim middleX As Integer = focusRectangle.Left + focusRectangle.Width \ 2 - half
        Dim middleY As Integer = focusRectangle.Top + focusRectangle.Height \ 2 - half

        grabHandles(GrabHandle.LeftMiddle) = New Rectangle(left, middleY, HandleSize, HandleSize)
        grabHandles(GrabHandle.RightMiddle) = New Rectangle(right, middleY, HandleSize, HandleSize)
        grabHandles(GrabHandle.TopMiddle) = New Rectangle(middleX, top, HandleSize, HandleSize)
        grabHandles(GrabHandle.BottomMiddle) = New Rectangle(middleX, bottom, HandleSize, HandleSize)
        grabHandles(GrabHandle.LeftTop) = New Rectangle(left, top, HandleSize, HandleSize)
        grabHandles(GrabHandle.RightTop) = New Rectangle(right, top, HandleSize, HandleSize)
        grabHandles(GrabHandle.LeftBottom) = New Rectangle(left, bottom, HandleSize, HandleSize)
        grabHandles(GrabHandle.RightBottom) = New Rectangle(right, bottom, HandleSize, HandleSize)
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Setzt den angezeigten Mauszeiger, je nach Position für eigene Botschaften
    ''' </summary>
    ''' <param name="e">Wird verwendet, um die Cursorposition an HitTest zu übergeben</param>
    ''' <remarks>
    ''' Wechselt den Mauszeiger je nach Mausposition.
    ''' </remarks>
    Private Sub SetCursor(ByVal e As MouseEventArgs)
        ' Handles are tested before the frame, so a pointer on a handle lying on the frame gets a
        ' resize cursor. Opposite handles share a cursor because they resize along the same
        ' diagonal or axis.
        If HitTest(e, GrabHandle.LeftTop) OrElse HitTest(e, GrabHandle.RightBottom) Then
            Cursor = Cursors.SizeNWSE

        ElseIf HitTest(e, GrabHandle.LeftBottom) OrElse HitTest(e, GrabHandle.RightTop) Then
            Cursor = Cursors.SizeNESW

        ElseIf HitTest(e, GrabHandle.TopMiddle) OrElse HitTest(e, GrabHandle.BottomMiddle) Then
            Cursor = Cursors.SizeNS

        ElseIf HitTest(e, GrabHandle.LeftMiddle) OrElse HitTest(e, GrabHandle.RightMiddle) Then
            Cursor = Cursors.SizeWE

        ElseIf HitTest(e, focusRectangle) Then
            Cursor = Cursors.Hand

        Else
            Cursor = Cursors.Default
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Setzt die Bildaktualisierung manuell oder innerlich während aller Zuschneidevorgänge (Menü, Maus, etc)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetRefreshImage()

        ' Ist die Aktualisierung zur Zeit eingeschlossen?
        If inhibitSetRefreshImage Then

            ' Ja. Keine Neueingabe.
            Exit Sub
        End If

        ' Wenn der Countdown angehalten ist, nicht neu starten.
        If imageRefreshCountDown < 0 Then
            ' Before the first idle refresh the request is dropped, because that refresh renders
            ' with whatever settings are current at that time.
            Return
        End If

        ' Start the count down.
        imageRefreshCountDown = 2
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Bild neu setzen, um das Bild zu verdeutlichen und das Image neu zuzuschneiden, Größe verändern, etc
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Sub RefreshImage()

        ' Every path below replaces the preview, so the previous one is released here.
        If previewImage IsNot Nothing Then
            previewImage.Dispose()
        End If

        If originalImage Is Nothing Then

            ' Mit Nothing Ausgabefunktion zurückgeben. Es gibt weder ein Bild zum Testen noch anzuzeigen.
            previewImage = Nothing

            Invalidate()
            Return
        End If

        ' Style the preview.
        Dim previewWidth As Integer = Me.Width - 16
        ' The preview area leaves an 8-pixel border on every side, hence the 16. OnPaint draws the
        ' preview at (8, 8), and every conversion between screen and image subtracts the same 8.
        Dim previewHeight As Integer = Me.Height - 16
        If previewWidth < 1 Or previewHeight < 1 Then

            ' Testen, ob das Steuerelement zu klein für die Vorschau ist. Falls ja keine Vorschau anzeigen.
            previewImage = Nothing

            Invalidate()
            Return
        End If

        Dim originalWidth As Integer = OriginalImageWidth()
        Dim originalHeight As Integer = OriginalImageHeight()
        ' The preview is never enlarged; an image that fits gets scale 1. Otherwise the axis with
        ' the larger ratio decides. Example: 2000 x 1000 in a 500 x 400 area gives ratios 4 and
        ' 2.5, so the scale is 500 / 2000 = 0.25 and the preview is 500 x 250. scaleFactor must be
        ' set before the frame and handles are computed, since they read it. Render is given a
        ' clone, never originalImage itself.
        If originalWidth <= previewWidth And originalHeight <= previewHeight Then

            ' Das Bild passt sowohl in die Höhe als auch in die Breite (gegebenenfalls mit Rand).
            ' Benutze eine 1:1 Skala.
            scaleFactor = 1
        ElseIf originalWidth / previewWidth < originalHeight / previewHeight Then

            ' Wenn das Bild im Verhältnis höher als breit ist, dann bestimme die Skala über die Höhe.
            scaleFactor = previewHeight / originalHeight
        Else
            ' Sonst bestimme die Skala über die Breite.
            scaleFactor = previewWidth / originalWidth
        End If

        ' Benutzt Rendern um die gespeicherte Bildübereinstimmung zurückzugeben.
        previewImage = myImage.Render(CType(originalImage.Clone(), Bitmap), previewWidth, previewHeight, False, True)

        ' Compute focus rectangle
        ComputeFocusRectangle()

        ' Compute grab handles.
        ComputeGrabHandles()

        Invalidate()
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Begrenzt die Stellung des X auf seine Maximal- und Mindestgröße 
    ''' </summary>
    ''' <param name="x">Gibt an, wo auf dem Bildschirm geklickt wurde</param>
    ''' <returns>X-Grenze</returns>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Function HorizontalLimit(ByVal x As Integer) As Integer

        Dim lastPosition As Integer = OriginalImageWidth()

        ' Valid positions run from 0 to the rotated width inclusive, so a margin may cover the
        ' whole image.
        If (x < 0) Then

            ' Links beschnitten
            Return 0
        End If

        If (x > lastPosition) Then

            ' Rechts beschnitten
            Return lastPosition
        End If

        Return x
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Ermittelt den X-Punkt auf der Original-Skala
    ''' </summary>
    ''' <param name="x">X-Punkt auf dem Bildschirm</param>
    ''' <returns>Ganzzahl des X-Punktes</returns>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Function HorizontalClip(ByVal x As Integer) As Integer
        ' Converts a preview offset, with the 8-pixel border already subtracted, to original
        ' pixels and clamps it to 0..width. Example: scale 0.25 and x 37 give 148. CInt rounds
        ' halves to the nearest even number.
        Return HorizontalLimit(CInt(x / scaleFactor))
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Begrenzt die Stellung des Y auf seine Maximal- und Mindestgröße
    ''' </summary>
    ''' <param name="y">Gibt an, wo auf dem Bildschirm geklickt wurde</param>
    ''' <returns>Y-Grenze</returns>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Function VerticalLimit(ByVal y As Integer) As Integer
        Dim lastPosition As Integer = OriginalImageHeight()

        If (y < 0) Then

            ' Oben beschnitten.
            Return 0
        End If

        If (y > lastPosition) Then

            ' Unten beschnitten.
            Return lastPosition
        End If

        Return y
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Ermittelt den Y-Punkt auf der Original-Skala
    ''' </summary>
    ''' <param name="y">Y-Punkt auf dem Bildschirm</param>
    ''' <returns>Ganzzahl des Y-Punktes</returns>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Function VerticalClip(ByVal y As Integer) As Integer
        ' Vertical counterpart of HorizontalClip, clamped to 0..height.
        Return VerticalLimit(CInt(y / scaleFactor))
    End Function

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Zeichnet das Fokus-Rechteck und die Greif-Haltepunkte, wenn das Bild neu gezeichnet wird.
    ''' </summary>
    ''' <param name="g">Wird verwendet, um die Greif-Haltepunkte auf bestimme Punkte zu setzen</param>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Sub DrawHandles(ByVal g As Graphics)
        ControlPaint.DrawFocusRectangle(g, focusRectangle)

        Dim grabHandle As GrabHandle
        ' Relies on the enum values running without gaps from FirstGrabHandle to LastGrabHandle.
        For grabHandle = FirstGrabHandle To LastGrabHandle
            ControlPaint.DrawGrabHandle(g, grabHandles(grabHandle), True, True)
        Next grabHandle
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Überträgt das Fokus-Rechteck in die Clipping-Werte des Bildes.
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Sub SetClippingFromFocusRectangle()

        ' While this is set, SetRefreshImage returns at once, so writing the margins during a drag
        ' never schedules a preview re-render.
        inhibitSetRefreshImage = True

        With myImage.Clipping

            ignoreClippingChanged = True
            ' The ClippingChanged handler clears ignoreClippingChanged after skipping one event,
            ' so the flag is set again before every margin assignment. Without that, the handler
            ' would rebuild focusRectangle from the rounded margins while the user is still
            ' dragging it.
            .Left = HorizontalClip(focusRectangle.Left - 8)

            ignoreClippingChanged = True
            .Top = VerticalClip(focusRectangle.Top - 8)

            ignoreClippingChanged = True
            ' The right margin is the distance from the frame's right edge to the image's right
            ' edge, in original pixels. Example: width 1000, scale 0.5, focusRectangle.Right 458
            ' gives HorizontalClip(450) = 900 and Right = 100.
            .Right = HorizontalLimit(OriginalImageWidth() - HorizontalClip(focusRectangle.Right - 8))

            ignoreClippingChanged = True
            .Bottom = VerticalLimit(OriginalImageHeight() - VerticalClip(focusRectangle.Bottom - 8))

            ' Cleared at the end in case the last assignment raised no ClippingChanged event, so
            ' the next outside change is not skipped.
            ignoreClippingChanged = False
        End With

        inhibitSetRefreshImage = False
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Zeichne die Bildvorschau
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        If (previewImage Is Nothing) Then
            Return
        End If

        pe.Graphics.DrawImage(previewImage, 8, 8)

        ' Verdunkle die Bereiche außerhalb des Fokus-Rechtecks.
        Using brush As SolidBrush = New SolidBrush(Color.FromArgb(96, Color.Black))

            ' The left and right bands span the full preview height, while the top and bottom
            ' bands cover only the frame width, so no area is darkened twice. The alpha is 96 out
            ' of 255.
            If (focusRectangle.Left > 8) Then
                pe.Graphics.FillRectangle(brush, 8, 8, (focusRectangle.Left - 8), previewImage.Height)
            End If
            If (focusRectangle.Top > 8) Then
                pe.Graphics.FillRectangle(brush, focusRectangle.Left, 8, focusRectangle.Width, (focusRectangle.Top - 8))
            End If
            If (focusRectangle.Right < (8 + previewImage.Width)) Then
                pe.Graphics.FillRectangle(brush, focusRectangle.Right, 8, ((previewImage.Width + 8) _
                                - focusRectangle.Right), previewImage.Height)
            End If
            If (focusRectangle.Bottom < (8 + previewImage.Height)) Then
                pe.Graphics.FillRectangle(brush, focusRectangle.Left, focusRectangle.Bottom, focusRectangle.Width, ((previewImage.Height + 8) _
                                - focusRectangle.Bottom))
            End If
        End Using

        ' Zeichne die Handles für den Rahmen um das gesamte Bild.
        DrawHandles(pe.Graphics)
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Verarbeitet die Escape - Taste für das Abschneiden.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' 
    ''' <note type="Implementierungshinweise" >
    ''' </note>
    ''' </remarks>
    Private Sub ImageCutter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Der Maus Event geht vor diesem.
        If Not dragging Then
            Return

        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            ' Jemand möchte die Session abbrechen.

            ' Fordert die vorherigen Clipping Werte erneut an.
            dragging = False
            ' dragging is cleared before the restore, so the MouseUp that follows returns early
            ' and cannot write the abandoned frame back over the restored margins. The frame is
            ' not recomputed here; myClipping_ClippingChanged does that when the clipping raises
            ' that event.
            myImage.Clipping.CopyFrom(dragStartClipping)

            ' Hört auf die Aktionen auf der Escape-Taste zu ignorieren / ausgeblendete Aktion manuell bearbeit auf
            ' der Escape-Taste.
            OnEndIgnoreEscapeKey()
        End If

        ' Kein Escape Key - nichts zutun!
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Beginnt mit der linken Maustaste das Ziehen eines Greif-Handles oder des ganzen Fokus-Rechtecks.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' Die Handles werden vor dem Rahmen geprüft, in der Reihenfolge von SetCursor. Ein Klick außerhalb des Rahmens
    ''' beginnt nichts.
    ''' </remarks>
    Private Sub ImageCutter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> MouseButtons.Left OrElse previewImage Is Nothing Then
            Return
        End If

        draggingFocusRectangle = False
        For Each handle As GrabHandle In New GrabHandle() {GrabHandle.LeftTop, GrabHandle.RightBottom, _
                GrabHandle.LeftBottom, GrabHandle.RightTop, GrabHandle.TopMiddle, GrabHandle.BottomMiddle, _
                GrabHandle.LeftMiddle, GrabHandle.RightMiddle}
            If HitTest(e, handle) Then
                draggedHandle = handle
                dragging = True
                Exit For
            End If
        Next
        If Not dragging AndAlso HitTest(e, focusRectangle) Then
            draggingFocusRectangle = True
            dragging = True
        End If
        If Not dragging Then
            Return
        End If

        ' Startwerte merken, damit MouseMove absolut rechnen und Escape die alten Werte zurückholen kann.
        dragStart = e.Location
        dragStartFocusRectangle = focusRectangle
        dragStartClipping = myImage.Clipping.Clone
        Focus()

        ' Escape gehört jetzt dem Abbruch des Ziehens.
        OnBeginIgnoreEscapeKey()
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Verfolgt die Mausbewegung über dem Control.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ImageCutter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        ' Wenn wir nicht am Abschneiden sind, sorgt nur für den Zeiger.
        If dragging Then
            ' Sonst, stellt dar wo wir uns aktuell in der Abfolge befinden.

            ' Entscheidet, welcher Grifflochteil neu definiert wird
            If draggingFocusRectangle Then

                ' Vergleicht die Startwerte mit der aktuellen Position, um sicher zu stellen,
                ' dass sie im Beschnittrahmen bleiben.
                Dim newX As Integer = dragStartFocusRectangle.X + e.X - dragStart.X
                ' Moving the whole frame keeps its size and only clamps its position to the
                ' preview area: from 8 up to 8 plus the preview width minus the frame width.
                If (newX < 8) Then
                    newX = 8
                ElseIf (newX + focusRectangle.Width > (8 + previewImage.Width)) Then
                    newX = (8 + previewImage.Width) - focusRectangle.Width
                End If
                Dim newY As Integer = dragStartFocusRectangle.Y + e.Y - dragStart.Y
                If (newY < 8) Then
                    newY = 8
                ElseIf (newY + focusRectangle.Height > (8 + previewImage.Height)) Then
                    newY = 8 + previewImage.Height - focusRectangle.Height
                End If
                focusRectangle.Offset(newX - focusRectangle.X, newY - focusRectangle.Y)
            Else
                Dim deltaX, deltaY As Integer

                ' Each move starts again from the frame as it was when the drag began, so an edge
                ' that a mirrored frame put on the other side stays where it was.
                focusRectangle = dragStartFocusRectangle

                ' Denkt daran, dass das Bild verändert wird.
                Select Case draggedHandle
                    Case GrabHandle.LeftTop
                        ' Each delta is the mouse travel since the drag began, minus how far the
                        ' edge has already moved, which is nothing since the frame starts again
                        ' from the drag's start. The edge therefore follows the mouse absolutely,
                        ' and no error builds up across moves. Example: start Left 50, mouse now
                        ' 10 to the right gives deltaX 10 and Left 60.
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Left - focusRectangle.Left
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Top - focusRectangle.Top

                        ' Offset moves the near edges, and shrinking Width and Height by the same
                        ' delta keeps the right and bottom edges where they were.
                        focusRectangle.Offset(deltaX, deltaY)
                        focusRectangle.Width = focusRectangle.Width - deltaX
                        focusRectangle.Height = focusRectangle.Height - deltaY
                    Case GrabHandle.RightTop
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Right - focusRectangle.Right
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Top - focusRectangle.Top

                        focusRectangle.Offset(0, deltaY)
                        focusRectangle.Width = focusRectangle.Width + deltaX
                        focusRectangle.Height = focusRectangle.Height - deltaY
                    Case GrabHandle.LeftBottom
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Left - focusRectangle.Left
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Bottom - focusRectangle.Bottom

                        focusRectangle.Offset(deltaX, 0)
                        focusRectangle.Width = focusRectangle.Width - deltaX
                        focusRectangle.Height = focusRectangle.Height + deltaY

                    Case GrabHandle.RightBottom
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Right - focusRectangle.Right
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Bottom - focusRectangle.Bottom

                        focusRectangle.Width = focusRectangle.Width + deltaX
                        focusRectangle.Height = focusRectangle.Height + deltaY

                    Case GrabHandle.LeftMiddle
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Left - focusRectangle.Left

                        focusRectangle.Offset(deltaX, 0)
                        focusRectangle.Width = focusRectangle.Width - deltaX

                    Case GrabHandle.RightMiddle
                        deltaX = e.X - dragStart.X + dragStartFocusRectangle.Right - focusRectangle.Right

                        focusRectangle.Width = focusRectangle.Width + deltaX

                    Case GrabHandle.TopMiddle
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Top - focusRectangle.Top

                        focusRectangle.Offset(0, deltaY)
                        focusRectangle.Height = focusRectangle.Height - deltaY

                    Case GrabHandle.BottomMiddle
                        deltaY = e.Y - dragStart.Y + dragStartFocusRectangle.Bottom - focusRectangle.Bottom

                        focusRectangle.Height = focusRectangle.Height + deltaY
                End Select

                ' Vergleiche mit den Grenzwerten, Rahmen und Umgang mit Randüberschreitungen.
                If (focusRectangle.X < 8) Then
                    ' A frame pushed past the left border is cut at x = 8 and narrowed by the same
                    ' amount, so its right edge stays put. The top border is handled the same way.
                    deltaX = 8 - focusRectangle.X
                    focusRectangle.Offset(deltaX, 0)
                    focusRectangle.Width = focusRectangle.Width - deltaX
                End If
                If (focusRectangle.Y < 8) Then
                    deltaY = 8 - focusRectangle.Y
                    focusRectangle.Offset(0, deltaY)
                    focusRectangle.Height = focusRectangle.Height - deltaY
                End If
                If (focusRectangle.X + focusRectangle.Width) _
                            > (8 + previewImage.Width) Then
                    focusRectangle.Width = (8 + previewImage.Width) - focusRectangle.X
                End If
                If (focusRectangle.Y + focusRectangle.Height) _
                            > (8 + previewImage.Height) Then
                    focusRectangle.Height = (8 + previewImage.Height) _
                                - focusRectangle.Y
                End If

                ' Korrigiert seitliche Negativwerte und stellt die Randbreite sicher.
                If (focusRectangle.Width < 0) Then
                    ' Dragging an edge past the opposite one leaves a negative size. The rectangle
                    ' is mirrored so that Width and Height are never negative when margins are
                    ' taken from it.
                    focusRectangle.X = focusRectangle.X + focusRectangle.Width
                    focusRectangle.Width = -focusRectangle.Width
                End If
                If (focusRectangle.Height < 0) Then
                    focusRectangle.Y = focusRectangle.Y + focusRectangle.Height
                    focusRectangle.Height = -focusRectangle.Height
                End If
            End If

            ' wird zurückgeschnitten um die Änderung zu ermöglichen.
            SetClippingFromFocusRectangle()

            ' Ermittelt die neuen Handle-Parameter.
            ComputeGrabHandles()

            ' Was immer wir von der Handle-Drag ändern, stelle es klar bevor wir in neuer Position setzen.
            Invalidate()
        Else

            ' Wir machen nichts, also pass genau auf den Zeiger auf.
            SetCursor(e)
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Behandelt das Loslassen der Maustaste
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ImageCutter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' After Escape has cancelled a drag, dragging is already False and nothing is written.
        ' Otherwise the margins are taken from the frame, and the frame is then rebuilt from them,
        ' which snaps it to whole original pixels. Each drag raises EndIgnoreEscapeKey once: here
        ' or in the Escape branch of KeyPress, never both.
        If Not dragging Then
            Return
        End If

        ' Überträgt das Fokus-Rechteck in die Clipping-Werte.
        SetClippingFromFocusRectangle()

        ' Garantiert das Ende des dargestellten Bildes.
        ComputeFocusRectangle()

        ' Updates der Handle-Parameter.
        ComputeGrabHandles()

        ' Wird jedenfalls den Mauszeiger setzen bevor es gezeichnet wird.
        Invalidate()

        ' Ende der Verschiebung / Drag die Handling-Parameter zurücksetzen.
        dragging = False
        SetCursor(e)

        ' Escape-Taste wieder freigeben.
        OnEndIgnoreEscapeKey()
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fordert die Aktualisierung der Vorschau an, wenn sich die Größe des Controls ändert.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ImageCutter_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ' Resizing only schedules a refresh; the countdown merges the many SizeChanged events of a
        ' drag-resize into one render.
        SetRefreshImage()
    End Sub

#Region "Event Handlers from ImageInfo"


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rotationsänderungen
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_RotationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.RotationChanged

        ' After a rotation the margins no longer match the swapped width and height. The next
        ' ClippingChanged is skipped, and the four single-side corrections are suspended until
        ' that event arrives. The scheduled RefreshImage rebuilds the frame from the new
        ' dimensions.
        SetRefreshImage()

        ' Die folgende Clipping-Änderung im Handler myClipping_ClippingChanged überspringen.
        ignoreClippingChanged = True

        ' Alle Bildparameter werden manuell aktualisiert.
        ignoreSingleClippingChanges = True
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Kontraständerungen
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_ContrastChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.ContrastChanged

        ' Colour settings change only the rendered preview; the margins and the frame stay valid.
        SetRefreshImage()
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Helligkeitsänderungen 
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_BrightnessChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.BrightnessChanged

        SetRefreshImage()
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Sättigungsänderungen
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_SaturationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.SaturationChanged

        SetRefreshImage()
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Gammaänderungen
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_GammaChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.GammaChanged

        SetRefreshImage()
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Schärfeänderungen
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myImage_SharpnessChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImage.SharpnessChanged

        SetRefreshImage()
    End Sub

#End Region ' Event Handlers von ImageInfo

#Region "Event Handlers from ClipInfo"

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnung: Links von rechts subtrahieren
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myClipping_LeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myClipping.LeftChanged

        ' When Left plus Right exceeds the width, Left is pulled back to meet the right margin,
        ' leaving a width of 0. Example: width 1000, Right 300, Left set to 800 gives width -100,
        ' and Left becomes 700. If this assignment raises LeftChanged again, the width is then 0
        ' and nothing more changes.
        If (ClippedImageSize.Width < 0) And (Not ignoreSingleClippingChanges) Then
            myClipping.Left = OriginalImageWidth() - myClipping.Right
        End If
    End Sub


    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnung: Rechts von links subtrahieren
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myClipping_RightChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myClipping.RightChanged

        ' Same rule for the right margin: Right is reduced until it meets Left, leaving a width of
        ' 0.
        If (ClippedImageSize.Width < 0) And (Not ignoreSingleClippingChanges) Then
            myClipping.Right = OriginalImageWidth() - myClipping.Left
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnung: oben von unten subtrahieren
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myClipping_TopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myClipping.TopChanged

        ' Same rule vertically: Top is reduced until it meets the bottom margin, leaving a height
        ' of 0.
        If (ClippedImageSize.Height < 0) And (Not ignoreSingleClippingChanges) Then
            myClipping.Top = OriginalImageHeight() - myClipping.Bottom
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Berechnung: unten von oben subtrahieren
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myClipping_BottomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myClipping.BottomChanged

        ' Nur ausführen, wenn die Höhe des beschnittenen Bildes negativ ist.
        If (ClippedImageSize.Height < 0) And (Not ignoreSingleClippingChanges) Then
            ' Bottom is reduced until it meets the top margin. A repeated BottomChanged then sees
            ' a height of 0 and changes nothing.
            myClipping.Bottom = OriginalImageHeight() - myClipping.Top
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Aktualisiert die Anzeige, wenn sich die Clipping-Werte ändern.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub myClipping_ClippingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myClipping.ClippingChanged

        ' Diese Änderung wurde intern ausgelöst und wird übersprungen.
        If ignoreClippingChanged Then
            ' The skip lasts for exactly one event. The flag is cleared here so that later changes
            ' from outside update the frame again.
            ignoreClippingChanged = False
        Else

            ' Fokus-Rechteck neu berechnen.
            ComputeFocusRectangle()

            ' Greif-Handles neu berechnen.
            ComputeGrabHandles()

            Invalidate()
        End If
        ' ignoreSingleClippingChanges, set by a rotation, always ends with the first
        ' ClippingChanged that follows, whether that event was skipped or not.
        ignoreSingleClippingChanges = False
    End Sub

#End Region ' Event Handlers von ClipInfo

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Idle Bearbeitung.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ApplicationIdleHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' imageRefreshCountDown is -1 only until the first idle pass. This sets it to 0, so the
        ' first preview is rendered once the message loop is idle, and later idle passes do
        ' nothing here. The countdown never becomes negative again.
        If imageRefreshCountDown < 0 Then
            imageRefreshCountDown = 0
            RefreshImage()
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Handhabt den Ablauf des Timers.
    ''' </summary>
    ''' <param name="sender">Quell-Argument</param>
    ''' <param name="e">Event-Argument</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub CTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTimer.Tick
        ' The preview is rendered after two ticks of the 50 ms timer, so 50 to 100 ms after the
        ' last request. Every new request resets the count to 2, so a run of resize or colour
        ' events produces a single RefreshImage. A value of 0 means nothing is pending.
        If imageRefreshCountDown > 0 Then
            imageRefreshCountDown = imageRefreshCountDown - 1

            If imageRefreshCountDown = 0 Then
                RefreshImage()
            End If
        End If
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Die Größe des Bildes nach Abzug der Clipping-Werte.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property ClippedImageSize() As Size
        Get
            ' Width or Height is negative when opposite margins overlap. The ClipInfo side
            ' handlers test exactly that.
            Dim result As Size
            With myImage.Clipping
                result.Width = OriginalImageWidth() - .Left - .Right
                result.Height = OriginalImageHeight() - .Top - .Bottom
            End With

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Only the original bitmap is disposed, and originalImage still refers to it afterwards. Call
    ''' this only once the control will not refresh or render again.
    ''' </summary>
    Public Sub ReleaseResources()

        ' Gibt das Originalbild frei.
        If originalImage IsNot Nothing Then
            originalImage.Dispose()
        End If
    End Sub

#End Region ' Methods

End Class
