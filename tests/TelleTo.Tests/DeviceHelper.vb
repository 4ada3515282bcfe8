Imports TelleTo

''' <summary>
''' The device tools stand-in (stubs/DeviceTools) in Binaries under Application.StartupPath, which
''' under the test host is the host's folder, and firmware folders in a fresh working folder.
''' </summary>
Friend Module DeviceHelper

    Friend ReadOnly Property BinariesPath As String
        Get
            Return Path.Combine(Application.StartupPath, "Binaries")
        End Get
    End Property

    ''' <summary>Puts the stand-in tools in place with a new device (defaults: attached, locked, slot a).</summary>
    Friend Sub UseNewDevice()
        Dim built = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Binaries")
        Directory.CreateDirectory(BinariesPath)
        If Path.GetFullPath(built) <> Path.GetFullPath(BinariesPath) Then
            For Each tool In Directory.GetFiles(built, "*.exe")
                File.Copy(tool, Path.Combine(BinariesPath, Path.GetFileName(tool)), True)
            Next
        End If
        File.Delete(Path.Combine(BinariesPath, "device.txt"))
        FastbootHelper.RunFastbootCommand("devices")
    End Sub

    ''' <summary>Changes one value in the stand-in's device file, as a try would by editing it.</summary>
    Friend Sub SetDevice(name As String, value As String)
        Dim statePath = Path.Combine(BinariesPath, "device.txt")
        Dim lines = File.ReadAllLines(statePath).Where(Function(l) Not l.StartsWith(name & "=")).ToList()
        lines.Add(name & "=" & value)
        File.WriteAllLines(statePath, lines)
    End Sub

    ''' <summary>A fresh working folder holding Firmware\&lt;tab&gt;\box1 with the given images.</summary>
    Friend Sub UseFirmware(tab As String, ParamArray images As String())
        Dim work = Path.Combine(Path.GetTempPath(), "telleto-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
        Environment.CurrentDirectory = work
        ' The code names "Firmware\update": under Mono that is one folder with a backslash.
        Dim box = Path.Combine("Firmware\" & tab, "box1")
        Directory.CreateDirectory(box)
        For Each image In images
            File.WriteAllBytes(Path.Combine(box, image), New Byte(2047) {})
        Next
    End Sub

    Friend Function NewLogs(prefix As String, since As DateTime) As String()
        Dim logDir = Path.Combine(Application.StartupPath, "Log")
        If Not Directory.Exists(logDir) Then Return {}
        Return Directory.GetFiles(logDir, prefix & "*.txt").Where(Function(f) File.GetLastWriteTime(f) >= since.AddSeconds(-1)).ToArray()
    End Function

End Module
