<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleShutDown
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScheduleShutDown))
        Me.dpDate = New System.Windows.Forms.DateTimePicker()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.cboUserName = New System.Windows.Forms.ComboBox()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.txtUserPassword = New System.Windows.Forms.TextBox()
        Me.cmdCreateScheduledTask = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbUseNameAndPassword = New System.Windows.Forms.RadioButton()
        Me.rbUseSystem = New System.Windows.Forms.RadioButton()
        Me.cmdDeleteTask = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dpDate
        '
        Me.dpDate.CustomFormat = "yyyy, MMM, dd    HH:mm"
        Me.dpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpDate.Location = New System.Drawing.Point(101, 19)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Size = New System.Drawing.Size(208, 20)
        Me.dpDate.TabIndex = 1
        '
        'LabelDate
        '
        Me.LabelDate.AutoSize = True
        Me.LabelDate.Location = New System.Drawing.Point(18, 23)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(77, 13)
        Me.LabelDate.TabIndex = 2
        Me.LabelDate.Text = "Date and Time"
        '
        'LabelUserName
        '
        Me.LabelUserName.AutoSize = True
        Me.LabelUserName.Enabled = False
        Me.LabelUserName.Location = New System.Drawing.Point(32, 83)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(63, 13)
        Me.LabelUserName.TabIndex = 6
        Me.LabelUserName.Text = "User Name:"
        '
        'cboUserName
        '
        Me.cboUserName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserName.Enabled = False
        Me.cboUserName.FormattingEnabled = True
        Me.cboUserName.Location = New System.Drawing.Point(101, 80)
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.Size = New System.Drawing.Size(208, 21)
        Me.cboUserName.Sorted = True
        Me.cboUserName.TabIndex = 7
        '
        'LabelPassword
        '
        Me.LabelPassword.AutoSize = True
        Me.LabelPassword.Enabled = False
        Me.LabelPassword.Location = New System.Drawing.Point(14, 110)
        Me.LabelPassword.Name = "LabelPassword"
        Me.LabelPassword.Size = New System.Drawing.Size(81, 13)
        Me.LabelPassword.TabIndex = 8
        Me.LabelPassword.Text = "User Password:"
        '
        'txtUserPassword
        '
        Me.txtUserPassword.Enabled = False
        Me.txtUserPassword.Location = New System.Drawing.Point(101, 107)
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword.Size = New System.Drawing.Size(208, 20)
        Me.txtUserPassword.TabIndex = 9
        '
        'cmdCreateScheduledTask
        '
        Me.cmdCreateScheduledTask.Location = New System.Drawing.Point(137, 235)
        Me.cmdCreateScheduledTask.Name = "cmdCreateScheduledTask"
        Me.cmdCreateScheduledTask.Size = New System.Drawing.Size(184, 37)
        Me.cmdCreateScheduledTask.TabIndex = 10
        Me.cmdCreateScheduledTask.Text = "Create Scheduled Task"
        Me.cmdCreateScheduledTask.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dpDate)
        Me.GroupBox1.Controls.Add(Me.LabelDate)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(327, 57)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date, Time and Action"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbUseNameAndPassword)
        Me.GroupBox2.Controls.Add(Me.rbUseSystem)
        Me.GroupBox2.Controls.Add(Me.cboUserName)
        Me.GroupBox2.Controls.Add(Me.txtUserPassword)
        Me.GroupBox2.Controls.Add(Me.LabelUserName)
        Me.GroupBox2.Controls.Add(Me.LabelPassword)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 75)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(327, 149)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Credentials"
        '
        'rbUseNameAndPassword
        '
        Me.rbUseNameAndPassword.AutoSize = True
        Me.rbUseNameAndPassword.Location = New System.Drawing.Point(21, 57)
        Me.rbUseNameAndPassword.Name = "rbUseNameAndPassword"
        Me.rbUseNameAndPassword.Size = New System.Drawing.Size(148, 17)
        Me.rbUseNameAndPassword.TabIndex = 6
        Me.rbUseNameAndPassword.Text = "User Name and Password"
        Me.rbUseNameAndPassword.UseVisualStyleBackColor = True
        '
        'rbUseSystem
        '
        Me.rbUseSystem.AutoSize = True
        Me.rbUseSystem.Checked = True
        Me.rbUseSystem.Location = New System.Drawing.Point(21, 19)
        Me.rbUseSystem.Name = "rbUseSystem"
        Me.rbUseSystem.Size = New System.Drawing.Size(134, 17)
        Me.rbUseSystem.TabIndex = 5
        Me.rbUseSystem.TabStop = True
        Me.rbUseSystem.Text = "Use SYSTEM Account"
        Me.rbUseSystem.UseVisualStyleBackColor = True
        '
        'cmdDeleteTask
        '
        Me.cmdDeleteTask.Location = New System.Drawing.Point(29, 235)
        Me.cmdDeleteTask.Name = "cmdDeleteTask"
        Me.cmdDeleteTask.Size = New System.Drawing.Size(82, 37)
        Me.cmdDeleteTask.TabIndex = 13
        Me.cmdDeleteTask.Text = "Delete Task"
        Me.cmdDeleteTask.UseVisualStyleBackColor = True
        '
        'frmScheduleShutDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 286)
        Me.Controls.Add(Me.cmdDeleteTask)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdCreateScheduledTask)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScheduleShutDown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schedule Auto Email"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelDate As System.Windows.Forms.Label
    Friend WithEvents LabelUserName As System.Windows.Forms.Label
    Friend WithEvents cboUserName As System.Windows.Forms.ComboBox
    Friend WithEvents LabelPassword As System.Windows.Forms.Label
    Friend WithEvents txtUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdCreateScheduledTask As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbUseNameAndPassword As System.Windows.Forms.RadioButton
    Friend WithEvents rbUseSystem As System.Windows.Forms.RadioButton
    Friend WithEvents cmdDeleteTask As Button
End Class
