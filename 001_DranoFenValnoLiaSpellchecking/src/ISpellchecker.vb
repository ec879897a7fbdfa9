Public Interface ISpellchecker
    Inherits System.IDisposable

    ''' <remarks>Muss nicht aufgerufen werden</remarks>
    Function Open() As Boolean

    ReadOnly Property OpenErrorMessage() As String

    ''' <summary>
    ''' On Aborted, correctedText is left untouched. On Correct, it equals the input.
    ''' </summary>
    Enum CheckResult
        Correct         'Text ist in Ordnung
        Corrected
        Aborted         'Der checkvorgang wurde vom benutzer abgebrochen
    End Enum
    Function CheckSpelling(ByVal text As String, ByRef correctedText As String) As CheckResult
End Interface
