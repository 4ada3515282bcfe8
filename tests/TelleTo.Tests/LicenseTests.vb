Imports System.Security.Cryptography
Imports System.Text
Imports TelleTo

Public Class LicenseTests

    ''' <summary>
    ''' Signs with a fresh 2048-bit key each time, so the signature can never come from the
    ''' program's own key.
    ''' </summary>
    Private Shared Function ForeignSignature(data As String) As String
        Using rsa As New RSACryptoServiceProvider(2048)
            Return Convert.ToBase64String(rsa.SignData(Encoding.UTF8.GetBytes(data), "SHA256"))
        End Using
    End Function

    <Fact>
    Public Sub OfflineCheck_RefusesMissingGarbledAndWronglySignedFiles()
        ' Ensures the licence folder exists so each case can write its file there.
        Directory.CreateDirectory(Path.GetDirectoryName(LicensePath))
        Try
            If File.Exists(LicensePath) Then File.Delete(LicensePath)
            ' With no licence file at all, the check returns False rather than throwing.
            Assert.False(IsLicenseValidOffline())

            File.WriteAllText(LicensePath, "bukan lisensi")
            ' Text that is not encrypted cannot be decrypted and is refused.
            Assert.False(IsLicenseValidOffline())

            ' Decrypts under this machine's ID, but holds a signature of another key.
            File.WriteAllText(LicensePath, AESHelper.Encrypt(ForeignSignature(GetHardwareID()), GetHardwareID()))
            Assert.False(IsLicenseValidOffline())
        Finally
            ' Removes the licence so later tests start without one.
            File.Delete(LicensePath)
        End Try
    End Sub

    <Fact>
    Public Sub AesHelper_DecryptsOnlyUnderTheHardwareIdItEncryptedWith()
        Dim cipher As String = AESHelper.Encrypt("signature", "HWID-A")
        Assert.Equal("signature", AESHelper.Decrypt(cipher, "HWID-A"))

        Dim other As String = Nothing
        Try
            other = AESHelper.Decrypt(cipher, "HWID-B")
        Catch ex As CryptographicException
        End Try
        Assert.NotEqual("signature", other)
    End Sub

    <Fact>
    Public Sub RsaHelper_RefusesBadSignatures()
        ' Text that is not base64 and a signature from another key are both refused without an
        ' exception.
        Assert.False(RSAHelper.VerifySignature("HWID-A", "bukan base64!"))
        Assert.False(RSAHelper.VerifySignature("HWID-A", ForeignSignature("HWID-A")))
    End Sub

End Class
