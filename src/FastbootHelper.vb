' Runs the fastboot, adb, update and adnl command-line tools from the Binaries folder under the
' application's startup path. It returns their stdout followed by stderr as one trimmed string.
' Fastboot calls get a "-s" device prefix whenever the shared DeviceAddress is set, so one address
' applies to every later fastboot call until it is changed. The flash variants also pass back the
' tool's exit code. IsSuccess judges a result by searching its text for keywords.
Imports System.Diagnostics
Public Class FastbootHelper

    Shared Sub New()
        ' An empty address makes BuildCommandArgs add no "-s" prefix.
        DeviceAddress = ""
    End Sub

    Public Shared Property DeviceAddress As String

    Private Shared Function BuildCommandArgs(baseCommand As String) As String
        ' For example, address "X1" and command "devices" give "-s X1 devices". Nothing and ""
        ' both leave the command unchanged.
        If Not String.IsNullOrEmpty(DeviceAddress) Then
            Return $"-s {DeviceAddress} {baseCommand}"
        End If
        Return baseCommand
    End Function

    Public Shared Function RunFastbootCommand(arguments As String) As String
        Return RunProcess("fastboot.exe", BuildCommandArgs(arguments))
    End Function

    Public Shared Function RunAdbCommand(arguments As String) As String
        Return RunProcess("adb.exe", arguments)
    End Function

    Public Shared Function RunUpdateCommand(arguments As String) As String
        Return RunProcess("update.exe", arguments)
    End Function

    Public Shared Function RunAdnlCommand(arguments As String) As String
        Return RunProcess("adnl.exe", arguments)
    End Function

    Public Shared Function RunFlashUpdateCommand(partition As String, filePath As String, ByRef exitCode As Integer) As String
        Return RunProcessWithExitCode("update.exe", $"partition {partition} ""{filePath}""", exitCode)
    End Function

    Public Shared Function RunFlashFastbootCommand(partition As String, filePath As String, ByRef exitCode As Integer) As String
        ' The file path is quoted so paths with spaces stay one argument.
        Return RunProcessWithExitCode("fastboot.exe", BuildCommandArgs($"flash {partition} ""{filePath}"""), exitCode)
    End Function

    Public Shared Function RunFlashAdnlCommand(partition As String, filePath As String, ByRef exitCode As Integer) As String
        ' The quotes wrap the flag together with the path, so adnl receives "-f path" as a single
        ' argument.
        Return RunProcessWithExitCode("adnl.exe", $"partition -p {partition} ""-f {filePath}""", exitCode)
    End Function

    Private Shared Function RunProcess(fileName As String, arguments As String) As String
        Try
            Dim psi As New ProcessStartInfo With {
                .FileName = Application.StartupPath & "\Binaries\" & fileName,
                .Arguments = arguments,
                .RedirectStandardOutput = True,
                .RedirectStandardError = True,
                .UseShellExecute = False,
                .CreateNoWindow = True
            }
            Using proc As Process = Process.Start(psi)
                ' stderr is read while stdout is, so a tool that fills one pipe does not block. All
                ' stdout comes before all stderr, so the two streams are not interleaved in time
                ' order.
                Dim errorText = proc.StandardError.ReadToEndAsync()
                Dim output As String = proc.StandardOutput.ReadToEnd() & errorText.Result
                ' Both streams have already hit end of file here. Waiting makes sure the process
                ' has exited before the result is returned or ExitCode is read.
                proc.WaitForExit()
                Return output.Trim()
            End Using
        Catch ex As Exception
            ' Failures such as a missing executable come back as text starting with "Error: "
            ' rather than as an exception.
            Return "Error: " & ex.Message
        End Try
    End Function

    Private Shared Function RunProcessWithExitCode(fileName As String, arguments As String, ByRef exitCode As Integer) As String
        Try
            Dim psi As New ProcessStartInfo With {
                .FileName = Application.StartupPath & "\Binaries\" & fileName,
                .Arguments = arguments,
                .RedirectStandardOutput = True,
                .RedirectStandardError = True,
                .UseShellExecute = False,
                .CreateNoWindow = True
            }
            Using proc As Process = Process.Start(psi)
                Dim errorText = proc.StandardError.ReadToEndAsync()
                Dim output As String = proc.StandardOutput.ReadToEnd() & errorText.Result
                proc.WaitForExit()
                exitCode = proc.ExitCode
                Return output.Trim()
            End Using
        Catch ex As Exception
            ' -1 stands for a process that could not be started or read, since no real exit code
            ' exists then.
            exitCode = -1
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' This is an instance method, unlike the rest of the class. It throws if output is Nothing.
    ''' Matching is by substring on the lowercased text, so any word containing a keyword counts,
    ''' e.g. "token" matches "ok" and "report" matches "port".
    ''' </summary>
    Public Function IsSuccess(output As String) As Boolean
        output = output.ToLower()

        ' Check if any success or special condition strings are present anywhere in the output
        If output.Contains("finished") OrElse
           output.Contains("ok") OrElse
           output.Contains("unlocked") OrElse
           output.Contains("already") OrElse
           output.Contains("successful") OrElse
           output.Contains("done") OrElse
           output.Contains("success") OrElse
           output.Contains("return") OrElse
           output.Contains("completed") OrElse
           output.Contains("roothub") OrElse
           output.Contains("port") OrElse
           output.Contains("controller") Then
            Return True
        End If

        ' If none of the success strings are found, return False
        Return False
    End Function

End Class
