Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the settings password (ClaveIni in the INI file) with TripleDES. The key and the IV
''' come from a SHA-256 hash of the key text: its first 24 bytes are the key, its last 8 the IV.
''' </summary>
Public NotInheritable Class Simple3Des
    Private ReadOnly _TripleDes As TripleDES = TripleDES.Create()

    Public Sub New(ByVal key As String)
        Using sha As SHA256 = SHA256.Create()
            Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(key))
            _TripleDes.Key = hash.Take(24).ToArray()
            _TripleDes.IV = hash.Skip(24).ToArray()
        End Using
    End Sub

    ''' <summary>
    ''' The encrypted text as Base64.
    ''' </summary>
    Public Function EncryptData(ByVal plaintext As String) As String
        Dim data() As Byte = Encoding.UTF8.GetBytes(plaintext)
        Using encryptor As ICryptoTransform = _TripleDes.CreateEncryptor()
            Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' The plain text of Base64 text from EncryptData. "" stays "": no ClaveIni is stored until a
    ''' first password is set, and TripleDES throws on empty input.
    ''' </summary>
    Public Function DecryptData(ByVal encryptedtext As String) As String
        If encryptedtext = "" Then
            Return ""
        End If
        Dim data() As Byte = Convert.FromBase64String(encryptedtext)
        Using decryptor As ICryptoTransform = _TripleDes.CreateDecryptor()
            Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function
End Class
