Imports TelleTo

Public Class StartTests

    Public Sub New()
        PointApiAtThisMachine()
    End Sub

    <Fact>
    Public Sub Start_WithoutLicence_OpensActivationThenEnds()
        If File.Exists(LicensePath) Then File.Delete(LicensePath)
        Dim seen As New List(Of String)
        Dim productID As String = Nothing

        ' Answers each modal window the start meets, as a person closing it would.
        Dim answer As New Timer() With {.Interval = 300}
        AddHandler answer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                        If Not f.Visible OrElse f.Modal = False Then Continue For
                                        If TypeOf f Is FormActivation Then productID = DirectCast(f, FormActivation).txtProductID.Text
                                        seen.Add(f.Text)
                                        f.Close()
                                    Next
                                End Sub
        answer.Start()
        Dim splash As New FormSplash()
        splash.Show()
        answer.Stop()
        ' The quit message the exit posted would end the next modal loop on this thread.
        Application.DoEvents()

        Assert.Equal({"Form Activation", "Lisensi Tidak Valid"}, seen)
        Assert.Equal(GetHardwareID(), productID)
        Assert.True(splash.IsDisposed)
    End Sub

End Class
