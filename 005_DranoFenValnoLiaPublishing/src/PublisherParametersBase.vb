Option Strict On
''' <summary>
''' Represents the parameters necessary to publish images to a certain
''' destination. The properties that are shared amongst the implementations
''' have already been placed here.
''' </summary>
Public MustInherit Class PublisherParametersBase
  ''' <summary>
  ''' The factory that is used to create the associated publisher
  ''' Constants should be placed in the corresponding factory object
  ''' If you implement a parameter class in your publisher, this property just returns the constant from your factory
  ''' </summary>
  Public MustOverride ReadOnly Property FactoryId() As System.Guid
  ''' <summary>
  ''' A short description of this publisher
  ''' </summary>
  Public MustOverride ReadOnly Property Description() As String

  ''' <summary>
  ''' Maximum height of the scaled image
  ''' Can be overridden by your implementation, but you should not go above this
  ''' </summary>
  Public Overridable ReadOnly Property AbsoluteMaximumHeightInPixel() As Integer
    Get
      ' Integer.MaxValue leaves the height unlimited unless an implementation lowers it. A lower
      ' override should stay within this value.
      Return Integer.MaxValue
    End Get
  End Property

  ''' <summary>
  ''' Maximum size of the scaled image in KB
  ''' Can be overridden by your implementation, but you should not go above this
  ''' </summary>
  Public Overridable ReadOnly Property AbsoluteMaximumKB() As Integer
    Get
      ' Integer.MaxValue means no size limit in KB unless an implementation lowers it.
      Return Integer.MaxValue
    End Get
  End Property

  ''' <summary>
  ''' Maximum width of the scaled image
  ''' Can be overridden by your implementation, but you should not go above this
  ''' </summary>
  Public Overridable ReadOnly Property AbsoluteMaximumWidthInPixel() As Integer
    Get
      ' Integer.MaxValue leaves the width unlimited unless an implementation lowers it.
      Return Integer.MaxValue
    End Get
  End Property

  ''' <summary>
  ''' Converts a list of key/values to parameters
  ''' </summary>
  ''' <param name="source">The objects to take the values from</param>
  Public MustOverride Sub TakeValues(ByVal source As ObjectModel.PublisherSettingValueCollection)

  ''' <summary>
  ''' Returns a list of setting values of certain types
  ''' </summary>
  Public MustOverride Function Serialize() As ObjectModel.PublisherSettingValueCollection
End Class
