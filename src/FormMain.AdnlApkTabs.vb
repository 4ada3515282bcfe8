' Drives the flash, device-info and APK tabs of the main form: one BackgroundWorker flashes each
' checked partition row of DataGridView3 through FastbootHelper, and another installs the checked
' APK rows of DataGridView4 with adb. Both workers run off the UI thread. They push row progress
' and colored log lines back through Invoke-based helpers or ReportProgress. Their completion
' handlers run on the UI thread and write a text log file. The APK grid is rebuilt from the
' Firmware\apk folder beside the executable after every add, remove or refresh, and the package
' names come from aapt output.
Imports System.IO
Imports System.Net.Http
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' Pada saat flash 

    Private Sub bwAdnl_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwAdnl.DoWork
        ' Started once before the loop and never reset, so each row's time is the total time since
        ' the batch began, not the time for that row alone.
        Dim sw As New Stopwatch()
        sw.Start()

        ' Reads the grid directly from the worker thread; only writes to cells and to the log box
        ' are marshalled to the UI thread.
        For Each row As DataGridViewRow In DataGridView3.Rows
            If row.IsNewRow Then Continue For

            If Not Convert.ToBoolean(row.Cells("colCheck").Value) Then Continue For

            ' Assumes colPartition and colPath hold values on every checked row; a Nothing value
            ' would throw here and end the whole batch through e.Error.
            Dim partition As String = row.Cells("colPartition").Value.ToString().Trim()
            Dim imagePath As String = row.Cells("colPath").Value.ToString().Trim()

            ' A missing image only marks its row orange and is logged to the file; it does not
            ' change suksesCountAdnl and does not stop the other rows.
            If Not File.Exists(imagePath) Then
                UpdateRowProgressSafe(row, 0, Color.Orange, "File tidak ditemukan.")
                logBuilderAdnl.AppendLine("Flash Partition " & partition & ".....File not found")
                Continue For
            End If

            ' Simulasi progress
            For pct As Integer = 0 To 80 Step 20
                ' Shows 0, 20, 40, 60 and 80 percent at 100 ms each, about half a second before
                ' the real command starts; the bar then jumps to 100 or back to 0 depending on the
                ' result.
                UpdateRowProgressSafe(row, pct, Color.LightBlue, "Estimating...")
                System.Threading.Thread.Sleep(100)
            Next

            Dim exitCode As Integer = 0
            ' exitCode is passed ByRef and filled by the helper; it is preset to 0, so it stays 0
            ' if the helper never assigns it.
            Dim output As String = FastbootHelper.RunFlashAdnlCommand(partition, imagePath, exitCode)

            ' Validasi berdasarkan output dan exit code
            Dim outputLower As String = output.ToLower()
            ' The row counts as flashed if any of these words appears in the lowercased output
            ' and the exit code is 0: a failed write still prints its sending and writing lines.
            Dim flashSuccess As Boolean =
            outputLower.Contains("finished") Or
            outputLower.Contains("writing") Or
            outputLower.Contains("sending") Or
            outputLower.Contains("okay") Or
            outputLower.Contains("ok")
            Dim exitSuccess As Boolean = (exitCode = 0)
            ' For example, 12.34 elapsed seconds becomes "12.3"; the decimal mark follows the
            ' current culture.
            Dim estTimeStr As String = sw.Elapsed.TotalSeconds.ToString("0.0")

            If exitSuccess And flashSuccess Then
                ' This counter is what the completion handler checks to choose between Done and
                ' Failed, so it must be reset before each new batch.
                suksesCountAdnl += 1
                UpdateRowProgressSafe(row, 100, Color.LightGreen, estTimeStr & "s")
                AppendLogThreadSafe("Flash Partisi " & partition & ".....", "Success", Color.Lime)
                logBuilderAdnl.AppendLine("Flash Partition " & partition & ".....Success")

            Else
                UpdateRowProgressSafe(row, 0, Color.Red, "FAILED")
                AppendLogThreadSafe("Flash Partisi " & partition & ".....", "Failed", Color.Red)
                logBuilderAdnl.AppendLine("Flash Partition " & partition & ".....Failed")
            End If

            ' Adds a short pause between partitions; it also adds to the cumulative time shown on
            ' later rows.
            System.Threading.Thread.Sleep(150)
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns. The batch is reported Done when at least one
    ''' partition succeeded, even if others failed. logPathAdnl and logBuilderAdnl must be set
    ''' before the worker starts, and WriteAllText overwrites any file already at that path. If
    ''' DoWork threw, the batch is reported Failed with the error.
    ''' </summary>
    Private Sub bwAdnl_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwAdnl.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            AppendLogColored("Proses Flashing", "Failed: " & e.Error.Message, Color.Red)
            logBuilderAdnl.AppendLine("Proses Flashing.....Failed: " & e.Error.Message)
        ElseIf suksesCountAdnl > 0 Then
            AppendLogColored("Proses Flashing", "Done", Color.Aqua)
            logBuilderAdnl.AppendLine("Proses Flashing.....Done")
        Else
            AppendLogColored("Proses Flashing", "Failed", Color.Red)
            logBuilderAdnl.AppendLine("Proses Flashing.....Failed")
        End If

        ' Runs on the UI thread. An IO error here would escape the handler, and EnableAdnlButtons
        ' below would then not run.
        System.IO.File.WriteAllText(logPathAdnl, logBuilderAdnl.ToString())
        txtLogs.AppendText("Log saved to: " & logPathAdnl & Environment.NewLine)
        EnableAdnlButtons()
    End Sub

    ''' <summary>
    ''' Called only at the end of the completion handler to turn the flash tab's controls back on
    ''' after a batch.
    ''' </summary>
    Private Sub EnableAdnlButtons()
        cmbAdnl.Enabled = True
        btnRefreshAdnl.Enabled = True
        btnRBAdnl.Enabled = True
        btnRFAdnl.Enabled = True
        btnRSAdnl.Enabled = True
        btnFSAdnl.Enabled = True
    End Sub

    ''' <summary>
    ''' When called from the worker, it re-invokes itself on DataGridView3's thread. Invoke blocks
    ''' until the cell update is done, so each row's colors are applied in order.
    ''' </summary>
    Private Sub UpdateRowProgressSafe(row As DataGridViewRow, progress As Integer, color As Color, est As String)
        If DataGridView3.InvokeRequired Then
            DataGridView3.Invoke(New Action(Of DataGridViewRow, Integer, Color, String)(AddressOf UpdateRowProgressSafe), row, progress, color, est)
        Else
            row.Cells("colProgress").Value = progress
            row.Cells("colProgress").Style.BackColor = color
            row.Cells("colEst").Value = est
        End If
    End Sub

    ''' <summary>
    ''' Same cell updates as UpdateRowProgressSafe, but marshalled through the form instead of the
    ''' grid. The APK install worker uses it.
    ''' </summary>
    Private Sub UpdateRowProgress(row As DataGridViewRow, progress As Integer, color As Color, estText As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Sub() UpdateRowProgress(row, progress, color, estText)))
        Else
            row.Cells("colProgress").Value = progress
            row.Cells("colProgress").Style.BackColor = color
            row.Cells("colEst").Value = estText
        End If
    End Sub

    ''' <summary>
    ''' Writes the prefix in white and the status in statusColor by moving the caret to the end
    ''' before each AppendText. It then resets the selection color so later plain appends use the
    ''' default color.
    ''' </summary>
    Private Sub AppendLogThreadSafe(teksAwal As String, teksStatus As String, statusColor As Color)
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() AppendLogThreadSafe(teksAwal, teksStatus, statusColor))
        Else
            txtLogs.SelectionStart = txtLogs.TextLength
            txtLogs.SelectionColor = Color.White
            txtLogs.AppendText(teksAwal)

            txtLogs.SelectionColor = statusColor
            txtLogs.AppendText(teksStatus & Environment.NewLine)

            txtLogs.SelectionColor = txtLogs.ForeColor
            txtLogs.ScrollToCaret()
        End If
    End Sub


    ''' <summary>
    ''' The whole trimmed file content is used as the IP text, with no XML parsing. An existing but
    ''' empty file leaves txtIP unchanged, while a missing file or any read error clears it.
    ''' </summary>
    Private Sub LoadIPFromConfig()
        Try
            Dim configPath As String = Path.Combine(Application.StartupPath, "Config\conf.xml")
            If File.Exists(configPath) Then
                Dim ip As String = File.ReadAllText(configPath).Trim()
                If Not String.IsNullOrEmpty(ip) Then
                    txtIP.Text = ip
                End If
            Else
                txtIP.Text = ""
            End If
        Catch ex As Exception
            txtIP.Text = ""
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab Is TabPage4 Then

        End If
    End Sub

    ''' <summary>
    ''' Fallback text for every device label, used when reading properties fails.
    ''' </summary>
    Private Sub SetDeviceInfoDefault()
        lblModel.Text = "-"
        lblProduct.Text = "-"
        lblVersion.Text = "-"
        lblManufacturer.Text = "-"
        lblSerialNo.Text = "-"
        lblSdk.Text = "-"
    End Sub


    ''' <summary>
    ''' Each label costs one adb round trip. If any call throws, all six labels go back to "-",
    ''' including those already filled.
    ''' </summary>
    Private Sub LoadDeviceInfo()
        Try
            lblModel.Text = GetProp("ro.product.model")
            lblProduct.Text = GetProp("ro.product.brand")
            lblVersion.Text = GetProp("ro.build.version.release")
            lblManufacturer.Text = GetProp("ro.product.product.manufacturer")
            lblSerialNo.Text = GetProp("ro.serialno")
            lblSdk.Text = GetProp("ro.product.build.version.sdk")
        Catch ex As Exception
            txtLogs.AppendText("Gagal membaca info device: " & ex.Message & Environment.NewLine)
            SetDeviceInfoDefault()
        End Try
    End Sub

    ''' <summary>
    ''' Whitespace-only or empty adb output is shown as "-", so a missing property and a failed call
    ''' look the same.
    ''' </summary>
    Private Function GetProp(propName As String) As String
        Dim val As String = FastbootHelper.RunAdbCommand("shell getprop " & propName).Trim()
        If String.IsNullOrWhiteSpace(val) Then
            Return "-"
        End If
        Return val
    End Function

    ''' <summary>
    ''' Returns "" if aapt cannot be started, or if no package line with a quoted name is found.
    ''' </summary>
    Private Function GetPackageName(apkPath As String) As String
        Dim aaptPath As String = Path.Combine(Application.StartupPath, "Binaries", "aapt.exe")
        Dim result As New StringBuilder()
        Try
            Using proc As New Process()
                proc.StartInfo.FileName = aaptPath
                proc.StartInfo.Arguments = "dump badging """ & apkPath & """"
                proc.StartInfo.RedirectStandardOutput = True
                proc.StartInfo.RedirectStandardError = True
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.CreateNoWindow = True
                proc.Start()

                ' Stdout and stderr are both gathered into one text so the line scan below sees
                ' everything aapt printed; stderr is read while stdout is, so neither pipe fills.
                Dim errorText = proc.StandardError.ReadToEndAsync()
                result.AppendLine(proc.StandardOutput.ReadToEnd())
                result.AppendLine(errorText.Result)
                proc.WaitForExit()
            End Using
        Catch ex As Exception
            Return ""
        End Try

        ' Splits only on Environment.NewLine. A line ending in a lone "\n" would stay joined to
        ' the next line, and the package line would only match if it starts a piece.
        Dim lines As String() = result.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        For Each line In lines
            If line.StartsWith("package:") Then
                ' IndexOf returns -1 when the text is absent, which makes nameStart 5; the check
                ' below treats 5 as not found. Example: for "package: name='abc' ..." the index is
                ' 9, so nameStart is 15, nameEnd is 18, and the result is "abc".
                Dim nameStart = line.IndexOf("name='") + 6
                Dim nameEnd = line.IndexOf("'", nameStart)
                If nameStart > 5 AndAlso nameEnd > nameStart Then
                    Return line.Substring(nameStart, nameEnd - nameStart)
                End If
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the folder, so any check marks and progress values are lost on each
    ''' refresh. Each file also runs aapt once on the UI thread.
    ''' </summary>
    Private Sub LoadAPKList()
        Dim apkFolder As String = Path.Combine(Application.StartupPath, "Firmware\apk")

        If Not Directory.Exists(apkFolder) Then
            Directory.CreateDirectory(apkFolder)
        End If

        DataGridView4.Rows.Clear()

        Dim files As String() = Directory.GetFiles(apkFolder, "*.apk")
        Dim no As Integer = 1

        For Each f In files
            If File.Exists(f) Then
                Dim fi As New FileInfo(f)
                ' Example: 1,536,000 bytes / 1024 = 1500, shown as "1,500 KB" with the current
                ' culture's group separator.
                Dim sizeKB As Double = fi.Length / 1024.0
                Dim formattedSize As String = sizeKB.ToString("N0") & " KB"

                Dim packageName As String = GetPackageName(f)

                ' The values fill the columns by position: number, unchecked box, file name,
                ' package, size, progress 0 and an empty estimate. They must match the grid's
                ' column order.
                DataGridView4.Rows.Add(no.ToString(), False, Path.GetFileName(f), packageName, formattedSize, 0, "")
                no += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs adb synchronously on the UI thread. "tcpip 5555" makes the device's adb daemon listen
    ''' on TCP port 5555, and "usb" switches it back to USB; the IP box is enabled only in WiFi
    ''' mode.
    ''' </summary>
    Private Sub togMode_CheckedChanged(sender As Object, e As EventArgs) Handles togMode.CheckedChanged
        If togMode.Checked Then
            txtIP.Enabled = True
            txtLogs.AppendText("Mengatur device ke mode WiFi (adb tcpip 5555)..." & Environment.NewLine)
            Dim result As String = FastbootHelper.RunAdbCommand("tcpip 5555")
            txtLogs.AppendText(result & Environment.NewLine)
        Else
            txtIP.Enabled = False
            txtLogs.AppendText("Mengatur device ke mode USB (adb usb)..." & Environment.NewLine)
            Dim result As String = FastbootHelper.RunAdbCommand("usb")
            txtLogs.AppendText(result & Environment.NewLine)
        End If

    End Sub

    Private Sub btnAddApk_Click(sender As Object, e As EventArgs) Handles btnAddApk.Click
        Using ofd As New OpenFileDialog()
            ofd.Filter = "APK Files (*.apk)|*.apk"
            ofd.Multiselect = True
            ofd.Title = "Pilih file APK"

            If ofd.ShowDialog() = DialogResult.OK Then
                Dim apkFolder As String = Path.Combine(Application.StartupPath, "Firmware\apk")
                If Not Directory.Exists(apkFolder) Then
                    Directory.CreateDirectory(apkFolder)
                End If

                Dim countLoaded As Integer = 0

                ' A file whose name already exists in the folder is skipped and never overwritten.
                ' Each message clears the log first, so only the final total stays visible.
                For Each f In ofd.FileNames
                    Try
                        Dim destPath As String = Path.Combine(apkFolder, Path.GetFileName(f))
                        If File.Exists(destPath) Then
                            txtLogs.Clear()
                            txtLogs.AppendText("File " & Path.GetFileName(f) & " sudah ada." & Environment.NewLine)
                            Continue For
                        End If

                        ' Copies without overwrite. countLoaded counts only successful copies, not
                        ' skipped or failed files.
                        File.Copy(f, destPath)
                        countLoaded += 1
                    Catch ex As Exception
                        txtLogs.Clear()
                        txtLogs.AppendText("Gagal menyalin " & Path.GetFileName(f) & ": " & ex.Message & Environment.NewLine)
                    End Try
                Next

                txtLogs.Clear()
                txtLogs.AppendText("Total file APK loaded: " & countLoaded & Environment.NewLine)

                LoadAPKList()
            End If
        End Using
    End Sub

    Private Sub btnRefreshApk_Click(sender As Object, e As EventArgs) Handles btnRefreshApk.Click
        LoadAPKList()
    End Sub

    Private Sub btnRemoveApk_Click(sender As Object, e As EventArgs) Handles btnRemoveApk.Click
        Dim apkFolder As String = Path.Combine(Application.StartupPath, "Firmware\apk")
        Dim anyChecked As Boolean = False

        For Each row As DataGridViewRow In DataGridView4.Rows
            ' Files are deleted by the name in colName, resolved inside the APK folder. The grid
            ' is reloaded after the loop, so the rows being read are not changed during it.
            If row.Cells("colCheck").Value = True Then ' Kolom Check
                anyChecked = True
                Dim namaFileAPK As String = row.Cells("colName").Value.ToString()
                Dim fullPath As String = Path.Combine(apkFolder, namaFileAPK)

                Try
                    If File.Exists(fullPath) Then
                        File.Delete(fullPath)
                        txtLogs.Clear()
                        txtLogs.AppendText("File " & namaFileAPK & " berhasil dihapus." & Environment.NewLine)
                    Else
                        txtLogs.Clear()
                        txtLogs.AppendText("File " & namaFileAPK & " tidak ditemukan." & Environment.NewLine)
                    End If
                Catch ex As Exception
                    txtLogs.Clear()
                    txtLogs.AppendText("Gagal menghapus " & namaFileAPK & ": " & ex.Message & Environment.NewLine)
                End Try
            End If
        Next

        If Not anyChecked Then
            txtLogs.Clear()
            txtLogs.AppendText("Tidak ada file APK yang dicentang untuk dihapus." & Environment.NewLine)
        End If

        ' Reloads even when nothing was deleted, so any files added to the folder from outside the
        ' program also appear.
        LoadAPKList()
    End Sub


    Private Sub btnInstallApk_Click(sender As Object, e As EventArgs) Handles btnInstallApk.Click
        ' Holds references to the grid rows themselves. The worker reads their cells, so the grid
        ' must not be rebuilt while an install is running.
        apkListToInstall.Clear()

        For Each row As DataGridViewRow In DataGridView4.Rows
            If Not row.IsNewRow AndAlso Convert.ToBoolean(row.Cells("colCheck").Value) Then
                apkListToInstall.Add(row)
            End If
        Next

        If apkListToInstall.Count = 0 Then
            txtLogs.AppendText("Belum ada file APK yang dichecklist." & Environment.NewLine)
            Exit Sub
        End If

        btnInstallApk.Enabled = False
        logBuilder.Clear()
        ' The stopwatch starts at the click, so the first row's time also includes the worker's
        ' startup.
        stopwatch = Stopwatch.StartNew()
        bwInstallApk.RunWorkerAsync()
    End Sub

    Private Sub bwInstallApk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwInstallApk.DoWork
        For i As Integer = 0 To apkListToInstall.Count - 1
            Dim row As DataGridViewRow = apkListToInstall(i)
            Dim fileName As String = row.Cells("colName").Value.ToString()
            Dim apkPath As String = Path.Combine(Application.StartupPath, "Firmware\apk", fileName)

            ' Simulasi progress awal (estimasi)
            For pct As Integer = 0 To 30 Step 10
                ' Shows 0, 10, 20 and 30 percent. ReportProgress needs WorkerReportsProgress
                ' enabled on bwInstallApk, or it throws InvalidOperationException.
                bwInstallApk.ReportProgress(pct, row)
                Threading.Thread.Sleep(100)
            Next

            ' Eksekusi adb install
            Dim result As String = FastbootHelper.RunAdbCommand("install -r """ & apkPath & """")
            ' "install -r" asks adb to replace an already installed app. The result counts as
            ' success only if "success" appears in the lowercased output.
            Dim success As Boolean = result.ToLower().Contains("success")

            ' Stopped here so the time shown covers only the simulated steps and the adb install
            ' for this row.
            stopwatch.Stop()

            If success Then
                logBuilder.AppendLine("SUCCESS: " & fileName)
                UpdateRowProgress(row, 100, Color.LightGreen, stopwatch.Elapsed.TotalSeconds.ToString("0.0") & "s")
                ' Log to RichTextBox
                AppendLogText("Install " & fileName & " ..... ", "Success", Color.Lime)
            Else
                logBuilder.AppendLine("FAILED: " & fileName)
                UpdateRowProgress(row, 0, Color.Red, "FAILED")
                ' Log to RichTextBox
                AppendLogText("Install " & fileName & " ..... ", "Failed", Color.Red)
            End If

            ' Sent after the row update, so the ProgressChanged handler sets colProgress to 100
            ' after the direct update has run.
            bwInstallApk.ReportProgress(100, row)

            ' Restarting here makes the next row's timing begin at the end of this row's work.
            stopwatch.Reset()
            stopwatch.Start()
        Next
    End Sub

    Private Sub bwInstallApk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwInstallApk.ProgressChanged
        ' Runs on the UI thread. UserState always carries the row passed to ReportProgress.
        Dim row As DataGridViewRow = DirectCast(e.UserState, DataGridViewRow)
        row.Cells("colProgress").Value = e.ProgressPercentage
    End Sub

    Private Sub bwInstallApk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwInstallApk.RunWorkerCompleted
        btnInstallApk.Enabled = True

        ' The folder is created beside the executable if missing. The file name uses a local
        ' timestamp down to the second, so a new file is written for each run.
        Dim logDir As String = Path.Combine(Application.StartupPath, "Log")
        If Not Directory.Exists(logDir) Then Directory.CreateDirectory(logDir)

        Dim logFile As String = "log-apk-" & DateTime.Now.ToString("ddMMyyyy-HHmmss") & ".txt"
        File.WriteAllText(Path.Combine(logDir, logFile), logBuilder.ToString())

        txtLogs.AppendText("Install selesai. Log: " & logFile & Environment.NewLine)
    End Sub

    Private Sub AppendLogText(prefix As String, statusText As String, statusColor As Color)
        If txtLogs.InvokeRequired Then
            txtLogs.Invoke(Sub() AppendLogText(prefix, statusText, statusColor))
        Else
            ' 1. Tambah baris log ke akhir
            Dim oldLength As Integer = txtLogs.TextLength
            txtLogs.AppendText(prefix & statusText & Environment.NewLine)

            ' 2. Warnai hanya teks status
            txtLogs.Select(oldLength + prefix.Length, statusText.Length)
            txtLogs.SelectionColor = statusColor
            txtLogs.SelectionLength = 0

            ' 3. Kembali ke akhir, WARNAI BEBAS EFEK SELEKSI
            txtLogs.Select(txtLogs.TextLength, 0)
            txtLogs.SelectionColor = txtLogs.ForeColor
            ' Tidak ada ScrollToCaret!
        End If
    End Sub


End Class
