' Verifies an RSA signature over UTF-8 text using an embedded XML public key. Loading the key also
' copies the resource to Config\public_key.xml when that file is missing.
Imports System.IO

Public Class RSAHelper

    Private Shared Function GetPublicKeyXml() As String
        Dim filePath As String = Path.Combine(Application.StartupPath, "Config", "public_key.xml")

        ' Salin ulang jika file belum ada
        If Not File.Exists(filePath) Then
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(filePath))
                File.WriteAllText(filePath, My.Resources.public_key)
            Catch ex As Exception
                ' This wrapped error is caught inside VerifySignature, which then reports the
                ' signature as invalid.
                Throw New Exception("Gagal menyalin public_key.xml dari resource: " & ex.Message)
            End Try
        End If

        ' The key is always read from the embedded resource, so changes made to the copied file
        ' have no effect here.
        Return My.Resources.public_key
    End Function

    Public Shared Function VerifySignature(data As String, signatureBase64 As String) As Boolean
        Try
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider()
            rsa.FromXmlString(GetPublicKeyXml())

            ' These are the raw UTF-8 bytes of the text. VerifyData computes the SHA-256 hash
            ' itself.
            Dim hash As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
            Dim signature As Byte() = Convert.FromBase64String(signatureBase64)

            Return rsa.VerifyData(hash, System.Security.Cryptography.CryptoConfig.MapNameToOID("SHA256"), signature)
        Catch ex As Exception
            ' Invalid Base64, unreadable key XML and a failed key copy all end here as False.
            Return False
        End Try
    End Function

End Class
