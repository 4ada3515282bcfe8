Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json.Linq
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
Imports System.Management
Imports System.Media
Imports Microsoft.VisualBasic.Logging

Partial Public Class FormMain

    ''' <summary>
    ''' Runs in order: licence gate, grid and header check box setup, folder lists, USB detection,
    ''' saved IP, APK list, and finally the status upload; being Async Sub, the Await near the end
    ''' hands control back to the message loop, so the form stays responsive while the upload waits.
    ''' </summary>
    Private Async Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' =============================
        ' STATIC SOUND EFFECT FOR UI
        ' =============================
        AddClickSoundToControls(Me)
        ' Tambahkan efek suara klik pada kolom checkbox header di setiap DataGridView
        AddClickSoundToGridCheckBox(Me.DataGridView1)
        AddClickSoundToGridCheckBox(Me.DataGridView2)
        AddClickSoundToGridCheckBox(Me.DataGridView3)
        AddClickSoundToGridCheckBox(Me.DataGridView4)

        Dim appTitle As String = My.Application.Info.Title
        Dim appVersion As String = My.Application.Info.Version.ToString()

        ' Update judul form
        Me.Text = $"{appTitle} v{appVersion}"

        ' IsLicenseValidOffline decrypts Config\license.dat with this machine's hardware ID and
        ' verifies the RSA signature inside; a missing file or any exception counts as unlicensed.
        If Not IsLicenseValidOffline() Then
            Dim frm As New FormActivation()
            Me.Hide() ' Sembunyikan form utama sementara
            ' ShowDialog blocks until the activation form closes, so the second check below sees
            ' whatever licence file activation wrote.
            frm.ShowDialog()

            ' Setelah aktivasi selesai, cek ulang lisensi
            If Not IsLicenseValidOffline() Then
                ' Masih tidak valid? Tutup aplikasi
                MessageBox.Show("Aplikasi akan ditutup karena belum diaktivasi.", "Lisensi Tidak Valid", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                ' Application.Exit does not end this method by itself; without Exit Sub the grid,
                ' folder and USB setup below would still run on an unlicensed start.
                Exit Sub
            End If

            ' Jika valid -> lanjut jalan
        End If

        ' Pastikan langsung valid saat aplikasi dibuka
        SetLicenseStatus("Activated")
        ' Reached only after a licence check passed, either directly or after activation.
        txtLogs.AppendText("Lisensi valid dan berhasil ditampilkan saat startup." & Environment.NewLine)

        ' =============================
        ' SETUP KOLOM DATAGRIDVIEW
        ' =============================
        SetupDataGridViewColumns(DataGridView1) ' Update
        SetupDataGridViewColumns(DataGridView2) ' Fastboot
        SetupDataGridViewColumns(DataGridView3) ' Adnl
        ' Every grid, including the APK grid, must gain a column at index 1 here, because each
        ' HeaderCheckboxManager below reads grid.Columns(1) in its constructor and would throw
        ' otherwise.
        SetupDataGridView(DataGridView4)        ' Apk

        ' =============================
        ' INISIALISASI HEADER CHECKBOX
        ' =============================
        headerCheckBoxUpdate = New HeaderCheckboxManager(DataGridView1, 1, "")
        ' Passing "" blanks the header caption so only the check box shows in that header cell.
        headerCheckBoxFastboot = New HeaderCheckboxManager(DataGridView2, 1, "")
        headerCheckBoxAdnl = New HeaderCheckboxManager(DataGridView3, 1, "")
        headerCheckBoxApk = New HeaderCheckboxManager(DataGridView4, 1, "")

        ' =============================
        ' LOAD COMBOBOX FOLDER
        ' =============================
        LoadComboBoxFolder(cmbUpdate, "Firmware\update")
        LoadComboBoxFolder(cmbFastboot, "Firmware\fastboot")
        LoadComboBoxFolder(cmbAdnl, "Firmware\adnl")

        ' =============================
        ' START USB DETECTION
        ' =============================
        StartUSBDetection()

        ' =============================
        ' LOAD DEFAULT IP ADDRESS (config)
        ' =============================
        LoadIPFromConfig()

        ' =============================
        ' LOAD LIST APK
        ' =============================
        LoadAPKList()

        ' =============================
        ' ASYNC REQUIREMENTS
        ' =============================
        Await Task.Delay(2000)

        ' "ONLINE" becomes the status field of the appended log line; any failure inside the
        ' upload is swallowed, so startup never stops here.
        Await UploadClientLogToGitHub("ONLINE")

    End Sub

    ' Kirim catatan status klien ke file log di GitHub
    Private Async Function UploadClientLogToGitHub(status As String) As Task
        Try
            ' Reads Config\github_token.dat; if that file is missing the exception drops to the
            ' empty Catch and nothing is uploaded.
            Dim token As String = LoadGitHubToken()
            Dim client As New HttpClient()
            client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("token", token)
            ' The GitHub API rejects requests that carry no User-Agent header.
            client.DefaultRequestHeaders.UserAgent.TryParseAdd("VALTATROLoggerBot")

            ' Same hardware ID the licence check uses, so log entries can be matched to licences.
            Dim hardwareID As String = GetHardwareID()
            ' Empty string when no active non-loopback interface has an IPv4 address.
            Dim localIP As String = GetLocalIPAddress()
            Dim machineName As String = Environment.MachineName
            Dim timestamp As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            ' "N" format gives 32 hex digits without hyphens; the first 6 form a short tag that is
            ' new on every call.
            Dim sessionID As String = Guid.NewGuid().ToString("N").Substring(0, 6)
            Dim osName As String = My.Computer.Info.OSFullName

            ' Format: HardwareID | IP | Komputer | OS | Waktu | Status | Sesi
            Dim logLine As String = hardwareID & " | " & localIP & " | " & machineName & " | " & osName & " | " & timestamp & " | " & status & " | " & sessionID & vbCrLf

            Dim url As String = My.Settings.GitHubApiUrl & "/repos/example-user/example-repo/contents/client_logs.txt"
            ' The contents API answers with JSON holding the file as base64 plus its blob sha; a
            ' failure status such as 404 for a missing file leaves sha and content empty, so the
            ' PUT below creates the file.
            Dim response As HttpResponseMessage = Await client.GetAsync(url)

            Dim sha As String = ""
            Dim existingContent As String = ""

            ' Ambil isi log lama jika file sudah ada
            If response.IsSuccessStatusCode Then
                Dim json As String = Await response.Content.ReadAsStringAsync()
                Dim parsed As JObject = JObject.Parse(json)
                ' The API wraps base64 content across lines; the line breaks are stripped before
                ' decoding.
                Dim contentEncoded As String = parsed("content").ToString().Replace(vbLf, "").Replace(vbCr, "")
                ' Di atas 1 MB content kosong; isi lengkapnya ada di blob (git_url)
                If contentEncoded = "" Then contentEncoded = JObject.Parse(Await client.GetStringAsync(parsed("git_url").ToString()))("content").ToString().Replace(vbLf, "").Replace(vbCr, "")
                ' The sha of the current blob must accompany the PUT or GitHub refuses to
                ' overwrite an existing file.
                sha = parsed("sha").ToString()
                Dim decodedBytes As Byte() = Convert.FromBase64String(contentEncoded)
                existingContent = Encoding.UTF8.GetString(decodedBytes)
            End If

            existingContent &= logLine
            ' The whole log, old lines plus the new one, is re-encoded and sent, so each upload
            ' carries the full file.
            Dim newContent As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(existingContent))

            Dim payload As New JObject()
            payload("message") = "Update client_logs.txt"
            payload("content") = newContent
            ' Left out only when the GET failed, which makes the PUT a create instead of an
            ' update.
            If sha <> "" Then
                payload("sha") = sha
            End If

            Dim httpContent As New StringContent(payload.ToString(), Encoding.UTF8, "application/json")
            ' The PUT response status is not read, so the next line runs whenever no exception is
            ' thrown.
            Await client.PutAsync(url, httpContent)

            ' Relative path, so it resolves against the current working directory rather than the
            ' program folder.
            File.AppendAllText("upload_debug.txt", logLine)
        Catch
        End Try
    End Function

    Private Async Sub txtIP_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIP.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Stops the Enter key reaching the text box, which would otherwise beep on a
            ' single-line box.
            e.SuppressKeyPress = True

            Dim ipInput As String = txtIP.Text.Trim()
            If ipInput = "" Then
                MessageBox.Show("Masukkan IP terlebih dahulu!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Accepts letters, digits, dots, colons and hyphens, so host names pass as well as
            ' IPv4 addresses.
            If Not Regex.IsMatch(ipInput, "^[A-Za-z0-9.:\-]+$") Then
                MessageBox.Show("Format IP tidak valid!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' --- Simpan IP ke config/conf.xml ---
            Dim configPath As String = Path.Combine(Application.StartupPath, "Config\conf.xml")

            ' Pastikan folder tersedia
            If Not Directory.Exists(Path.GetDirectoryName(configPath)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(configPath))
            End If

            ' Tulis IP ke conf.xml
            File.WriteAllText(configPath, ipInput)

            ' --- Lanjutkan proses koneksi ADB ---
            txtLogs.Clear()
            txtLogs.AppendText("Connecting to " & ipInput & "..." & Environment.NewLine)

            ' Clears earlier adb connections before connecting anew.
            FastbootHelper.RunAdbCommand("disconnect")
            FastbootHelper.RunAdbCommand("connect " & ipInput & ":5555")

            ' Gives adb a second to finish connecting before the device list is read.
            Await Task.Delay(1000)

            Dim result As String = FastbootHelper.RunAdbCommand("devices")
            ' adb lists each device as "serial<TAB>state"; success needs the input in the output,
            ' a "<TAB>device" state, and no "unauthorized" anywhere in the whole output.
            If result.Contains(ipInput) AndAlso result.Contains(vbTab & "device") AndAlso Not result.Contains("unauthorized") Then
                lblStatus.Text = "CONNECTED"
                lblStatus.ForeColor = Color.Lime
                txtLogs.AppendText("Device berhasil terhubung." & Environment.NewLine)
                LoadDeviceInfo()
            Else
                lblStatus.Text = "DISCONNECTED"
                lblStatus.ForeColor = Color.Red
                txtLogs.AppendText("Gagal mendeteksi device." & Environment.NewLine)
                ' Resets the device info fields so values from an earlier connection are not left
                ' showing.
                SetDeviceInfoDefault()
            End If
        End If
    End Sub

End Class
