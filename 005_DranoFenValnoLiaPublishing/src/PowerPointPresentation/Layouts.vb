' Names six slide arrangements: four place the title, description and image left/right or
' top/bottom, and two show only the image, with or without the title.
Namespace PowerPointPresentation
    ''' -----------------------------------------------------------------------------
    ''' Project	 : DranoFen.ValnoLia.Publishing
    ''' Class	 : PowerPointPresentation.Layouts
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gibt die verfügbaren Layouts an. 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Enum Layouts
        WithTitleDescriptionLeftImageRight
        WithTitleImageLeftDescriptionRight
        WithTitleDescriptionTopImageBottom
        WithTitleImageTopDescriptionBottom
        WithTitleImageOnly
        WithoutTitleImageOnly
    End Enum

End Namespace
