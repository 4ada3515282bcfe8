' Shows a machine identifier in a read-only box for the user to copy and lets them paste an
' activation key from the clipboard. Connection status is checked once at load and again on each
' timer tick. Closing the form when it is not shown as a dialog exits the application.
Imports System.Net.Http
Imports System.Management
Imports Newtonsoft.Json
Public Class FormActivation
    ''' <summary>
    ''' One tooltip serves both the copy and paste confirmations; each Show places it 20 pixels
    ''' above its button and hides it after 1000 ms.
    ''' </summary>
    Dim tooltip As New ToolTip

    Private Sub FormActivation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call CheckConnectionStatus()
        txtProductID.Text = GetHardwareID()
        txtProductID.ReadOnly = True
        Button1.Visible = False
        ' Runs CheckConnectionStatus every 5000 ms, the interval set in the designer.
        tmrConnection.Start()
    End Sub
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        txtProductID.Text = GetHardwareID()
    End Sub

    Private Sub btnCopyProductID_Click(sender As Object, e As EventArgs) Handles btnCopyProductID.Click
        ' Clipboard.SetText throws on an empty string, so a blank identifier copies nothing.
        If Not String.IsNullOrWhiteSpace(txtProductID.Text) Then
            Clipboard.SetText(txtProductID.Text)
            tooltip.Show("Copied!", btnCopyProductID, 0, -20, 1000)
        End If
    End Sub

    Private Sub btnPasteKey_Click(sender As Object, e As EventArgs) Handles btnPasteKey.Click
        If Clipboard.ContainsText Then
            ' The pasted text replaces any key already typed rather than appending to it.
            txtActivationKey.Text = Clipboard.GetText()
            tooltip.Show("Pasted!", btnPasteKey, 0, -20, 1000)
        End If
    End Sub

    Private Sub tmrConnection_Tick(sender As Object, e As EventArgs) Handles tmrConnection.Tick
        Call CheckConnectionStatus()
    End Sub

    Private Sub FormActivation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing this window ends the whole application: as a dialog, through FormMain_Load's
        ' licence check after it. Application.Exit raises FormClosing again (ApplicationExitCall),
        ' which must not call it once more.
        If e.CloseReason <> CloseReason.ApplicationExitCall AndAlso Not Modal Then Application.Exit()
    End Sub

    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        MessageBox.Show("For More Information Activation Please Contact t.me/example_helpdesk", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
