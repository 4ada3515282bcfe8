Imports TelleTo

Public Class ApkTabTests

    ''' <summary>
    ''' This is the folder the APK tab lists; NewApkTab rebuilds it so every test starts from the
    ''' same two files.
    ''' </summary>
    Private ReadOnly apkFolder As String = Path.Combine(Application.StartupPath, "Firmware\apk")

    ''' <summary>A minimal APK made by Debian's aapt from a manifest naming the package.</summary>
    Private Shared Function MakeApk(folder As String, name As String, package As String) As String
        ' A fresh GUID-named work folder keeps the manifests of separate calls apart, and -f lets
        ' aapt overwrite an APK of the same name in the target folder.
        Dim work = Path.Combine(Path.GetTempPath(), "apk-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
        Dim manifest = Path.Combine(work, "AndroidManifest.xml")
        File.WriteAllText(manifest, $"<manifest xmlns:android=""http://schemas.android.com/apk/res/android"" package=""{package}"" />")
        Dim apk = Path.Combine(folder, name)
        Using aapt = Process.Start(New ProcessStartInfo("aapt", $"package -f -M ""{manifest}"" -F ""{apk}""") With {.UseShellExecute = False})
            aapt.WaitForExit()
        End Using
        Return apk
    End Function

    Private Function NewApkTab() As FormMain
        UseNewDevice()
        ' Deleting and recreating the folder drops files left by earlier tests, such as tiga.apk
        ' or rusak.apk.
        If Directory.Exists(apkFolder) Then Directory.Delete(apkFolder, True)
        Directory.CreateDirectory(apkFolder)
        MakeApk(apkFolder, "satu.apk", "com.example.satu")
        MakeApk(apkFolder, "dua.apk", "com.example.dua")
        Dim form = NewMainForm()
        form.TabControl1.SelectedTab = form.TabPage4
        Return form
    End Function

    Private Function Listed(form As FormMain) As String()
        ' Rows become "name package" strings and are sorted, so assertions do not depend on grid
        ' order.
        Return form.DataGridView4.Rows.Cast(Of DataGridViewRow)().Select(Function(r) $"{r.Cells("colName").Value} {r.Cells("colPackage").Value}").OrderBy(Function(n) n).ToArray()
    End Function

    <Fact>
    Public Sub List_ShowsPackagesAndSizesAndRefreshReloads()
        Using form = NewApkTab()
            Assert.Equal({"dua.apk com.example.dua", "satu.apk com.example.satu"}, Listed(form))
            ' Every size cell ends in " KB", whatever the file's length.
            Assert.All(form.DataGridView4.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.EndsWith(" KB", CStr(r.Cells("colSize").Value)))

            MakeApk(apkFolder, "tiga.apk", "com.example.tiga")
            CallPrivate(form, "btnRefreshApk_Click", form.btnRefreshApk, EventArgs.Empty)
            ' Refresh reloads from disk, so the new tiga.apk makes three rows.
            Assert.Equal(3, form.DataGridView4.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Add_CopiesChosenFilesAndSkipsOnesAlreadyThere()
        Using form = NewApkTab()
            Dim chosen = Path.Combine(Path.GetTempPath(), "pilih-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(chosen)
            ' The second file shares the name satu.apk with one already in the folder but carries
            ' another package name.
            Dim files = {MakeApk(chosen, "baru.apk", "com.example.baru"), MakeApk(chosen, "satu.apk", "com.example.lain")}

            ' Picks the two files in the file dialog, as a person would, and presses Open.
            AnswerModals(Sub() CallPrivate(form, "btnAddApk_Click", form.btnAddApk, EventArgs.Empty),
                         Sub(dialog)
                             Dim controls = AllControls(dialog)
                             ' The dialog's editable combo box takes several files at once as
                             ' quoted paths separated by spaces.
                             controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = String.Join(" ", files.Select(Function(f) """" & f & """"))
                             controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                         End Sub)

            ' Only baru.apk is copied: the chosen satu.apk is skipped, so the listed satu.apk
            ' keeps com.example.satu.
            Assert.Contains("Total file APK loaded: 1", form.txtLogs.Text)
            Assert.Equal({"baru.apk com.example.baru", "dua.apk com.example.dua", "satu.apk com.example.satu"}, Listed(form))
        End Using
    End Sub

    <Fact>
    Public Sub Remove_DeletesTheTickedFiles()
        Using form = NewApkTab()
            form.DataGridView4.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("colName").Value) = "dua.apk").Cells("colCheck").Value = True
            ' Removing a ticked row deletes its file and reloads the list without it.
            CallPrivate(form, "btnRemoveApk_Click", form.btnRemoveApk, EventArgs.Empty)
            Assert.False(File.Exists(Path.Combine(apkFolder, "dua.apk")))
            Assert.Equal({"satu.apk com.example.satu"}, Listed(form))
        End Using
    End Sub

    <Fact>
    Public Sub Install_MarksEachTickedApkAndSavesLog()
        Dim started = DateTime.Now
        Using form = NewApkTab()
            ' A text file with an .apk name is not a zip, so its install fails; LoadAPKList then
            ' lists it beside the two real ones.
            File.WriteAllText(Path.Combine(apkFolder, "rusak.apk"), "bukan apk")
            CallPrivate(form, "LoadAPKList")
            For Each row As DataGridViewRow In form.DataGridView4.Rows
                row.Cells("colCheck").Value = True
            Next
            ' Every cell of the grid changes on the thread of the window, which has its handle as when shown.
            Assert.NotEqual(IntPtr.Zero, form.Handle)
            Dim uiThread = Threading.Thread.CurrentThread
            Dim changedElsewhere = 0
            ' The handler counts every cell change raised off the window's thread, because the
            ' install must send all its grid updates back to that thread.
            AddHandler form.DataGridView4.CellValueChanged, Sub() If Threading.Thread.CurrentThread IsNot uiThread Then changedElsewhere += 1
            CallPrivate(form, "btnInstallApk_Click", form.btnInstallApk, EventArgs.Empty)
            ' The install runs apart from the click and re-enables the button when done, and
            ' PumpUntil waits for that for up to 60 seconds.
            Assert.True(PumpUntil(Function() form.btnInstallApk.Enabled, 60000))
            Assert.Equal(0, changedElsewhere)

            Dim rows = form.DataGridView4.Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CStr(r.Cells("colName").Value))
            Assert.Equal(100, CInt(rows("satu.apk").Cells("colProgress").Value))
            Assert.EndsWith("s", CStr(rows("satu.apk").Cells("colEst").Value))
            Assert.Equal("FAILED", CStr(rows("rusak.apk").Cells("colEst").Value))
            Assert.Contains("Install satu.apk ..... Success", form.txtLogs.Text)
            ' The apk log saved by this run lists the failed file.
            Assert.Contains("FAILED: rusak.apk", File.ReadAllText(Assert.Single(NewLogs("log-apk-", started))))
        End Using
    End Sub

    <Fact>
    Public Sub InstallAndFlashLogs_HoldOnlyTheirOwnRun()
        UseFirmware("update", "boot.img")
        Dim started = DateTime.Now
        Using form = NewApkTab()
            ' A flash before the install must not leak into the install's log, which holds only
            ' the one SUCCESS line.
            FlashFirstUpdateRow(form)
            form.DataGridView4.Rows(0).Cells("colCheck").Value = True
            CallPrivate(form, "btnInstallApk_Click", form.btnInstallApk, EventArgs.Empty)
            Assert.True(PumpUntil(Function() form.btnInstallApk.Enabled, 60000))
            Dim installed = File.ReadAllLines(Assert.Single(NewLogs("log-apk-", started)))
            Assert.Equal({"SUCCESS: " & CStr(form.DataGridView4.Rows(0).Cells("colName").Value)}, installed)

            FlashFirstUpdateRow(form)
            ' Two update logs may be new by now, and the one written last belongs to the second
            ' flash.
            Dim flashed = NewLogs("log-update-", started).OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
            ' That flash log must not carry the install's SUCCESS: line.
            Assert.DoesNotContain("SUCCESS:", File.ReadAllText(flashed))
        End Using
    End Sub

    <Fact>
    Public Sub ModeToggle_SwitchesAdbBetweenUsbAndWifi()
        Using form = NewApkTab()
            ' Turning the toggle off switches adb to USB and turning it on restarts it on TCP port
            ' 5555, with each answer written to the log.
            form.togMode.Checked = False
            Assert.Contains("restarting in USB mode", form.txtLogs.Text)
            form.togMode.Checked = True
            Assert.Contains("restarting in TCP mode port: 5555", form.txtLogs.Text)
        End Using
    End Sub

    Private Sub PressEnter(form As FormMain, ip As String)
        form.txtIP.Text = ip
        form.lblStatus.Text = ""
        ' lblStatus is cleared first so that a later non-empty value shows the answer to this
        ' Enter.
        CallPrivate(form, "txtIP_KeyDown", form.txtIP, New KeyEventArgs(Keys.Return))
    End Sub

    <Fact>
    Public Sub IpBox_WarnsOnEmptyOrMalformedIp()
        Using form = NewApkTab()
            Assert.Equal({"Masukkan IP terlebih dahulu!"}, AnswerModals(Sub() PressEnter(form, " ")))
            ' An address with a /24 suffix is refused as malformed.
            Assert.Equal({"Format IP tidak valid!"}, AnswerModals(Sub() PressEnter(form, "10.0.0.1/24")))
        End Using
    End Sub

    <Fact>
    Public Sub IpBox_ConnectsSavesIpAndFillsDeviceInfo()
        Using form = NewApkTab()
            PressEnter(form, "127.0.0.1")
            Assert.True(PumpUntil(Function() form.lblStatus.Text <> ""))
            Assert.Equal("CONNECTED", form.lblStatus.Text)
            Assert.Equal({"TT Box", "TelleTo", "11", "TelleTo", "TT2025A0001", "30"},
                         {form.lblModel.Text, form.lblProduct.Text, form.lblVersion.Text, form.lblManufacturer.Text, form.lblSerialNo.Text, form.lblSdk.Text})
        End Using
        ' A new form reads the saved IP back, so the address carries over between windows.
        Using again = NewMainForm()
            Assert.Equal("127.0.0.1", again.txtIP.Text)
        End Using
    End Sub

    <Fact>
    Public Sub IpBox_UnresolvableHostReadsDisconnected()
        Using form = NewApkTab()
            ' Names under .invalid never resolve, so the connect fails.
            PressEnter(form, "tidak.ada.invalid")
            Assert.True(PumpUntil(Function() form.lblStatus.Text <> ""))
            Assert.Equal("DISCONNECTED", form.lblStatus.Text)
            ' A failed connect leaves the info labels at "-".
            Assert.Equal("-", form.lblModel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub GetPackageName_IsEmptyForAFileAaptRejects()
        UseNewDevice()
        Dim bad = Path.Combine(Path.GetTempPath(), "rusak-" & Guid.NewGuid().ToString("N") & ".apk")
        File.WriteAllText(bad, "bukan apk")
        Using form As New FormMain()
            ' GetPackageName gives an empty string rather than an exception when aapt refuses the
            ' file.
            Assert.Equal("", CallPrivate(form, "GetPackageName", bad))
        End Using
    End Sub

End Class
