Imports iBell_Plus_Lib

Public Class fclsLoginSchedulerPlus

    ''' <summary>
    ''' Created in the constructor; Load uses it to check the database and fetch the users that
    ''' VerifyUser compares against.
    ''' </summary>
    Private objData As clsDataSource

    ' constants for the UserAccount table
    ' for table UserAccount
    Private Const gcstrUserAccountTblName As String = "UserAccount"

    ' constants for stored procedures
    Private Const gcspGetUser As String = "spGetUser"
    Private Const gcEXECUTE_ As String = "EXECUTE "

    Dim strDBConnectionString As String
    ''' <summary>
    ''' Filled once in Load; VerifyUser searches it in order and stops at the first matching name
    ''' and password.
    ''' </summary>
    Dim ltUserList As List(Of User)

    ''' <summary>
    ''' Set on every attempt, not only on success, so after a failure it holds the last name tried;
    ''' the Username property exposes it.
    ''' </summary>
    Dim strLoginName As String = ""
    ''' <summary>
    ''' True when the last attempt used the name "administrator" in any casing; it selects which
    ''' counter and which limit apply.
    ''' </summary>
    Dim blnIsAdminLogin As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        objData = New clsDataSource()
    End Sub

    Private Sub fclsLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When the check fails the form closes with Abort before the password box or user list is
        ' set up, so callers must check DialogResult.
        If (Not objData.CheckDatabase()) Then
            objMessage.DisplayAndLog("fclsLogin_Load() Error: drameLio database was not found.")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Return
        End If

        '-- initial password character
        txtboxPassword.PasswordChar = Chr(149)

        ' get user list
        ltUserList = New List(Of User)
        ltUserList = objData.GetUserList()

        ' Nothing aborts the form, but an empty list lets it open and no login can then succeed.
        If (ltUserList Is Nothing) Then
            objMessage.DisplayAndLog("fclsLogin_Load() Error: User information was not found in database." & vbCrLf & _
                                     "Please ask your system adminstrator to check the database.")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Return
        End If

    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        VerifyUser()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Login stays disabled while the username is blank or only whitespace.
    ''' </summary>
    Private Sub txtboxUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxUsername.TextChanged
        Dim strTemp As String
        strTemp = txtboxUsername.Text.Trim()
        If (String.IsNullOrEmpty(strTemp)) Then
            btnLogin.Enabled = False
        Else
            btnLogin.Enabled = True
        End If
    End Sub

    Private Sub txtboxUsername_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxUsername.KeyPress
        Dim strTemp As String
        strTemp = txtboxUsername.Text.Trim()

        If (Not String.IsNullOrEmpty(strTemp) And Asc(e.KeyChar) = Keys.Enter) Then
            VerifyUser()
        End If
    End Sub

    Private Sub txtboxPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxPassword.KeyPress
        Dim strTemp As String
        strTemp = txtboxUsername.Text.Trim()

        ' Both Enter handlers test only the username, so a blank password can still be submitted.
        If (Not String.IsNullOrEmpty(strTemp) And Asc(e.KeyChar) = Keys.Enter) Then
            VerifyUser()
        End If
    End Sub

    Private Sub VerifyUser()
        Dim eachUser As User
        Dim blnIsValid As Boolean = False
        Dim strPassword As String

        ' check if the entered name is empty
        If (String.IsNullOrEmpty(txtboxUsername.Text.Trim())) Then
            MsgBox("Empty username is invalid.")

            btnLogin.Enabled = False
            Return
        End If

        ' check if the entered name/password is in the table UserAccount
        Static intLoginCountAdmin As Integer = 0
        Static intLoginCount As Integer = 0

        strLoginName = txtboxUsername.Text.Trim()

        '-- count separately for admin and other users
        If (strLoginName.ToLower() = "administrator") Then
            blnIsAdminLogin = True
            intLoginCountAdmin = intLoginCountAdmin + 1
        Else
            blnIsAdminLogin = False
            intLoginCount = intLoginCount + 1
        End If

        ' Closes with Abort without checking credentials only when the name is a single character
        ' and the non-admin count has already reached its limit.
        If (strLoginName.Length < 2 AndAlso intLoginCount >= gcintMaxLoginAttempts) Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Return
        End If

        ' The typed name is lowercased, then compared with the stored Username exactly as stored.
        strLoginName = strLoginName.ToLower()

        ' Leading and trailing spaces in the typed password are dropped before comparison.
        strPassword = txtboxPassword.Text.Trim()
        blnIsValid = False
        Try
            For Each eachUser In ltUserList
                If (Not IsDBNull(eachUser)) Then
                    If ((strLoginName = eachUser.Username) AndAlso (strPassword = eachUser.Password)) Then
                        blnIsValid = True
                        ' Only a successful login is written to the trace log, using the
                        ' lowercased name.
                        objMessage.TraceLog(strLoginName) ' write trace log
                        Exit For
                    End If
                End If
            Next
            If (blnIsValid) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' Counters rise before this check, so with a limit of 3 the first two failures
                ' just show a message and the third closes the form with No.
                If (blnIsAdminLogin) Then
                    If (intLoginCountAdmin < gcintMaxAdminLoginAttempts) Then
                        MsgBox("Invalid username or password.")
                    Else
                        MsgBox("Invalid username or password. " & vbCrLf & _
                               "Login attempts failed.")

                        Me.DialogResult = Windows.Forms.DialogResult.No
                        Me.Close()
                    End If
                Else
                    If (intLoginCount < gcintMaxLoginAttempts) Then
                        MsgBox("Invalid username or password.")
                    Else
                        MsgBox("Invalid username or password. " & vbCrLf & _
                               "Login attempts failed.")

                        Me.DialogResult = Windows.Forms.DialogResult.No
                        Me.Close()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception during the check is reported and the form stays open for another try.
            objMessage.DisplayAndLog("* VerifyUser() Error: " & ex.Message)
        End Try
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Read by the caller after the dialog closes; it returns the lowercased name of the last
    ''' attempt, whatever its result.
    ''' </summary>
    Public ReadOnly Property Username() As String
        Get
            Username = strLoginName
        End Get
    End Property
#End Region

End Class
