' Encrypts and decrypts strings with AES in CBC mode with PKCS7 padding, deriving both the key and
' the IV from a SHA-256 hash of the hwid string. Encrypt returns the ciphertext as Base64, and
' Decrypt reverses that. Because the key and IV depend only on hwid, the same text and hwid always
' give the same ciphertext. Text must be decrypted with the same hwid string it was encrypted
' with.
Imports System.Security.Cryptography
Imports System.Text

Public Class AESHelper

    Private Shared Sub GenerateKeyIV(hwid As String, ByRef key As Byte(), ByRef iv As Byte())
        Using sha As SHA256 = SHA256.Create()
            Dim hashed As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(hwid))
            key = New Byte(31) {}
            iv = New Byte(15) {}
            Array.Copy(hashed, 0, key, 0, 32)
            ' The IV is hash bytes 16 to 31, so it repeats the key's last 16 bytes.
            Array.Copy(hashed, 16, iv, 0, 16)
        End Using
    End Sub

    Public Shared Function Encrypt(text As String, hwid As String) As String
        Dim key() As Byte = Nothing
        Dim iv() As Byte = Nothing
        GenerateKeyIV(hwid, key, iv)

        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = key
            aesAlg.IV = iv
            aesAlg.Mode = CipherMode.CBC
            aesAlg.Padding = PaddingMode.PKCS7

            Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor()
            Dim input() As Byte = Encoding.UTF8.GetBytes(text)
            Dim output() As Byte = encryptor.TransformFinalBlock(input, 0, input.Length)

            Return Convert.ToBase64String(output)
        End Using
    End Function

    Public Shared Function Decrypt(cipherText As String, hwid As String) As String
        Dim key() As Byte = Nothing
        Dim iv() As Byte = Nothing
        GenerateKeyIV(hwid, key, iv)

        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = key
            aesAlg.IV = iv
            aesAlg.Mode = CipherMode.CBC
            aesAlg.Padding = PaddingMode.PKCS7

            Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor()
            ' Text that is not valid Base64 throws here. A wrong hwid usually fails the padding
            ' check in the next line with an exception.
            Dim input() As Byte = Convert.FromBase64String(cipherText)
            Dim output() As Byte = decryptor.TransformFinalBlock(input, 0, input.Length)

            Return Encoding.UTF8.GetString(output)
        End Using
    End Function

End Class
