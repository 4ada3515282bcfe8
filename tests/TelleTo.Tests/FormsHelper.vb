Imports System.Reflection
Imports TelleTo

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs private parts of the forms as the program joins them, and pumps the message queue of the
''' test thread while a form works.
''' </summary>
Friend Module FormsHelper

    ''' <summary>
    ''' Answers every modal window that opens while the action runs: a message box is closed and
    ''' its text kept, any other window goes to answer (or is closed). Returns the texts kept.
    ''' </summary>
    Friend Function AnswerModals(action As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Using timer As New Timer() With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                           If Not f.Visible OrElse Not f.Modal Then Continue For
                                           Dim text = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                           If text IsNot Nothing Then messages.Add(CStr(text.GetValue(f)))
                                           If text Is Nothing AndAlso answer IsNot Nothing Then answer(f) Else f.Close()
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

    ''' <summary>
    ''' Runs each button's own Click handler in turn; returns everything the log box showed
    ''' meanwhile, even text a later step replaced.
    ''' </summary>
    Friend Function LogOfClicks(form As FormMain, ParamArray buttons As Button()) As String
        Dim written As New Text.StringBuilder()
        AddHandler form.txtLogs.TextChanged, Sub() written.AppendLine(form.txtLogs.Text)
        For Each button In buttons
            CallPrivate(form, button.Name & "_Click", button, EventArgs.Empty)
        Next
        Return written.ToString()
    End Function

    Friend Function AllControls(parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each child As Control In parent.Controls
            found.Add(child)
            found.AddRange(AllControls(child))
        Next
        Return found
    End Function

    ''' <summary>Tests never reach out: with no stand-in running, the API address is a closed loopback port.</summary>
    Friend Sub PointApiAtThisMachine()
        Global.TelleTo.My.MySettings.Default("GitHubApiUrl") = "http://127.0.0.1:1"
    End Sub

    Friend Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Dim method = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return method.Invoke(target, args)
    End Function

    ''' <summary>Pumps messages until the condition holds; False when the time runs out.</summary>
    Friend Function PumpUntil(condition As Func(Of Boolean), Optional timeoutMs As Integer = 20000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While Not condition()
            If sw.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>Refreshes the Update tab, ticks its first row and runs the flash to its end.</summary>
    Friend Sub FlashFirstUpdateRow(form As FormMain)
        CallPrivate(form, "btnRefreshUpdate_Click", form.btnRefreshUpdate, EventArgs.Empty)
        form.DataGridView1.Rows(0).Cells("colCheck").Value = True
        CallPrivate(form, "btnFSUpdate_Click", form.btnFSUpdate, EventArgs.Empty)
        Assert.True(PumpUntil(Function() form.btnFSUpdate.Enabled, 60000))
    End Sub

    ''' <summary>
    ''' A FormMain set up as FormMain_Load sets it up after the licence check (the USB watcher
    ''' aside, which WMI cannot start here).
    ''' </summary>
    Friend Function NewMainForm() As FormMain
        ' As Application.Run does, so the workers report back on this thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' The tests share the Log folder beside the host: each form starts with it empty, so a test reads
        ' only the log files its own run wrote.
        Dim logDir = Path.Combine(Application.StartupPath, "Log")
        If Directory.Exists(logDir) Then Directory.Delete(logDir, True)
        Dim form As New FormMain()
        form.CreateControl()
        CallPrivate(form, "SetupDataGridViewColumns", form.DataGridView1)
        CallPrivate(form, "SetupDataGridViewColumns", form.DataGridView2)
        CallPrivate(form, "SetupDataGridViewColumns", form.DataGridView3)
        CallPrivate(form, "SetupDataGridView", form.DataGridView4)
        For Each grid In {form.DataGridView1, form.DataGridView2, form.DataGridView3, form.DataGridView4}
            Dim manager As New HeaderCheckboxManager(grid, 1, "")
        Next
        CallPrivate(form, "LoadComboBoxFolder", form.cmbUpdate, "Firmware\update")
        CallPrivate(form, "LoadComboBoxFolder", form.cmbFastboot, "Firmware\fastboot")
        CallPrivate(form, "LoadComboBoxFolder", form.cmbAdnl, "Firmware\adnl")
        CallPrivate(form, "LoadIPFromConfig")
        CallPrivate(form, "LoadAPKList")
        Return form
    End Function

End Module
