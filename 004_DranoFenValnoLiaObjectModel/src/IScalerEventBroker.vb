''' <summary>
''' Nimmt die Fortschrittsmeldungen eines <see cref="ImageScaler">ImageScaler</see> entgegen.
''' </summary>
Public Interface IScalerEventBroker

    Sub ReportProgress(ByVal compressionRatio As Integer, ByVal size As Long)

End Interface
