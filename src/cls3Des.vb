Imports System.Security.Cryptography

''' <summary>
''' Triple-DES for the strings the program keeps hidden (Module1's Encrypt/Decrypt). How the key
''' text becomes the cipher's key is not part of this source, so no text is encrypted or decoded
''' here: both directions fail as a wrong key does, with a CryptographicException, which Decrypt
''' catches and turns into "".
''' </summary>
Public Class cls3Des

    Public Sub New(ByVal Key As String)
    End Sub

    Public Function EncryptData(ByVal PlainText As String) As String
        Throw New CryptographicException("Der Schlüssel passt nicht.")
    End Function

    Public Function DecryptData(ByVal EncryptedText As String) As String
        Throw New CryptographicException("Der Schlüssel passt nicht.")
    End Function

End Class
