' Stand-in for the device tools that TelleTo runs from Binaries (update.exe, fastboot.exe,
' adnl.exe, adb.exe; aapt.exe hands on to Debian's aapt) and for one simulated Android TV box. It tells which tool it is by its own file name
' and keeps the box in device.txt beside it (made with defaults when missing), so a try can
' detach the box or change its slot by editing that file. Answers go to stdout, getvar answers
' to stderr as fastboot prints them; exit code 0 on success, 1 on failure.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.IO.Compression
Imports System.Linq
Imports System.Net
Imports System.Reflection

Module Program

    ' Started as StartupPath & "\Binaries\fastboot.exe", its path may hold backslashes under Mono.
    Private ReadOnly Self As String = Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
    Private ReadOnly StatePath As String = Path.Combine(Path.GetDirectoryName(Self), "device.txt")

    Private ReadOnly Defaults As String() = {
        "serial=TT2025A0001", "product=p281", "attached=yes", "unlocked=no", "secure=yes",
        "version-bootloader=01.01.250101", "current-slot=a", "ro.product.model=TT Box",
        "ro.product.brand=TelleTo", "ro.build.version.release=11", "ro.product.product.manufacturer=TelleTo",
        "ro.product.build.version.sdk=30", "adb-address=", "partitions=boot,system,vendor,super,bootloader"}

    Private state As Dictionary(Of String, String)

    Function Main(args As String()) As Integer
        state = LoadState()
        Dim tool As String = Path.GetFileNameWithoutExtension(Self).ToLowerInvariant()
        Dim rest As New List(Of String)(args)
        Select Case tool
            Case "update" : Return RunUpdate(rest)
            Case "fastboot" : Return RunFastboot(rest)
            Case "adnl" : Return RunAdnl(rest)
            Case "adb" : Return RunAdb(rest)
            Case "aapt" : Return RunAapt(rest)
        End Select
        Return Fail("unknown tool " & tool)
    End Function

    Private Function LoadState() As Dictionary(Of String, String)
        If Not File.Exists(StatePath) Then File.WriteAllLines(StatePath, Defaults)
        Dim values As New Dictionary(Of String, String)
        For Each line In File.ReadAllLines(StatePath)
            Dim idx = line.IndexOf("="c)
            If idx > 0 Then values(line.Substring(0, idx).Trim()) = line.Substring(idx + 1).Trim()
        Next
        Return values
    End Function

    Private Sub SaveState()
        File.WriteAllLines(StatePath, state.Select(Function(kv) kv.Key & "=" & kv.Value))
    End Sub

    Private Function Value(name As String) As String
        Dim v As String = Nothing
        Return If(state.TryGetValue(name, v), v, "")
    End Function

    Private ReadOnly Property Attached As Boolean
        Get
            Return Value("attached") = "yes"
        End Get
    End Property

    Private Function Fail(message As String) As Integer
        Console.WriteLine("ERROR: " & message)
        Return 1
    End Function

    Private Function Say(ParamArray lines As String()) As Integer
        For Each line In lines
            Console.WriteLine(line)
        Next
        Return 0
    End Function

    ' update.exe: scan, bulkcmd "<command>", partition <name> "<file>"
    Private Function RunUpdate(args As List(Of String)) As Integer
        If args.Count = 0 Then Return Fail("no command")
        Select Case args(0)
            Case "scan"
                If Not Attached Then Return Fail("no device found")
                Return Say("Found device " & Value("serial") & " on USB port 1")
            Case "bulkcmd"
                If Not Attached Then Return Fail("no device found")
                If args.Count < 2 Then Return Fail("bulkcmd needs a command")
                Return Say("[bulkcmd] " & String.Join(" ", args.Skip(1)), "bulkcmd success")
            Case "partition"
                If args.Count < 3 Then Return Fail("partition needs a name and a file")
                Return WriteImage(args(1), args(2))
        End Select
        Return Fail("unknown command")
    End Function

    ' fastboot.exe [-s <serial>] devices | getvar | oem | flashing | reboot | erase | flash
    Private Function RunFastboot(args As List(Of String)) As Integer
        If args.Count >= 2 AndAlso args(0) = "-s" Then
            If args(1) <> Value("serial") Then Return Fail("no device " & args(1))
            args.RemoveRange(0, 2)
        End If
        If args.Count = 0 Then Return Fail("no command")
        If args(0) = "devices" Then
            If Attached Then Console.WriteLine(Value("serial") & vbTab & "fastboot")
            Return 0
        End If
        If Not Attached Then Return Fail("no devices found")

        Dim command As String = String.Join(" ", args)
        Select Case command
            Case "oem unlock", "flashing unlock"
                state("unlocked") = "yes"
                SaveState()
                Return Say("OKAY", "Finished.")
            Case "flashing unlock_critical"
                Return Say("OKAY", "Finished.")
            Case "flashing get_unlock_ability"
                Console.Error.WriteLine("(bootloader) get_unlock_ability: " & If(Value("unlocked") = "yes", "1", "0"))
                Return Say("OKAY", "Finished.")
            ' Reboot commands only print their answers. The slot, lock state and attachment in
            ' device.txt stay as they were, whereas a real box leaves the bus while it restarts.
            Case "reboot", "reboot bootloader", "reboot fastboot"
                Return Say("Rebooting", "OKAY", "Finished.")
        End Select

        Select Case args(0)
            Case "getvar"
                Dim name = If(args.Count > 1, args(1), "")
                If Not {"unlocked", "secure", "product", "version-bootloader", "current-slot"}.Contains(name) Then
                    Console.Error.WriteLine("getvar:" & name & " FAILED (remote: 'Variable not found')")
                    Return 1
                End If
                Console.Error.WriteLine(name & ": " & Value(name))
                Console.Error.WriteLine("Finished.")
                Return 0
            ' Erase answers OKAY for any partition name and skips the partitions check that
            ' WriteImage makes; a real device refuses a partition it does not have.
            Case "erase"
                If args.Count < 2 Then Return Fail("erase needs a partition")
                Return Say("Erasing '" & args(1) & "' OKAY", "Finished.")
            Case "flash"
                If args.Count < 3 Then Return Fail("flash needs a partition and a file")
                Return WriteImage(args(1), args(2))
        End Select
        Return Fail("unknown command")
    End Function

    ' adnl.exe: devices, disk_initial, partition -p <name> "-f <file>"
    Private Function RunAdnl(args As List(Of String)) As Integer
        If args.Count = 0 Then Return Fail("no command")
        If args(0) = "devices" Then
            If Attached Then Console.WriteLine(Value("serial") & vbTab & "adnl")
            Return 0
        End If
        If Not Attached Then Return Fail("no devices found")
        Select Case args(0)
            Case "disk_initial"
                Return Say("Disk initial OKAY")
            Case "partition"
                If args.Count < 4 OrElse args(1) <> "-p" OrElse Not args(3).StartsWith("-f ") Then Return Fail("usage: partition -p <name> ""-f <file>""")
                Return WriteImage(args(2), args(3).Substring(3))
        End Select
        Return Fail("unknown command")
    End Function

    ' adb.exe: connect, disconnect, devices, tcpip, usb, shell getprop, install -r
    Private Function RunAdb(args As List(Of String)) As Integer
        If args.Count = 0 Then Return Fail("no command")
        Select Case args(0)
            Case "connect"
                Dim target = If(args.Count > 1, args(1), "")
                Try
                    ' Connect only resolves the host part of the address and opens no socket, so
                    ' any resolvable name counts as connected, unlike adb, which needs a device
                    ' answering on that port.
                    Dns.GetHostAddresses(target.Split(":"c)(0))
                Catch ex As Exception
                    Console.WriteLine($"failed to connect to '{target}': {ex.Message}")
                    Return 1
                End Try
                state("adb-address") = target
                SaveState()
                Return Say("connected to " & target)
            Case "disconnect"
                state("adb-address") = ""
                SaveState()
                Return Say("disconnected everything")
            Case "devices"
                Console.WriteLine("List of devices attached")
                ' Only the address saved by connect is listed; unlike adb, a box attached over USB
                ' is never listed here.
                If Value("adb-address") <> "" Then Console.WriteLine(Value("adb-address") & vbTab & "device")
                Return 0
        End Select
        If Not Attached Then Return Fail("no devices/emulators found")
        Select Case args(0)
            Case "tcpip"
                Return Say("restarting in TCP mode port: " & If(args.Count > 1, args(1), ""))
            Case "usb"
                Return Say("restarting in USB mode")
            Case "shell"
                If args.Count < 3 OrElse args(1) <> "getprop" Then Return Fail("only getprop is known")
                ' Only ro.serialno and other ro.* names get an answer, taken from device.txt; any
                ' other property prints an empty line, whatever a real device holds.
                Return Say(If(args(2) = "ro.serialno", Value("serial"), If(args(2).StartsWith("ro."), Value(args(2)), "")))
            Case "install"
                ' An APK is a zip archive: anything that does not open as one is refused.
                Try
                    ' Install checks only that the file opens as a non-empty zip, while a real
                    ' device also refuses an unsigned or unparsable package; the -r flag is
                    ' ignored.
                    Using zip As New ZipArchive(File.OpenRead(args.Last()))
                        If zip.Entries.Count = 0 Then Return Say("Failure [INSTALL_PARSE_FAILED_NOT_APK]")
                    End Using
                Catch ex As Exception
                    Return Say("Failure [INSTALL_PARSE_FAILED_NOT_APK]")
                End Try
                Return Say("Performing Streamed Install", "Success")
        End Select
        Return Fail("unknown command")
    End Function

    ' aapt.exe: dump badging "<apk>", handed on to Debian's aapt
    Private Function RunAapt(args As List(Of String)) As Integer
        If args.Count <> 3 OrElse args(0) <> "dump" OrElse args(1) <> "badging" Then Return Fail("only dump badging is known")
        Dim psi As New ProcessStartInfo("aapt", "dump badging """ & args(2) & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using proc = Process.Start(psi)
            Dim errorText = proc.StandardError.ReadToEndAsync()
            Console.Write(proc.StandardOutput.ReadToEnd())
            Console.Error.Write(errorText.Result)
            proc.WaitForExit()
            Return proc.ExitCode
        End Using
    End Function

    ' Sends an image file to a partition of the attached box. The box writes only to the partitions
    ' it has (a slot suffix _a or _b aside): any other is sent, then refused, as a device does.
    Private Function WriteImage(partition As String, file As String) As Integer
        If Not Attached Then Return Fail("no devices found")
        If Not IO.File.Exists(file) Then Return Fail("cannot load image for " & partition)
        Dim size As Long = New FileInfo(file).Length
        Console.WriteLine($"Sending '{partition}' ({size} bytes) OKAY")
        Dim name = If(partition.EndsWith("_a") OrElse partition.EndsWith("_b"), partition.Substring(0, partition.Length - 2), partition)
        If Not Value("partitions").Split(","c).Contains(name) Then Return Fail($"Writing '{partition}' FAILED (remote: 'partition not found')")
        Return Say($"Writing '{partition}' OKAY", "Finished.")
    End Function

End Module
