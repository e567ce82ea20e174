<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.GroupBoxEmail = New System.Windows.Forms.GroupBox()
        Me.txtSmtpServer = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmdSendEmail = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtSmtpPort = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSmtpUser = New System.Windows.Forms.TextBox()
        Me.txtSmtpPassword = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.txtToAddresses = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseSSL = New System.Windows.Forms.CheckBox()
        Me.GroupBoxEmail.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxEmail
        '
        Me.GroupBoxEmail.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBoxEmail.Controls.Add(Me.chkUseSSL)
        Me.GroupBoxEmail.Controls.Add(Me.Label1)
        Me.GroupBoxEmail.Controls.Add(Me.lblStatus)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpServer)
        Me.GroupBoxEmail.Controls.Add(Me.Label9)
        Me.GroupBoxEmail.Controls.Add(Me.Label30)
        Me.GroupBoxEmail.Controls.Add(Me.cmdSendEmail)
        Me.GroupBoxEmail.Controls.Add(Me.Label29)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpPort)
        Me.GroupBoxEmail.Controls.Add(Me.Label26)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpUser)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpPassword)
        Me.GroupBoxEmail.Controls.Add(Me.Label21)
        Me.GroupBoxEmail.Controls.Add(Me.txtFromAddress)
        Me.GroupBoxEmail.Controls.Add(Me.txtToAddresses)
        Me.GroupBoxEmail.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxEmail.Name = "GroupBoxEmail"
        Me.GroupBoxEmail.Size = New System.Drawing.Size(408, 195)
        Me.GroupBoxEmail.TabIndex = 90
        Me.GroupBoxEmail.TabStop = False
        Me.GroupBoxEmail.Text = "Send By Email"
        '
        'txtSmtpServer
        '
        Me.txtSmtpServer.Location = New System.Drawing.Point(151, 29)
        Me.txtSmtpServer.Name = "txtSmtpServer"
        Me.txtSmtpServer.Size = New System.Drawing.Size(156, 20)
        Me.txtSmtpServer.TabIndex = 62
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 23)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "To    separate with"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial Black", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(115, 129)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(14, 19)
        Me.Label30.TabIndex = 88
        Me.Label30.Text = ";"
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.Location = New System.Drawing.Point(253, 158)
        Me.cmdSendEmail.Name = "cmdSendEmail"
        Me.cmdSendEmail.Size = New System.Drawing.Size(133, 23)
        Me.cmdSendEmail.TabIndex = 77
        Me.cmdSendEmail.TabStop = False
        Me.cmdSendEmail.Text = "&Send Test Email"
        Me.cmdSendEmail.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 32)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(101, 13)
        Me.Label29.TabIndex = 61
        Me.Label29.Text = "SMTP Server / Port"
        '
        'txtSmtpPort
        '
        Me.txtSmtpPort.Location = New System.Drawing.Point(313, 29)
        Me.txtSmtpPort.Name = "txtSmtpPort"
        Me.txtSmtpPort.Size = New System.Drawing.Size(73, 20)
        Me.txtSmtpPort.TabIndex = 64
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 58)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(119, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "SMTP User / Password"
        '
        'txtSmtpUser
        '
        Me.txtSmtpUser.Location = New System.Drawing.Point(151, 55)
        Me.txtSmtpUser.Name = "txtSmtpUser"
        Me.txtSmtpUser.Size = New System.Drawing.Size(156, 20)
        Me.txtSmtpUser.TabIndex = 66
        '
        'txtSmtpPassword
        '
        Me.txtSmtpPassword.Location = New System.Drawing.Point(313, 55)
        Me.txtSmtpPassword.Name = "txtSmtpPassword"
        Me.txtSmtpPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSmtpPassword.Size = New System.Drawing.Size(73, 20)
        Me.txtSmtpPassword.TabIndex = 68
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(14, 110)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 13)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "From"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Location = New System.Drawing.Point(151, 106)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(235, 20)
        Me.txtFromAddress.TabIndex = 70
        '
        'txtToAddresses
        '
        Me.txtToAddresses.Location = New System.Drawing.Point(151, 132)
        Me.txtToAddresses.Name = "txtToAddresses"
        Me.txtToAddresses.Size = New System.Drawing.Size(235, 20)
        Me.txtToAddresses.TabIndex = 72
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(301, 223)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(97, 23)
        Me.cmdSave.TabIndex = 91
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(198, 223)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(97, 23)
        Me.cmdCancel.TabIndex = 92
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 224)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(165, 23)
        Me.Button1.TabIndex = 89
        Me.Button1.TabStop = False
        Me.Button1.Text = "Manage Scheduled Task"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(14, 158)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(233, 33)
        Me.lblStatus.TabIndex = 89
        Me.lblStatus.Text = "Status: N/A"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "SMTP Use SSL"
        '
        'chkUseSSL
        '
        Me.chkUseSSL.AutoSize = True
        Me.chkUseSSL.Location = New System.Drawing.Point(151, 82)
        Me.chkUseSSL.Name = "chkUseSSL"
        Me.chkUseSSL.Size = New System.Drawing.Size(139, 17)
        Me.chkUseSSL.TabIndex = 91
        Me.chkUseSSL.Text = "Use TLS 1.2 Encryption"
        Me.chkUseSSL.UseVisualStyleBackColor = True
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 262)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBoxEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Config"
        Me.GroupBoxEmail.ResumeLayout(False)
        Me.GroupBoxEmail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxEmail As GroupBox
    Friend WithEvents txtSmtpServer As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents txtSmtpPort As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtSmtpUser As TextBox
    Friend WithEvents txtSmtpPassword As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtFromAddress As TextBox
    Friend WithEvents txtToAddresses As TextBox
    Friend WithEvents cmdSendEmail As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents chkUseSSL As CheckBox
    Friend WithEvents Label1 As Label
End Class
