' Holds the state of the main form. This state includes four background workers, four header
' checkbox managers, a fastboot helper, two WMI event watchers and a list of grid rows. It also
' keeps three separate sets of log buffer, log path, stopwatch-free success counter, with the
' stopwatch kept only in the unsuffixed set. The constructor builds the designer controls, and
' Dispose releases the component container.
Imports System.Management
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMain
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents bwInstallApk As System.ComponentModel.BackgroundWorker
	Friend WithEvents bwUpdate As BackgroundWorker
	Friend WithEvents bwFastboot As BackgroundWorker
	Friend WithEvents bwAdnl As BackgroundWorker

	Private helper As New FastbootHelper()

	Private headerCheckBoxUpdate As HeaderCheckboxManager
	Private headerCheckBoxFastboot As HeaderCheckboxManager
	Private headerCheckBoxAdnl As HeaderCheckboxManager
	Private headerCheckBoxApk As HeaderCheckboxManager

	Private insertWatcher As ManagementEventWatcher
	Private removeWatcher As ManagementEventWatcher

	Private apkListToInstall As New List(Of DataGridViewRow)

	Private logBuilder As New Text.StringBuilder()
	Private stopwatch As Stopwatch
	Private logPath As String
	Private suksesCount As Integer

	Private logPathFbt As String
	Private logBuilderFbt As New Text.StringBuilder()
	Private suksesCountFbt As Integer

	''' <summary>
	''' Explicitly initialized, whereas the Fbt path starts as Nothing.
	''' </summary>
	Private suksesCountAdnl As Integer = 0
	Private logPathAdnl As String = ""
	Private logBuilderAdnl As New Text.StringBuilder()

	Public Sub New()
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Finally guarantees the base form is disposed even if the container's disposal throws.
		Try
			' Managed components are released only on explicit disposal, not during finalization.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
End Class
