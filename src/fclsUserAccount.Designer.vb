<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsUserAccount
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtboxUsername = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtboxPassword = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtboxRetypedPassword = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblUserType = New System.Windows.Forms.Label
        Me.rdbtnNormalUser = New System.Windows.Forms.RadioButton
        Me.rdbtnAlarmUser = New System.Windows.Forms.RadioButton
        Me.rdbtnSuperUser = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Username: "
        '
        'txtboxUsername
        '
        Me.txtboxUsername.Location = New System.Drawing.Point(114, 149)
        Me.txtboxUsername.Name = "txtboxUsername"
        Me.txtboxUsername.Size = New System.Drawing.Size(158, 20)
        Me.txtboxUsername.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 191)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "New Password: "
        '
        'txtboxPassword
        '
        Me.txtboxPassword.Location = New System.Drawing.Point(114, 188)
        Me.txtboxPassword.Name = "txtboxPassword"
        Me.txtboxPassword.Size = New System.Drawing.Size(158, 20)
        Me.txtboxPassword.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 231)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Retype Password: "
        '
        'txtboxRetypedPassword
        '
        Me.txtboxRetypedPassword.Location = New System.Drawing.Point(114, 228)
        Me.txtboxRetypedPassword.Name = "txtboxRetypedPassword"
        Me.txtboxRetypedPassword.Size = New System.Drawing.Size(158, 20)
        Me.txtboxRetypedPassword.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(114, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(201, 264)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(66, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblUserType
        '
        Me.lblUserType.AutoSize = True
        Me.lblUserType.Location = New System.Drawing.Point(12, 20)
        Me.lblUserType.Name = "lblUserType"
        Me.lblUserType.Size = New System.Drawing.Size(59, 13)
        Me.lblUserType.TabIndex = 8
        Me.lblUserType.Text = "User Type:"
        '
        'rdbtnNormalUser
        '
        Me.rdbtnNormalUser.AutoSize = True
        Me.rdbtnNormalUser.Location = New System.Drawing.Point(68, 47)
        Me.rdbtnNormalUser.Name = "rdbtnNormalUser"
        Me.rdbtnNormalUser.Size = New System.Drawing.Size(211, 17)
        Me.rdbtnNormalUser.TabIndex = 9
        Me.rdbtnNormalUser.TabStop = True
        Me.rdbtnNormalUser.Text = "Normal User (on Scheduler && Controller)"
        Me.rdbtnNormalUser.UseVisualStyleBackColor = True
        '
        'rdbtnAlarmUser
        '
        Me.rdbtnAlarmUser.AutoSize = True
        Me.rdbtnAlarmUser.Location = New System.Drawing.Point(68, 80)
        Me.rdbtnAlarmUser.Name = "rdbtnAlarmUser"
        Me.rdbtnAlarmUser.Size = New System.Drawing.Size(148, 17)
        Me.rdbtnAlarmUser.TabIndex = 10
        Me.rdbtnAlarmUser.TabStop = True
        Me.rdbtnAlarmUser.Text = "Alarm User (on Alarm only)"
        Me.rdbtnAlarmUser.UseVisualStyleBackColor = True
        '
        'rdbtnSuperUser
        '
        Me.rdbtnSuperUser.AutoSize = True
        Me.rdbtnSuperUser.Location = New System.Drawing.Point(68, 112)
        Me.rdbtnSuperUser.Name = "rdbtnSuperUser"
        Me.rdbtnSuperUser.Size = New System.Drawing.Size(167, 17)
        Me.rdbtnSuperUser.TabIndex = 11
        Me.rdbtnSuperUser.TabStop = True
        Me.rdbtnSuperUser.Text = "Super User (on All Operations)"
        Me.rdbtnSuperUser.UseVisualStyleBackColor = True
        '
        'fclsUserAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 299)
        Me.Controls.Add(Me.rdbtnSuperUser)
        Me.Controls.Add(Me.rdbtnAlarmUser)
        Me.Controls.Add(Me.rdbtnNormalUser)
        Me.Controls.Add(Me.lblUserType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtboxRetypedPassword)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtboxPassword)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtboxUsername)
        Me.Controls.Add(Me.Label1)
        Me.Name = "fclsUserAccount"
        Me.Text = "Create User Account"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtboxUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtboxPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtboxRetypedPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblUserType As System.Windows.Forms.Label
    Friend WithEvents rdbtnNormalUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnAlarmUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnSuperUser As System.Windows.Forms.RadioButton
End Class
