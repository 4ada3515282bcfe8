Imports System.Reflection
Imports TelleTo

Public Class DeviceRulesTests

    <Fact>
    Public Sub IsSuccess_AcceptsOnlyOutputWithASuccessWord()
        Dim helper As New FastbootHelper()
        Assert.True(helper.IsSuccess("Writing 'boot' OKAY"))
        Assert.True(helper.IsSuccess("Found device on USB port 1"))
        Assert.False(helper.IsSuccess("ERROR: no devices found"))
        Assert.False(helper.IsSuccess(""))
    End Sub

    <Fact>
    Public Sub FastbootCommands_TargetTheDeviceAddressWhenOneIsSet()
        UseNewDevice()
        Try
            FastbootHelper.DeviceAddress = "TT2025A0001"
            Assert.Equal("Rebooting" & vbLf & "OKAY" & vbLf & "Finished.", FastbootHelper.RunFastbootCommand("reboot").Replace(vbCr, ""))
            FastbootHelper.DeviceAddress = "LAIN"
            Assert.Equal("ERROR: no device LAIN", FastbootHelper.RunFastbootCommand("reboot"))
        Finally
            FastbootHelper.DeviceAddress = ""
        End Try
    End Sub

    <Fact>
    Public Sub MissingTool_AnswersWithError()
        Dim run = GetType(FastbootHelper).GetMethod("RunProcess", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.StartsWith("Error: ", CStr(run.Invoke(Nothing, {"tidak-ada.exe", "devices"})))
    End Sub

    <Fact>
    Public Sub GetValueAfterColon_SplitsOnTheFirstColon()
        Using form As New FormMain()
            Assert.Equal("yes", CallPrivate(form, "GetValueAfterColon", "(bootloader) unlocked: yes"))
            Assert.Equal("a:b", CallPrivate(form, "GetValueAfterColon", "slot: a:b"))
            Assert.Equal("-", CallPrivate(form, "GetValueAfterColon", "tanpa titik dua"))
            Assert.Equal("-", CallPrivate(form, "GetValueAfterColon", "unlocked:"))
        End Using
    End Sub

End Class
