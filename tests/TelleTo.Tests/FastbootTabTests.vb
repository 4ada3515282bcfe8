Imports TelleTo

''' <summary>
''' Drives the fastboot tab of FormMain through its private handlers, against the tools in Binaries
''' and a firmware folder made for each test.
''' </summary>
Public Class FastbootTabTests

    ''' <summary>
    ''' The device and firmware have to exist before NewMainForm, because it loads Firmware\fastboot
    ''' into the combo box while it builds the form.
    ''' </summary>
    Private Function NewFastbootTab() As FormMain
        UseNewDevice()
        ' Three images give three grid rows; the flash test assigns each row a different outcome.
        UseFirmware("fastboot", "boot.img", "vendor.img", "tidakada.img")
        Dim form = NewMainForm()
        form.TabControl1.SelectedTab = form.TabPage2
        Return form
    End Function

    <Fact>
    Public Sub RefreshThenUnlock_ShowsDeviceAndBootloaderState()
        Using form = NewFastbootTab()
            ' With the default device file, a refresh reads the serial, the connected state and
            ' the locked bootloader.
            CallPrivate(form, "btnRefreshFbt_Click", form.btnRefreshFbt, EventArgs.Empty)
            Assert.Equal("TT2025A0001", form.DeviceIDFastboot.Text)
            Assert.Equal("CONNECTED", form.StatusFastboot.Text)
            Assert.Equal("LOCKED", form.UnlockedFastboot.Text)

            ' Later steps can replace the log text, so LogOfClicks keeps every version the log
            ' showed.
            Dim written = LogOfClicks(form, form.btnUnlockFastboot)
            Assert.Contains("Fastboot Oem Unlock.....Success", written)
            Assert.Contains("Fastboot Flashing Unlock.....Success", written)
            Assert.Contains("Fastboot Flashing Unlock Critical.....Success", written)
            ' The unlock ability is read back once the three unlock commands have run.
            Assert.Contains("Fastboot Get Unlock Ability.....1", written)
            Assert.Equal("UNLOCKED", form.UnlockedFastboot.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RebootButtons_LogSuccess()
        Using form = NewFastbootTab()
            ' The three handlers run one after another on the same form, and their log lines are
            ' collected together.
            Dim written = LogOfClicks(form, form.btnRBFastboot, form.btnRFFastboot, form.btnRSFastboot)
            Assert.Contains("Reboot Bootloader.....Success", written)
            Assert.Contains("Reboot Recovery.....Success", written)
            Assert.Contains("Reboot System.....Success", written)
        End Using
    End Sub

    <Fact>
    Public Sub Flash_ErasesFlashesTickedRowsAndMarksMissingFiles()
        Using form = NewFastbootTab()
            ' Taken before the flash starts; NewLogs also accepts files written up to one second
            ' before this time.
            Dim started = DateTime.Now
            CallPrivate(form, "FastbootConnection")
            form.chkEraseDataFastboot.Checked = True
            ' Sorting by name fixes the row order: boot.img, tidakada.img, vendor.img, so rows(0)
            ' is boot, rows(1) is tidakada and rows(2) is vendor.
            Dim rows = form.DataGridView2.Rows.Cast(Of DataGridViewRow)().OrderBy(Function(r) CStr(r.Cells("colName").Value)).ToList()
            ' boot flashes, the box has no partition tidakada, vendor's file is gone.
            For Each row In rows
                row.Cells("colCheck").Value = True
            Next
            ' The vendor file is deleted after the grid has listed it, so its row points to a path
            ' that is gone.
            File.Delete(CStr(rows(2).Cells("colPath").Value))

            CallPrivate(form, "btnFSFastboot_Click", form.btnFSFastboot, EventArgs.Empty)
            ' The flash reports back through the form's synchronization context, so messages are
            ' pumped until the button is enabled again, for up to 60 seconds.
            Assert.True(PumpUntil(Function() form.btnFSFastboot.Enabled, 60000))

            Assert.Contains("Erase UserData.....Success", form.txtLogs.Text)
            Assert.Contains("Erase Cache.....Success", form.txtLogs.Text)
            Assert.Contains("Erase Metadata.....Success", form.txtLogs.Text)
            Assert.Contains("Flash Partisi boot.....Success", form.txtLogs.Text)
            Assert.Equal(100, CInt(rows(0).Cells("colProgress").Value))
            Assert.Contains("Flash Partisi tidakada.....Failed", form.txtLogs.Text)
            ' A partition the device refuses is marked Failed with a red cell.
            Assert.Equal({"Failed", "Red"}, {CStr(rows(1).Cells("colEst").Value), rows(1).Cells("colProgress").Style.BackColor.Name})
            Assert.Equal("File Tidak Ada", CStr(rows(2).Cells("colEst").Value))
            ' A missing file is marked orange, which keeps it apart from the red of a refused
            ' partition.
            Assert.Equal(Color.Orange, rows(2).Cells("colProgress").Style.BackColor)
            ' The screen log says "Partisi" while the saved file says "Partition"; Single also
            ' asserts that this run wrote exactly one fastboot log.
            Assert.Contains("Flash Partition tidakada.....Failed", File.ReadAllText(Assert.Single(NewLogs("log-fastboot-", started))))
        End Using
    End Sub

    <Fact>
    Public Sub UsbArrivalAndRemoval_RefreshTheOpenTab()
        Using form = NewFastbootTab()
            ' The device file is edited before each call, so InsertDevice and RemoveDevice read
            ' the changed state, since NewMainForm never starts the USB watcher.
            SetDevice("unlocked", "yes")
            CallPrivate(form, "InsertDevice")
            Assert.Equal("CONNECTED", form.StatusFastboot.Text)
            Assert.Equal("UNLOCKED", form.UnlockedFastboot.Text)

            SetDevice("attached", "no")
            CallPrivate(form, "RemoveDevice")
            Assert.Equal("DISCONNECT", form.StatusFastboot.Text)
        End Using
    End Sub

End Class
