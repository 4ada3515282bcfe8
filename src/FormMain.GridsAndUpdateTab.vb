' Builds the flashing grids and runs the Update tab, which flashes checked image files to a device
' through FastbootHelper. A folder chosen in a combo box fills its grid with one row per .img
' file, and the Adnl grid also gets a slot suffix on its partition names. USB arrival and removal
' events are sent to the UI thread, which re-scans the open tab and sets its status labels. The
' Flash button checks that the Update status label reads CONNECTED, then starts bwUpdate, which
' can erase, then flashes checked rows, then can set env values. Results go both to txtLogs and to
' logBuilder, and logBuilder is written to a timestamped file when the worker finishes.
Imports System.IO
Imports System.Management
Imports System.Text
Imports JCS

Partial Public Class FormMain
    Inherits Form



    ''' <summary>
    ''' Sets up the eight-column layout for image files. LoadFileListToGrid adds rows by position,
    ''' so the column order here (No, check, name, partition, path, size, progress, estimate) must
    ''' match its Rows.Add arguments. The worker looks cells up by the names colCheck, colPartition
    ''' and colPath, so renaming a column breaks flashing.
    ''' </summary>
    Private Sub SetupDataGridViewColumns(ByVal dgv As DataGridView)
        ' Clearing first means a repeat call rebuilds the grid instead of adding a second set of
        ' columns.
        dgv.Columns.Clear()
        dgv.AutoGenerateColumns = False
        dgv.AllowUserToAddRows = False
        dgv.RowHeadersVisible = False

        dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim colNo As New DataGridViewTextBoxColumn()
        colNo.HeaderText = "No"
        colNo.Name = "colNo"
        colNo.Width = 40
        colNo.ReadOnly = True
        colNo.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.Columns.Add(colNo)

        Dim colCheck As New DataGridViewCheckBoxColumn()
        colCheck.HeaderText = ""
        colCheck.Name = "colCheck"
        colCheck.Width = 30
        dgv.Columns.Add(colCheck)

        Dim colName As New DataGridViewTextBoxColumn()
        colName.HeaderText = "Nama File"
        colName.Name = "colName"
        colName.Width = 120
        colName.ReadOnly = True
        dgv.Columns.Add(colName)

        Dim colPartition As New DataGridViewTextBoxColumn()
        colPartition.HeaderText = "Nama Partition"
        colPartition.Name = "colPartition"
        colPartition.Width = 120
        colPartition.ReadOnly = True
        dgv.Columns.Add(colPartition)

        Dim colPath As New DataGridViewTextBoxColumn()
        colPath.HeaderText = "File Path"
        colPath.Name = "colPath"
        colPath.Width = 120
        colPath.ReadOnly = True
        dgv.Columns.Add(colPath)

        Dim colSize As New DataGridViewTextBoxColumn()
        colSize.HeaderText = "Size"
        colSize.Name = "colSize"
        colSize.Width = 80
        colSize.ReadOnly = True
        colSize.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.Columns.Add(colSize)

        ' The progress cell starts at 0 from LoadFileListToGrid, and the flash worker moves it to
        ' 0 to 100 through UpdateProgressUI.
        Dim colProgress As New DataGridViewProgressBarColumn()
        colProgress.HeaderText = "Progress"
        colProgress.Name = "colProgress"
        colProgress.Width = 80

        dgv.Columns.Add(colProgress)

        Dim colEst As New DataGridViewTextBoxColumn()
        colEst.HeaderText = "Estimasi"
        colEst.Name = "colEst"
        colEst.Width = 80
        dgv.Columns.Add(colEst)

    End Sub


    ''' <summary>
    ''' Same grid style as SetupDataGridViewColumns but for APKs, with seven columns: a package
    ''' column takes the place of the partition and path columns, so LoadFileListToGrid's
    ''' eight-value rows do not fit this layout.
    ''' </summary>
    Private Sub SetupDataGridView(ByVal dgv As DataGridView)
        dgv.Columns.Clear()
        dgv.AutoGenerateColumns = False
        dgv.AllowUserToAddRows = False
        dgv.RowHeadersVisible = False

        dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim colNo As New DataGridViewTextBoxColumn()
        colNo.HeaderText = "No"
        colNo.Name = "colNo"
        colNo.Width = 40
        colNo.ReadOnly = True
        colNo.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.Columns.Add(colNo)

        Dim colCheck As New DataGridViewCheckBoxColumn()
        colCheck.HeaderText = ""
        colCheck.Name = "colCheck"
        colCheck.Width = 30
        dgv.Columns.Add(colCheck)

        Dim colName As New DataGridViewTextBoxColumn()
        colName.HeaderText = "Nama APK"
        colName.Name = "colName"
        colName.Width = 200
        colName.ReadOnly = True
        dgv.Columns.Add(colName)

        Dim colPackage As New DataGridViewTextBoxColumn()
        colPackage.HeaderText = "Nama Package"
        colPackage.Name = "colPackage"
        colPackage.Width = 150
        colPackage.ReadOnly = True
        dgv.Columns.Add(colPackage)

        Dim colSize As New DataGridViewTextBoxColumn()
        colSize.HeaderText = "Size"
        colSize.Name = "colSize"
        colSize.Width = 80
        colSize.ReadOnly = True
        colSize.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv.Columns.Add(colSize)

        Dim colProgress As New DataGridViewProgressBarColumn()
        colProgress.HeaderText = "Progress"
        colProgress.Name = "colProgress"
        colProgress.Width = 80
        dgv.Columns.Add(colProgress)

        Dim colEst As New DataGridViewTextBoxColumn()
        colEst.HeaderText = "Estimasi"
        colEst.Name = "colEst"
        colEst.Width = 80
        dgv.Columns.Add(colEst)
    End Sub


    ''' <summary>
    ''' The watchers are stopped first so no USB event can Invoke onto a form that is closing.
    ''' </summary>
    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If insertWatcher IsNot Nothing Then insertWatcher.Stop()
        If removeWatcher IsNot Nothing Then removeWatcher.Stop()

        ' Lakukan upload final dan pastikan selesai sebelum keluar
        Dim uploadTask = Task.Run(Function() UploadClientLogToGitHub("OFFLINE"))
        ' Blocks the UI thread for at most one second for the "OFFLINE" upload. If the upload
        ' takes longer, closing goes on without its result.
        uploadTask.Wait(1000)

        ' Skipping this when the close already came from Application.Exit keeps the call from
        ' running again while the app is shutting down.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub
    ''' <summary>
    ''' Only the exact, case-sensitive text "Activated" gives the activated label. Any other value,
    ''' including Nothing, shows Invalid in red.
    ''' </summary>
    Public Sub SetLicenseStatus(status As String)
        If status = "Activated" Then
            lblLicenseStatus.Text = "License: Activated"
            lblLicenseStatus.ForeColor = Color.Brown
        Else
            lblLicenseStatus.Text = "License: Invalid"
            lblLicenseStatus.ForeColor = Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Timestamps use a 24-hour clock, for example "[14:05:09] text". This overload takes only the
    ''' text, while the three-argument overload below writes in color.
    ''' </summary>
    Public Sub AppendLog(ByVal text As String)
        txtLogs.AppendText($"[{DateTime.Now.ToString("HH:mm:ss")}] {text}{Environment.NewLine}")
    End Sub

    ''' <summary>
    ''' Walks the whole control tree. Buttons beep on Click, while checkboxes beep on
    ''' CheckedChanged, so setting Checked from code beeps too. A second call on the same tree adds
    ''' the handlers again, and each click then beeps twice.
    ''' </summary>
    Public Sub AddClickSoundToControls(ByVal ctrl As Control)
        For Each subCtrl As Control In ctrl.Controls
            If TypeOf subCtrl Is Button Then
                AddHandler subCtrl.Click, AddressOf GlobalClickSound
            ElseIf TypeOf subCtrl Is CheckBox Then
                AddHandler DirectCast(subCtrl, CheckBox).CheckedChanged, AddressOf GlobalClickSound
            End If

            ' Rekursif ke anak-anak kontrol (kecuali jika tidak punya anak)
            If subCtrl.HasChildren Then
                ' The recursion reaches controls inside panels, group boxes and tab pages, whose
                ' controls are not in the top-level Controls list.
                AddClickSoundToControls(subCtrl)
            End If
        Next
    End Sub
    Private Sub GlobalClickSound(ByVal sender As Object, ByVal e As EventArgs)
        PlayClickSound()
    End Sub
    ''' <summary>
    ''' Grid checkbox cells raise no CheckBox events, so the sound comes from CellContentClick on
    ''' the grid instead.
    ''' </summary>
    Public Sub AddClickSoundToGridCheckBox(ByVal dgv As DataGridView)
        AddHandler dgv.CellContentClick, Sub(s, e)
                                             If TypeOf s Is DataGridView Then
                                                 Dim grid = DirectCast(s, DataGridView)
                                                 ' A RowIndex of -1 is the header row, so header
                                                 ' clicks make no sound.
                                                 If e.RowIndex >= 0 AndAlso TypeOf grid.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewCheckBoxCell Then
                                                     PlayClickSound()
                                                 End If
                                             End If
                                         End Sub
    End Sub
    ''' <summary>
    ''' Lists only the names of the subfolders, not full paths. The handlers below combine the name
    ''' again with their own base folder. If the folder is missing, the combo keeps its old items.
    ''' </summary>
    Private Sub LoadComboBoxFolder(combo As ComboBox, folderPath As String)
        If Directory.Exists(folderPath) Then
            combo.Items.Clear()
            For Each folder In Directory.GetDirectories(folderPath)
                combo.Items.Add(Path.GetFileName(folder))
                ' Setting index 0 raises SelectedIndexChanged for the first folder, so with the
                ' combos handled below its grid fills at once.
                combo.SelectedIndex = 0 ' otomatis pilih yang pertama
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills a grid that uses the SetupDataGridViewColumns layout with one unchecked row per .img
    ''' file, with progress 0 and estimate "-". An empty or missing folder leaves the grid empty.
    ''' </summary>
    Private Sub LoadFileListToGrid(folderPath As String, grid As DataGridView)
        grid.Rows.Clear()
        If Directory.Exists(folderPath) Then
            Dim files = Directory.GetFiles(folderPath, "*.img")
            Dim no = 1
            For Each file In files
                Dim fileName = Path.GetFileName(file)
                ' The partition name is the file name without its extension, for example
                ' "boot.img" becomes "boot". The Adnl grid later adds a slot suffix to it.
                Dim partitionName = Path.GetFileNameWithoutExtension(file)

                Dim fileInfo As New FileInfo(file)
                Dim sizeBytes As Long = fileInfo.Length
                ' Dividing with / gives a Double, and the "0" format rounds it, so 10,000 bytes
                ' gives 9.77 and shows as "10 KB".
                Dim sizeKB As String = (sizeBytes / 1024).ToString("0") & " KB"

                grid.Rows.Add(no.ToString(), False, fileName, partitionName, file, sizeKB, 0, "-")

                no += 1
            Next

        End If
    End Sub

    ''' <summary>
    ''' The folder path is relative, so it resolves against the process's current directory, not
    ''' always the exe's folder.
    ''' </summary>
    Private Sub cmbUpdate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUpdate.SelectedIndexChanged
        Dim selectedFolder = System.IO.Path.Combine("Firmware\update", cmbUpdate.SelectedItem.ToString())
        LoadFileListToGrid(selectedFolder, DataGridView1) ' Update dengan grid sesuai tab
    End Sub

    Private Sub cmbFastboot_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFastboot.SelectedIndexChanged
        Dim selectedFolder = System.IO.Path.Combine("Firmware\fastboot", cmbFastboot.SelectedItem.ToString())
        LoadFileListToGrid(selectedFolder, DataGridView2)
    End Sub

    ''' <summary>
    ''' Reloading the grid resets colPartition to plain names, so the slot suffix is put back right
    ''' after.
    ''' </summary>
    Private Sub cmbAdnl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAdnl.SelectedIndexChanged
        Dim selectedFolder = System.IO.Path.Combine("Firmware\adnl", cmbAdnl.SelectedItem.ToString())
        LoadFileListToGrid(selectedFolder, DataGridView3)

        ' Tambahkan ini supaya langsung update slot yang sesuai dengan toggle
        UpdatePartitionSlot(If(togSlot.Checked, "_a", "_b"))
    End Sub
    ''' <summary>
    ''' Checked means slot "_a" and unchecked means "_b". Rows already in DataGridView3 are renamed
    ''' in place.
    ''' </summary>
    Private Sub togSlot_CheckedChanged(sender As Object, e As EventArgs) Handles togSlot.CheckedChanged
        UpdatePartitionSlot(If(togSlot.Checked, "_a", "_b"))
    End Sub
    ''' <summary>
    ''' Builds colPartition from the lowercased colName each time, so toggling back and forth never
    ''' stacks suffixes. Names containing "super" or "bootloader" get no suffix: "super.img" stays
    ''' "super", while "boot.img" with "_b" becomes "boot_b".
    ''' </summary>
    Private Sub UpdatePartitionSlot(suffix As String)
        For Each row As DataGridViewRow In DataGridView3.Rows
            Dim fileName As String = row.Cells("colName").Value.ToString().ToLower()

            If fileName.Contains("super") OrElse fileName.Contains("bootloader") Then
                ' Tidak ada suffix
                row.Cells("colPartition").Value = Path.GetFileNameWithoutExtension(fileName)
            Else
                ' Ada suffix slot
                row.Cells("colPartition").Value = Path.GetFileNameWithoutExtension(fileName) & suffix
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs a "scan" update command and sets both Update-tab labels together from the
    ''' helper.IsSuccess verdict on its output. btnFSUpdate later reads StatusUpdate's text as its
    ''' connection gate.
    ''' </summary>
    Private Sub UpdateConnection()
        Dim result = FastbootHelper.RunUpdateCommand("scan")
        ' Replaces the whole log text with the scan output rather than appending to it.
        txtLogs.Text = result

        If helper.IsSuccess(result) Then
            DeviceIDUpdate.Text = "CONNECTED"
            DeviceIDUpdate.ForeColor = Color.Lime
            StatusUpdate.Text = "CONNECTED"
            StatusUpdate.ForeColor = Color.Lime
        Else
            DeviceIDUpdate.Text = "DISCONNECT"
            DeviceIDUpdate.ForeColor = Color.Red
            StatusUpdate.Text = "DISCONNECT"
            StatusUpdate.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Win32_DeviceChangeEvent EventType 2 is a device arrival and 3 is a removal. The watchers are
    ''' kept in fields so FormClosing can stop them. If setup throws partway, a watcher already
    ''' started keeps running.
    ''' </summary>
    Private Sub StartUSBDetection()
        Try
            Dim insertQuery = New WqlEventQuery("SELECT * FROM Win32_DeviceChangeEvent WHERE EventType = 2")
            insertWatcher = New ManagementEventWatcher(insertQuery)
            AddHandler insertWatcher.EventArrived, AddressOf USBDeviceInserted
            insertWatcher.Start()

            Dim removeQuery = New WqlEventQuery("SELECT * FROM Win32_DeviceChangeEvent WHERE EventType = 3")
            removeWatcher = New ManagementEventWatcher(removeQuery)
            AddHandler removeWatcher.EventArrived, AddressOf USBDeviceRemoved
            removeWatcher.Start()
        Catch ex As Exception
            MessageBox.Show("Gagal inisialisasi USB watcher: " & ex.Message)
        End Try
    End Sub
    Private Sub USBDeviceInserted(sender As Object, e As EventArrivedEventArgs)
        ' WMI raises EventArrived on a background thread, so Invoke runs the refresh on the UI
        ' thread, where labels may be touched. Invoke waits until the refresh returns.
        Me.Invoke(New Action(Sub() InsertDevice()))
    End Sub
    Private Sub USBDeviceRemoved(sender As Object, e As EventArrivedEventArgs)
        Me.Invoke(New Action(Sub() RemoveDevice()))
    End Sub

    ''' <summary>
    ''' Refreshes the device status of the open tab through its own routine, so its labels show
    ''' the device after an arrival.
    ''' </summary>
    Private Sub InsertDevice()
        If TabControl1.SelectedTab Is TabPage1 Then
            UpdateConnection()
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            FastbootConnection()
            CheckBootloaderStatus()
        ElseIf TabControl1.SelectedTab Is TabPage3 Then
            AdnlConnection()
        End If
    End Sub

    ' Refresh yang sama menampilkan DISCONNECT setelah device dicabut
    Private Sub RemoveDevice()
        InsertDevice()
    End Sub

    ''' <summary>
    ''' Every click sound in this class goes through here, so changing this one line changes the
    ''' sound everywhere.
    ''' </summary>
    Private Sub PlayClickSound()
        System.Media.SystemSounds.Beep.Play()
    End Sub

    ''' <summary>
    ''' Re-scans first, then re-raises the combo handler only when an item is selected. That reload
    ''' clears all checkmarks and progress in DataGridView1.
    ''' </summary>
    Private Sub btnRefreshUpdate_Click(sender As Object, e As EventArgs) Handles btnRefreshUpdate.Click
        UpdateConnection()

        If cmbUpdate.SelectedIndex >= 0 Then
            cmbUpdate_SelectedIndexChanged(cmbUpdate, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Writes the raw command output in the box's default color, then a colored summary line, then
    ''' re-scans so the labels follow the device as it reboots.
    ''' </summary>
    Private Sub btnRebootUpdate_Click(sender As Object, e As EventArgs) Handles btnRebootUpdate.Click
        Dim result = FastbootHelper.RunUpdateCommand("bulkcmd ""reboot update""")
        AppendLog(txtLogs, result, txtLogs.ForeColor)

        If helper.IsSuccess(result) Then
            AppendLog(txtLogs, "Reboot Bootloader....Success", Color.Lime)
        Else
            AppendLog(txtLogs, "Reboot Bootloader....Failed", Color.Red)
        End If
        UpdateConnection() ' langsung update label

    End Sub
    ''' <summary>
    ''' txtBox must be a RichTextBox, because the color is applied through the selection. Putting
    ''' the caret at the end with an empty selection makes the appended text take SelectionColor.
    ''' </summary>
    Private Sub AppendLog(txtBox As RichTextBox, message As String, color As Color)
        txtBox.SelectionStart = txtBox.TextLength
        txtBox.SelectionLength = 0
        txtBox.SelectionColor = color
        txtBox.AppendText(message & Environment.NewLine)
        ' Resetting the color afterwards keeps later appends that set no color from inheriting
        ' this one.
        txtBox.SelectionColor = txtBox.ForeColor
    End Sub
    Private Sub btnRFUpdate_Click(sender As Object, e As EventArgs) Handles btnRFUpdate.Click
        Dim result = FastbootHelper.RunUpdateCommand("bulkcmd ""reboot fastboot""")
        AppendLog(txtLogs, result, txtLogs.ForeColor)

        If helper.IsSuccess(result) Then
            AppendLog(txtLogs, "Reboot Fastboot....Success", Color.Lime)
        Else
            AppendLog(txtLogs, "Reboot Fastboot....Failed", Color.Red)
        End If
        UpdateConnection() ' langsung update label

    End Sub

    Private Sub btnRSUpdate_Click(sender As Object, e As EventArgs) Handles btnRSUpdate.Click
        Dim result = FastbootHelper.RunUpdateCommand("bulkcmd ""reset""")
        AppendLog(txtLogs, result, txtLogs.ForeColor)

        If helper.IsSuccess(result) Then
            AppendLog(txtLogs, "Reboot System....Success", Color.Lime)
        Else
            AppendLog(txtLogs, "Reboot System....Failed", Color.Red)
        End If
        UpdateConnection() ' langsung update label
    End Sub
    ''' <summary>
    ''' Writes "label....." in white and then the status in its own color, for example "Proses
    ''' Flashing.....Done" in Aqua. Passing no color turns into Color.Empty, which the check below
    ''' treats as unset.
    ''' </summary>
    Private Sub AppendLogColored(teks As String, status As String, Optional warna As Color = Nothing)
        ' Default warna jika tidak ditentukan
        If warna = Nothing Then
            ' The default color comes only from the status text, ignoring case: "Success" becomes
            ' Lime, and anything else, such as "Done", becomes Red.
            warna = If(status.ToLower() = "success", Color.Lime, Color.Red)
        End If

        txtLogs.SelectionStart = txtLogs.TextLength
        txtLogs.SelectionColor = Color.White
        txtLogs.AppendText(teks & ".....")

        txtLogs.SelectionColor = warna
        txtLogs.AppendText(status & Environment.NewLine)

        txtLogs.SelectionColor = txtLogs.ForeColor
        txtLogs.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' The controls are disabled before anything else, so a second click cannot call RunWorkerAsync
    ''' while bwUpdate is still busy, which would throw.
    ''' </summary>
    Private Sub btnFSUpdate_Click(sender As Object, e As EventArgs) Handles btnFSUpdate.Click
        cmbUpdate.Enabled = False
        btnRefreshUpdate.Enabled = False
        btnRebootUpdate.Enabled = False
        btnRFUpdate.Enabled = False
        btnRSUpdate.Enabled = False
        btnFSUpdate.Enabled = False

        txtLogs.Clear()
        ' logBuilder is cleared here and filled by the worker, so the saved file holds only this
        ' run's lines.
        logBuilder.Clear()

        Dim logDir = Path.Combine(Application.StartupPath, "Log")
        If Not Directory.Exists(logDir) Then
            Directory.CreateDirectory(logDir)
        End If

        ' The name holds the day, month, year, then hour, minute and second, so each run gets its
        ' own file. logPath is set before the connection check, but the file is only written when
        ' the worker completes.
        Dim fileName = "log-update-" & Now.ToString("ddMMyyyy-HHmmss") & ".txt"
        logPath = Path.Combine(logDir, fileName)
        ' This reads the label from the last scan, not a live device check. On failure the
        ' controls are turned back on and no worker starts.
        If StatusUpdate.Text.Trim().ToUpper() <> "CONNECTED" Then
            MessageBox.Show("Device tidak terdeteksi!", "Koneksi Gagal", MessageBoxButtons.OK, MessageBoxIcon.Error)
            EnableUpdateButtons()
            Exit Sub
        End If

        ' suksesCount is reset before the worker starts, because RunWorkerCompleted uses it to
        ' decide between Done and Failed.
        suksesCount = 0
        bwUpdate.RunWorkerAsync()
    End Sub

    Private Sub EnableUpdateButtons()
        cmbUpdate.Enabled = True
        btnRefreshUpdate.Enabled = True
        btnRebootUpdate.Enabled = True
        btnRFUpdate.Enabled = True
        btnRSUpdate.Enabled = True
        btnFSUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs off the UI thread in three stages: an optional erase, flashing each checked row of
    ''' DataGridView1 in grid order, and an optional env preset. A failed step is logged and the
    ''' next step still runs, so an erase failure does not stop flashing.
    ''' </summary>
    Private Sub bwUpdate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwUpdate.DoWork
        ' SELinux is set to permissive and saved before the system, data and cache partitions are
        ' erased.
        If chkEraseData.Checked Then
            ' Erase
            Dim cmdsErase = {
            "bulkcmd ""setenv -f EnableSelinux permissive""",
            "bulkcmd ""saveenv""",
            "bulkcmd ""amlmmc erase system""",
            "bulkcmd ""amlmmc erase data""",
            "bulkcmd ""amlmmc erase cache"""}

            ' displayErase runs parallel to cmdsErase by index, so the two arrays must keep the
            ' same length and order.
            Dim displayErase = {
            "Setenv -f EnableSelinux Permissive",
            "Save Env",
            "Erase System",
            "Erase Data",
            "Erase Cache"}

            For i = 0 To cmdsErase.Length - 1
                Dim resultCmd = FastbootHelper.RunUpdateCommand(cmdsErase(i))
                Dim isOKEras = helper.IsSuccess(resultCmd)
                AppendLogColoredThreadSafe(displayErase(i), If(Not isOKEras, "Failed", "Success"), Color.Empty)
                logBuilder.AppendLine($"{displayErase(i)}.....{If(Not isOKEras, "Failed", "Success")}")

                ' Waits 1.5 s after every bulk command, so the five erase steps add about 7.5 s on
                ' their own.
                Threading.Thread.Sleep(1500)
            Next
        End If
        ' Proses flash tiap baris
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For ' skip baris baru

            ' Convert.ToBoolean turns an unset checkbox value (Nothing) into False, so rows that
            ' were never touched are skipped.
            Dim isChecked As Boolean = Convert.ToBoolean(row.Cells("colCheck").Value)
            If Not isChecked Then Continue For

            Dim partitionName As String = row.Cells("colPartition").Value.ToString().Trim()
            Dim filePath As String = row.Cells("colPath").Value.ToString().Trim()

            ' Validasi: apakah file ada?
            If Not File.Exists(filePath) Then
                ' A missing file marks the row orange and moves on without counting a success or
                ' writing to logBuilder.
                UpdateProgressUI(row, 0, Color.Orange, "File Tidak Ada")
                Continue For
            End If

            ' Estimasi waktu
            Dim estimasi = HitungEstimasi(filePath, 5)
            UpdateEstimationUI(row, estimasi)

            ' Simulasi progress
            For i = 0 To 80 Step 20
                ' Steps through 0, 20, 40, 60 and 80 at 100 ms each, about half a second, before
                ' the real flash. The bar then stays at 80 until the flash returns.
                UpdateProgressUI(row, i, Nothing, "")
                Threading.Thread.Sleep(100)
            Next

            ' Jalankan flash command nyata


            Dim sw As Stopwatch = New Stopwatch()
            ' The stopwatch times only the flash call, not the progress steps above, so 12.34 s
            ' shows as "12.3s".
            sw.Start()

            Dim exitCode As Integer = 0
            ' exitCode starts at 0 and is passed into the flash call. The success check below
            ' reads it after the call returns.
            Dim flashResult = FastbootHelper.RunFlashUpdateCommand(partitionName, filePath, exitCode)

            sw.Stop()
            Dim durasi As String = sw.Elapsed.TotalSeconds.ToString("0.0")

            ' Lowercasing lets the keyword tests match output like "OKAY" or "Finished". For
            ' example, "Finished. Total time: 3.2s" with exit code 0 counts as a success.
            Dim output As String = flashResult.ToLower()

            ' Logikakan toleransi format output
            Dim isOkFormat As Boolean = output.Contains("finished") Or
                                    output.Contains("writing") Or
                                    output.Contains("sending") Or
                                    output.Contains("okay") Or
                                    output.Contains("success") Or
                                    output.Contains("ok")

            ' EXIT CODE 0 tapi output tidak meyakinkan
            Dim isExitZero As Boolean = (exitCode = 0)

            ' Gabungan syarat, keduanya harus terpenuhi: format OK dan exitCode 0
            If isExitZero And isOkFormat Then
                ' Only this branch raises suksesCount, so one flashed partition is enough for
                ' RunWorkerCompleted to report Done.
                suksesCount += 1
                UpdateProgressUI(row, 100, Color.LightGreen, $"{durasi}s")
                AppendLogColoredThreadSafe($"Update Partition {partitionName}", "Success", Color.Lime)
                logBuilder.AppendLine($"Update Partition {partitionName}.....Success")
            Else
                ' A failed row goes back to 0 in red and the loop moves on to the next checked
                ' row.
                UpdateProgressUI(row, 0, Color.Red, "Failed")
                AppendLogColoredThreadSafe($"Update Partition {partitionName}", "Failed", Color.Red)
                logBuilder.AppendLine($"Update Partition {partitionName}.....Failed")
            End If

            Threading.Thread.Sleep(150)

        Next

        ' Runs after every row, whatever the flash results were. It sets HDMI mode, permissive
        ' SELinux and firstboot, then saves them with saveenv as the last command.
        If chkEnvPreset.Checked Then
            Dim cmdsEnv = {
            "bulkcmd ""setenv hdmimode 1080p60hz""",
            "bulkcmd ""setenv -f EnableSelinux permissive""",
            "bulkcmd ""setenv firstboot 1""",
            "bulkcmd ""saveenv"""}

            Dim displayEnv = {
            "Setenv hdmimode 1080p60hz",
            "Setenv -f EnableSelinux Permissive",
            "Setenv Firstboot1",
            "Save Env"}

            ' Like the erase loop, labels come by index from displayEnv, and each command is
            ' followed by a 1.5 s wait.
            For i = 0 To cmdsEnv.Length - 1
                Dim resultCmd = FastbootHelper.RunUpdateCommand(cmdsEnv(i))
                Dim isOk = helper.IsSuccess(resultCmd)
                AppendLogColoredThreadSafe(displayEnv(i), If(Not isOk, "Failed", "Success"), Color.Empty)
                logBuilder.AppendLine($"{displayEnv(i)}.....{If(Not isOk, "Failed", "Success")}")

                Threading.Thread.Sleep(1500)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs back on the UI thread, so txtLogs is used directly here. The run is reported "Done" if
    ''' at least one partition flashed, and "Failed" with the error if DoWork threw. Erase and env
    ''' results do not affect this.
    ''' </summary>
    Private Sub bwUpdate_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwUpdate.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            AppendLogColored("Proses Flashing", "Failed: " & e.Error.Message, Color.Red)
            logBuilder.AppendLine("Proses Flashing.....Failed: " & e.Error.Message)
        ElseIf suksesCount > 0 Then
            AppendLogColored("Proses Flashing", "Done", Color.Aqua)
            logBuilder.AppendLine("Proses Flashing.....Done")
        Else
            AppendLogColored("Proses Flashing", "Failed", Color.Red)
            logBuilder.AppendLine("Proses Flashing.....Failed")
        End If

        ' Simpan log ke file
        File.WriteAllText(logPath, logBuilder.ToString())

        ' Tampilkan di txtLogs
        txtLogs.AppendText("Log saved to: " & logPath & Environment.NewLine)

        ' The controls come back on only after the log file is written, so a new run cannot change
        ' logPath or logBuilder before the save.
        EnableUpdateButtons()
    End Sub
End Class
