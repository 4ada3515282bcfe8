Imports System.Reflection
Imports TelleTo

''' <summary>
''' Runs single rules in isolation: success detection, device targeting, process reading and colon
''' parsing, using reflection wherever the member is private.
''' </summary>
Public Class DeviceRulesTests

    <Fact>
    Public Sub IsSuccess_AcceptsOnlyOutputWithASuccessWord()
        Dim helper As New FastbootHelper()
        ' Output counts as success with "OKAY" or "Found device" in it; an error line and empty
        ' text do not.
        Assert.True(helper.IsSuccess("Writing 'boot' OKAY"))
        Assert.True(helper.IsSuccess("Found device on USB port 1"))
        Assert.False(helper.IsSuccess("ERROR: no devices found"))
        Assert.False(helper.IsSuccess(""))
    End Sub

    <Fact>
    Public Sub FastbootCommands_TargetTheDeviceAddressWhenOneIsSet()
        ' Starts from a freshly deleted device.txt so edits made by earlier tests do not carry
        ' over.
        UseNewDevice()
        Try
            FastbootHelper.DeviceAddress = "TT2025A0001"
            ' Carriage returns are dropped before comparing, so the check holds whether the tool
            ' ends its lines with CRLF or LF.
            Assert.Equal("Rebooting" & vbLf & "OKAY" & vbLf & "Finished.", FastbootHelper.RunFastbootCommand("reboot").Replace(vbCr, ""))
            FastbootHelper.DeviceAddress = "LAIN"
            ' An address with no matching device comes back as the tool's error text, not as an
            ' exception.
            Assert.Equal("ERROR: no device LAIN", FastbootHelper.RunFastbootCommand("reboot"))
        Finally
            ' DeviceAddress is Shared, so clearing it here keeps later tests from targeting an
            ' address.
            FastbootHelper.DeviceAddress = ""
        End Try
    End Sub

    <Fact>
    Public Sub MissingTool_AnswersWithError()
        ' RunProcess is private and Shared, hence the flags and the Nothing target; a tool absent
        ' from Binaries must give text starting "Error: " rather than throw.
        Dim run = GetType(FastbootHelper).GetMethod("RunProcess", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.StartsWith("Error: ", CStr(run.Invoke(Nothing, {"tidak-ada.exe", "devices"})))
    End Sub

    <Fact>
    Public Sub VerboseTool_IsReadToItsEnd()
        ' ls writes a line to stderr for each of 300 missing files, more than a pipe holds, while its
        ' stdout is still open.
        Directory.CreateDirectory(BinariesPath)
        File.Copy("/bin/ls", Path.Combine(BinariesPath, "ls"), True)
        ' Each argument is its index followed by 300 x's, for example "1" then 300 x's, so the 300
        ' of them make about 90,000 characters of error text.
        Dim missing = String.Join(" ", Enumerable.Range(1, 300).Select(Function(i) i & New String("x"c, 300)))
        ' A two-element array goes to RunProcess; a three-element one goes to
        ' RunProcessWithExitCode, which takes the extra argument.
        For Each args In {New Object() {"ls", missing}, New Object() {"ls", missing, 0}}
            Dim run = GetType(FastbootHelper).GetMethod(If(args.Length = 2, "RunProcess", "RunProcessWithExitCode"), BindingFlags.NonPublic Or BindingFlags.Static)
            ' Runs the call on a pool thread with a 20-second limit, so a read that blocks fails
            ' the test instead of hanging the run.
            Dim output = Task.Run(Function() CStr(run.Invoke(Nothing, args)))
            Assert.True(output.Wait(20000))
            ' The last file name has to appear, so the returned text must include stderr through
            ' to its final line.
            Assert.Contains("300" & New String("x"c, 300), output.Result)
        Next
    End Sub

    <Fact>
    Public Sub GetValueAfterColon_SplitsOnTheFirstColon()
        Using form As New FormMain()
            ' Only the first colon splits the text, so "a:b" keeps its own colon; a line with no
            ' colon or nothing after it gives "-".
            Assert.Equal("yes", CallPrivate(form, "GetValueAfterColon", "(bootloader) unlocked: yes"))
            Assert.Equal("a:b", CallPrivate(form, "GetValueAfterColon", "slot: a:b"))
            Assert.Equal("-", CallPrivate(form, "GetValueAfterColon", "tanpa titik dua"))
            Assert.Equal("-", CallPrivate(form, "GetValueAfterColon", "unlocked:"))
        End Using
    End Sub

End Class
