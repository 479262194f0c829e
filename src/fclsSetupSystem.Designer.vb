<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsSetupSystem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpboxLogin = New System.Windows.Forms.GroupBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.txtboxPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtboxUserName = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpboxRelayPortOptions = New System.Windows.Forms.GroupBox()
        Me.lblNoticeOnRelayPlug = New System.Windows.Forms.Label()
        Me.chkboxChangePort = New System.Windows.Forms.CheckBox()
        Me.cmboxComPortList = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpboxUserAccounts = New System.Windows.Forms.GroupBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.btnChangeUserType = New System.Windows.Forms.Button()
        Me.lstboxUsers = New System.Windows.Forms.ListBox()
        Me.btnRemoveAccount = New System.Windows.Forms.Button()
        Me.btnChangePassword = New System.Windows.Forms.Button()
        Me.btnCreateAccount = New System.Windows.Forms.Button()
        Me.chkboxVerifyUser = New System.Windows.Forms.CheckBox()
        Me.grpboxVerificationOption = New System.Windows.Forms.GroupBox()
        Me.grpboxDeviceSettings = New System.Windows.Forms.GroupBox()
        Me.grpboxBellDeviceOptions = New System.Windows.Forms.GroupBox()
        Me.rdbtnBellAndSpeaker = New System.Windows.Forms.RadioButton()
        Me.rdbtnAudioSpeaker = New System.Windows.Forms.RadioButton()
        Me.rdbtnElectricBell = New System.Windows.Forms.RadioButton()
        Me.grpboxAlarmDeviceOptions = New System.Windows.Forms.GroupBox()
        Me.rdbtnAlarmBellAndAudioDevice = New System.Windows.Forms.RadioButton()
        Me.rdbtnAlarmBellDevice = New System.Windows.Forms.RadioButton()
        Me.rdbtnAlarmAudioDevice = New System.Windows.Forms.RadioButton()
        Me.grpboxMobileAlarmOption = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkboxSetMobileAlarmControl = New System.Windows.Forms.CheckBox()
        Me.grpboxLogin.SuspendLayout()
        Me.grpboxRelayPortOptions.SuspendLayout()
        Me.grpboxUserAccounts.SuspendLayout()
        Me.grpboxVerificationOption.SuspendLayout()
        Me.grpboxDeviceSettings.SuspendLayout()
        Me.grpboxBellDeviceOptions.SuspendLayout()
        Me.grpboxAlarmDeviceOptions.SuspendLayout()
        Me.grpboxMobileAlarmOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpboxLogin
        '
        Me.grpboxLogin.Controls.Add(Me.lblUserName)
        Me.grpboxLogin.Controls.Add(Me.btnLogin)
        Me.grpboxLogin.Controls.Add(Me.txtboxPassword)
        Me.grpboxLogin.Controls.Add(Me.lblPassword)
        Me.grpboxLogin.Controls.Add(Me.txtboxUserName)
        Me.grpboxLogin.Location = New System.Drawing.Point(12, 12)
        Me.grpboxLogin.Name = "grpboxLogin"
        Me.grpboxLogin.Size = New System.Drawing.Size(376, 94)
        Me.grpboxLogin.TabIndex = 0
        Me.grpboxLogin.TabStop = False
        Me.grpboxLogin.Text = "Login"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(14, 29)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(58, 13)
        Me.lblUserName.TabIndex = 8
        Me.lblUserName.Text = "Username:"
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(291, 57)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(69, 23)
        Me.btnLogin.TabIndex = 3
        Me.btnLogin.Text = "Log in"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'txtboxPassword
        '
        Me.txtboxPassword.Location = New System.Drawing.Point(92, 61)
        Me.txtboxPassword.Name = "txtboxPassword"
        Me.txtboxPassword.Size = New System.Drawing.Size(181, 20)
        Me.txtboxPassword.TabIndex = 2
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(14, 64)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "Password:"
        '
        'txtboxUserName
        '
        Me.txtboxUserName.Location = New System.Drawing.Point(92, 26)
        Me.txtboxUserName.Name = "txtboxUserName"
        Me.txtboxUserName.Size = New System.Drawing.Size(268, 20)
        Me.txtboxUserName.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(430, 380)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 25)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(579, 380)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpboxRelayPortOptions
        '
        Me.grpboxRelayPortOptions.Controls.Add(Me.lblNoticeOnRelayPlug)
        Me.grpboxRelayPortOptions.Controls.Add(Me.chkboxChangePort)
        Me.grpboxRelayPortOptions.Controls.Add(Me.cmboxComPortList)
        Me.grpboxRelayPortOptions.Controls.Add(Me.Label1)
        Me.grpboxRelayPortOptions.Location = New System.Drawing.Point(8, 182)
        Me.grpboxRelayPortOptions.Name = "grpboxRelayPortOptions"
        Me.grpboxRelayPortOptions.Size = New System.Drawing.Size(259, 86)
        Me.grpboxRelayPortOptions.TabIndex = 9
        Me.grpboxRelayPortOptions.TabStop = False
        Me.grpboxRelayPortOptions.Text = "USB Relay COM Port Options "
        '
        'lblNoticeOnRelayPlug
        '
        Me.lblNoticeOnRelayPlug.AutoSize = True
        Me.lblNoticeOnRelayPlug.Location = New System.Drawing.Point(13, 26)
        Me.lblNoticeOnRelayPlug.Name = "lblNoticeOnRelayPlug"
        Me.lblNoticeOnRelayPlug.Size = New System.Drawing.Size(229, 13)
        Me.lblNoticeOnRelayPlug.TabIndex = 12
        Me.lblNoticeOnRelayPlug.Text = "Notice: Ensure USB relay has been plugged in."
        '
        'chkboxChangePort
        '
        Me.chkboxChangePort.AutoSize = True
        Me.chkboxChangePort.Enabled = False
        Me.chkboxChangePort.Location = New System.Drawing.Point(16, 56)
        Me.chkboxChangePort.Name = "chkboxChangePort"
        Me.chkboxChangePort.Size = New System.Drawing.Size(158, 17)
        Me.chkboxChangePort.TabIndex = 2
        Me.chkboxChangePort.Text = "Change Port for USB Relay:"
        Me.chkboxChangePort.UseVisualStyleBackColor = True
        '
        'cmboxComPortList
        '
        Me.cmboxComPortList.FormattingEnabled = True
        Me.cmboxComPortList.Location = New System.Drawing.Point(180, 54)
        Me.cmboxComPortList.Name = "cmboxComPortList"
        Me.cmboxComPortList.Size = New System.Drawing.Size(63, 21)
        Me.cmboxComPortList.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 0
        '
        'grpboxUserAccounts
        '
        Me.grpboxUserAccounts.Controls.Add(Me.lblNote)
        Me.grpboxUserAccounts.Controls.Add(Me.btnChangeUserType)
        Me.grpboxUserAccounts.Controls.Add(Me.lstboxUsers)
        Me.grpboxUserAccounts.Controls.Add(Me.btnRemoveAccount)
        Me.grpboxUserAccounts.Controls.Add(Me.btnChangePassword)
        Me.grpboxUserAccounts.Controls.Add(Me.btnCreateAccount)
        Me.grpboxUserAccounts.Location = New System.Drawing.Point(12, 122)
        Me.grpboxUserAccounts.Name = "grpboxUserAccounts"
        Me.grpboxUserAccounts.Size = New System.Drawing.Size(376, 209)
        Me.grpboxUserAccounts.TabIndex = 10
        Me.grpboxUserAccounts.TabStop = False
        Me.grpboxUserAccounts.Text = "User Accounts"
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Location = New System.Drawing.Point(8, 185)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(293, 13)
        Me.lblNote.TabIndex = 6
        Me.lblNote.Text = "Note: * means Remote Alarm User and ** means Super User."
        '
        'btnChangeUserType
        '
        Me.btnChangeUserType.Location = New System.Drawing.Point(235, 108)
        Me.btnChangeUserType.Name = "btnChangeUserType"
        Me.btnChangeUserType.Size = New System.Drawing.Size(125, 23)
        Me.btnChangeUserType.TabIndex = 5
        Me.btnChangeUserType.Text = "Change User Type"
        Me.btnChangeUserType.UseVisualStyleBackColor = True
        '
        'lstboxUsers
        '
        Me.lstboxUsers.BackColor = System.Drawing.SystemColors.Info
        Me.lstboxUsers.FormattingEnabled = True
        Me.lstboxUsers.Location = New System.Drawing.Point(11, 26)
        Me.lstboxUsers.Name = "lstboxUsers"
        Me.lstboxUsers.Size = New System.Drawing.Size(207, 147)
        Me.lstboxUsers.TabIndex = 3
        '
        'btnRemoveAccount
        '
        Me.btnRemoveAccount.Location = New System.Drawing.Point(235, 146)
        Me.btnRemoveAccount.Name = "btnRemoveAccount"
        Me.btnRemoveAccount.Size = New System.Drawing.Size(125, 23)
        Me.btnRemoveAccount.TabIndex = 2
        Me.btnRemoveAccount.Text = "Remove Account"
        Me.btnRemoveAccount.UseVisualStyleBackColor = True
        '
        'btnChangePassword
        '
        Me.btnChangePassword.Location = New System.Drawing.Point(235, 68)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(125, 23)
        Me.btnChangePassword.TabIndex = 1
        Me.btnChangePassword.Text = "Change Password"
        Me.btnChangePassword.UseVisualStyleBackColor = True
        '
        'btnCreateAccount
        '
        Me.btnCreateAccount.Location = New System.Drawing.Point(235, 30)
        Me.btnCreateAccount.Name = "btnCreateAccount"
        Me.btnCreateAccount.Size = New System.Drawing.Size(125, 23)
        Me.btnCreateAccount.TabIndex = 0
        Me.btnCreateAccount.Text = "Create Account"
        Me.btnCreateAccount.UseVisualStyleBackColor = True
        '
        'chkboxVerifyUser
        '
        Me.chkboxVerifyUser.AutoSize = True
        Me.chkboxVerifyUser.Location = New System.Drawing.Point(17, 27)
        Me.chkboxVerifyUser.Name = "chkboxVerifyUser"
        Me.chkboxVerifyUser.Size = New System.Drawing.Size(204, 17)
        Me.chkboxVerifyUser.TabIndex = 11
        Me.chkboxVerifyUser.Text = "Require user to log in the iBell system."
        Me.chkboxVerifyUser.UseVisualStyleBackColor = True
        '
        'grpboxVerificationOption
        '
        Me.grpboxVerificationOption.Controls.Add(Me.chkboxVerifyUser)
        Me.grpboxVerificationOption.Location = New System.Drawing.Point(12, 347)
        Me.grpboxVerificationOption.Name = "grpboxVerificationOption"
        Me.grpboxVerificationOption.Size = New System.Drawing.Size(376, 58)
        Me.grpboxVerificationOption.TabIndex = 12
        Me.grpboxVerificationOption.TabStop = False
        Me.grpboxVerificationOption.Text = "User Verification Option"
        '
        'grpboxDeviceSettings
        '
        Me.grpboxDeviceSettings.Controls.Add(Me.grpboxBellDeviceOptions)
        Me.grpboxDeviceSettings.Controls.Add(Me.grpboxAlarmDeviceOptions)
        Me.grpboxDeviceSettings.Controls.Add(Me.grpboxRelayPortOptions)
        Me.grpboxDeviceSettings.Location = New System.Drawing.Point(408, 12)
        Me.grpboxDeviceSettings.Name = "grpboxDeviceSettings"
        Me.grpboxDeviceSettings.Size = New System.Drawing.Size(273, 279)
        Me.grpboxDeviceSettings.TabIndex = 13
        Me.grpboxDeviceSettings.TabStop = False
        Me.grpboxDeviceSettings.Text = "Device Settings"
        '
        'grpboxBellDeviceOptions
        '
        Me.grpboxBellDeviceOptions.Controls.Add(Me.rdbtnBellAndSpeaker)
        Me.grpboxBellDeviceOptions.Controls.Add(Me.rdbtnAudioSpeaker)
        Me.grpboxBellDeviceOptions.Controls.Add(Me.rdbtnElectricBell)
        Me.grpboxBellDeviceOptions.Location = New System.Drawing.Point(10, 21)
        Me.grpboxBellDeviceOptions.Name = "grpboxBellDeviceOptions"
        Me.grpboxBellDeviceOptions.Size = New System.Drawing.Size(257, 73)
        Me.grpboxBellDeviceOptions.TabIndex = 11
        Me.grpboxBellDeviceOptions.TabStop = False
        Me.grpboxBellDeviceOptions.Text = "School Bell Device Options"
        '
        'rdbtnBellAndSpeaker
        '
        Me.rdbtnBellAndSpeaker.AutoSize = True
        Me.rdbtnBellAndSpeaker.Location = New System.Drawing.Point(19, 44)
        Me.rdbtnBellAndSpeaker.Name = "rdbtnBellAndSpeaker"
        Me.rdbtnBellAndSpeaker.Size = New System.Drawing.Size(106, 17)
        Me.rdbtnBellAndSpeaker.TabIndex = 2
        Me.rdbtnBellAndSpeaker.TabStop = True
        Me.rdbtnBellAndSpeaker.Text = "Bell and Speaker"
        Me.rdbtnBellAndSpeaker.UseVisualStyleBackColor = True
        '
        'rdbtnAudioSpeaker
        '
        Me.rdbtnAudioSpeaker.AutoSize = True
        Me.rdbtnAudioSpeaker.Location = New System.Drawing.Point(145, 21)
        Me.rdbtnAudioSpeaker.Name = "rdbtnAudioSpeaker"
        Me.rdbtnAudioSpeaker.Size = New System.Drawing.Size(95, 17)
        Me.rdbtnAudioSpeaker.TabIndex = 1
        Me.rdbtnAudioSpeaker.TabStop = True
        Me.rdbtnAudioSpeaker.Text = "Audio Speaker"
        Me.rdbtnAudioSpeaker.UseVisualStyleBackColor = True
        '
        'rdbtnElectricBell
        '
        Me.rdbtnElectricBell.AutoSize = True
        Me.rdbtnElectricBell.Checked = True
        Me.rdbtnElectricBell.Location = New System.Drawing.Point(19, 21)
        Me.rdbtnElectricBell.Name = "rdbtnElectricBell"
        Me.rdbtnElectricBell.Size = New System.Drawing.Size(80, 17)
        Me.rdbtnElectricBell.TabIndex = 0
        Me.rdbtnElectricBell.TabStop = True
        Me.rdbtnElectricBell.Text = "Electric Bell"
        Me.rdbtnElectricBell.UseVisualStyleBackColor = True
        '
        'grpboxAlarmDeviceOptions
        '
        Me.grpboxAlarmDeviceOptions.Controls.Add(Me.rdbtnAlarmBellAndAudioDevice)
        Me.grpboxAlarmDeviceOptions.Controls.Add(Me.rdbtnAlarmBellDevice)
        Me.grpboxAlarmDeviceOptions.Controls.Add(Me.rdbtnAlarmAudioDevice)
        Me.grpboxAlarmDeviceOptions.Location = New System.Drawing.Point(10, 103)
        Me.grpboxAlarmDeviceOptions.Name = "grpboxAlarmDeviceOptions"
        Me.grpboxAlarmDeviceOptions.Size = New System.Drawing.Size(257, 70)
        Me.grpboxAlarmDeviceOptions.TabIndex = 10
        Me.grpboxAlarmDeviceOptions.TabStop = False
        Me.grpboxAlarmDeviceOptions.Text = "Alarm Device Options"
        '
        'rdbtnAlarmBellAndAudioDevice
        '
        Me.rdbtnAlarmBellAndAudioDevice.AutoSize = True
        Me.rdbtnAlarmBellAndAudioDevice.Location = New System.Drawing.Point(19, 44)
        Me.rdbtnAlarmBellAndAudioDevice.Name = "rdbtnAlarmBellAndAudioDevice"
        Me.rdbtnAlarmBellAndAudioDevice.Size = New System.Drawing.Size(106, 17)
        Me.rdbtnAlarmBellAndAudioDevice.TabIndex = 13
        Me.rdbtnAlarmBellAndAudioDevice.TabStop = True
        Me.rdbtnAlarmBellAndAudioDevice.Text = "Bell and Speaker"
        Me.rdbtnAlarmBellAndAudioDevice.UseVisualStyleBackColor = True
        '
        'rdbtnAlarmBellDevice
        '
        Me.rdbtnAlarmBellDevice.AutoSize = True
        Me.rdbtnAlarmBellDevice.Checked = True
        Me.rdbtnAlarmBellDevice.Location = New System.Drawing.Point(19, 22)
        Me.rdbtnAlarmBellDevice.Name = "rdbtnAlarmBellDevice"
        Me.rdbtnAlarmBellDevice.Size = New System.Drawing.Size(80, 17)
        Me.rdbtnAlarmBellDevice.TabIndex = 11
        Me.rdbtnAlarmBellDevice.TabStop = True
        Me.rdbtnAlarmBellDevice.Text = "Electric Bell"
        Me.rdbtnAlarmBellDevice.UseVisualStyleBackColor = True
        '
        'rdbtnAlarmAudioDevice
        '
        Me.rdbtnAlarmAudioDevice.AutoSize = True
        Me.rdbtnAlarmAudioDevice.Location = New System.Drawing.Point(145, 22)
        Me.rdbtnAlarmAudioDevice.Name = "rdbtnAlarmAudioDevice"
        Me.rdbtnAlarmAudioDevice.Size = New System.Drawing.Size(95, 17)
        Me.rdbtnAlarmAudioDevice.TabIndex = 12
        Me.rdbtnAlarmAudioDevice.Text = "Audio Speaker"
        Me.rdbtnAlarmAudioDevice.UseVisualStyleBackColor = True
        '
        'grpboxMobileAlarmOption
        '
        Me.grpboxMobileAlarmOption.Controls.Add(Me.Label2)
        Me.grpboxMobileAlarmOption.Controls.Add(Me.chkboxSetMobileAlarmControl)
        Me.grpboxMobileAlarmOption.Location = New System.Drawing.Point(408, 299)
        Me.grpboxMobileAlarmOption.Name = "grpboxMobileAlarmOption"
        Me.grpboxMobileAlarmOption.Size = New System.Drawing.Size(273, 67)
        Me.grpboxMobileAlarmOption.TabIndex = 14
        Me.grpboxMobileAlarmOption.TabStop = False
        Me.grpboxMobileAlarmOption.Text = "Mobile Alarm Option"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Note: Start webserver for mobile alarm control."
        '
        'chkboxSetMobileAlarmControl
        '
        Me.chkboxSetMobileAlarmControl.AutoSize = True
        Me.chkboxSetMobileAlarmControl.Location = New System.Drawing.Point(22, 22)
        Me.chkboxSetMobileAlarmControl.Name = "chkboxSetMobileAlarmControl"
        Me.chkboxSetMobileAlarmControl.Size = New System.Drawing.Size(156, 17)
        Me.chkboxSetMobileAlarmControl.TabIndex = 0
        Me.chkboxSetMobileAlarmControl.Text = "Set up mobile alarm control."
        Me.chkboxSetMobileAlarmControl.UseVisualStyleBackColor = True
        '
        'fclsSetupSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 426)
        Me.Controls.Add(Me.grpboxMobileAlarmOption)
        Me.Controls.Add(Me.grpboxDeviceSettings)
        Me.Controls.Add(Me.grpboxVerificationOption)
        Me.Controls.Add(Me.grpboxUserAccounts)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpboxLogin)
        Me.Name = "fclsSetupSystem"
        Me.Text = "Set up System"
        Me.grpboxLogin.ResumeLayout(False)
        Me.grpboxLogin.PerformLayout()
        Me.grpboxRelayPortOptions.ResumeLayout(False)
        Me.grpboxRelayPortOptions.PerformLayout()
        Me.grpboxUserAccounts.ResumeLayout(False)
        Me.grpboxUserAccounts.PerformLayout()
        Me.grpboxVerificationOption.ResumeLayout(False)
        Me.grpboxVerificationOption.PerformLayout()
        Me.grpboxDeviceSettings.ResumeLayout(False)
        Me.grpboxBellDeviceOptions.ResumeLayout(False)
        Me.grpboxBellDeviceOptions.PerformLayout()
        Me.grpboxAlarmDeviceOptions.ResumeLayout(False)
        Me.grpboxAlarmDeviceOptions.PerformLayout()
        Me.grpboxMobileAlarmOption.ResumeLayout(False)
        Me.grpboxMobileAlarmOption.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpboxLogin As System.Windows.Forms.GroupBox
    Friend WithEvents txtboxPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtboxUserName As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents grpboxRelayPortOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpboxUserAccounts As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveAccount As System.Windows.Forms.Button
    Friend WithEvents btnChangePassword As System.Windows.Forms.Button
    Friend WithEvents btnCreateAccount As System.Windows.Forms.Button
    Friend WithEvents lstboxUsers As System.Windows.Forms.ListBox
    Friend WithEvents chkboxVerifyUser As System.Windows.Forms.CheckBox
    Friend WithEvents grpboxVerificationOption As System.Windows.Forms.GroupBox
    Friend WithEvents cmboxComPortList As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkboxChangePort As System.Windows.Forms.CheckBox
    Friend WithEvents lblNoticeOnRelayPlug As System.Windows.Forms.Label
    Friend WithEvents grpboxDeviceSettings As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnAlarmAudioDevice As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnAlarmBellDevice As System.Windows.Forms.RadioButton
    Friend WithEvents grpboxAlarmDeviceOptions As System.Windows.Forms.GroupBox
    Friend WithEvents btnChangeUserType As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents grpboxMobileAlarmOption As System.Windows.Forms.GroupBox
    Friend WithEvents chkboxSetMobileAlarmControl As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpboxBellDeviceOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rdbtnBellAndSpeaker As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnAudioSpeaker As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnElectricBell As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnAlarmBellAndAudioDevice As System.Windows.Forms.RadioButton
    Friend WithEvents MessageText As System.Windows.Forms.TextBox
    Friend WithEvents Send As System.Windows.Forms.Button
End Class
