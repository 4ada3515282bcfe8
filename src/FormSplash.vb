''' <summary>
''' The MainForm that My.Application opens. Once shown, it hides itself and shows FormMain's
''' default instance, the one FormActivation also uses.
''' </summary>
Public Class FormSplash
    Inherits Form

    Private Sub FormSplash_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Hide()
        FormMain.Show()
    End Sub

End Class
