' Drives two device tabs of the main form: one sends fastboot commands and flashes checked grid
' rows, the other reads a second tool's device list and prints a getvar-based detail report. Click
' handlers run their commands one after another, log each result through AppendLogColored, pause,
' then refresh the connection labels and bootloader status. Flashing shares form fields with a
' BackgroundWorker: the click handler disables the buttons and resets suksesCountFbt,
' logBuilderFbt and logPathFbt, DoWork fills them, and RunWorkerCompleted writes the log file and
' re-enables the buttons, so RunWorkerAsync must be the last step. Any control that may be touched
' off the UI thread goes through an InvokeRequired check that marshals the work back to the
' control's thread.
Imports System.ComponentModel

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-invokes itself on DataGridView1's thread and returns, so the cell writes below only run
    ''' on the grid's own thread. A Nothing color keeps the current background and a blank est keeps
    ''' the previous estimate, so a call such as (row, 40, Nothing, "") only moves the progress
    ''' value.
    ''' </summary>
    Private Sub UpdateProgressUI(row As DataGridViewRow, value As Integer, backColor As Color?, est As String)
        If DataGridView1.InvokeRequired Then
            DataGridView1.Invoke(Sub() UpdateProgressUI(row, value, backColor, est))
            Exit Sub
        End If

        row.Cells("colProgress").Value = value
        If backColor IsNot Nothing Then
            row.Cells("colProgress").Style.BackColor = backColor.Value
        End If
        If Not String.IsNullOrWhiteSpace(est) Then
            row.Cells("colEst").Value = est
        End If
    End Sub

    ''' <summary>
    ''' Unlike UpdateProgressUI this writes est without a blank check, so passing an empty string
    ''' clears the estimate cell.
    ''' </summary>
    Private Sub UpdateEstimationUI(row As DataGridViewRow, est As String)
        If DataGridView1.InvokeRequired Then
            DataGridView1.Invoke(Sub() UpdateEstimationUI(row, est))
        Else
            row.Cells("colEst").Value = est
        End If
    End Sub

    ''' <summary>
    ''' Divides the file size in MiB by an assumed throughput, 5 MB/s by default: a 104857600-byte
    ''' file gives 100 MiB / 5 = 20, returned as "20.0s". Any exception, such as a missing file or a
    ''' bad path, returns "?" instead. A zero speed does not throw, because Double division yields
    ''' infinity.
    ''' </summary>
    Private Function HitungEstimasi(filePath As String, Optional kecepatanMBps As Double = 5) As String
        Try
            Dim fileInfo As New IO.FileInfo(filePath)
            ' VB's "/" always produces a Double, so a 1.5 MiB file keeps its fraction instead of
            ' being truncated to 1.
            Dim ukuranMB As Double = fileInfo.Length / (1024 * 1024)
            Dim estimasiDetik As Double = ukuranMB / kecepatanMBps
            Return estimasiDetik.ToString("0.0") & "s"
        Catch
            Return "?"
        End Try
    End Function

    ''' <summary>
    ''' Runs "devices", shows the raw output in the log, and takes the text before the first tab of
    ''' the first non-empty line as the serial. For "ABC123&lt;tab&gt;fastboot" the label shows
    ''' ABC123 and the status becomes CONNECTED in lime; no lines or an empty first field shows "-"
    ''' and DISCONNECT in red and appends a no-device message. Every control write checks
    ''' InvokeRequired, so this can be called from any thread.
    ''' </summary>
    Private Sub FastbootConnection()
        Dim devicesOutput As String = FastbootHelper.RunFastbootCommand("devices")
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() txtLogs.Text = devicesOutput)
        Else
            txtLogs.Text = devicesOutput
        End If

        ' RemoveEmptyEntries drops blank lines, so a leading empty line does not hide the device
        ' on the next line.
        Dim lines = devicesOutput.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length > 0 Then
            Dim parts = lines(0).Split(vbTab)
            ' A first field that is only whitespace counts as no device.
            If parts.Length > 0 AndAlso parts(0).Trim() <> "" Then
                If DeviceIDFastboot.InvokeRequired Then
                    DeviceIDFastboot.Invoke(Sub()
                                                DeviceIDFastboot.Text = parts(0).Trim()
                                                DeviceIDFastboot.ForeColor = Drawing.Color.Lime
                                                StatusFastboot.Text = "CONNECTED"
                                                StatusFastboot.ForeColor = Drawing.Color.Lime
                                            End Sub)
                Else
                    DeviceIDFastboot.Text = parts(0).Trim()
                    DeviceIDFastboot.ForeColor = Drawing.Color.Lime
                    StatusFastboot.Text = "CONNECTED"
                    StatusFastboot.ForeColor = Drawing.Color.Lime
                End If
                ' Leaving here skips both the disconnected labels and the no-device message below.
                Exit Sub
            End If
        End If

        If DeviceIDFastboot.InvokeRequired Then
            DeviceIDFastboot.Invoke(Sub()
                                        DeviceIDFastboot.Text = "-"
                                        DeviceIDFastboot.ForeColor = Drawing.Color.Red
                                        StatusFastboot.Text = "DISCONNECT"
                                        StatusFastboot.ForeColor = Drawing.Color.Red
                                    End Sub)
        Else
            DeviceIDFastboot.Text = "-"
            DeviceIDFastboot.ForeColor = Drawing.Color.Red
            StatusFastboot.Text = "DISCONNECT"
            StatusFastboot.ForeColor = Drawing.Color.Red
        End If

        ' Appended after the raw output was put into the log above, so the log shows the command
        ' output first and then the message.
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() txtLogs.AppendText("Tidak ada device yang terhubung." & Environment.NewLine))
        Else
            txtLogs.AppendText("Tidak ada device yang terhubung." & Environment.NewLine)
        End If
    End Sub

    ''' <summary>
    ''' Same marshaling pattern as the other helpers, for the Text of any control.
    ''' </summary>
    Private Sub SafeSetText(ctrl As Control, text As String)
        If ctrl.InvokeRequired Then
            ctrl.Invoke(Sub() ctrl.Text = text)
        Else
            ctrl.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Runs "getvar unlocked" and takes the value from the first line containing "unlocked:" in any
    ''' case; for "(bootloader) unlocked: yes" the first colon is the one after unlocked, giving
    ''' "yes". If no line matches, the value stays "-" and the label turns gray.
    ''' </summary>
    Private Sub CheckBootloaderStatus()
        Dim infoOutput = FastbootHelper.RunFastbootCommand("getvar unlocked")
        Dim unlockedValue As String = "-"

        For Each line In infoOutput.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            If line.ToLower().Contains("unlocked:") Then
                unlockedValue = GetValueAfterColon(line)
                Exit For
            End If
        Next

        ' The label update is routed through Invoke when this runs off the UI thread.
        If UnlockedFastboot.InvokeRequired Then
            UnlockedFastboot.Invoke(Sub() SetUnlockedStatus(unlockedValue))
        Else
            SetUnlockedStatus(unlockedValue)
        End If
    End Sub

    ''' <summary>
    ''' Compares the lowercased value: "yes" shows UNLOCKED in lime, "no" shows LOCKED in red, and
    ''' anything else, including "-" or an empty string, shows "-" in gray.
    ''' </summary>
    Private Sub SetUnlockedStatus(unlockedValue As String)
        Select Case unlockedValue.ToLower()
            Case "yes"
                UnlockedFastboot.Text = "UNLOCKED"
                UnlockedFastboot.ForeColor = Drawing.Color.Lime
            Case "no"
                UnlockedFastboot.Text = "LOCKED"
                UnlockedFastboot.ForeColor = Drawing.Color.Red
            Case Else
                UnlockedFastboot.Text = "-"
                UnlockedFastboot.ForeColor = Drawing.Color.Gray
        End Select
    End Sub

    Private Sub btnRefreshFbt_Click(sender As Object, e As EventArgs) Handles btnRefreshFbt.Click
        'Refresh Connection
        FastbootConnection()
        ' DoEvents lets the connection labels repaint before the three-second pause holds this
        ' handler, then the bootloader status is read.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(3000)

        ' Pengecekan Bootloader Status
        CheckBootloaderStatus()
    End Sub

    ''' <summary>
    ''' Sends the four unlock commands in a fixed order with a two-second pause after each. Each
    ''' result is judged on its own by helper.IsSuccess, so a failed step does not stop the later
    ''' ones; afterwards the connection and lock status are refreshed.
    ''' </summary>
    Private Sub btnUnlockFastboot_Click(sender As Object, e As EventArgs) Handles btnUnlockFastboot.Click
        ' Clear log textbox agar output baru tampak bersih
        txtLogs.Clear()
        AppendLogColored("Unlock Bootloader", "Starting...", Drawing.Color.Cyan)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        ' 1. fastboot oem unlock
        Dim result As String = FastbootHelper.RunFastbootCommand("oem unlock")
        If helper.IsSuccess(result) Then
            AppendLogColored("Fastboot Oem Unlock", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Fastboot Oem Unlock", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        ' 2. fastboot flashing unlock
        Dim result2 As String = FastbootHelper.RunFastbootCommand("flashing unlock")
        If helper.IsSuccess(result2) Then
            AppendLogColored("Fastboot Flashing Unlock", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Fastboot Flashing Unlock", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        ' 3. fastboot flashing unlock_critical
        Dim result3 As String = FastbootHelper.RunFastbootCommand("flashing unlock_critical")
        If helper.IsSuccess(result3) Then
            AppendLogColored("Fastboot Flashing Unlock Critical", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Fastboot Flashing Unlock Critical", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        ' 4. fastboot flashing get_unlock_ability
        Dim getUnlockAbility As String = FastbootHelper.RunFastbootCommand("flashing get_unlock_ability")
        ' The check passes only if the reported value is 1, as in "(bootloader) get_unlock_ability: 1".
        If getUnlockAbility.ToLower().Contains("get_unlock_ability: 1") Then
            AppendLogColored("Fastboot Get Unlock Ability", "1", Drawing.Color.Lime)
        Else
            ' Any other output, including a failed command or a value other than 1, is logged as
            ' "0".
            AppendLogColored("Fastboot Get Unlock Ability", "0", Drawing.Color.Red)
        End If

        AppendLogColored("Unlock Bootloader", "Finished", Drawing.Color.Aqua)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(3000)

        ' Runs only after the final three-second pause, so the labels reflect the device state
        ' after all unlock steps.
        FastbootConnection()
        ' Pengecekan Bootloader Status
        CheckBootloaderStatus()

    End Sub

    Private Sub btnRBFastboot_Click(sender As Object, e As EventArgs) Handles btnRBFastboot.Click
        txtLogs.Clear()
        ' Resetting the status to "-" also makes btnFSFastboot refuse to flash until
        ' FastbootConnection sets CONNECTED again below.
        StatusFastboot.Text = "-"

        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot bootloader")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot Bootloader", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot Bootloader", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        'Refresh Connection
        FastbootConnection()

        ' Pengecekan Bootloader Status
        CheckBootloaderStatus()


    End Sub

    ''' <summary>
    ''' Same sequence as the bootloader reboot handler, but it sends "reboot fastboot".
    ''' </summary>
    Private Sub btnRFFastboot_Click(sender As Object, e As EventArgs) Handles btnRFFastboot.Click
        txtLogs.Clear()
        StatusFastboot.Text = "-"

        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot fastboot")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot Recovery", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot Recovery", "Failed", Drawing.Color.Red)
        End If

        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        'Refresh Connection
        FastbootConnection()

        ' Pengecekan Bootloader Status
        CheckBootloaderStatus()
    End Sub

    ''' <summary>
    ''' No reconnect follows this reboot, so StatusFastboot stays "-" and flashing is refused until
    ''' Refresh is clicked.
    ''' </summary>
    Private Sub btnRSFastboot_Click(sender As Object, e As EventArgs) Handles btnRSFastboot.Click
        txtLogs.Clear()
        StatusFastboot.Text = "-"

        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot System", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot System", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

    End Sub

    ''' <summary>
    ''' Locks every fastboot control, resets the shared counters and log buffer, builds the log
    ''' path, checks the connection label and then starts the worker. The controls are re-enabled
    ''' either here when the check fails or in RunWorkerCompleted after the worker ends.
    ''' </summary>
    Private Sub btnFSFastboot_Click(sender As Object, e As EventArgs) Handles btnFSFastboot.Click

        ' Disable semua tombol/tab selama proses berjalan
        cmbFastboot.Enabled = False
        btnRefreshFbt.Enabled = False
        btnUnlockFastboot.Enabled = False
        btnRBFastboot.Enabled = False
        btnRFFastboot.Enabled = False
        btnRSFastboot.Enabled = False
        btnFSFastboot.Enabled = False

        ' Bersihkan Log
        txtLogs.Clear()

        ' Simpan nilai suksecount
        suksesCountFbt = 0

        logBuilderFbt.Clear()
        Dim logDirectory As String = System.IO.Path.Combine(Application.StartupPath, "Log")
        If Not System.IO.Directory.Exists(logDirectory) Then
            System.IO.Directory.CreateDirectory(logDirectory)
        End If

        ' The name uses day-month-year and hour-minute-second, so two runs within the same second
        ' get the same path and the later write replaces the earlier file.
        Dim logFileName As String = "log-fastboot-" & Now.ToString("ddMMyyyy-HHmmss") & ".txt"
        logPathFbt = System.IO.Path.Combine(logDirectory, logFileName)

        ' Reads the label text set by FastbootConnection rather than querying the device, so "-"
        ' or "DISCONNECT" refuses the run.
        If StatusFastboot.Text.Trim().ToUpper() <> "CONNECTED" Then
            MessageBox.Show("Device tidak terdeteksi!", "Koneksi Gagal", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EnableFastbootButtons()

            Exit Sub
        End If

        ' Every button that could start this is disabled above, so the worker cannot be started
        ' again while it is busy.
        bwFastboot.RunWorkerAsync()

    End Sub


    ' Fungsi untuk mengaktifkan kembali semua tombol/tab
    Private Sub EnableFastbootButtons()
        ' Mirrors the list disabled in btnFSFastboot_Click; a control added to one list has to be
        ' added to the other.
        cmbFastboot.Enabled = True
        btnRefreshFbt.Enabled = True
        btnUnlockFastboot.Enabled = True
        btnRBFastboot.Enabled = True
        btnRFFastboot.Enabled = True
        btnRSFastboot.Enabled = True
        btnFSFastboot.Enabled = True
    End Sub

    ''' <summary>
    ''' Optionally erases three partitions, then flashes each checked row of DataGridView2 in grid
    ''' order. Rows whose file is missing are marked orange and skipped without counting; every
    ''' other row shows a few "Estimating..." steps, is flashed and timed, and is counted in
    ''' suksesCountFbt only on success. Grid and log updates go through the thread-safe wrappers,
    ''' and erase results are logged but never counted.
    ''' </summary>
    Private Sub bwFastboot_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFastboot.DoWork

        If chkEraseDataFastboot.Checked = True Then
            ' commands and labels are matched by index, so both arrays must keep the same length
            ' and order.
            Dim commands() As String = {"erase userdata", "erase cache", "erase metadata"}
            Dim labels() As String = {"Erase UserData", "Erase Cache", "Erase Metadata"}

            For i = 0 To commands.Length - 1
                Dim result As String = FastbootHelper.RunFastbootCommand(commands(i))
                Dim success As Boolean = helper.IsSuccess(result)

                ' Erase lines pass Color.Empty instead of the lime or red used for partition
                ' results.
                AppendLogColoredThreadSafe(labels(i), If(Not success, "Failed", "Success"), Color.Empty)
                logBuilderFbt.AppendLine(labels(i) & "....." & If(Not success, "Failed", "Success"))
                ' Pauses 1.5 seconds between erase commands.
                Threading.Thread.Sleep(1500)
            Next
        End If

        For Each row As DataGridViewRow In DataGridView2.Rows
            ' The placeholder new row is skipped; Convert.ToBoolean of an unset check cell gives
            ' False, so such rows are passed over as well.
            If row.IsNewRow Then Continue For

            ' Baris di-check?
            If Convert.ToBoolean(row.Cells("colCheck").Value) Then
                ' A checked row with an empty partition or path cell makes ToString throw on
                ' Nothing, which ends the worker and surfaces as e.Error in the completed handler.
                Dim partition As String = row.Cells("colPartition").Value.ToString().Trim()
                Dim path As String = row.Cells("colPath").Value.ToString().Trim()

                ' A missing file sets progress 0, turns the cell orange and writes a message in
                ' the estimate column; it adds nothing to the counter or to logBuilderFbt.
                If Not IO.File.Exists(path) Then
                    UpdateProgressFbt(row, 0, Color.Orange, "File Tidak Ada")
                    Continue For
                End If

                ' TAMPILKAN "ESTIMATING..."
                For tampilProg = 0 To 80 Step 20
                    ' Shows 0, 20, 40, 60 and 80 at 100 ms each, about half a second, before the
                    ' real flash starts; the cell never reaches 100 until success is known.
                    UpdateProgressFbt(row, tampilProg, Nothing, "Estimating...")
                    Threading.Thread.Sleep(100)
                Next

                ' TAMPILKAN PROGRESS FLASHING
                Dim flashStopwatch As New System.Diagnostics.Stopwatch()
                ' Times only the flash call, not the estimating steps above.
                flashStopwatch.Start()

                Dim exitCode As Integer = 0
                ' exitCode starts at 0 and is handed to RunFlashFastbootCommand; the success test
                ' below reads it after the call.
                Dim flashResult As String = FastbootHelper.RunFlashFastbootCommand(partition, path, exitCode)

                flashStopwatch.Stop()
                ' Formats the elapsed seconds to one decimal: 12.345 s becomes "12.3", shown as
                ' "12.3s" in the estimate cell.
                Dim durationText As String = flashStopwatch.Elapsed.TotalSeconds.ToString("0.0")

                ' DETEKSI STATUS
                Dim lowerResult As String = flashResult.ToLower()
                ' Any one of the words counts, and "ok" also matches "okay" or any word containing
                ' "ok"; the exit code must be 0 as well, since a failed write still prints its
                ' sending and writing lines.
                Dim isSuccess As Boolean = (lowerResult.Contains("finished") Or lowerResult.Contains("writing") Or
                               lowerResult.Contains("sending") Or lowerResult.Contains("okay") Or
                               lowerResult.Contains("ok")) And exitCode = 0

                ' Success sets progress 100 in light green with the duration; failure sets
                ' progress 0 in red with "Failed". Both write a log line to the screen and to
                ' logBuilderFbt.
                If isSuccess Then
                    suksesCountFbt += 1
                    UpdateProgressFbt(row, 100, Color.LightGreen, durationText & "s")
                    AppendLogColoredThreadSafe("Flash Partisi " & partition, "Success", Color.Lime)
                    logBuilderFbt.AppendLine("Flash Partition " & partition & "....." & "Success")
                Else
                    UpdateProgressFbt(row, 0, Color.Red, "Failed")
                    AppendLogColoredThreadSafe("Flash Partisi " & partition, "Failed", Color.Red)
                    logBuilderFbt.AppendLine("Flash Partition " & partition & "....." & "Failed")
                End If

                ' A short pause between rows before the next checked partition.
                Threading.Thread.Sleep(150)
            End If
        Next
    End Sub

    Private Sub bwFastboot_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFastboot.RunWorkerCompleted
        ' The run is reported as Done when at least one partition succeeded, even if others failed
        ' or were skipped. The erase steps are not counted. A worker that threw reports its error.
        If e.Error IsNot Nothing Then
            AppendLogColored("Proses Flashing", "Failed: " & e.Error.Message, Drawing.Color.Red)
            logBuilderFbt.AppendLine("Proses Flashing....." & "Failed: " & e.Error.Message)
        ElseIf suksesCountFbt > 0 Then
            AppendLogColored("Proses Flashing", "Done", Drawing.Color.Aqua)
            logBuilderFbt.AppendLine("Proses Flashing....." & "Done")
        Else
            AppendLogColored("Proses Flashing", "Failed", Drawing.Color.Red)
            logBuilderFbt.AppendLine("Proses Flashing....." & "Failed")
        End If


        ' Written here on the UI thread after the final result line, so the file holds every erase
        ' and partition line followed by the overall result. The Log directory was created in the
        ' click handler before the worker started.
        IO.File.WriteAllText(logPathFbt, logBuilderFbt.ToString())
        ' txtLogs is written directly because this handler runs on the thread that started the
        ' worker.
        txtLogs.AppendText("Log saved to: " & logPathFbt & Environment.NewLine)

        ' Enable semua tombol/tab setelah proses selesai
        EnableFastbootButtons()

    End Sub

    ''' <summary>
    ''' Same logic as UpdateProgressUI but for DataGridView2. The estimating steps pass Nothing for
    ''' the color, so a cell keeps whatever background it had until its result is known.
    ''' </summary>
    Private Sub UpdateProgressFbt(row As DataGridViewRow, value As Integer, backColor As Color?, est As String)
        If DataGridView2.InvokeRequired Then
            DataGridView2.Invoke(Sub() UpdateProgressFbt(row, value, backColor, est))
            Exit Sub
        End If

        row.Cells("colProgress").Value = value
        If backColor IsNot Nothing Then
            row.Cells("colProgress").Style.BackColor = backColor.Value
        End If
        If Not String.IsNullOrWhiteSpace(est) Then
            row.Cells("colEst").Value = est
        End If
    End Sub

    ''' <summary>
    ''' The Optional color defaults to an empty Color. Invoke waits for the UI thread, so the worker
    ''' only sends its next command after the log line has been appended.
    ''' </summary>
    Private Sub AppendLogColoredThreadSafe(title As String, status As String, Optional color As Color = Nothing)
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() AppendLogColored(title, status, color))
        Else
            AppendLogColored(title, status, color)
        End If
    End Sub

    ''' <summary>
    ''' Same detection as FastbootConnection, but it runs the devices command through RunAdnlCommand
    ''' and updates the Adnl labels.
    ''' </summary>
    Private Sub AdnlConnection()
        Dim devicesOutput As String = FastbootHelper.RunAdnlCommand("devices")
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() txtLogs.Text = devicesOutput)
        Else
            txtLogs.Text = devicesOutput
        End If

        Dim lines = devicesOutput.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length > 0 Then
            Dim parts = lines(0).Split(vbTab)
            If parts.Length > 0 AndAlso parts(0).Trim() <> "" Then
                If DeviceIDAdnl.InvokeRequired Then
                    DeviceIDAdnl.Invoke(Sub()
                                            DeviceIDAdnl.Text = parts(0).Trim()
                                            DeviceIDAdnl.ForeColor = Drawing.Color.Lime
                                            StatusAdnl.Text = "CONNECTED"
                                            StatusAdnl.ForeColor = Drawing.Color.Lime
                                        End Sub)
                Else
                    DeviceIDAdnl.Text = parts(0).Trim()
                    DeviceIDAdnl.ForeColor = Drawing.Color.Lime
                    StatusAdnl.Text = "CONNECTED"
                    StatusAdnl.ForeColor = Drawing.Color.Lime
                End If
                Exit Sub
            End If
        End If

        If DeviceIDAdnl.InvokeRequired Then
            DeviceIDAdnl.Invoke(Sub()
                                    DeviceIDAdnl.Text = "-"
                                    DeviceIDAdnl.ForeColor = Drawing.Color.Red
                                    StatusAdnl.Text = "DISCONNECT"
                                    StatusAdnl.ForeColor = Drawing.Color.Red
                                End Sub)
        Else
            DeviceIDAdnl.Text = "-"
            DeviceIDAdnl.ForeColor = Drawing.Color.Red
            StatusAdnl.Text = "DISCONNECT"
            StatusAdnl.ForeColor = Drawing.Color.Red
        End If

        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() txtLogs.AppendText("Tidak ada device yang terhubung." & Environment.NewLine))
        Else
            txtLogs.AppendText("Tidak ada device yang terhubung." & Environment.NewLine)
        End If
    End Sub

    Private Sub btnRefreshAdnl_Click(sender As Object, e As EventArgs) Handles btnRefreshAdnl.Click
        'Refresh Connection
        AdnlConnection()
        ' The detail report that follows queries through RunFastbootCommand, not RunAdnlCommand.
        ShowFastbootInfoDetail()
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)
    End Sub

    ''' <summary>
    ''' Sends "disk_initial" through RunAdnlCommand and logs Success or Failed according to
    ''' helper.IsSuccess.
    ''' </summary>
    Private Sub btnCheckIdentity_Click(sender As Object, e As EventArgs) Handles btnCheckIdentity.Click

        txtLogs.Clear()

        Dim result As String = FastbootHelper.RunAdnlCommand("disk_initial")
        If helper.IsSuccess(result) = True Then
            AppendLogColored("Disk Initial", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Disk Initial", "Failed", Drawing.Color.Red)
        End If

        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

    End Sub

    Private Sub btnRBAdnl_Click(sender As Object, e As EventArgs) Handles btnRBAdnl.Click
        txtLogs.Clear()
        ' Marks the tab disconnected before the reboot; AdnlConnection below sets it again from
        ' the new devices output.
        StatusAdnl.Text = "DISCONNECT"

        ' This tab's reboot buttons send their reboot command through RunFastbootCommand.
        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot bootloader")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot Bootloader", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot Bootloader", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        'Refresh Connection
        AdnlConnection()

        ' Pengecekan Bootloader dan device info
        ShowFastbootInfoDetail()

    End Sub

    ''' <summary>
    ''' Unlike the bootloader reboot, this handler refreshes only the connection and prints no
    ''' detail report.
    ''' </summary>
    Private Sub btnRFAdnl_Click(sender As Object, e As EventArgs) Handles btnRFAdnl.Click
        txtLogs.Clear()
        StatusAdnl.Text = "DISCONNECT"

        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot fastboot")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot Recovery", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot Recovery", "Failed", Drawing.Color.Red)
        End If

        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

        'Refresh Connection
        AdnlConnection()

    End Sub

    ''' <summary>
    ''' No reconnect follows, so StatusAdnl stays DISCONNECT and btnFSAdnl refuses to flash until
    ''' Refresh is clicked.
    ''' </summary>
    Private Sub btnRSAdnl_Click(sender As Object, e As EventArgs) Handles btnRSAdnl.Click
        txtLogs.Clear()
        StatusAdnl.Text = "DISCONNECT"

        Dim rebootResult As String = FastbootHelper.RunFastbootCommand("reboot")
        If helper.IsSuccess(rebootResult) = True Then
            AppendLogColored("Reboot System", "Success", Drawing.Color.Lime)
        Else
            AppendLogColored("Reboot System", "Failed", Drawing.Color.Red)
        End If
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(2000)

    End Sub

    ''' <summary>
    ''' Re-invokes itself on the UI thread, prints a framed header and then runs six separate
    ''' queries: the serial from the first tab-separated field of the trimmed devices output, and
    ''' five getvar values. The lock label and slot toggle are set from these values before the
    ''' lines are printed.
    ''' </summary>
    Private Sub ShowFastbootInfoDetail()
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() ShowFastbootInfoDetail())
            Exit Sub
        End If

        Dim border = "───────────────────────────────────────────────────────────"
        AppendLogColored("", border, Drawing.Color.Lime)
        AppendLogColored("", "               INFORMATION DETAIL", Drawing.Color.White)
        AppendLogColored("", border, Drawing.Color.Lime)
        AppendLogColored("", "", Drawing.Color.White)

        ' Serial No.
        Dim serial = GetFastbootValue("devices").Split(vbTab).FirstOrDefault()

        ' Product
        Dim product = GetFastbootVar("product")

        ' Bootloader Status
        Dim unlocked = GetFastbootVar("unlocked").ToUpper()

        ' Security Status
        Dim security = GetFastbootVar("secure").ToUpper()

        ' Bootloader Version
        Dim bootloaderversion = GetFastbootVar("version-bootloader")

        ' Device Current Slot
        Dim slot = GetFastbootVar("current-slot").ToLower()

        ' Shows UNLOCKED only when secure is NO and unlocked is YES; any other combination,
        ' including "-" from a failed query, shows LOCKED. For example, secure YES with unlocked
        ' YES still shows LOCKED.
        If security = "NO" And unlocked = "YES" Then
            UnlockedAdnl.Text = "UNLOCKED"
        Else
            UnlockedAdnl.Text = "LOCKED"
        End If

        ' Menentukan posisi toggle togSlot
        If slot = "a" Then
            ' Slot "a" checks the toggle and "b" unchecks it; any other value disables the toggle
            ' and leaves its Checked state as it was.
            togSlot.Checked = True
        ElseIf slot = "b" Then
            togSlot.Checked = False
        Else
            togSlot.Enabled = False
        End If

        ' "a" becomes "SLOT A" and "b" becomes "SLOT B"; anything else, including "-", prints "-".
        Dim formattedSlot = If(slot = "a" Or slot = "b", "SLOT " & slot.ToUpper(), "-")

        ' unlocked and security were uppercased above, while serial, product and version print
        ' exactly as returned.
        AppendLogColored("- SERIAL NO.           :", serial, Drawing.Color.Lime)
        AppendLogColored("- PRODUCT              :", product, Drawing.Color.Lime)
        AppendLogColored("- BOOTLOADER STATUS    :", unlocked, Drawing.Color.Lime)
        AppendLogColored("- SECURITY STATUS      :", security, Drawing.Color.Lime)
        AppendLogColored("- BOOTLOADER VERSION   :", bootloaderversion, Drawing.Color.Lime)
        AppendLogColored("- DEVICE CURRENT SLOT  :", formattedSlot, Drawing.Color.Lime)
        AppendLogColored("", border, Drawing.Color.Lime)
        AppendLogColored("", "", Drawing.Color.White)
    End Sub

    ''' <summary>
    ''' Returns the whole trimmed output; the caller takes the serial from its first tab-separated
    ''' field, and FirstOrDefault always yields a string because Split never returns an empty array.
    ''' </summary>
    Private Function GetFastbootValue(command As String) As String
        Dim output = FastbootHelper.RunFastbootCommand(command)
        Return output.Trim()
    End Function

    ''' <summary>
    ''' Runs "getvar varName" and returns the value after the first colon of the first line
    ''' containing "varName:" in any case, or "-" when no line matches. For "current-slot", a line
    ''' "(bootloader) current-slot: a" gives "a".
    ''' </summary>
    Private Function GetFastbootVar(varName As String) As String
        Dim output = FastbootHelper.RunFastbootCommand("getvar " & varName)

        For Each line In output.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            If line.ToLower().Contains(varName.ToLower() & ":") Then
                Return GetValueAfterColon(line)
            End If
        Next
        Return "-"
    End Function

    ''' <summary>
    ''' Splits at the first colon only: "unlocked: yes" gives "yes", while "unlocked:" with nothing
    ''' after the colon, or a line with no colon, gives "-". "unlocked: " passes the length check
    ''' and returns an empty string.
    ''' </summary>
    Private Function GetValueAfterColon(input As String) As String
        Dim idx = input.IndexOf(":")
        If idx >= 0 AndAlso idx < input.Length - 1 Then
            Return input.Substring(idx + 1).Trim()
        End If
        Return "-"
    End Function

    ''' <summary>
    ''' Locks the controls and resets the shared counter and log buffer, then refuses to start
    ''' unless StatusAdnl reads CONNECTED and at least one row is checked; each refusal re-enables
    ''' the buttons through EnableAdnlButtons. The log path is built only after both checks pass,
    ''' and starting bwAdnl is the last step.
    ''' </summary>
    Private Sub btnFSAdnl_Click(sender As Object, e As EventArgs) Handles btnFSAdnl.Click

        ' Disable semua tombol/tab selama proses berjalan
        cmbAdnl.Enabled = False
        btnRefreshAdnl.Enabled = False
        btnRBAdnl.Enabled = False
        btnRFAdnl.Enabled = False
        btnFSAdnl.Enabled = False

        ' Bersihkan Log
        txtLogs.Clear()

        ' Simpan nilai suksecount
        suksesCountAdnl = 0

        logBuilderAdnl.Clear()

        If StatusAdnl.Text.Trim().ToUpper() <> "CONNECTED" Then
            MessageBox.Show("Fastboot tidak terdeteksi!", "Koneksi Gagal", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EnableAdnlButtons()
            Exit Sub
        End If

        ' Skips the placeholder new row; an unset check cell converts to False, so a grid with no
        ' checked rows shows the warning.
        Dim adaChecklist As Boolean = DataGridView3.Rows.Cast(Of DataGridViewRow)().Any(Function(r) Not r.IsNewRow AndAlso Convert.ToBoolean(r.Cells("colCheck").Value) = True)
        If Not adaChecklist Then
            MessageBox.Show("Belum ada file yang dichecklist untuk diflash.", "Checklist Kosong", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            EnableAdnlButtons()
            Exit Sub
        End If

        Dim logDirectory As String = System.IO.Path.Combine(Application.StartupPath, "Log")
        If Not IO.Directory.Exists(logDirectory) Then
            IO.Directory.CreateDirectory(logDirectory)
        End If

        ' Uses the same second-resolution timestamp pattern as the fastboot log, with its own
        ' prefix.
        Dim logFileName As String = "log-adnl-" & Now.ToString("ddMMyyyy-HHmmss") & ".txt"
        logPathAdnl = IO.Path.Combine(logDirectory, logFileName)

        bwAdnl.RunWorkerAsync()

    End Sub

End Class
