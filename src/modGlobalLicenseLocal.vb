Imports System.IO
Imports System.Net.Http
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text

Partial Module modGlobalLicense

    ' File lisensi: terenkripsi AES dengan HardwareID, berisi signature RSA dari HardwareID
    Public ReadOnly Property LicensePath As String
        Get
            Return Path.Combine(Application.StartupPath, "Config", "license.dat")
        End Get
    End Property

    Public Function LoadGitHubToken() As String
        Return File.ReadAllText(Path.Combine(Application.StartupPath, "Config", "github_token.dat")).Trim()
    End Function

    ''' <summary>
    ''' SHA-256 of the machine name and the MAC address of the first network interface that is up
    ''' and not loopback, as upper-case hex. WMI is not used, so it also works under Mono.
    ''' </summary>
    Public Function GetHardwareID() As String
        Dim mac As String = ""
        For Each nic In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                mac = nic.GetPhysicalAddress().ToString()
                Exit For
            End If
        Next

        Using sha As SHA256 = SHA256.Create()
            Dim hashed As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName & "|" & mac))
            Return BitConverter.ToString(hashed).Replace("-", "")
        End Using
    End Function

    ' Alamat IPv4 pertama dari network interface yang aktif (bukan loopback)
    Public Function GetLocalIPAddress() As String
        For Each nic In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus <> OperationalStatus.Up OrElse nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
            For Each address In nic.GetIPProperties().UnicastAddresses
                If address.Address.AddressFamily = AddressFamily.InterNetwork Then Return address.Address.ToString()
            Next
        Next
        Return ""
    End Function

    ' Cek apakah GitHub API dapat dihubungi
    Public Async Function CheckGitHubConnection() As Task(Of Boolean)
        Try
            Using client As New HttpClient()
                client.DefaultRequestHeaders.UserAgent.TryParseAdd("TelleTo")
                Dim response As HttpResponseMessage = Await client.GetAsync(My.Settings.GitHubApiUrl)
                Return response.IsSuccessStatusCode
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The licence file must decrypt with this machine's hardware ID to an RSA signature of that
    ''' same ID. A missing file or any failure counts as no licence.
    ''' </summary>
    Public Function IsLicenseValidOffline() As Boolean
        Try
            If Not File.Exists(LicensePath) Then Return False
            Dim hardwareID As String = GetHardwareID()
            Dim signature As String = AESHelper.Decrypt(File.ReadAllText(LicensePath), hardwareID)
            Return RSAHelper.VerifySignature(hardwareID, signature)
        Catch
            Return False
        End Try
    End Function

End Module
