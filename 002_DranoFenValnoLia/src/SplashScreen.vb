''' <summary>
''' Declares a class with no members of its own that cannot be inherited.
''' </summary>
Public NotInheritable Class SplashScreen

End Class
