''' <summary>
''' Builds a spellchecker backed by Microsoft Word. CreateOpenSpellchecker tries to open one and, on
''' success, exposes it through Spellchecker; on failure it copies the open error into ErrorMessage,
''' disposes the instance and leaves Spellchecker as Nothing. Each call resets both properties
''' first, so they reflect only the latest attempt.
''' </summary>
Public Class Factory
    Public Function CreateOpenSpellchecker() As Boolean
        Dim aWordSpellchecker As MicrosoftWordSpellchecker

        aWordSpellchecker = New MicrosoftWordSpellchecker
        mySpellchecker = Nothing
        myErrorMessage = String.Empty
        If aWordSpellchecker.Open Then
            mySpellchecker = aWordSpellchecker

            Return True
        Else
            myErrorMessage = aWordSpellchecker.OpenErrorMessage
            aWordSpellchecker.Dispose()

            Return False
        End If
    End Function

    Public ReadOnly Property Spellchecker() As ISpellchecker
        Get
            Return mySpellchecker
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return myErrorMessage
        End Get
    End Property

    Private mySpellchecker As ISpellchecker
    Private myErrorMessage As String = String.Empty
End Class
