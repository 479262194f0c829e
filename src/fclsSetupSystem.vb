Imports iBell_Plus_Lib

Public Class fclsSetupSystem

    Private objData As clsDataSource

    Private ltDbUsers As List(Of User)
    Private ltSortedUsers As List(Of User)
    Private objCurrentUser As User
    Private strCurrentUsername As String
    Private intCurrentUserID As Integer
    Private intCurrentUserType As Integer
    Private blnIsVerifying As Boolean

    Private objSystemData As SystemData
    Private blnVerifyingUser As Boolean
    Private strPortName As String
    Private intBellDeviceType As Integer
    Private intAlarmDeviceType As Integer
    Private blnSetMobileAlarm As Boolean

    Private blnSystemInfoChanged As Boolean
    Private blnRelayPortIsChanged As Boolean
    Private blnMobileAlarmSettingIsChanged As Boolean
    Private blnDeviceTypeIsChanged As Boolean
    Private blnFormLocked As Boolean
    Private blnIsAdminLogin As Boolean
    Private blnBellControllerIsAlive As Boolean
    Private blnDatabaseConnceted As Boolean


    Private intYear As Integer

    Private intCurrentInstruction As Integer
    Private strMessage As String


    '*************************************************************************************************
    ' Name:		fclsSetupSystem_Load()
    '
    ' Inputs:	object, event e
    ' Returns:	none
    '
    ' Calls:	GetSortedUserList(), InitialiseControls()
    '
    ' Action:	Initialize class variables
    '
    '*************************************************************************************************
    Private Sub fclsSetupSystem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtboxPassword.PasswordChar = Chr(149)

        objData = New clsDataSource

        ltDbUsers = New List(Of User)
        ltSortedUsers = New List(Of User)
        GetSortedUserList()

        strCurrentUsername = ""
        intCurrentUserID = 0
        intCurrentUserType = 1
        blnFormLocked = True
        intBellDeviceType = -1
        intAlarmDeviceType = -1
        blnSetMobileAlarm = False
        intYear = Today.Year

        InitialiseControls()
        blnIsAdminLogin = False

        btnLogin.Enabled = False
        blnSystemInfoChanged = False
        blnRelayPortIsChanged = False
        blnDeviceTypeIsChanged = False
        blnMobileAlarmSettingIsChanged = False

    End Sub

    '*************************************************************************************************
    ' Name:		InitialiseControls()
    ' Inputs:	none
    ' Returns:	none
    ' Calls:	none
    '
    ' Action:	Set events
    '
    '*************************************************************************************************
    Private Sub InitialiseControls()

        btnCreateAccount.Enabled = False
        btnChangePassword.Enabled = False
        btnChangeUserType.Enabled = False
        btnRemoveAccount.Enabled = False
        lstboxUsers.Enabled = False

        rdbtnElectricBell.Enabled = False
        rdbtnAudioSpeaker.Enabled = False
        rdbtnBellAndSpeaker.Enabled = False
        rdbtnAlarmBellDevice.Enabled = False
        rdbtnAlarmAudioDevice.Enabled = False
        rdbtnAlarmBellAndAudioDevice.Enabled = False
        chkboxChangePort.Checked = False
        chkboxChangePort.Enabled = False
        chkboxSetMobileAlarmControl.Enabled = False
        cmboxComPortList.Enabled = False
        chkboxVerifyUser.Enabled = False

        objSystemData = objData.GetSystemInfoData

        If objSystemData IsNot Nothing Then
            If objSystemData.ID = 1 Then

                intBellDeviceType = objSystemData.BellDeviceType
                If intBellDeviceType > 0 Then
                    Select Case objSystemData.BellDeviceType
                        Case 1
                            rdbtnElectricBell.Checked = True
                        Case 2
                            rdbtnAudioSpeaker.Checked = True
                        Case 3
                            rdbtnBellAndSpeaker.Checked = True
                        Case Else
                            objMessage.DisplayAndLog("InitialiseControls() Error: invalid bell device type = " & objSystemData.BellDeviceType & "Please ask your system administrator to check database.")
                    End Select
                End If

                intAlarmDeviceType = objSystemData.AlarmDeviceType
                If intAlarmDeviceType > 0 Then
                    Select Case objSystemData.AlarmDeviceType
                        Case 1
                            rdbtnAlarmBellDevice.Checked = True
                        Case 2
                            rdbtnAlarmAudioDevice.Checked = True
                        Case 3
                            rdbtnAlarmBellAndAudioDevice.Checked = True
                        Case Else
                            objMessage.DisplayAndLog("InitialiseControls() Error: invalid alarm device type = " & objSystemData.AlarmDeviceType & "Please ask your system administrator to check database.")
                    End Select
                Else
                    intAlarmDeviceType = 1
                    rdbtnAlarmBellDevice.Checked = True
                End If

                strPortName = objSystemData.RelayPort
                cmboxComPortList.Text = strPortName
                blnVerifyingUser = objSystemData.VerifyingUser
                chkboxVerifyUser.Checked = blnVerifyingUser
                blnSetMobileAlarm = objSystemData.SetMobileAlarm
                chkboxSetMobileAlarmControl.Checked = blnSetMobileAlarm

            Else
                objMessage.DisplayAndLog("InitialiseControls() Error: No data or some data missing in SystemInfo" & vbCrLf & "Please ask your system administrator to check database.")
            End If
        Else
            objMessage.DisplayAndLog("InitialiseControls() Error: No data or some data missing in SystemInfo" & vbCrLf & "Please ask your system administrator to check database.")
        End If

        blnSystemInfoChanged = False
        blnRelayPortIsChanged = False
        blnDeviceTypeIsChanged = False
        blnMobileAlarmSettingIsChanged = False
        btnSave.Enabled = False
        lstboxUsers.ClearSelected()

    End Sub

    '*************************************************************************************************
    ' Name:		EnableControls()
    ' Inputs:	blnIsAdminLogin as boolean
    ' Returns:	none
    ' Calls:	RefreshUserAndListBox()
    '
    ' Action:	Allow select controls be enable to set up system
    '
    '*************************************************************************************************
    Private Sub EnableControls(ByVal blnIsAdminLogin As Boolean)

        If blnIsAdminLogin Then
            RefreshUserAndListBox()
            btnCreateAccount.Enabled = True
            lstboxUsers.Enabled = True
            lstboxUsers.BackColor = Color.LightYellow
            chkboxChangePort.Enabled = True
            chkboxSetMobileAlarmControl.Enabled = True

            If objSystemData IsNot Nothing Then
                rdbtnElectricBell.Enabled = True
                rdbtnAudioSpeaker.Enabled = True
                rdbtnBellAndSpeaker.Enabled = True
                rdbtnAlarmBellDevice.Enabled = True
                rdbtnAlarmAudioDevice.Enabled = True
                rdbtnAlarmBellAndAudioDevice.Enabled = True
                chkboxVerifyUser.Enabled = True
            End If

            blnSystemInfoChanged = False
        Else

            btnChangePassword.Enabled = True

            Dim strAccountType As String
            Dim objFoundUser As User
            Dim strUsername As String
            Dim strAccount As String

            strUsername = txtboxUserName.Text.Trim.ToLower
            objFoundUser = New User

            For Each objUser As User In ltSortedUsers
                If objUser.Username = strUsername Then
                    objFoundUser = objUser
                    Exit For
                End If
            Next

            strAccountType = ""
            Select Case objFoundUser.UserType
                Case 1
                    strAccountType = "   "
                Case 2
                    strAccountType = "*  "
                Case 3
                    strAccountType = "** "
            End Select
            strAccount = strAccountType & strUsername
            lstboxUsers.Items.Add(strAccount)

        End If

    End Sub

    '*******************************************************************************************************
    ' Name:		GetSortedUserList()
    ' Inputs:	none
    ' Returns:	none
    ' Calls:	none
    '
    ' Action:	Get user names from database.
    '			Sort usernames, and copy the users in that order to the sorted user list.
    '
    '*******************************************************************************************************
    Private Sub GetSortedUserList()

        If ltDbUsers Is Nothing Then
            ltDbUsers = New List(Of User)
        Else
            ltDbUsers.Clear()
        End If
        ltDbUsers = objData.GetUserList

        If ltSortedUsers Is Nothing Then
            ltSortedUsers = New List(Of User)
        Else
            ltSortedUsers.Clear()
        End If
        If ltDbUsers IsNot Nothing Then
            If ltDbUsers.Count > 0 Then

                Dim intIndex As Integer
                Dim intSortedIndex As Integer
                Dim lstrSortedList As New List(Of String)
                Dim objUser As User

                For intIndex = 0 To ltDbUsers.Count - 1
                    lstrSortedList.Add(ltDbUsers(intIndex).Username)
                Next

                lstrSortedList.Sort()

                For intSortedIndex = 0 To lstrSortedList.Count - 1
                    For Each objUser In ltDbUsers
                        If objUser.Username = lstrSortedList(intSortedIndex) Then
                            ltSortedUsers.Add(objUser)
                            Exit For
                        End If
                    Next
                Next
            End If
        End If

    End Sub

    Private Sub rdbtnThisYear_Click(sender As Object, e As EventArgs)
        intYear = Today.Year
    End Sub

    Private Sub rdbtnNextYear_Click(sender As Object, e As EventArgs)
        intYear = Today.Year + 1
    End Sub

    Private Sub btnYearlyBellSettingsReport_Click(sender As Object, e As EventArgs)

    End Sub

    '*************************************************************************************************
    ' Name:		txtboxUsername_KeyPress()
    '
    ' Inputs:	Sender as object, e as System.Windows.Forms.KeyPressEventArgs
    ' Returns:	None
    ' Calls:	VerifyUserAndEnableControls()
    '
    ' Action:	When hit the carriage return key, verify username/password.
    '
    '***************************************************************************************************
    Private Sub txtboxUsername_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtboxUserName.KeyPress
        Static intClick As Integer = 0

        If e.KeyChar = " " Then
            Beep()
            e.Handled = True
            intClick += 1
            If intClick > 1 Then
                MsgBox("Space character is invalid for password.")
                intClick = 0
            End If
        ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            VerifyUserAndEnableControls()
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		txtboxUsername_TextChanged()
    ' Inputs:	Object, Event args
    ' Returns:	None
    ' Calls:	None
    '
    ' Action:	Enable the Login button once at least two characters are typed.
    '
    '*************************************************************************************************
    Private Sub txtboxUsername_TextChanged(sender As Object, e As EventArgs) Handles txtboxUserName.TextChanged
        Dim strUsername As String

        strUsername = txtboxUserName.Text

        If strUsername = "" Or strUsername.Length < 2 Then
            btnLogin.Enabled = False
        Else
            btnLogin.Enabled = True
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		btnLogin_Click()
    ' Inputs:	Object, Event args
    ' Returns:	None
    ' Calls:	VerifyUserAndEnableControls()
    '
    '
    ' Action:	When user click the Login button to verify username and password
    '
    '*************************************************************************************************
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        VerifyUserAndEnableControls()
    End Sub

    '*************************************************************************************************
    ' Name:		VerifyUserAndEnableControls()
    ' Inputs: None
    ' Returns:	None
    ' Calls:	EnableControls()
    '
    ' Action:	Verify username/password.
    '           Enable admin or ordinary user control set.
    '
    '*************************************************************************************************
    Private Sub VerifyUserAndEnableControls()
        Static intAdminClickCnt As Integer = 0
        Static intUserClickCnt As Integer = 0

        Dim strUsername As String
        Dim objFoundUser As User
        Dim strPassword As String
        Dim blnUserIsExist As Boolean
        Dim blnPasswordIsCorrect As Boolean

        strUsername = txtboxUserName.Text.Trim
        If String.IsNullOrEmpty(strUsername) Then
            MsgBox("Please input your username.")
            btnLogin.Enabled = False
            Exit Sub
        ElseIf strUsername.Length < 2 Then
            MsgBox("Invalid username.")
            btnLogin.Enabled = False
            Exit Sub
        End If

        strUsername = strUsername.ToLower
        If strUsername = "administrator" Then
            blnIsAdminLogin = True
            intAdminClickCnt += 1
        Else
            blnIsAdminLogin = False
            intUserClickCnt += 1
        End If

        strPassword = txtboxPassword.Text.Trim
        blnUserIsExist = False
        blnPasswordIsCorrect = False

        For Each objFoundUser In ltDbUsers
            If strUsername = objFoundUser.Username.ToLower Then
                blnUserIsExist = True
                If strPassword = objFoundUser.Password Then
                    objCurrentUser = objFoundUser
                    intCurrentUserID = objFoundUser.ID
                    blnPasswordIsCorrect = True
                    Exit For
                End If
            End If
        Next

        If Not blnUserIsExist Then
            MsgBox("Username was not found.")
        ElseIf blnPasswordIsCorrect Then
            txtboxUserName.Enabled = False
            txtboxPassword.Enabled = False
            btnLogin.Enabled = False
            EnableControls(blnIsAdminLogin)
        Else
            If blnIsAdminLogin Then
                If intAdminClickCnt < gcintMaxAdminLoginAttempts Then
                    MsgBox("Invalid username or password.")
                Else
                    MsgBox("Invalid username or password. " & gcintMaxAdminLoginAttempts & " login attempts failed. The window is closing.")
                    Me.Close()
                End If
            Else
                If intUserClickCnt < gcintMaxLoginAttempts Then
                    MsgBox("Invalid username or password.")
                Else
                    MsgBox("Invalid username or password. " & gcintMaxLoginAttempts & " login attempts failed. The window is closing.")
                    Me.Close()
                End If
            End If
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		RefreshUserAndListBox()
    ' Inputs:	none
    ' Returns:	none
    ' Calls:	GetSortedUserList()
    '
    ' Action:	Clear usename listbox and refresh data set table
    '
    '*************************************************************************************************
    Private Sub RefreshUserAndListBox()
        objData.RefreshDataSetTable("UserAccount")
        GetSortedUserList()
        lstboxUsers.Items.Clear()

        If Not ltSortedUsers Is Nothing And ltSortedUsers.Count > 0 Then
            Dim strAccount As String
            Dim intIndex As Integer

            strAccount = ""
            intIndex = 0
            For intIndex = 0 To ltSortedUsers.Count - 1
                Select Case ltSortedUsers(intIndex).UserType
                    Case 1
                        strAccount = "   "
                    Case 2
                        strAccount = "*  "
                    Case 3
                        strAccount = "** "
                End Select
                strAccount &= ltSortedUsers(intIndex).Username
                lstboxUsers.Items.Add(strAccount)
            Next
        End If
        lstboxUsers.ClearSelected()

    End Sub

    '*************************************************************************************************
    ' Name:		btnCreateAccount_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	User_Account.vb
    '
    ' Action:	Display user account form.
    '			Refresh user data and populated list in admin data set table.
    '
    '*************************************************************************************************
    Private Sub btnCreateAccount_Click(sender As Object, e As EventArgs) Handles btnCreateAccount.Click
        Dim objAccount As New fclsUserAccount
        objAccount.Text = "Creat User Account"
        objAccount.ShowDialog()
        RefreshUserAndListBox()
    End Sub

    '*************************************************************************************************
    ' Name:		btnChangePassword_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	ChangeAccount()
    '
    ' Action:	Display user account form.
    '			Refresh user data and populated list in admin data set table.
    '
    '*************************************************************************************************
    Private Sub btnChangePassword_Click(sender As Object, e As EventArgs) Handles btnChangePassword.Click
        If blnIsAdminLogin Then
            btnChangePassword.Enabled = False
        End If
        btnChangeUserType.Enabled = False
        btnRemoveAccount.Enabled = False

        ChangeAccount(mdl_iBell_Globals.intcstChangePassword)

    End Sub

    '*************************************************************************************************
    ' Name:		btnChangeUserType_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	ChangeAccount()
    '
    ' Action:	Display user account form.
    '			Refresh user data and populated list in admin data set table.
    '
    '*************************************************************************************************
    Private Sub btnChangeUserType_Click(sender As Object, e As EventArgs) Handles btnChangeUserType.Click
        btnChangeUserType.Enabled = False
        btnRemoveAccount.Enabled = False
        btnChangePassword.Enabled = False

        ChangeAccount(mdl_iBell_Globals.intcstChangeUserType)

    End Sub

    ' ****************************************************************************************************
    ' Name:		ChangeAccount ()
    '
    ' Inputs:	intMode - Integer
    ' Returns:	None
    ' Calls:	User_Account.vb
    '
    ' Action:	Create and display user account form.  Refresh user data and populated list in 
    '			admin data set table.
    '
    '***************************************************************************************************
    Private Sub ChangeAccount(ByVal intMode As Integer)

        Dim strTitle As String
        Dim objAccount As fclsUserAccount
        Dim intReturn As Integer

        strTitle = "Change password "
        If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType Then
            strTitle = "Change user type "
        End If

        If blnIsAdminLogin Then
            If lstboxUsers.SelectedItem Is Nothing Then
                MsgBox("Please select a username.")
                Exit Sub
            End If
        End If

        Try
            objAccount = New fclsUserAccount(intMode, objCurrentUser)
            objAccount.Text = strTitle
            intReturn = objAccount.ShowDialog()
            If intReturn = 1 Then
                If blnIsAdminLogin Then
                    RefreshUserAndListBox()
                Else
                    objData.RefreshDataSetTable("UserAccount")
                    GetSortedUserList()
                End If
            ElseIf intReturn = 2 Then
                MsgBox(strTitle & " was cancelled.")
            End If
            lstboxUsers.ClearSelected()
        Catch ex As Exception
            MsgBox("ChangeAccount() Exception: " & ex.Message)
        End Try

    End Sub

    '*************************************************************************************************
    ' Name:		btnRemoveAccount_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	RefreshUserAndListBox()
    '
    ' Action:	Remove the selected user account after confirmation.
    '			Refresh user data and populated list in admin data set table.
    '
    '*************************************************************************************************
    Private Sub btnRemoveAccount_Click(sender As Object, e As EventArgs) Handles btnRemoveAccount.Click

        btnRemoveAccount.Enabled = False
        btnChangePassword.Enabled = False
        btnChangeUserType.Enabled = False

        If lstboxUsers.SelectedItem Is Nothing Then
            MsgBox("Please select a username.")
            Exit Sub
        End If

        If MessageBox.Show("Are you sure you want to remove the user account " & objCurrentUser.Username & "?", "Confirm deleting user", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            lstboxUsers.ClearSelected()
            Exit Sub
        End If

        objData.RemoveUser(objCurrentUser.ID)
        RefreshUserAndListBox()

    End Sub

    '*************************************************************************************************
    ' Name:		txtboxPassword_KeyPress()
    '
    ' Inputs:	sender as object, ByVal e As KeyPressEventArgs
    ' Returns:	None
    ' Calls:	VerifyUserAndEnableControls()
    '
    ' Action:	When hit the carriage return key, verify username/password
    '
    '*************************************************************************************************
    Private Sub txtboxPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtboxPassword.KeyPress
        Static intClick As Integer = 0

        If e.KeyChar = " " Then
            Beep()
            e.Handled = True
            intClick += 1
            If intClick > 1 Then
                MsgBox("Space character is invalid for password.")
                intClick = 0
            End If
        ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            btnLogin.Enabled = False
            VerifyUserAndEnableControls()
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		lstboxUsers_Click()
    ' Inputs:	sender As Object, ByVal e As EventArgs
    ' Returns:	None
    ' Calls:	None
    '
    ' Action:	Identify the selected user account.
    '			The admin cannot remove the account they are logged in with.
    '
    '*************************************************************************************************
    Private Sub lstboxUsers_Click(sender As Object, e As EventArgs) Handles lstboxUsers.Click

        If lstboxUsers.SelectedItems.Count > 0 Then
            If lstboxUsers.SelectedItem Is Nothing Then
                btnRemoveAccount.Enabled = False
                btnChangePassword.Enabled = False
                btnChangeUserType.Enabled = False
                Exit Sub
            Else
                strCurrentUsername = lstboxUsers.SelectedItem.ToString
            End If

            If String.IsNullOrEmpty(lstboxUsers.SelectedItem.ToString) Then
                Exit Sub
            End If

            Dim intSelectedIndex As Integer

            intSelectedIndex = lstboxUsers.Items.IndexOf(lstboxUsers.SelectedItem)
            objCurrentUser = ltSortedUsers(intSelectedIndex)
            If blnIsAdminLogin And (objCurrentUser.Username = txtboxUserName.Text.Trim.ToLower) Then
                btnRemoveAccount.Enabled = False
            Else
                btnRemoveAccount.Enabled = True
            End If

            btnChangePassword.Enabled = True
            btnChangeUserType.Enabled = True

        End If

    End Sub

    '*************************************************************************************************
    ' Name:		chkboxVerifyUser_CheckedChanged()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	None
    '
    '*************************************************************************************************
    Private Sub chkboxVerifyUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkboxVerifyUser.CheckedChanged

        blnSystemInfoChanged = True
        btnSave.Enabled = True
        If chkboxVerifyUser.Checked Then
            blnIsVerifying = True
            blnVerifyingUser = True
        Else
            blnIsVerifying = False
            blnVerifyingUser = False
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		btnSave_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	ValidateSystemInfo(), SaveChange(), RequestBellControllerToUpdateSystemInfo()
    '
    '*************************************************************************************************
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim blnRecordUpdated As Boolean
        Dim blnSendRequest As Boolean

        blnSendRequest = False

        If blnSystemInfoChanged OrElse objSystemData.ID = -1 Then
            If Not ValidateSystemInfo() Then
                Exit Sub
            End If
        End If

        blnRecordUpdated = SaveChange()
        If blnRecordUpdated Then

            If blnRelayPortIsChanged Or blnDeviceTypeIsChanged Or blnMobileAlarmSettingIsChanged Then
                'Send a request to the Bell Controller to update its system information...
                RequestBellControllerToUpdateSystemInfo()
            End If

            blnSystemInfoChanged = False
            blnRelayPortIsChanged = False
            blnDeviceTypeIsChanged = False
            blnMobileAlarmSettingIsChanged = False

            MsgBox("Changes have been saved.")
            btnSave.Enabled = False


        Else
            MsgBox("Saving changes failed.")
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		SaveChange()
    ' Inputs:	None
    ' Returns:	Boolean
    ' Calls:	None
    '
    '*************************************************************************************************
    Private Function SaveChange() As Boolean

        Dim blnRecordSaved As Boolean

        blnRecordSaved = False

        If blnSystemInfoChanged Then
            If chkboxSetMobileAlarmControl.Checked Then
                blnSetMobileAlarm = True
            End If

            If objSystemData Is Nothing Then
                objSystemData = New SystemData(intBellDeviceType, intAlarmDeviceType, cmboxComPortList.Text, blnVerifyingUser, blnSetMobileAlarm)
            Else
                objSystemData.BellDeviceType = intBellDeviceType
                objSystemData.AlarmDeviceType = intAlarmDeviceType
                strPortName = cmboxComPortList.Text
                objSystemData.RelayPort = strPortName
                objSystemData.VerifyingUser = blnVerifyingUser
                objSystemData.SetMobileAlarm = blnSetMobileAlarm
            End If

            If objData.SaveSystemInfo(objSystemData) Then
                blnRecordSaved = True
            End If

        End If

        Return blnRecordSaved

    End Function

    '*************************************************************************************************
    ' Name:		ValidateSystemInfo()
    ' Inputs:	None
    ' Returns:	Boolean
    ' Calls:	None
    '
    '*************************************************************************************************
    Private Function ValidateSystemInfo() As Boolean

        Dim blnIsValid As Boolean

        blnIsValid = False

        If cmboxComPortList.Text = "" Then
            MsgBox("Invalid COM port for USB Relay. " & vbCrLf & "Please plug in USB Relay and reopen this window.")
        Else
            blnIsValid = True
        End If

        Return blnIsValid

    End Function

    '*************************************************************************************************
    ' Name:		btnClose_Click()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	CheckAndSaveChange
    '
    ' Action:	Close the window or remain the window without saving, if changes were not saved.
    '
    '*************************************************************************************************
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If Not CheckAndSaveChange() Then
            Exit Sub
        End If

        Me.Close()
    End Sub

    '*************************************************************************************************
    ' Name:		CheckAndSaveChange()
    ' Inputs:	N/A
    ' Returns:	Boolean
    ' Calls:	SaveChange()
    '
    ' Action:	Check for changes and ask to save changes or not
    '			Close the window or remain the window without saving, if changes were not saved.
    '
    '*************************************************************************************************
    Private Function CheckAndSaveChange() As Boolean

        Dim blnSystemChangeSaved As Boolean

        If blnSystemInfoChanged Then
            If MessageBox.Show("Would you like to save change(s)?", "Confirm Saving Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                If blnSystemInfoChanged Then
                    If Not ValidateSystemInfo() Then
                        Return False
                    End If
                End If

                blnSystemChangeSaved = SaveChange()

                If blnSystemChangeSaved Then
                    MsgBox("Changes have been saved.")
                Else
                    MsgBox("Saving changes failed.")
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    ' ****************************************************************************************************
    ' Name:		AddComToPortList()
    '
    ' Inputs:	N/A
    ' Returns:	Boolean
    ' Calls:	None
    '
    ' Action:	Add detected COM ports to combo box cmboxComPortList
    '
    '* ***************************************************************************************************
    Public Function AddComToPortList() As Boolean

        Dim blnNewPortIsAdded As Boolean
        Dim strComToAdd As String
        Dim arrComPortList() As String

        blnNewPortIsAdded = False
        arrComPortList = IO.Ports.SerialPort.GetPortNames()

        For Each strComToAdd In arrComPortList
            If Not cmboxComPortList.Items.Contains(strComToAdd) Then cmboxComPortList.Items.Add(strComToAdd)
        Next

        If cmboxComPortList.Items.Count > 0 Then
            cmboxComPortList.SelectedIndex = 0
            blnNewPortIsAdded = True
        End If

        Return blnNewPortIsAdded

    End Function

    '*************************************************************************************************
    ' Name:		chkboxChangePort_CheckedChanged()
    ' Inputs:	object, event args
    ' Returns:	None
    ' Calls:	AddComToPortList()
    '
    ' Action:	Enable and Disable Combo box                    
    '
    '*************************************************************************************************
    Private Sub chkboxChangePort_CheckedChanged(sender As Object, e As EventArgs) Handles chkboxChangePort.CheckedChanged
        If chkboxChangePort.Checked Then
            If Not AddComToPortList() Then
                objMessage.DisplayAndLog("COM port name was not found. Please plug in the USB One Relay and reopen this window.")
                chkboxChangePort.Checked = False
            Else
                cmboxComPortList.Enabled = True
                cmboxComPortList.Text = strPortName
                FollowComboText(cmboxComPortList)
            End If
        Else
            cmboxComPortList.Enabled = False
        End If
    End Sub

    '*************************************************************************************************
    ' Name:		cmboxComPortList_SelectedIndexChanged()
    '
    ' Inputs:	Sender as object, e as System.EventArgs
    ' Returns:	None
    ' Calls:	None
    '
    ' Action:	Identify USB COM port being selected from the list
    '
    '*************************************************************************************************
    Private Sub cmboxComPortList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboxComPortList.SelectedIndexChanged
        Static blnJustOpened As Boolean = True

        If blnJustOpened Then
            blnJustOpened = False
            Exit Sub
        End If

        If strPortName.ToLower <> cmboxComPortList.Text.ToLower Then
            MsgBox("Please make sure that the USB Serial Port in Device Manager on the computer is configured accordingly." & vbCrLf & "Otherwise the bell would not work.", MsgBoxStyle.Exclamation)
            blnRelayPortIsChanged = True
            blnSystemInfoChanged = True
            btnSave.Enabled = True
        End If

    End Sub

    '*************************************************************************************************
    ' Name:		cmboxComPortList_KeyPress()
    '
    ' Inputs:	sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs
    ' Returns:	None
    ' Calls:	None
    '
    ' Action:	Prevent COM port combo box being manually typed in.
    '
    '*************************************************************************************************
    Private Sub cmboxComPortList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmboxComPortList.KeyPress
        Static intKeyClick As Integer = 0

        intKeyClick += 1
        Beep()
        e.Handled = True

        If intKeyClick > 1 Then
            MsgBox("Please select from dropdown list.", MsgBoxStyle.Information)
            intKeyClick = 0
        End If

    End Sub

    ' ****************************************************************************************************
    ' Name:		RequestBellControllerToUpdateSystemInfo()
    '
    ' Inputs:	N/A
    ' Returns:	None
    ' Calls:	FindWindow(), SendMessage()
    '
    ' Action:	Send a message to the bell controller for its system information to be updated now.
    '
    '* ***************************************************************************************************
    Private Sub RequestBellControllerToUpdateSystemInfo()
        Const WM_COPYDATA As Integer = &H4A

        Dim hwndBellController As IntPtr
        Dim myCopy As CopyData

        'Find iBell Controller Windows.
        hwndBellController = FindWindow(vbNullString, "iBell - Controller Plus")

        'Were any windows found?
        If hwndBellController.Equals(IntPtr.Zero) Then
            'No.
            MessageBox.Show("The iBell - Controller Plus window name was not found." & vbCrLf & "Please ensure iBell Controller program is running.", "Bell Scheduler Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            myCopy.dwData = Nothing         'I think dwData is not used in this process
            myCopy.lpData = Runtime.InteropServices.Marshal.StringToHGlobalAuto("0")
            myCopy.cbData = 5

            SendMessage(hwndBellController, WM_COPYDATA, Me.Handle, myCopy)

            Runtime.InteropServices.Marshal.FreeHGlobal(myCopy.dwData)
            Runtime.InteropServices.Marshal.FreeHGlobal(myCopy.lpData)
        End If
    End Sub

    Private Structure CopyData
        Dim dwData As IntPtr
        Dim cbData As Integer
        Dim lpData As IntPtr
    End Structure

    '**************************************************************************************************************************
    '   Function message is trapped here.
    '   Function messages are required to be handled in the form or MDiForm.  That is, the parent of the primary form!!!
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_COPYDATA As Integer = &H4A

        If m.Msg = WM_COPYDATA Then
            Dim myCopy As CopyData
            myCopy = m.GetLParam(GetType(CopyData))

            Select Case myCopy.cbData
                Case 11
                    MsgBox("Today's bell settings was updated on iBell Controller.")

                Case 21
                    objMessage.DisplayAndLog("iBell Controller Error: Updating bell settings failed.")
                Case 18
                    objMessage.DisplayAndLog("iBell Controller Error: No database connection. Updating bell settings failed.")
                Case Else

            End Select
        Else
            MyBase.WndProc(m)

        End If

    End Sub

    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Auto Function FindWindow Lib "user32" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    '*************************************************************************************************
    ' Name:		rdbtnElectricBell_Click()
    '
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    ' Action:	Set the value for the electric bell.
    '
    '*************************************************************************************************
    Private Sub rdbtnElectricBell_Click(sender As Object, e As EventArgs) Handles rdbtnElectricBell.Click
        intBellDeviceType = 1
    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAudioSpeaker_Click()
    '
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    ' Action:	Set the value for the audio speaker.
    '
    '*************************************************************************************************
    Private Sub rdbtnAudioSpeaker_Click(sender As Object, e As EventArgs) Handles rdbtnAudioSpeaker.Click
        intBellDeviceType = 2
    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnBellAndSpeaker_Click()
    '
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    ' Action:	Set the value for the bell and speaker.
    '
    '*************************************************************************************************
    Private Sub rdbtnBellAndSpeaker_Click(sender As Object, e As EventArgs) Handles rdbtnBellAndSpeaker.Click
        intBellDeviceType = 3
    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnElectricBell_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    ' Action:	Mark the bell device setting as changed.
    '
    '*************************************************************************************************
    Private Sub rdbtnElectricBell_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnElectricBell.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAudioSpeaker_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    ' Action:	Mark the bell device setting as changed.
    '
    '*************************************************************************************************
    Private Sub rdbtnAudioSpeaker_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnAudioSpeaker.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnBellAndSpeaker_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    ' Action:	Mark the bell device setting as changed.
    '
    '*************************************************************************************************
    Private Sub rdbtnBellAndSpeaker_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnBellAndSpeaker.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmBellDevice_Click()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    ' Action:	Save user selection
    '			of electric bell as the alarm device. 
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmBellDevice_Click(sender As Object, e As EventArgs) Handles rdbtnAlarmBellDevice.Click

        intAlarmDeviceType = 1

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmAudioDevice_Click()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    ' Action:	Save user selection
    '			of audio speaker as the alarm device. 
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmAudioDevice_Click(sender As Object, e As EventArgs) Handles rdbtnAlarmAudioDevice.Click

        intAlarmDeviceType = 2

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmBellAndAudioDevice_Click()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    ' Action:	Save user selection 
    '			of bell and audio speaker as the alarm device. 
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmBellAndAudioDevice_Click(sender As Object, e As EventArgs) Handles rdbtnAlarmBellAndAudioDevice.Click

        intAlarmDeviceType = 3

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmBellDevice_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmBellDevice_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnAlarmBellDevice.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmAudioDevice_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmAudioDevice_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnAlarmAudioDevice.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		rdbtnAlarmBellAndAudioDevice_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    '*************************************************************************************************
    Private Sub rdbtnAlarmBellAndAudioDevice_CheckedChanged(sender As Object, e As EventArgs) Handles rdbtnAlarmBellAndAudioDevice.CheckedChanged

        blnSystemInfoChanged = True
        blnDeviceTypeIsChanged = True
        btnSave.Enabled = True

    End Sub

    '*************************************************************************************************
    ' Name:		chkboxSetMobileAlarmControl_CheckedChanged()
    ' Inputs:	Sender as Object, e as System.EventArgs
    ' Returns:	None
    '
    '*************************************************************************************************
    Private Sub chkboxSetMobileAlarmControl_CheckedChanged(sender As Object, e As EventArgs) Handles chkboxSetMobileAlarmControl.CheckedChanged
        If chkboxSetMobileAlarmControl.Checked Then
            blnSetMobileAlarm = True
        Else
            blnSetMobileAlarm = False
        End If
        blnMobileAlarmSettingIsChanged = True
        blnSystemInfoChanged = True
        btnSave.Enabled = True
    End Sub

End Class
