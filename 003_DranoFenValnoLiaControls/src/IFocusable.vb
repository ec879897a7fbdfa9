''' <summary>
''' Represents a control, which may react on receiving the focus.
''' </summary>
Public Interface IFocusable
    ''' <summary>
    ''' Raised when the implementing control receives the focus.
    ''' </summary>
    Event WasFocused As EventHandler
End Interface
