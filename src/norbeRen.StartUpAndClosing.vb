' Runs the main form's start-up checks and its shutdown. At start-up it checks licence and
' activation for a fixed edition, shows the licence statement, and detects a second running copy
' through a named mutex or the process list. TerminateBeforeOpen is the shared way out of
' start-up: it sets blnTerminateBeforeOpen and queues Close, so the Closing handler skips every
' save prompt. On a normal close, the handler first settles pending day-bell data, then template
' changes, and then writes the end-of-session trace line.
Imports System.Drawing.Printing
Imports System.Threading
Imports Microsoft.Win32
Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    Private Shared strNewTemplateName As String = ""
    ' Kept for the life of the program, so its mutex stays held while it runs.
    Private Shared mtx As System.Threading.Mutex

    ''' <summary>
    ''' Owner-draws each tab header. The selected tab gets a bold copy of the control's font in red;
    ''' the others use the control's own font in black.
    ''' </summary>
    Private Sub tbTabs_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tbTabs.DrawItem
        Dim tc As TabControl = DirectCast(sender, TabControl)
        Dim g As Graphics = e.Graphics
        Dim f As Font = tc.Font
        Dim b As SolidBrush = New SolidBrush(Color.Black)
        Dim r As RectangleF = tc.GetTabRect(e.Index)
        If tc.SelectedIndex = e.Index Then
            f = New Font(f, FontStyle.Bold)
            b.Dispose()
            b = New SolidBrush(Color.Red)
        End If
        g.DrawString(tc.TabPages(e.Index).Text, f, b, r)
        b.Dispose()
        ' Only the bold copy made for the selected tab is disposed. The control's own font is left
        ' alone because the TabControl still uses it.
        If f IsNot tc.Font Then f.Dispose()

    End Sub

    Private Function ValidateLicenseAndActivation() As Boolean
        Const EDITION_TRIAL As Integer = 2742012
        Const EDITION_LEASE As Integer = 1012015
        Const EDITION_PURCHASE As Integer = 1821985
        ' The edition is a compile-time constant, so each Select below always takes the purchase
        ' branch. For that edition, the first-run and reminder steps do nothing, and only the
        ' licence-statement check can fail.
        Const PRODUCT_EDITION As Integer = EDITION_PURCHASE

        ' The result stays False only if an exception occurs, which returns False after logging.
        ' Failures that call TerminateBeforeOpen still fall through to True, because that call
        ' only queues the close.
        ValidateLicenseAndActivation = False
        Try
            Dim objLicMgr As New iBell_Plus_Lib.LicenseAndActivationInfo(str_drameLioRoot, True)
            objLicMgr.GetInitialCode()
            ' A first run triggers edition-specific registration through the licence manager. A
            ' trial adds trial data. A lease resets its start date and then adds a registry
            ' indicator, and the second step runs only if the first succeeds.
            If objLicMgr.IsFirstTimeRun Then
                blnFirstTimeRun = True
                Select Case PRODUCT_EDITION

                    Case EDITION_TRIAL
                        If Not (objLicMgr.AddTrialorDataInRegAndDB) Then
                            TerminateBeforeOpen("The application is closing.")
                        End If
                    Case EDITION_LEASE
                        If Not (objLicMgr.ResetLeaseStartDateInDbIfRequired) Then
                            TerminateBeforeOpen("The application is closing.")
                        ElseIf Not (objLicMgr.AddLeaseOrPurchaseIndicatorInReg) Then
                            TerminateBeforeOpen("The application is closing.")
                        End If
                    Case EDITION_PURCHASE

                    Case Else
                        ValidateLicenseAndActivation = False
                        TerminateBeforeOpen("License Code is invalid. The application is closing.")
                End Select
                ValidateLicenseAndActivation = True
            Else
                Select Case PRODUCT_EDITION
                    Case EDITION_TRIAL, EDITION_LEASE
                        ' The reminder appears only when the manager says it is due. For example,
                        ' with 5 days left, a trial shows "Trial period will be expired in 5
                        ' days."
                        If objLicMgr.TimeIsUpForTrialOrLeaseExpiryReminder Then
                            Dim RemainingDays As Int32 = objLicMgr.TrialOrLeaseRemainingDays()
                            Dim strDays As String
                            Dim strTrialOrLease As String
                            Dim strMessage As String = ""
                            If PRODUCT_EDITION <> EDITION_LEASE Then
                                strTrialOrLease = "Trial "
                                strMessage = "Trial period will be expired in "
                            Else
                                strTrialOrLease = "Lease period "
                                strMessage = "Lease period will be expired in "
                            End If
                            ' Zero or negative remaining days queue termination. Execution still
                            ' continues, so the days message is shown as well.
                            If RemainingDays <= 0 Then
                                TerminateBeforeOpen(strTrialOrLease & " has expired. The application is closing.")
                            End If
                            strDays = CStr(RemainingDays)
                            strMessage = strMessage & strDays & " days."
                            MessageBox.Show(strMessage)
                        End If
                    Case EDITION_PURCHASE

                    Case Else
                        ' do nothing
                End Select
                ValidateLicenseAndActivation = True
            End If

            ' An empty statement ends start-up. Otherwise the statement is placed on the form.
            Dim strLicenseStatement As String = objLicMgr.GetLicenseStatement
            If String.IsNullOrEmpty(strLicenseStatement) Then
                ValidateLicenseAndActivation = False
                TerminateBeforeOpen("License Statement is invalid. The application is closing.")
            Else
                SetLicenseStatementInForm(strLicenseStatement)
            End If
            ValidateLicenseAndActivation = True

        Catch ex As Exception
            mdl_Globals.objMessage.DisplayAndLog("ValidateLicenseAndActivation() Exception: " & ex.Message)
            Return False
        End Try

    End Function
    Private Sub ShowWelcomeDialog()

        ' This only arms WelcomeTimer at a 2000 ms interval. Nothing is displayed directly here.
        WelcomeTimer.Interval = 2000
        WelcomeTimer.Start()

    End Sub
    Private Sub SetLicenseStatementInForm(ByVal strStatement As String)

        If String.IsNullOrEmpty(strStatement) Then
            TerminateBeforeOpen("License Statement is invalid. The application is closing.")
        End If
        lblLicenseStatement.Text = "Licensed to: "

        ' A statement under 29 characters is appended to the "Licensed to: " label, which is moved
        ' to (470, 25). A 20-character name, for example, stays on that one label. Longer
        ' statements go into the separate school-name label in bold 10 pt, using
        ' fntLicenseStatement's font family.
        If strStatement.Length < 29 Then

            lblSchoolName.Visible = False
            lblLicenseStatement.Text = lblLicenseStatement.Text & strStatement
            lblLicenseStatement.Location = New Point(470, 25)
        Else
            lblSchoolName.Visible = True
            lblSchoolName.Font = New Font(fntLicenseStatement.Name, 10, FontStyle.Bold)
            lblSchoolName.Text = strStatement
        End If

    End Sub
    ''' <summary>
    ''' Shows two message boxes, each holding an identifier string derived from the machine's
    ''' hardware.
    ''' </summary>
    Private Sub ShowHardwareIDs()
        Dim objHardwareInfo As New iBell_Plus_Lib.HardwareInfo
        MessageBox.Show(objHardwareInfo.GetAndConvertProcessorIdAndMACAddress)
        MessageBox.Show(objHardwareInfo.GetAndConvertIDs)
    End Sub

    Private Sub TerminateIfAnInstanceIsRunning()
        ' The mutex name is the product name, so every copy of the program shares it. WaitOne(0)
        ' tries to take it without waiting. False means another process already owns it. The
        ' winning copy keeps ownership through the shared field.
        mtx = New System.Threading.Mutex(False, Application.ProductName)
        Dim blnAlreadyExists As Boolean = Not mtx.WaitOne(0, False)
        If blnAlreadyExists Then
            mtx.Close()
            Application.ExitThread()
            TerminateBeforeOpen("An instance of the program is already running. This instance will exist.")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Uses the same mutex test but reports the result instead of queuing a termination message.
    ''' </summary>
    Private Function AnInstanceAlreadyRunning() As Boolean
        mtx = New System.Threading.Mutex(False, Application.ProductName)
        Dim blnAlreadyExists As Boolean = Not mtx.WaitOne(0, False)
        If blnAlreadyExists Then
            mtx.Close()
            Application.ExitThread()
            Return True
        End If
        AnInstanceAlreadyRunning = False
    End Function
    Private Function AnotherCopyIsRunning() As Boolean
        Dim currentProcess As Process = Process.GetCurrentProcess()
        Dim strProcessName As String = currentProcess.ProcessName
        Dim processes() As Process = Process.GetProcessesByName(strProcessName)
        ' The current process is included in the list, so a count of 2 or more means another
        ' process with the same name is running.
        If processes.Length < 2 Then Return False
        Return True
    End Function

    Private Sub TerminateBeforeOpen(ByVal strMessage As String)
        blnTerminateBeforeOpen = True
        objDayBell = New iBell_Plus_Lib.DayBellInfo
        mdl_Globals.objMessage.DisplayAndLog(strMessage)
        ' BeginInvoke posts Close to the message loop. The form therefore closes after the current
        ' start-up code returns, not in the middle of it.
        Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub norbeRen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Try
            If Not blnTerminateBeforeOpen Then

                ' If a ready day-bell row cannot be processed, the user chooses between closing
                ' with changes discarded and cancelling. Both answers leave the handler early, so
                ' template changes and the session trace line are skipped.
                If objDayBell.IsReady AndAlso Not ProcessReadyRow() Then
                    Select Case MessageBox.Show("Are you going to end the program anyway?", "Close Program", MessageBoxButtons.YesNo)
                        Case DialogResult.Yes
                            e.Cancel = False
                            MsgBox("Changes have been discarded. The window is closing now.")
                        Case Else
                            e.Cancel = True
                            Exit Sub
                    End Select

                    Exit Sub
                Else
                    ' Unsaved day-bell data prompts a save. If the save fails, answering No
                    ' cancels the close; any other answer carries on.
                    If objDayBell.IsUpdated Then
                        Select Case MessageBox.Show("Would you like to save data in Daily Bell Timetable?", "Save Daily Bell Timetable", MessageBoxButtons.YesNo)
                            Case DialogResult.Yes
                                If Not ProcessAndSaveDayBell() Then
                                    Select Case MessageBox.Show("Are you going to end the program anyway?", "Close Program", MessageBoxButtons.YesNo)
                                        Case DialogResult.No
                                            e.Cancel = True
                                            Exit Sub
                                    End Select
                                End If
                            Case Else
                                MsgBox("Changes have been discarded. The window is closing now.")
                                DigitalTimer.Stop()
                                AutoClosingTimer.Stop()
                        End Select
                    End If
                End If

                ' Template changes are handled even when the user has just discarded the day-bell
                ' changes.
                If objTemplateDataState.IsChanged Then
                    ProcessTemplateChange()
                End If

            End If
            objMessage.TraceLog("------ End of drameLio Scheduler Plus Session ------")
        Catch ex As Exception
            objMessage.DisplayAndLog("norbeRen_Closing() Exception: " & ex.Message)
        End Try
        ' Any path that reaches this line, including one after a caught exception, lets the form
        ' close.
        e.Cancel = False
    End Sub
    Private Function VerifyUser() As Boolean
        VerifyUser = False
        ' Returns True only when the login dialog closes with OK.
        If objLogin.ShowDialog = DialogResult.OK Then
            VerifyUser = True
        End If
    End Function

End Class
