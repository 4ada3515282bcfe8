' Stand-in for the GitHub contents API that TelleTo calls, listening on the loopback address given
' on its command line (for example http://127.0.0.1:8765/). It serves only what the code calls:
' GET / (the API's root), GET and PUT /repos/<owner>/<repo>/contents/<file>, keeping the files
' in memory, and GET /repos/<owner>/<repo>/git/blobs/<sha> for a file too large to come inline.
' The licence database valid_keys.txt is never served nor stored, so the online licence check
' always refuses.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Program

    Private ReadOnly files As New Dictionary(Of String, Byte())

    Sub Main(args As String())
        Using listener As New HttpListener()
            listener.Prefixes.Add(args(0))
            listener.Start()
            Console.WriteLine("GitHub API stand-in on " & args(0))
            While True
                Dim context = listener.GetContext()
                Try
                    Answer(context)
                Catch ex As Exception
                    Reply(context, 500, New JObject(New JProperty("message", ex.Message)))
                End Try
            End While
        End Using
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request = context.Request
        Dim path As String = request.Url.AbsolutePath
        If path = "/" AndAlso request.HttpMethod = "GET" Then
            Reply(context, 200, New JObject())
            Return
        End If

        Dim parts = path.Trim("/"c).Split("/"c)
        If parts.Length = 6 AndAlso parts(0) = "repos" AndAlso parts(3) = "git" AndAlso parts(4) = "blobs" AndAlso request.HttpMethod = "GET" Then
            ' A blob is a stored file with that sha, served whole whatever its size.
            For Each content In files.Values
                If Sha(content) = parts(5) Then
                    Reply(context, 200, New JObject(New JProperty("content", Convert.ToBase64String(content)), New JProperty("encoding", "base64"), New JProperty("sha", parts(5))))
                    Return
                End If
            Next
            Reply(context, 404, New JObject(New JProperty("message", "Not Found")))
            Return
        End If
        If parts.Length <> 5 OrElse parts(0) <> "repos" OrElse parts(3) <> "contents" Then
            Reply(context, 404, New JObject(New JProperty("message", "Not Found")))
            Return
        End If
        Dim isLicenceDatabase As Boolean = parts(4) = "valid_keys.txt"
        Dim stored As Byte() = Nothing
        files.TryGetValue(path, stored)

        Select Case request.HttpMethod
            Case "GET"
                If isLicenceDatabase OrElse stored Is Nothing Then
                    Reply(context, 404, New JObject(New JProperty("message", "Not Found")))
                Else
                    ' Over 1 MB the API leaves content empty (encoding "none"); its blob, at git_url, holds it.
                    Dim inline As Boolean = stored.Length <= 1024 * 1024
                    Dim gitUrl As String = request.Url.GetLeftPart(UriPartial.Authority) & "/repos/" & parts(1) & "/" & parts(2) & "/git/blobs/" & Sha(stored)
                    Reply(context, 200, New JObject(New JProperty("content", If(inline, Convert.ToBase64String(stored), "")), New JProperty("encoding", If(inline, "base64", "none")),
                                                    New JProperty("sha", Sha(stored)), New JProperty("git_url", gitUrl)))
                End If
            Case "PUT"
                If isLicenceDatabase Then
                    Reply(context, 403, New JObject(New JProperty("message", "Forbidden")))
                    Return
                End If
                Dim body As JObject
                Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                    body = JObject.Parse(reader.ReadToEnd())
                End Using
                Dim givenSha As String = CStr(body("sha"))
                If stored IsNot Nothing AndAlso givenSha <> Sha(stored) Then
                    Reply(context, 409, New JObject(New JProperty("message", "sha does not match")))
                    Return
                End If
                Dim content = Convert.FromBase64String(CStr(body("content")))
                files(path) = content
                Reply(context, If(stored Is Nothing, 201, 200), New JObject(New JProperty("content", New JObject(New JProperty("sha", Sha(content))))))
            Case Else
                Reply(context, 405, New JObject(New JProperty("message", "Method Not Allowed")))
        End Select
    End Sub

    Private Function Sha(content As Byte()) As String
        Using sha1 As SHA1 = SHA1.Create()
            Return BitConverter.ToString(sha1.ComputeHash(content)).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

    Private Sub Reply(context As HttpListenerContext, status As Integer, body As JObject)
        Dim bytes = Encoding.UTF8.GetBytes(body.ToString())
        context.Response.StatusCode = status
        context.Response.ContentType = "application/json"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
