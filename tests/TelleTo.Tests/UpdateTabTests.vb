Imports TelleTo

Public Class UpdateTabTests

    Private Function NewUpdateTab() As FormMain
        UseNewDevice()
        UseFirmware("update", "boot.img", "system.img")
        Return NewMainForm()
    End Function

    <Fact>
    Public Sub Refresh_ListsFirmwareAndReadsTheDevice()
        Using form = NewUpdateTab()
            Assert.Equal({"box1"}, form.cmbUpdate.Items.Cast(Of String)())
            ' The grid is filled when the form loads; names are sorted so the comparison does not
            ' depend on row order.
            Assert.Equal({"boot.img", "system.img"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colName").Value)).OrderBy(Function(n) n))

            CallPrivate(form, "btnRefreshUpdate_Click", form.btnRefreshUpdate, EventArgs.Empty)
            Assert.Equal("CONNECTED", form.StatusUpdate.Text)

            SetDevice("attached", "no")
            ' After the device file says it is detached, the next refresh has to report
            ' DISCONNECT.
            CallPrivate(form, "btnRefreshUpdate_Click", form.btnRefreshUpdate, EventArgs.Empty)
            Assert.Equal("DISCONNECT", form.StatusUpdate.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RebootButtons_LogSuccess()
        Using form = NewUpdateTab()
            ' Each reboot ends with a scan that replaces the log, so the log is read as it is written.
            Dim written = LogOfClicks(form, form.btnRebootUpdate, form.btnRFUpdate, form.btnRSUpdate)
            ' The update tab writes four dots where the fastboot tab writes five.
            Assert.Contains("Reboot Bootloader....Success", written)
            Assert.Contains("Reboot Fastboot....Success", written)
            Assert.Contains("Reboot System....Success", written)
        End Using
    End Sub

    <Fact>
    Public Sub Flash_IsRefusedWhenNotConnected()
        Using form = NewUpdateTab()
            SetDevice("attached", "no")
            CallPrivate(form, "btnRefreshUpdate_Click", form.btnRefreshUpdate, EventArgs.Empty)
            ' AnswerModals closes the message box and keeps its text, so this call does not wait
            ' for a person.
            Dim messages = AnswerModals(Sub() CallPrivate(form, "btnFSUpdate_Click", form.btnFSUpdate, EventArgs.Empty))
            Assert.Equal({"Device tidak terdeteksi!"}, messages)
            ' A refused flash leaves the button enabled.
            Assert.True(form.btnFSUpdate.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Flash_WritesTickedRowsWithEraseAndEnvAndSavesLog()
        Using form = NewUpdateTab()
            ' Taken before the flash, so NewLogs finds only the log written by this run.
            Dim started = DateTime.Now
            form.chkEraseData.Checked = True
            form.chkEnvPreset.Checked = True
            ' The box has no partition tidakada: its image is sent, then refused.
            File.WriteAllBytes(Path.Combine("Firmware\update", "box1", "tidakada.img"), New Byte(2047) {})
            ' The refresh lists the grid again so it includes the image added above.
            CallPrivate(form, "btnRefreshUpdate_Click", form.btnRefreshUpdate, EventArgs.Empty)
            ' Sorted: boot.img, system.img, tidakada.img give rows 0, 1 and 2.
            Dim rows = form.DataGridView1.Rows.Cast(Of DataGridViewRow)().OrderBy(Function(r) CStr(r.Cells("colName").Value)).ToList()
            ' Boot and tidakada are ticked, and system is left unticked to show that unticked rows
            ' are skipped.
            rows(0).Cells("colCheck").Value = True
            rows(2).Cells("colCheck").Value = True
            CallPrivate(form, "btnFSUpdate_Click", form.btnFSUpdate, EventArgs.Empty)
            Assert.True(PumpUntil(Function() form.btnFSUpdate.Enabled, 60000))

            Assert.Equal(100, CInt(rows(0).Cells("colProgress").Value))
            ' The estimate column ends with "s" once a row finishes.
            Assert.EndsWith("s", CStr(rows(0).Cells("colEst").Value))
            ' The unticked system row keeps 0 progress.
            Assert.Equal(0, CInt(rows(1).Cells("colProgress").Value))
            Assert.Equal({"Failed", "Red"}, {CStr(rows(2).Cells("colEst").Value), rows(2).Cells("colProgress").Style.BackColor.Name})
            Assert.Contains("Update Partition tidakada.....Failed", form.txtLogs.Text)
            Assert.Contains("Erase Cache.....Success", form.txtLogs.Text)
            Assert.Contains("Save Env.....Success", form.txtLogs.Text)
            ' The final log line appears even though one partition failed.
            Assert.Contains("Proses Flashing.....Done", form.txtLogs.Text)
            Dim log = Assert.Single(NewLogs("log-update-", started))
            ' The partition name is read from the row, so the check does not depend on how the
            ' form maps file names to partitions.
            Assert.Contains($"Update Partition {rows(0).Cells("colPartition").Value}.....Success", File.ReadAllText(log))
        End Using
    End Sub

End Class
