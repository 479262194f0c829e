''' <summary>
''' A Windows Forms dialog that either creates a user account or edits an existing account's
''' password or user type, with the mode set by the constructor used. Load reads the existing users
''' through clsDataSource and locks or unlocks controls for the mode. The key and text handlers
''' filter what is typed and enable the Save button. Save runs VerifyInputAndSave, which checks the
''' name (create mode only), takes the user type from the radio buttons, calls ValidatePassword when
''' a password is needed, and passes a new User to objData.SaveUser. intMode can move from
''' intcstChangeUserType to intcstChangeUserTypeAndPassword once a password is required or typed,
''' and the form closes with OK after a successful save, Cancel from the cancel button, or Abort
''' when the user list comes back Nothing.
''' </summary>
Public Class fclsUserAccount

    ' Return code
    Private Const intSavingFailed As Integer = 0
    Private Const intSavingDone As Integer = 1
    Private Const intNameInUse As Integer = 2
    Private Const intPasswordNotMatch As Integer = 3
    Private Const intEmptyPassword As Integer = 4

    ' Status of this Form
    Private objData As clsDataSource
    ''' <summary>
    ''' Existing accounts, read in Load. Create mode checks the new name against each entry, and the
    ''' list is read again after a successful create.
    ''' </summary>
    Private ltUserList As List(Of iBell_Plus_Lib.User)
    Private objUser As iBell_Plus_Lib.User
    ''' <summary>
    ''' ID placed on the saved User. Only the edit constructor sets it, so in create mode it keeps
    ''' the Integer default of 0.
    ''' </summary>
    Private intUserID As Integer
    Private strUsername As String
    ''' <summary>
    ''' User type code: 1 is normal, 2 is alarm and 3 is super, matching the radio buttons in Load
    ''' and VerifyInputAndSave.
    ''' </summary>
    Private intUserType As Integer

    ''' <summary>
    ''' One of the mdl_iBell_Globals mode constants. VerifyInputAndSave, ValidatePassword and
    ''' txtboxPassword_TextChanged can each change intcstChangeUserType to
    ''' intcstChangeUserTypeAndPassword.
    ''' </summary>
    Private intMode As Integer

    Private intInitialUserType As Integer
    ''' <summary>
    ''' True when the edited account already had a non-empty password. This lets a change to alarm
    ''' or super user keep that password instead of demanding a new one.
    ''' </summary>
    Private blnWasPasswordSet As Boolean

    ''' <summary>
    ''' Create mode starts as a normal user with an empty name and no stored password.
    ''' </summary>
    Public Sub New() ' For creating a new account
        InitializeComponent()
        intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstCreateAccount

        objUser = New iBell_Plus_Lib.User()
        intUserType = 1
        objUser.UserType = intUserType
        strUsername = ""
        objUser.ID = -1

        intInitialUserType = 1
        blnWasPasswordSet = False
    End Sub

    ''' <summary>
    ''' Edit modes: intMdIndicator picks the mode, and the ID, type and name come from objUsr.
    ''' </summary>
    Public Sub New(ByVal intMdIndicator As Integer, ByVal objUsr As iBell_Plus_Lib.User)
        InitializeComponent()
        intMode = intMdIndicator

        objUser = New iBell_Plus_Lib.User()
        objUser = objUsr
        intUserID = objUsr.ID
        intUserType = objUsr.UserType
        strUsername = objUsr.Username

        intInitialUserType = 1
        ' A null or empty stored password both count as "no password set".
        If String.IsNullOrEmpty(objUsr.Password) Then
            blnWasPasswordSet = False
        Else
            blnWasPasswordSet = True
        End If
    End Sub

    Private Sub fclsUserAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Hide password
            txtboxPassword.PasswordChar = Chr(149)
            ' Both password boxes are masked so the typed characters are not shown.
            txtboxRetypedPassword.PasswordChar = Chr(149)

            objData = New clsDataSource()
            ltUserList = New List(Of iBell_Plus_Lib.User)
            ltUserList = objData.GetUserList()

            ' A Nothing list ends the dialog with Abort, so the caller can tell a data failure
            ' apart from the user pressing Cancel.
            If ltUserList Is Nothing Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
            End If

            ' Save stays disabled until a TextChanged handler enables it. In edit modes, filling
            ' txtboxUsername below raises TextChanged, which does this.
            btnSave.Enabled = False

            ' Set for different modes
            Select Case intMode
                Case iBell_Plus_Lib.mdl_iBell_Globals.intcstCreateAccount
                    rdbtnNormalUser.Checked = True

                Case iBell_Plus_Lib.mdl_iBell_Globals.intcstChangePassword
                    rdbtnNormalUser.Enabled = False
                    rdbtnAlarmUser.Enabled = False
                    rdbtnSuperUser.Enabled = False
                    txtboxUsername.Text = strUsername
                    txtboxUsername.Enabled = False
                    txtboxUsername.BackColor = Color.LightYellow

                Case iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType
                    txtboxUsername.Text = strUsername
                    txtboxUsername.Enabled = False
                    txtboxUsername.BackColor = Color.LightYellow

                    ' Password boxes are locked and cleared for a type-only change. They are
                    ' unlocked later if the new type turns out to need a password.
                    txtboxPassword.Enabled = False
                    txtboxRetypedPassword.Enabled = False
                    txtboxPassword.Text = ""
                    txtboxPassword.BackColor = Color.LightYellow
                    txtboxRetypedPassword.BackColor = Color.LightYellow

                ' An unknown mode shows the message and returns before any radio button is
                ' selected.
                Case Else
                    MsgBox("fclsUserAccount_Load() Error: invalid mode: " + CStr(intMode))
                    Exit Sub
            End Select

            ' Select the radio button for the current type. In create mode intUserType is 1, so
            ' normal user stays checked.
            Select Case intUserType
                Case 1
                    rdbtnNormalUser.Checked = True
                Case 2
                    rdbtnAlarmUser.Checked = True
                Case 3
                    rdbtnSuperUser.Checked = True
                Case Else
                    MsgBox("fclsUserAccount_Load() Error: invalid user type: " + CStr(intUserType))
            End Select
        Catch ex As Exception
            objMessage.DisplayAndLog("* fclsUserAccount - Load() Exception: " + ex.Message)
        End Try
    End Sub

    Private Sub txtboxUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxUsername.TextChanged
        Dim strUsrNm As String

        strUsrNm = txtboxUsername.Text

        ' Save is enabled only for names of at least 2 characters. For example, "a" keeps it
        ' disabled and "ab" enables it.
        If strUsrNm = "" Or strUsrNm.Length < 2 Then
            btnSave.Enabled = False
        Else
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub txtboxUsername_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxUsername.KeyPress
        ' Counts rejected spaces for this handler. The first space only beeps; the second shows
        ' the message and resets the count, so the message appears on every second space.
        Static intCounter As Integer = 0

        If e.KeyChar = " " Then
            Beep()
            e.Handled = True
            intCounter += 1
            If intCounter > 1 Then
                MsgBox("Space character is invalid for username.")
                intCounter = 0
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            ' Enter acts as pressing Save.
            btnSave.PerformClick()
        ElseIf txtboxUsername.Text.Length >= 30 AndAlso e.KeyChar <> ControlChars.Back AndAlso txtboxUsername.SelectionLength = 0 Then
            Beep()
            e.Handled = True
            MsgBox("Maxmum length of username is " & 30 & ".")
        End If
    End Sub

    Private Sub txtboxPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxPassword.KeyPress
        Static intCounter As Integer = 0

        If e.KeyChar = " " Then
            Beep()
            e.Handled = True
            intCounter += 1
            If intCounter > 1 Then
                MsgBox("Space character is invalid for password.")
                intCounter = 0
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            btnSave.PerformClick()
        ElseIf txtboxPassword.Text.Length >= 30 AndAlso e.KeyChar <> ControlChars.Back AndAlso txtboxPassword.SelectionLength = 0 Then
            Beep()
            e.Handled = True
            MsgBox("Maxmum length of password is " & 30 & ".")
        End If
    End Sub

    ''' <summary>
    ''' Only spaces and Enter are handled here. The length of the retyped text is limited
    ''' indirectly, because ValidatePassword requires it to match the password, which must be 4 to
    ''' 30 characters.
    ''' </summary>
    Private Sub txtboxRetypedPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxRetypedPassword.KeyPress
        Static intCounter As Integer = 0

        If e.KeyChar = " " Then
            Beep()
            e.Handled = True
            intCounter += 1
            If intCounter > 1 Then
                MsgBox("Space character is invalid for password.")
                intCounter = 0
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            btnSave.PerformClick()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        VerifyInputAndSave()
    End Sub

    Private Sub VerifyInputAndSave()
        ' Only referenced by its own declaration in this method.
        Static intCounter As Integer = 0
        Dim strUsr As String = ""
        Dim strPsswd As String = ""

        Try
            ' Get username
            ' Make username as low case before saving
            If Not String.IsNullOrEmpty(txtboxUsername.Text) Then
                strUsr = txtboxUsername.Text.Trim
                strUsr = strUsr.ToLower
            End If

            ' Is account existed?
            If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstCreateAccount Then
                ' Validate the name
                If String.IsNullOrEmpty(strUsr) Then
                    MsgBox("The username is empty. Please input a username.")
                    Exit Sub
                End If
                If ltUserList Is Nothing Then
                    objMessage.DisplayAndLog("VerifyInputAndSave(): Error: User List not found. Please ask your administrator to check iBell database.")
                    Exit Sub
                End If
                If ltUserList.Count > 0 Then
                    For Each objLUsr As iBell_Plus_Lib.User In ltUserList
                        ' Stored names are lower-cased before comparing, so a stored "Bob" blocks
                        ' a new "bob".
                        If strUsr = objLUsr.Username.ToLower Then
                            MsgBox("The username " + strUsr + " is in use. Please use a different name.")
                            Exit Sub
                        End If
                    Next
                End If
            End If

            ' Get user type
            If rdbtnNormalUser.Checked Then
                intUserType = 1
            ElseIf rdbtnAlarmUser.Checked Then
                intUserType = 2
            ElseIf rdbtnSuperUser.Checked Then
                intUserType = 3
            End If

            ' For a normal user the password is optional. ValidatePassword accepts two empty
            ' boxes, so strPsswd stays "". The check is skipped in intcstChangeUserType, where the
            ' boxes are locked.
            If rdbtnNormalUser.Checked Then
                If Not intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType Then
                    If Not ValidatePassword() Then
                        ' Error
                        Exit Sub
                    Else
                        If Not String.IsNullOrEmpty(txtboxPassword.Text) Then
                            strPsswd = txtboxPassword.Text.Trim
                        End If
                    End If
                End If
            Else    ' Alarm or super user must have a password
                ' When account was created, password was set for the user but user type was changed from alarm or super to normal user.
                ' Now the user changes back to alarm or super
                If Not (blnWasPasswordSet = True) And String.IsNullOrEmpty(txtboxPassword.Text) Then
                    ' Input empty user type. Have to input a password.
                    MsgBox("Alarm or super user must have a non-empty password.")
                    txtboxPassword.Enabled = True
                    txtboxRetypedPassword.Enabled = True
                    txtboxPassword.BackColor = Color.White
                    txtboxRetypedPassword.BackColor = Color.White
                    If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType Then
                        intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserTypeAndPassword
                    End If
                    Exit Sub
                ElseIf intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType And _
                   blnWasPasswordSet = True Then
                    ' Nothing. Leave the old password.
                Else
                    ' has the password what was changed before or new created password
                    If Not ValidatePassword(True) Then
                        ' Error
                        Exit Sub
                    Else
                        ' Validation is OK
                        strPsswd = txtboxPassword.Text.Trim
                    End If
                End If
            End If

            ' The User sent to SaveUser is built from the ID, the lower-cased name, the trimmed
            ' password and the type. When SaveUser returns False, no message is shown here and the
            ' form stays open.
            If objData.SaveUser(intMode, _
                                New iBell_Plus_Lib.User(intUserID, strUsr, strPsswd, intUserType)) Then
                Dim strMsg As String = ""

                ' No branch matches intcstChangeUserType, so in that mode the message starts
                ' directly with the username.
                If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstCreateAccount Then
                    ' Update ltUserList
                    ltUserList = objData.GetUserList()
                    strMsg = "User account for "
                ElseIf intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangePassword Then
                    strMsg = "Change to password for "
                ElseIf intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserTypeAndPassword Then
                    strMsg = "Change to user type and password for "
                End If

                MsgBox(strMsg + strUsr + " was saved.")
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("VerifyInputAndSave() Exception: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the password boxes are acceptable. blnSetPassword True means an empty
    ''' password is refused. An exception leaves blnPasswordOK at False, so the result is then
    ''' False.
    ''' </summary>
    Private Function ValidatePassword(Optional ByVal blnSetPassword As Boolean = False) As Boolean
        Dim blnPasswordOK As Boolean = False
        Dim strPsswd As String = ""
        Dim strRetypedPsswd As String
        Dim blnGetPassword As Boolean = False

        Try
            ' Get password
            If Not String.IsNullOrEmpty(txtboxPassword.Text) Then
                ' Trimming means a box holding only spaces (for example, pasted spaces) counts as
                ' no password.
                strPsswd = txtboxPassword.Text.Trim
                If strPsswd.Length > 0 Then
                    blnGetPassword = True
                End If
            End If

            ' Alarm or super user must have a password
            If blnSetPassword And Not blnGetPassword Then
                MsgBox("Alarm or super user must have a non-empty password.")
                txtboxPassword.Enabled = True
                txtboxRetypedPassword.Enabled = True
                txtboxPassword.BackColor = Color.White
                txtboxRetypedPassword.BackColor = Color.White
                If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType Then
                    intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserTypeAndPassword
                End If
                Return False
            End If

            ' Checks run in this order: a missing retype, then a length of 4 to 30, then a match.
            ' For example, "abc"/"abc" fails on length, and "abcd"/"abce" fails on the match.
            If strPsswd.Length > 0 Then
                ' If password changed or account was created and password was entered
                strRetypedPsswd = txtboxRetypedPassword.Text.Trim
                If strRetypedPsswd.Length < 1 Then
                    MsgBox("Please retype the password.")
                    txtboxRetypedPassword.Focus()
                    Return False
                ElseIf strPsswd.Length < 4 Or strPsswd.Length > 30 Then
                    MsgBox("The password length must be between " + CStr(4) + " and " + CStr(30) + ".")
                    Return False
                ElseIf Not strRetypedPsswd = strPsswd Then
                    MsgBox("Error: The two passwords do not match.")
                    Return False
                Else
                    blnPasswordOK = True
                End If
            Else
                ' No password entered. Then check if there is anything in retyped password box.
                If txtboxRetypedPassword.Text.Trim.Length > 0 Then
                    MsgBox("Error: The two passwords do not match.")
                    Return False
                Else
                    ' No password entered and validation is OK.
                    blnPasswordOK = True
                End If
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("ValidatePassword() Exception: " + ex.Message)
        End Try

        Return (blnPasswordOK)
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the dialog without saving and lets the caller tell this apart from OK or
        ' Abort.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtboxPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxPassword.TextChanged
        ' In the case of create new account, the normal user always has not empty password
        If txtboxPassword.Text.Length > 0 Then
            If intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserType Then
                intMode = iBell_Plus_Lib.mdl_iBell_Globals.intcstChangeUserTypeAndPassword
            End If
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub rdbtnAlarmUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnAlarmUser.CheckedChanged

    End Sub
End Class
