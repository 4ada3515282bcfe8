Imports TelleTo

Public Class ActivationTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so PointApiAtThisMachine runs before every test
    ''' in this class, not just once.
    ''' </summary>
    Public Sub New()
        PointApiAtThisMachine()
    End Sub

    ''' <summary>
    ''' Result is read only after the assertion that PumpUntil saw the task finish, so reading it
    ''' does not block the thread; a faulted task rethrows from Result as an AggregateException.
    ''' </summary>
    Private Shared Function Wait(Of T)(task As Task(Of T)) As T
        Assert.True(PumpUntil(Function() task.IsCompleted))
        Return task.Result
    End Function

    <Fact>
    Public Sub ConnectionStatus_FollowsTheApi()
        Using api As New GitHubStub(), form As New FormActivation()
            form.Show()
            ' Connected, the local IP and an enabled Activate button all come from the form's own
            ' check once the API answers, and PumpUntil gives that check time to run.
            Assert.True(PumpUntil(Function() form.lblConnection.Text = "Connected"))
            Assert.Equal(GetLocalIPAddress(), form.lblIP.Text)
            Assert.True(form.btnActivate.Enabled)

            api.Stop()
            ' The next tick of the 5-second timer reads the lost connection.
            Assert.True(PumpUntil(Function() form.lblConnection.Text = "Disconnected", 15000))
            Assert.False(form.btnActivate.Enabled)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub Activate_RefusesEmptyKeyAndBadSignature()
        ' Starting without a licence file lets the last assertion prove that a refused key writes
        ' none.
        If File.Exists(LicensePath) Then File.Delete(LicensePath)
        Using form As New FormActivation()
            form.Show()
            form.txtActivationKey.Text = "  "
            Assert.Equal({"Harap isi semua field."}, AnswerModals(Sub() CallPrivate(form, "btnActivate_Click", form.btnActivate, EventArgs.Empty)))

            ' A well-formed base64 key of 256 bytes passes the empty check, so this refusal comes
            ' from the signature step, which also sets FormMain's licence label.
            form.txtActivationKey.Text = Convert.ToBase64String(New Byte(255) {})
            Assert.Equal({"Aktivasi gagal! Signature tidak valid."}, AnswerModals(Sub() CallPrivate(form, "btnActivate_Click", form.btnActivate, EventArgs.Empty)))
            Assert.Equal("License: Invalid", Global.TelleTo.My.MyProject.Forms.FormMain.lblLicenseStatus.Text)
            Assert.False(File.Exists(LicensePath))
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub OnlineCheck_IsRefusedByTheStandIn()
        Using api As New GitHubStub()
            ' Both online checks answer False while the API is up, so the refusal here does not
            ' come from a lost connection.
            Assert.False(Wait(IsHardwareIDRegisteredOnline("kunci", GetHardwareID())))
            Assert.False(Wait(IsLicenseValid()))
        End Using
    End Sub

    <Fact>
    Public Sub StatusLog_AppendsALineEachTime()
        Using api As New GitHubStub(), form As New FormMain()
            For i = 1 To 2
                ' Each upload is a Task from a private method and is pumped to completion before
                ' the next starts, so the second PUT reads the log that the first one stored.
                Dim upload = CType(CallPrivate(form, "UploadClientLogToGitHub", "ONLINE"), Task)
                Assert.True(PumpUntil(Function() upload.IsCompleted))
            Next

            ' The second PUT is stored only when it carries the sha of the first.
            Dim lines = api.Read("client_logs.txt").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(2, lines.Length)
            For Each line In lines
                ' Each entry has seven fields joined by " | ", and fields 3, 4 and 6 are left
                ' unchecked.
                Dim fields = line.Split({" | "}, StringSplitOptions.None)
                Assert.Equal(7, fields.Length)
                Assert.Equal({GetHardwareID(), GetLocalIPAddress(), Environment.MachineName, "ONLINE"}, {fields(0), fields(1), fields(2), fields(5)})
            Next

            ' Over 1 MB the API sends the log without its content: the new line still follows all of it.
            Dim large = New String("x"c, 1024 * 1024) & vbCrLf
            api.Write("client_logs.txt", large)
            Dim third = CType(CallPrivate(form, "UploadClientLogToGitHub", "ONLINE"), Task)
            Assert.True(PumpUntil(Function() third.IsCompleted))
            Dim kept = api.Read("client_logs.txt")
            ' The old text stays whole at the start and the new entry follows it.
            Assert.StartsWith(large, kept)
            Assert.Contains(" | ONLINE | ", kept.Substring(large.Length))
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndPaste_GoThroughTheClipboard()
        Using form As New FormActivation()
            form.Show()
            Clipboard.SetText("lama")
            form.txtProductID.Text = ""
            CallPrivate(form, "btnCopyProductID_Click", form.btnCopyProductID, EventArgs.Empty)
            ' With an empty product ID, copy leaves the clipboard as it was.
            Assert.Equal("lama", Clipboard.GetText())

            form.txtProductID.Text = GetHardwareID()
            CallPrivate(form, "btnCopyProductID_Click", form.btnCopyProductID, EventArgs.Empty)
            form.txtActivationKey.Text = ""
            CallPrivate(form, "btnPasteKey_Click", form.btnPasteKey, EventArgs.Empty)
            Assert.Equal(GetHardwareID(), form.txtActivationKey.Text)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub ProductId_IsFilledReadOnlyAndRefreshed()
        Using form As New FormActivation()
            form.Show()
            Assert.Equal(GetHardwareID(), form.txtProductID.Text)
            Assert.True(form.txtProductID.ReadOnly)
            form.txtProductID.Text = ""
            CallPrivate(form, "btnRefresh_Click", form.btnRefresh, EventArgs.Empty)
            ' Refresh refills the box from GetHardwareID even after it was cleared.
            Assert.Equal(GetHardwareID(), form.txtProductID.Text)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub InfoButton_ShowsTheContact()
        Using form As New FormActivation()
            Dim messages = AnswerModals(Sub() CallPrivate(form, "btnInfo_Click", form.btnInfo, EventArgs.Empty))
            Assert.Equal({"For More Information Activation Please Contact t.me/example_helpdesk"}, messages)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingMainWindow_SendsOfflineStatusAndEnds()
        Using api As New GitHubStub()
            Dim form = NewMainForm()
            ' Reading Handle creates the window without showing it, so Close runs the form's full
            ' closing path.
            Assert.NotEqual(IntPtr.Zero, form.Handle)
            form.Close()
            ' Read before any message is pumped: the program never pumps again once it exits.
            Dim fields = api.Read("client_logs.txt").TrimEnd().Split({" | "}, StringSplitOptions.None)
            Assert.Equal("OFFLINE", fields(5))
            ' The exit posted a quit message that would end the next modal loop on this thread.
            Application.DoEvents()
            Assert.True(form.IsDisposed)
        End Using
    End Sub

End Class
