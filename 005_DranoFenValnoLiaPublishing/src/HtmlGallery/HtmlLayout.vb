Namespace HtmlGallery
    ''' <summary>
    ''' Repräsentiert die Bildschirmaufteilung einer Beschreibung mit dem Bild. Entweder 
    ''' Text oben, unten, rechts, links vom Bild.
    ''' </summary>
    Public Enum HtmlLayout
        ''' <summary>
        ''' Each name gives the text position first, then the image position.
        ''' </summary>
        TextBottomImageTop
        TextTopImageBottom
        TextLeftImageRight
        TextRightImageLeft
    End Enum
End Namespace
