Imports TelleTo

Public Class AdnlTabTests

    ''' <summary>
    ''' Each test gets a fresh box and an adnl firmware folder of four images; tidakada.img is the
    ''' one whose flash fails in the flash test below.
    ''' </summary>
    Private Function NewAdnlTab() As FormMain
        UseNewDevice()
        UseFirmware("adnl", "boot.img", "super.img", "bootloader.img", "tidakada.img")
        Dim form = NewMainForm()
        form.TabControl1.SelectedTab = form.TabPage3
        Return form
    End Function

    Private Function Partitions(form As FormMain) As String()
        ' Partition names are sorted so the check does not depend on row order.
        Return form.DataGridView3.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colPartition").Value)).OrderBy(Function(p) p).ToArray()
    End Function

    <Fact>
    Public Sub Refresh_FillsInformationAndSetsSlotFromDevice()
        Using form = NewAdnlTab()
            SetDevice("current-slot", "b")
            ' Checking togSlot before the refresh lets the test prove that the refresh turns the
            ' toggle off when the box reports slot b.
            form.togSlot.Checked = True
            CallPrivate(form, "btnRefreshAdnl_Click", form.btnRefreshAdnl, EventArgs.Empty)

            Assert.Equal("CONNECTED", form.StatusAdnl.Text)
            For Each detail In {"TT2025A0001", "p281", "01.01.250101", "SLOT B"}
                Assert.Contains(detail, form.txtLogs.Text)
            Next
            Assert.Equal("LOCKED", form.UnlockedAdnl.Text)
            Assert.False(form.togSlot.Checked)
            ' With slot b, boot and tidakada get the _b suffix, while bootloader and super keep
            ' their plain names.
            Assert.Equal({"boot_b", "bootloader", "super", "tidakada_b"}, Partitions(form))

            form.togSlot.Checked = True
            ' Turning the toggle on renames the rows to slot a at once, with no new refresh.
            Assert.Equal({"boot_a", "bootloader", "super", "tidakada_a"}, Partitions(form))
        End Using
    End Sub

    <Fact>
    Public Sub CheckIdentity_LogsDiskInitial()
        Using form = NewAdnlTab()
            CallPrivate(form, "btnCheckIdentity_Click", form.btnCheckIdentity, EventArgs.Empty)
            Assert.Contains("Disk Initial.....Success", form.txtLogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RebootButtons_LogSuccess()
        Using form = NewAdnlTab()
            Dim written = LogOfClicks(form, form.btnRBAdnl, form.btnRFAdnl, form.btnRSAdnl)
            Assert.Contains("Reboot Bootloader.....Success", written)
            Assert.Contains("Reboot Recovery.....Success", written)
            Assert.Contains("Reboot System.....Success", written)
        End Using
    End Sub

    <Fact>
    Public Sub Flash_WarnsWithNothingTickedElseFlashesAndSavesLog()
        Using form = NewAdnlTab()
            Dim started = DateTime.Now
            CallPrivate(form, "AdnlConnection")
            Dim messages = AnswerModals(Sub() CallPrivate(form, "btnFSAdnl_Click", form.btnFSAdnl, EventArgs.Empty))
            ' With no row ticked, only this warning is shown.
            Assert.Equal({"Belum ada file yang dichecklist untuk diflash."}, messages)

            Dim boot = form.DataGridView3.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("colName").Value) = "boot.img")
            Dim missing = form.DataGridView3.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("colName").Value) = "tidakada.img")
            boot.Cells("colCheck").Value = True
            missing.Cells("colCheck").Value = True
            CallPrivate(form, "btnFSAdnl_Click", form.btnFSAdnl, EventArgs.Empty)
            ' The flash runs apart from the click and the button comes back only when it ends, so
            ' the test pumps until the button is enabled, for up to 60 seconds.
            Assert.True(PumpUntil(Function() form.btnFSAdnl.Enabled, 60000))

            Assert.Equal(100, CInt(boot.Cells("colProgress").Value))
            Assert.Equal({"FAILED", "Red"}, {CStr(missing.Cells("colEst").Value), missing.Cells("colProgress").Style.BackColor.Name})
            Assert.Contains("Proses Flashing.....Done", form.txtLogs.Text)
            ' Only logs written after the test began are counted, so exactly one log-adnl- file
            ' must be new.
            Dim log = File.ReadAllText(Assert.Single(NewLogs("log-adnl-", started)))
            Assert.Contains($"Flash Partition {boot.Cells("colPartition").Value}.....Success", log)
            ' A failed row does not stop the run: the log records the boot success and the missing
            ' partition's failure together.
            Assert.Contains($"Flash Partition {missing.Cells("colPartition").Value}.....Failed", log)
        End Using
    End Sub

End Class
