' Stand-in for the third-party JCS.ToggleSwitch control, which no package registry serves.
' It keeps only what TelleTo's designer and code use: Checked and CheckedChanged, the On/Off
' texts, fonts and colours, Style and the inherited Enabled. A click flips Checked.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Namespace JCS

    Public Class ToggleSwitch
        Inherits Control

        Public Enum ToggleSwitchStyle
            Modern
        End Enum

        Private _checked As Boolean

        Public Event CheckedChanged As EventHandler

        Public Property Style As ToggleSwitchStyle = ToggleSwitchStyle.Modern
        Public Property OnText As String = ""
        Public Property OffText As String = ""
        Public Property OnFont As Font
        Public Property OffFont As Font
        Public Property OnForeColor As Color = Color.Black
        Public Property OffForeColor As Color = Color.Black

        Public Sub New()
            ' The designer sets a transparent BackColor, which a Control refuses without this.
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If _checked = value Then Return
                _checked = value
                Invalidate()
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If Enabled Then Checked = Not Checked
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim text As String = If(_checked, OnText, OffText)
            Dim textFont As Font = If(If(_checked, OnFont, OffFont), Font)
            Dim textColor As Color = If(Enabled, If(_checked, OnForeColor, OffForeColor), SystemColors.GrayText)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            TextRenderer.DrawText(e.Graphics, text, textFont, ClientRectangle, textColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
