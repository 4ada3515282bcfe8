Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq

Partial Module modGlobalLicense

    ''' <summary>
    ''' Checks licensing against a valid_keys.txt file held in a GitHub repository, read through the
    ''' GitHub contents API with a token from LoadGitHubToken and the base URL in
    ''' My.Settings.GitHubApiUrl. IsLicenseValid only tests whether the file can be fetched.
    ''' IsHardwareIDRegisteredOnline downloads it and searches for an exact "hardware = key" line.
    ''' Both return False on any exception instead of throwing.
    ''' </summary>
    Public Async Function IsLicenseValid() As Task(Of Boolean)
        Try
            ' STEP 1: Cek apakah file token tersedia
            Dim tokenPath As String = Path.Combine(Application.StartupPath, "Config", "github_token.dat")
            ' With no token file, False comes back before any network request is made.
            If Not File.Exists(tokenPath) Then Return False

            ' STEP 2: Ambil token dari file secure
            Dim githubToken As String = LoadGitHubToken()
            ' This sets the TLS protocol for the whole process, not just this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim url As String = My.Settings.GitHubApiUrl & "/repos/example-user/example-repo/contents/valid_keys.txt"
            Using client As New HttpClient()
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("token", githubToken)
                ' GitHub's API needs a User-Agent header, and TryParseAdd does not throw on a bad
                ' value.
                client.DefaultRequestHeaders.UserAgent.TryParseAdd("VALTATROValidatorBot")

                ' STEP 3: Valid jika database lisensi dapat diakses
                Dim response As HttpResponseMessage = Await client.GetAsync(url)
                ' Only the HTTP status decides the result, so any 2xx response counts as valid
                ' without reading the file.
                Return response.IsSuccessStatusCode
            End Using
        Catch
            Return False
        End Try
    End Function


    ' Fungsi untuk mengecek apakah HardwareID terdaftar dalam daftar lisensi online
    Public Async Function IsHardwareIDRegisteredOnline(licenseKey As String, hardwareID As String) As Task(Of Boolean)
        Try
            ' Any failure loading the token falls through to the Catch and returns False.
            Dim token As String = LoadGitHubToken()

            Using client As New HttpClient()
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("token", token)
                client.DefaultRequestHeaders.UserAgent.TryParseAdd("VALTATROValidatorBot")

                Dim response = Await client.GetAsync(My.Settings.GitHubApiUrl & "/repos/example-user/example-repo/contents/valid_keys.txt")
                If Not response.IsSuccessStatusCode Then Return False

                Dim json = Await response.Content.ReadAsStringAsync()
                Dim parsed = JObject.Parse(json)
                Dim contentEncoded = parsed("content").ToString()
                ' The contents API returns the file base64-encoded with line breaks, which must be
                ' removed before decoding.
                Dim decodedBytes = Convert.FromBase64String(contentEncoded.Replace(vbLf, "").Replace(vbCr, ""))
                Dim decodedContent = Encoding.UTF8.GetString(decodedBytes)

                Dim lines = decodedContent.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)

                ' Format: HardwareID = LicenseKey
                Dim expectedLine = $"{hardwareID} = {licenseKey}"

                For Each line In lines
                    ' Trim only strips whitespace at the ends of the file line, not around "=".
                    If line.Trim() = expectedLine Then
                        Return True
                    End If
                Next

                Return False
            End Using
        Catch
            Return False
        End Try
    End Function

End Module
