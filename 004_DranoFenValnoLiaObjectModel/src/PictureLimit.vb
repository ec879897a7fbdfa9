' Holds three upper bounds for published pictures: width, height and size in KB. The object can
' follow a default PictureLimit. Values start at the first constant set. Each setter checks its
' value through Store, and a real change raises the matching event, then OnPropagateDefaults. When
' InheritDefaults is raised, the values are copied from DefaultValueSource and UseDefault is set
' back to True. SaveProperties takes a snapshot with Clone, and RestoreProperties applies it with
' CopyFrom, UseDefault included.
Imports System.Xml.Serialization

Public Class PictureLimit

  Inherits DefaultableObject

  Public Const FTCommunityMaxPublishedWidth As Integer = 800
  Public Const FTCommunityMaxPublishedHeight As Integer = 800
  Public Const FTCommunityMaxPublishedSizeInKB As Integer = 80

  ''' <summary>
  ''' These are the upper bounds that Store enforces for the three setters.
  ''' </summary>
  Public Const AbsoluteMaxPublishedWidth As Integer = &HB504
  Public Const AbsoluteMaxPublishedHeight As Integer = &HB504
  Public Const AbsoluteMaxPublishedSizeInKB As Integer = &H1000

  Public Event MaxPublishedWidthChanged As EventHandler
  Public Event MaxPublishedHeightChanged As EventHandler
  Public Event MaxPublishedSizeInKBChanged As EventHandler

  Protected Sub OnMaxPublishedWidthChanged()
    RaiseEvent MaxPublishedWidthChanged(Me, EventArgs.Empty)
    ' Listeners of the specific event run before defaults are propagated.
    OnPropagateDefaults()
  End Sub

  Protected Sub OnMaxPublishedHeightChanged()
    RaiseEvent MaxPublishedHeightChanged(Me, EventArgs.Empty)
    OnPropagateDefaults()
  End Sub

  Protected Sub OnMaxPublishedSizeInKBChanged()
    RaiseEvent MaxPublishedSizeInKBChanged(Me, EventArgs.Empty)
    OnPropagateDefaults()
  End Sub

  ''' <summary>
  ''' Rejects values outside 1 to maxValue, even when unchanged. On a real change it stores the
  ''' value, and clears UseDefault if ResetUseDefaultOnPropertyChange is set. It returns True only
  ''' on a change, so callers raise events only then. Example: setting 800 when 800 is already
  ''' stored returns False and raises no event, while 0 throws ArgumentOutOfRangeException.
  ''' </summary>
  Private Function Store( _
      ByVal value As Integer, ByVal maxValue As Integer, _
      ByVal propertyName As String, _
      ByRef propertyValue As Integer) As Boolean

    If value < 1 Or value > maxValue Then
      Throw New ArgumentOutOfRangeException(propertyName, _
                        String.Format("{0} must be between 1 and {1}.", propertyName, maxValue))
    End If
    If propertyValue <> value Then
      If ResetUseDefaultOnPropertyChange Then
        UseDefault = False
      End If
      propertyValue = value
      Return True
    Else
      Return False
    End If
  End Function

  Private Sub PictureLimit_InheritDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.InheritDefaults
    ' With no default source, inheriting does nothing.
    If Not DefaultValueSource Is Nothing Then
      ' Passing False makes CopyFrom end with UseDefault True, even if Store cleared it during the
      ' copy.
      CopyFrom(DefaultValueSource, False)
    End If
  End Sub


  Private myMaxPublishedWidth As Integer = FTCommunityMaxPublishedWidth
  Private myMaxPublishedHeight As Integer = FTCommunityMaxPublishedHeight
  Private myMaxPublishedSizeInKB As Integer = FTCommunityMaxPublishedSizeInKB

  Public Property MaxPublishedWidth() As Integer
    Get
      Return myMaxPublishedWidth
    End Get
    Set(ByVal value As Integer)
      If Store(value, AbsoluteMaxPublishedWidth, "MaxPublishedWidth", myMaxPublishedWidth) Then
        OnMaxPublishedWidthChanged()
      End If
    End Set
  End Property

  Public Property MaxPublishedHeight() As Integer
    Get
      Return myMaxPublishedHeight
    End Get
    Set(ByVal value As Integer)
      If Store(value, AbsoluteMaxPublishedHeight, "MaxPublishedHeight", myMaxPublishedHeight) Then
        OnMaxPublishedHeightChanged()
      End If
    End Set
  End Property


  Public Property MaxPublishedSizeInKB() As Integer
    Get
      Return myMaxPublishedSizeInKB
    End Get
    Set(ByVal value As Integer)
      If Store(value, AbsoluteMaxPublishedSizeInKB, "MaxPublishedSizeInKB", myMaxPublishedSizeInKB) Then
        OnMaxPublishedSizeInKBChanged()
      End If
    End Set
  End Property

  Public Function Clone() As PictureLimit
    ' The values go through the setters, so they are checked again. UseDefault is copied after
    ' them, which undoes any reset Store made along the way. ResetUseDefaultOnPropertyChange is
    ' set last, so it does not affect these assignments.
    Dim result As New PictureLimit()
    result.MaxPublishedWidth = MaxPublishedWidth
    result.MaxPublishedHeight = MaxPublishedHeight
    result.MaxPublishedSizeInKB = MaxPublishedSizeInKB
    result.UseDefault = UseDefault
    result.DefaultValueSource = DefaultValueSource
    result.ResetUseDefaultOnPropertyChange = True
    Return result
  End Function

  Public Sub CopyFrom(ByVal source As PictureLimit, ByVal includeUseDefault As Boolean)
    If source Is Nothing Then
      Throw New ArgumentNullException("source")
    End If

    MaxPublishedWidth = source.MaxPublishedWidth
    MaxPublishedHeight = source.MaxPublishedHeight
    MaxPublishedSizeInKB = source.myMaxPublishedSizeInKB

    ' With includeUseDefault, the source's flag is taken. Otherwise the object is marked as
    ' following its default.
    If includeUseDefault Then
      UseDefault = source.UseDefault
    Else
      UseDefault = True
    End If
  End Sub

  Public Overrides Function SaveProperties() As Object
    ' The snapshot is a detached copy, so later changes to this object don't alter it.
    Return Clone()
  End Function

  Public Overrides Sub RestoreProperties(ByVal savedProperties As Object)
    CopyFrom(DirectCast(savedProperties, PictureLimit), True)
  End Sub

  Private myDefaultValueSource As PictureLimit

  ''' <summary>
  ''' Not written to XML, so the link to the default source is not restored by deserialization.
  ''' </summary>
  <XmlIgnore()> Public Property DefaultValueSource() As PictureLimit
    Get
      Return myDefaultValueSource
    End Get
    Set(ByVal value As PictureLimit)
      myDefaultValueSource = value
    End Set
  End Property


End Class
