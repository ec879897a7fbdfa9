Imports System.Drawing

''' ------------------------------------------------------------------------
''' classname:  ClipInfo
''' class that carries the clipping information for the image shown in the viewer
''' ------------------------------------------------------------------------
Public Class ClipInfo
#Region " Internals "
  Public Event TopChanged As EventHandler
  Public Event BottomChanged As EventHandler
  Public Event LeftChanged As EventHandler
  Public Event RightChanged As EventHandler
  Public Event ClippingChanged As EventHandler

  Private myLeft As Integer
  Private myRight As Integer
  Private myTop As Integer
  Private myBottom As Integer

  Private inhibitClippingChanged As Boolean

#End Region

#Region " Events "
  Protected Sub OnTopChanged()
    RaiseEvent TopChanged(Me, EventArgs.Empty)
  End Sub

  Protected Sub OnBottomChanged()
    RaiseEvent BottomChanged(Me, EventArgs.Empty)
  End Sub

  Protected Sub OnLeftChanged()
    RaiseEvent LeftChanged(Me, EventArgs.Empty)
  End Sub

  Protected Sub OnRightChanged()
    RaiseEvent RightChanged(Me, EventArgs.Empty)
  End Sub

  Protected Sub OnClippingChanged()
    If Not inhibitClippingChanged Then
      RaiseEvent ClippingChanged(Me, EventArgs.Empty)
    End If
  End Sub
#End Region

#Region " Methods "
  ''' <summary>
  ''' Negative values throw before anything is stored. Returns True only on a real change, so the
  ''' per-side events fire only then, and always after ClippingChanged.
  ''' </summary>
  Private Function Store(ByVal value As Integer, ByVal propertyName As String, ByRef propertyValue As Integer) As Boolean
    If value < 0 Then
      Throw New ArgumentOutOfRangeException(propertyName, propertyName + " must be non-negative.")
    End If

    If propertyValue <> value Then
      propertyValue = value
      OnClippingChanged()
      Return True
    End If

    Return False
  End Function

  Public Property Left() As Integer
    Get
      Return myLeft
    End Get
    Set(ByVal Value As Integer)
      If Store(Value, "Left", myLeft) Then
        OnLeftChanged()
      End If
    End Set
  End Property

  Public Property Right() As Integer
    Get
      Return myRight
    End Get
    Set(ByVal Value As Integer)
      If Store(Value, "Right", myRight) Then
        OnRightChanged()
      End If
    End Set
  End Property

  Public Property Top() As Integer
    Get
      Return myTop
    End Get
    Set(ByVal Value As Integer)
      If Store(Value, "Top", myTop) Then
        OnTopChanged()
      End If
    End Set
  End Property

  Public Property Bottom() As Integer
    Get
      Return myBottom
    End Get
    Set(ByVal Value As Integer)
      If Store(Value, "Bottom", myBottom) Then
        OnBottomChanged()
      End If
    End Set
  End Property

  ''' <summary>
  ''' limits the clipping values that if the given image would be fully clipped, the clipping is reset
  ''' </summary>
  ''' <param name="target">image that is target of clipping</param>
  ''' <param name="rotation">rotation information of the given image</param>
  Public Sub Limit(ByVal target As Image, ByVal rotation As RotationType)
    ' With no image, the margins stay as they are.
    If Not target Is Nothing Then
      Dim maxHeight As Integer
      Dim maxWidth As Integer

      Select Case rotation
        Case RotationType.Rotate0, RotationType.Rotate180
          maxWidth = target.Width
          maxHeight = target.Height
        ' Quarter turns swap the axes. An 800x600 image at Rotate90 gives maxWidth 600 and
        ' maxHeight 800, so Left 300 plus Right 300 is reset.
        Case RotationType.Rotate90, RotationType.Rotate270
          maxHeight = target.Width
          maxWidth = target.Height
      End Select

      If Left >= maxWidth OrElse _
        Right >= maxWidth OrElse _
        Top > maxHeight OrElse _
        Bottom >= maxHeight OrElse _
        Left + Right >= maxWidth OrElse _
        Top + Bottom >= maxHeight _
      Then
        Reset()
      End If
    End If
  End Sub

  ''' <summary>
  ''' shifts clipping values, so that rotating the clipped image does not influence which areas
  ''' of the original image is shown in the clipped original.
  ''' 
  ''' case rotate 90: shift all values left by one
  ''' </summary>
  Public Sub RotateLeft()
    ' Suppresses the ClippingChanged event of each setter so listeners get a single one at the
    ' end. The per-side events still fire one by one.
    inhibitClippingChanged = True

    ' Left is saved before it is overwritten. Left 1, Top 2, Right 3, Bottom 4 become Left 2, Top
    ' 3, Right 4, Bottom 1.
    Dim helper As Integer = Left

    Left = Top
    Top = Right
    Right = Bottom
    Bottom = helper

    inhibitClippingChanged = False

    OnClippingChanged()
  End Sub

  ''' <summary>
  ''' shifts clipping values, so that rotating the clipped image does not influence which areas
  ''' of the original image is shown in the clipped original.
  ''' 
  ''' case rotate 90: shift all values right by one
  ''' </summary>
  Public Sub RotateRight()
    inhibitClippingChanged = True

    ' Left 1, Top 2, Right 3, Bottom 4 become Left 4, Top 1, Right 2, Bottom 3.
    Dim helper As Integer = Left

    Left = Bottom
    Bottom = Right
    Right = Top
    Top = helper

    inhibitClippingChanged = False

    OnClippingChanged()
  End Sub

  ''' <summary>
  ''' resets the clipping values
  ''' </summary>
  Public Sub Reset()
    ' Values are never negative, so all zero means there is nothing to clear and no event is
    ' raised.
    If myLeft > 0 Or myRight > 0 Or myTop > 0 Or myBottom > 0 Then
      inhibitClippingChanged = True

      Left = 0
      Right = 0
      Top = 0
      Bottom = 0

      inhibitClippingChanged = False

      OnClippingChanged()
    End If
  End Sub

  ''' <summary>
  ''' creates a copy of the clipping values
  ''' </summary>
  ''' <returns>identical and independent copy of clipping values</returns>
  Public Function Clone() As ClipInfo
    ' A new instance, so the listeners of this one are not copied along.
    Dim result As New ClipInfo
    result.CopyFrom(Me)
    Return result
  End Function

  ''' <summary>
  ''' copies the given clipping values
  ''' </summary>
  ''' <param name="clipping">clipping values to copy</param>
  Public Sub CopyFrom(ByVal clipping As ClipInfo)
    If clipping Is Nothing Then
      Throw New ArgumentNullException("clipping")
    End If

    ' Raises ClippingChanged only when at least one value differs.
    If Left <> clipping.Left OrElse _
        Top <> clipping.Top OrElse _
        Right <> clipping.Right OrElse _
        Bottom <> clipping.Bottom Then

      ' Keeps the four assignments down to one ClippingChanged event.
      inhibitClippingChanged = True

      Left = clipping.Left
      Top = clipping.Top
      Right = clipping.Right
      Bottom = clipping.Bottom

      inhibitClippingChanged = False

      OnClippingChanged()
    End If
  End Sub

#End Region
End Class
