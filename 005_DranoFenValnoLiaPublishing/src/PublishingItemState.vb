''' <summary>
''' Repräsentiert den abgearbeiteten Status des PublishingItems.
''' </summary>
Public Enum PublishingItemState
    ''' <summary>
    ''' The item is ready for being published.
    ''' </summary>
    Ready
    ''' <summary>
    ''' Die Rohdaten werden für die Veröffentlichung vorbereitet (skaliert, konvertiert etc.).
    ''' </summary>
    Imaging
    ''' <summary>
    ''' Die Daten werden komprimiert.
    ''' </summary>
    Compressing
    ''' <summary>
    ''' Die Daten werden publiziert.
    ''' </summary>
    Publishing
    ''' <summary>
    ''' Die Veröffentlichung ist beendet.
    ''' </summary>
    Finished
    ''' <summary>
    ''' Die Bearbeitung wurde abgebrochen.
    ''' </summary>
    Aborted
    ''' <summary>
    ''' Die Bearbeitung ist wegen eines Fehlers fehlgeschlagen.
    ''' </summary>
    Failed
End Enum
