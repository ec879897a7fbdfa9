''' <summary>
''' Non-generic contract with a single call that releases bindings.
''' </summary>
Public Interface IPropertyRecorderCommon
    Sub ReleaseBindings()
End Interface
