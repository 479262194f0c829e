' Guides the user through activating the program. On load it creates the license, hardware and
' data-source objects, then shows the machine's serial number so the user can go online for a key.
' Typing a key enables Save. Save trims the key and has the license object validate it; only a
' valid key is passed to the data source to be stored. The outcome is shown in a status box and
' set on the form's DialogResult. The three objects are created once in Load and reused by the
' later handlers, so those handlers rely on Load having run.
Imports iBell_Plus_Lib

Public Class fclsRegistrationAndActivation
    Dim objLicenseAndActivationInfo As iBell_Plus_Lib.LicenseAndActivationInfo
    Dim objHardwareInfo As iBell_Plus_Lib.HardwareInfo
    Dim objDataSource As clsDataSource
    Dim strDbRootPath As String

    Sub New(ByVal strDbRoot As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        strDbRootPath = strDbRoot
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub fclsRegistrationAndActivation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                ' The database root path given to the constructor is passed on here. If any of
                ' these constructions throws, the error is shown and the result is set to No, but
                ' Load still carries on.
                objLicenseAndActivationInfo = New iBell_Plus_Lib.LicenseAndActivationInfo(strDbRootPath, True)
                objHardwareInfo = New iBell_Plus_Lib.HardwareInfo
                objDataSource = New clsDataSource
            Catch ex As Exception
                MsgBox("New() exception: " & ex.Message)
                Me.DialogResult = Windows.Forms.DialogResult.No
            End Try

            ' Both buttons start disabled. DisplaySerialNumber turns Go Online back on when a
            ' serial is found, and Save waits until a key is typed.
            btnGoOnline.Enabled = False
            btnSave.Enabled = False
            If DisplaySerialNumber() = True Then
                Exit Sub
            End If
            
        Catch ex As Exception
            MsgBox("fclsRegistrationAndActivation_Load Exception: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the hardware object gives a non-empty serial number, which is then
    ''' shown and enables Go Online. On a null or empty serial it warns and leaves the button off.
    ''' </summary>
    Private Function DisplaySerialNumber() As Boolean
        DisplaySerialNumber = False
        Dim strSN As String = objHardwareInfo.GetSerialNumber
        If String.IsNullOrEmpty(strSN) Then
            MsgBox("Error: Serial number was not found.")
            btnGoOnline.Enabled = False
        Else
            ' Setting Text also fires txtboxSerialNumber_TextChanged, which enables Go Online as
            ' well.
            txtboxSerialNumber.Text = strSN
            btnGoOnline.Enabled = True
            DisplaySerialNumber = True
        End If
    End Function

    Private Sub btnGoOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoOnline.Click
        ' The ProcessStartInfo only carries the address string. The desktop opener is tried first,
        ' and if it throws, iexplore.exe is started directly with the same address.
        Dim psi As New ProcessStartInfo("http://www.school.example")
        Try
            OpenWithDesktop(psi.FileName)
        Catch ex As Exception
            Process.Start("iexplore.exe", psi.FileName)
        End Try
    End Sub

    Private Sub txtboxActivationKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxActivationKey.TextChanged
        ' Each non-empty edit clears the message left by the previous Save attempt. Save stays
        ' enabled once it is turned on, even if the box is later emptied.
        If String.IsNullOrEmpty(txtboxActivationKey.Text) = False Then
            btnSave.Enabled = True
            txtboxTestActKey.Text = ""
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strActivationKey As String
        Try
            If String.IsNullOrEmpty(txtboxActivationKey.Text) = False Then
                ' Only spaces at either end are removed, so tabs or line breaks in a pasted key
                ' stay in it.
                strActivationKey = txtboxActivationKey.Text.Trim(" "c)

                If objLicenseAndActivationInfo.ValidateActivationKey(strActivationKey, True) = True Then
                    ' The key is written only after validation passes, and OK is set only when
                    ' both validation and saving succeed.
                    If objDataSource.SaveActivationKeyInDB(strActivationKey) = True Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        txtboxTestActKey.Text = "Activation Key was saved." & vbCrLf & "Please enjoy iBell with pleasure."
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.No
                        txtboxTestActKey.Text = "Saving Activation Key failed."
                    End If
                Else
                    txtboxTestActKey.Text = "Activation failed. Please ensure you get and input the right activation key."
                    Me.DialogResult = Windows.Forms.DialogResult.No
                End If
            End If
        Catch ex As Exception
            ' Any exception from validating or saving is shown to the user and results in No.
            MsgBox("btnSave_Click() Exception: " & ex.Message)
            Me.DialogResult = Windows.Forms.DialogResult.No
        End Try
    End Sub

    Private Sub txtboxSerialNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxSerialNumber.TextChanged
        btnGoOnline.Enabled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
