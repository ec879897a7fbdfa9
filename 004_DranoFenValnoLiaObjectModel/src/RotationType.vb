''' <summary>
''' Drehung eines Bildes im Uhrzeigersinn. Die Werte folgen lückenlos aufeinander.
''' </summary>
Public Enum RotationType
    Rotate0 = 0
    Rotate90 = 1
    Rotate180 = 2
    Rotate270 = 3
End Enum
