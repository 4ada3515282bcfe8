Imports System.Net.Http
Imports System.Management
Imports Newtonsoft.Json
Public Class FormActivation
    Dim tooltip As New ToolTip

    Private Sub FormActivation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call RefreshConnectionStatus()
        txtProductID.Text = GetHardwareID()
        txtProductID.ReadOnly = True
        Button1.Visible = False
        ' Runs RefreshConnectionStatus every 5000 ms, the interval set in the designer.
        tmrConnection.Start()
    End Sub
    ''' <summary>
    ''' Async Sub, so callers return before the check finishes; the labels are set after the await
    ''' resumes on the UI thread.
    ''' </summary>
    Private Async Sub RefreshConnectionStatus()
        Dim status As Boolean = Await HasInternetConnectionAsync()
        If status Then
            lblConnection.Text = "Connected"
            picStatus.Image = My.Resources.checked
        Else
            lblConnection.Text = "Disconnected"
            picStatus.Image = My.Resources.remove
        End If
        ' The IP label is refreshed whether or not the connection check succeeded.
        lblIP.Text = GetIPAddress()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Re-reads only the hardware ID; connection status and IP are left to the timer.
        txtProductID.Text = GetHardwareID()
    End Sub

    Private Sub btnCopyProductID_Click(sender As Object, e As EventArgs) Handles btnCopyProductID.Click
        ' Clipboard.SetText throws on an empty string, so a blank ID is skipped.
        If Not String.IsNullOrWhiteSpace(txtProductID.Text) Then
            Clipboard.SetText(txtProductID.Text)
            tooltip.Show("Copied!", btnCopyProductID, 0, -20, 1000)
        End If
    End Sub

    Private Sub btnPasteKey_Click(sender As Object, e As EventArgs) Handles btnPasteKey.Click
        If Clipboard.ContainsText Then
            txtActivationKey.Text = Clipboard.GetText()
            tooltip.Show("Pasted!", btnPasteKey, 0, -20, 1000)
        End If
    End Sub

    Private Async Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        If Await HasInternetConnectionAsync() Then
            Dim productID As String = txtProductID.Text
            ' The key is sent exactly as typed, without trimming.
            Dim activationKey As String = txtActivationKey.Text
            Dim success As Boolean = Await VerifyAndActivateKeyAsync(productID, activationKey)
            If success Then
                MessageBox.Show("Activation successful!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Activation failed. Please check your key and try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("No internet connection. Please connect and try again.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub tmrConnection_Tick(sender As Object, e As EventArgs) Handles tmrConnection.Tick
        Call RefreshConnectionStatus()
    End Sub

    Private Sub FormActivation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing this window ends the whole application.
        Application.Exit()
    End Sub

    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        MessageBox.Show("For More Information Activation Please Contact t.me/example_helpdesk", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
