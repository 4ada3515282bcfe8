<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormActivation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormActivation))
        Me.txtProductID = New System.Windows.Forms.TextBox()
        Me.txtActivationKey = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCopyProductID = New System.Windows.Forms.Button()
        Me.btnPasteKey = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.lblConnection = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tmrConnection = New System.Windows.Forms.Timer(Me.components)
        Me.picStatus = New System.Windows.Forms.PictureBox()
        Me.btnInfo = New System.Windows.Forms.Button()
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtProductID
        '
        Me.txtProductID.Location = New System.Drawing.Point(124, 67)
        Me.txtProductID.Name = "txtProductID"
        Me.txtProductID.Size = New System.Drawing.Size(245, 20)
        Me.txtProductID.TabIndex = 0
        '
        'txtActivationKey
        '
        Me.txtActivationKey.Location = New System.Drawing.Point(124, 93)
        Me.txtActivationKey.Multiline = True
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(245, 120)
        Me.txtActivationKey.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(9, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Product ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label2.Location = New System.Drawing.Point(9, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Key Activation"
        '
        'btnCopyProductID
        '
        Me.btnCopyProductID.Image = My.Resources.Resources.copy
        Me.btnCopyProductID.Location = New System.Drawing.Point(379, 67)
        Me.btnCopyProductID.Name = "btnCopyProductID"
        Me.btnCopyProductID.Size = New System.Drawing.Size(35, 30)
        Me.btnCopyProductID.TabIndex = 4
        Me.btnCopyProductID.UseVisualStyleBackColor = True
        '
        'btnPasteKey
        '
        Me.btnPasteKey.Image = My.Resources.Resources.paste
        Me.btnPasteKey.Location = New System.Drawing.Point(379, 144)
        Me.btnPasteKey.Name = "btnPasteKey"
        Me.btnPasteKey.Size = New System.Drawing.Size(35, 30)
        Me.btnPasteKey.TabIndex = 5
        Me.btnPasteKey.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.loading_arrow
        Me.btnRefresh.Location = New System.Drawing.Point(183, 225)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(88, 24)
        Me.btnRefresh.TabIndex = 7
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lblIP
        '
        Me.lblIP.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblIP.Location = New System.Drawing.Point(124, 9)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(143, 20)
        Me.lblIP.TabIndex = 9
        Me.lblIP.Text = "-"
        '
        'lblConnection
        '
        Me.lblConnection.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblConnection.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnection.Location = New System.Drawing.Point(124, 37)
        Me.lblConnection.Name = "lblConnection"
        Me.lblConnection.Size = New System.Drawing.Size(143, 20)
        Me.lblConnection.TabIndex = 10
        Me.lblConnection.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label5.Location = New System.Drawing.Point(9, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Status Connection"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label6.Location = New System.Drawing.Point(11, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "IP Address"
        '
        'btnActivate
        '
        Me.btnActivate.Image = My.Resources.Resources.private_key
        Me.btnActivate.Location = New System.Drawing.Point(281, 225)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(88, 24)
        Me.btnActivate.TabIndex = 13
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.Location = New System.Drawing.Point(14, 225)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(59, 24)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "RSA"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tmrConnection
        '
        Me.tmrConnection.Enabled = True
        Me.tmrConnection.Interval = 5000
        '
        'picStatus
        '
        Me.picStatus.Location = New System.Drawing.Point(273, 37)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Size = New System.Drawing.Size(27, 24)
        Me.picStatus.TabIndex = 15
        Me.picStatus.TabStop = False
        '
        'btnInfo
        '
        Me.btnInfo.AutoSize = True
        Me.btnInfo.Image = My.Resources.Resources.information
        Me.btnInfo.Location = New System.Drawing.Point(124, 225)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(51, 24)
        Me.btnInfo.TabIndex = 16
        Me.btnInfo.Text = "Info"
        Me.btnInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'FormActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ClientSize = New System.Drawing.Size(426, 263)
        Me.Controls.Add(Me.btnInfo)
        Me.Controls.Add(Me.picStatus)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblConnection)
        Me.Controls.Add(Me.lblIP)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnPasteKey)
        Me.Controls.Add(Me.btnCopyProductID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtActivationKey)
        Me.Controls.Add(Me.txtProductID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormActivation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form Activation"
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtProductID As System.Windows.Forms.TextBox
    Friend WithEvents txtActivationKey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCopyProductID As System.Windows.Forms.Button
    Friend WithEvents btnPasteKey As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tmrConnection As System.Windows.Forms.Timer
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents btnInfo As System.Windows.Forms.Button
End Class
