Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Verschlüsselt Texte, die in den Benutzereinstellungen gespeichert werden, für den angemeldeten Benutzer.
''' </summary>
Public NotInheritable Class CryptoHelper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Die Verschlüsselung über die Data Protection API gibt es ab .NET 2.0.
    ''' </summary>
    Public Shared ReadOnly Property IsSupported() As Boolean
        Get
            Return Environment.Version.Major >= 2
        End Get
    End Property

    Public Shared Function Encrypt(ByVal text As String) As String
        Dim data() As Byte = ProtectedData.Protect(Encoding.UTF8.GetBytes(text), Nothing, DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(data)
    End Function

    ''' <exception cref="CryptographicException">Wenn der Text beschädigt ist oder nicht von diesem Benutzer stammt.</exception>
    Public Shared Function Decrypt(ByVal text As String) As String
        Dim data() As Byte
        Try
            data = Convert.FromBase64String(text)
        Catch ex As FormatException
            Throw New CryptographicException(ex.Message, ex)
        End Try
        Return Encoding.UTF8.GetString(ProtectedData.Unprotect(data, Nothing, DataProtectionScope.CurrentUser))
    End Function

End Class
