Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports TelleTo

''' <summary>
''' Runs the GitHub API stand-in (stubs/GitHubApi) on a free loopback port, with My.Settings'
''' GitHubApiUrl pointed at it, and a token file in Config while it runs.
''' </summary>
Friend Class GitHubStub
    Implements IDisposable

    ''' <summary>
    ''' The API server process; Stop kills it if it is still running.
    ''' </summary>
    Private ReadOnly server As Process
    ''' <summary>
    ''' Dispose deletes this file, so the token exists only while the server runs.
    ''' </summary>
    Private ReadOnly tokenPath As String = Path.Combine(Application.StartupPath, "Config", "github_token.dat")
    Friend ReadOnly Url As String

    Friend Sub New()
        ' Port 0 lets the system choose a free loopback port; the listener is stopped again so the
        ' server can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = Process.Start(New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GitHubApi.exe"), Url & "/") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reads and discards the server's first output line, which blocks until the server has
        ' written something, before settings and token are put in place.
        server.StandardOutput.ReadLine()
        Global.TelleTo.My.MySettings.Default("GitHubApiUrl") = Url
        Directory.CreateDirectory(Path.GetDirectoryName(tokenPath))
        File.WriteAllText(tokenPath, "token-uji" & Environment.NewLine)
    End Sub

    ''' <summary>The text of a file the stand-in holds, or Nothing.</summary>
    Friend Function Read(fileName As String) As String
        Using client As New WebClient()
            Try
                ' The contents endpoint returns the file as base64; when "content" is empty, the
                ' blob at git_url is fetched and decoded instead.
                Dim json = JObject.Parse(client.DownloadString(Url & "/repos/example-user/example-repo/contents/" & fileName))
                If CStr(json("content")) = "" Then json = JObject.Parse(client.DownloadString(CStr(json("git_url"))))
                Return Encoding.UTF8.GetString(Convert.FromBase64String(CStr(json("content"))))
            Catch ex As WebException
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>Replaces a file the stand-in holds, as another client would.</summary>
    Friend Sub Write(fileName As String, text As String)
        Using client As New WebClient()
            Dim fileUrl = Url & "/repos/example-user/example-repo/contents/" & fileName
            ' The file's current sha is read first and sent back with the PUT, because the
            ' contents API requires it to replace an existing file.
            Dim sha = JObject.Parse(client.DownloadString(fileUrl))("sha")
            client.UploadString(fileUrl, "PUT", New JObject(New JProperty("content", Convert.ToBase64String(Encoding.UTF8.GetBytes(text))), New JProperty("sha", sha)).ToString())
        End Using
    End Sub

    Friend Sub [Stop]()
        ' Kills the server only if it is still running, then waits for it to exit so its port is
        ' released.
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        ' Points the settings back at the closed loopback port and removes the token, so later
        ' tests see neither this server nor the token.
        PointApiAtThisMachine()
        File.Delete(tokenPath)
    End Sub

End Class
