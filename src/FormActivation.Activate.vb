' Drives the activation form. A connectivity check sets the status labels and enables the activate
' button only when online. A click then reads the two trimmed text fields, checks the RSA
' signature of the product ID locally, and confirms the pair online. Only after both checks pass
' does it write an AES-encrypted license file, hide this form and show the main form. Status and
' log messages are written to FormMain's default instance.
Imports System.IO
Imports System.Management
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class FormActivation

    ''' <summary>
    ''' Async Sub runs without being awaited by callers. The activate button stays disabled until
    ''' this check returns True, so activation cannot start while disconnected.
    ''' </summary>
    Private Async Sub CheckConnectionStatus()
        If Await CheckGitHubConnection() Then
            lblIP.Text = GetLocalIPAddress()
            lblConnection.Text = "Connected"
            lblConnection.ForeColor = Color.Lime
            picStatus.Image = My.Resources.green_dot
            btnActivate.Enabled = True
        Else
            lblIP.Text = ""
            lblConnection.Text = "Disconnected"
            lblConnection.ForeColor = Color.Red
            picStatus.Image = My.Resources.red_dot
            btnActivate.Enabled = False
        End If
    End Sub

    Private Async Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Dim productID As String = txtProductID.Text.Trim()
        Dim signature As String = txtActivationKey.Text.Trim()

        ' Both values were trimmed above, so input made only of whitespace counts as empty here.
        If productID = "" OrElse signature = "" Then
            MessageBox.Show("Harap isi semua field.", "Peringatan", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Verifikasi menggunakan RSA
        If Not RSAHelper.VerifySignature(productID, signature) Then
            ' Reached for bad Base64 as well as a wrong signature, because VerifySignature returns
            ' False instead of throwing.
            MessageBox.Show("Aktivasi gagal! Signature tidak valid.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FormMain.lblLicenseStatus.Text = "License: Invalid"
            FormMain.txtLogs.AppendText("Signature RSA tidak valid." & Environment.NewLine)
            Exit Sub
        End If

        ' Lanjutkan pengecekan online
        Dim isValid = Await IsHardwareIDRegisteredOnline(signature, productID)

        ' The online lookup runs only after local signature verification has passed, using the
        ' same signature and product ID.
        If isValid Then
            Try
                ' === Simpan ke file lisensi ===
                Dim folder As String = Path.GetDirectoryName(LicensePath)
                ' The license folder is created when needed so that WriteAllText does not fail on
                ' a first activation.
                If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)

                ' The file holds the signature passed through AESHelper.Encrypt with the product
                ' ID as its second argument. The product ID is not written as separate text here.
                Dim encrypted = AESHelper.Encrypt(signature, productID)
                File.WriteAllText(LicensePath, encrypted)

                MessageBox.Show("Aktivasi berhasil!", "Sukses", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FormMain.lblLicenseStatus.Text = "License: Activated"
                FormMain.txtLogs.AppendText("Lisensi berhasil diverifikasi dan disimpan." & Environment.NewLine)
                ' Hide keeps this form instance alive rather than disposing it.
                Me.Hide()
                FormMain.Show()
            Catch ex As Exception
                ' Covers folder creation, encryption and the file write. FormMain's license label
                ' is left unchanged on this path.
                MessageBox.Show("Gagal menyimpan lisensi: " & ex.Message)
            End Try
        Else
            MessageBox.Show("Aktivasi gagal! Kode tidak ditemukan di database.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FormMain.lblLicenseStatus.Text = "License: Invalid"
            FormMain.txtLogs.AppendText("License tidak ditemukan di GitHub. Hubungi developer." & Environment.NewLine)
        End If
    End Sub
End Class
