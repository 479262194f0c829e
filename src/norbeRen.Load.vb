Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rejected key presses in the alarm name box; the message shows on every second one.
    ''' </summary>
    Private intDuplicateKeyPress As Integer = 0
    Private intTooLongKeyPress As Integer = 0

    ''' <summary>
    ''' Start-up: the licence check, the database, the login when the settings require it, the
    ''' year tables, then the day panel, the tabs and the clock. Any failure closes the program.
    ''' </summary>
    Private Sub norbeRen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            str_drameLioRoot = My.Application.Info.DirectoryPath
            strAudioFileFolderPath = str_drameLioRoot & "\Musics"
            objMessage = New clsSchedulerMessage(str_drameLioRoot)
            fntLicenseStatement = lblLicenseStatement.Font
            lblVersion.Text = lblVersion.Text & gcstrVersion

            ' A licence check that fails may still return True after it has asked to close.
            If Not ValidateLicenseAndActivation() Then
                TerminateBeforeOpen("The application is closing.")
            End If
            If blnTerminateBeforeOpen Then Exit Sub

            objData = New clsDataSource(str_drameLioRoot)
            If Not objData.BuildDataSource() Then
                TerminateBeforeOpen("The database could not be loaded. The application is closing.")
                Exit Sub
            End If

            If objData.VerifyingUser() Then
                objLogin = New fclsLoginSchedulerPlus
                If Not VerifyUser() Then
                    TerminateBeforeOpen("The user was not verified. The application is closing.")
                    Exit Sub
                End If
            End If

            If Not SynchroniseYearNumberInYearIndexAndSpeficidDay() Then
                TerminateBeforeOpen("The year tables could not be synchronised. The application is closing.")
                Exit Sub
            End If

            intThisYear = Today.Year
            intNextYear = intThisYear + 1
            intCurrentYear = intThisYear
            objTermInfo = New iBell_Plus_Lib.TermInfo
            objTemplateDataState = New iBell_Plus_Lib.TemplateDataState
            ltTemplateNameList = New List(Of String)
            ltAlarm_AllClear_Names = New List(Of String)
            ' The in-place editors share their grid's parent, so a cell's place there is the grid's
            ' location plus the cell's place in the grid.
            lctnDayBellOffset = MyDataGridViewDay.Location
            lctnWeekOffset = MyTemplateWeekDataGridView.Location
            lctnTermOffset = MyTemplateDayAndTermDataGridView.Location
            lctnRingGapSetOffset = dgvAlarmPattern.Location
            ' The bell and drill pickers edit a time of day, and their text is stored as the time, as
            ' in the special event dialog.
            For Each dtpTime As DateTimePicker In New DateTimePicker() {dtpBellStartTime, dtpDrillStart, dtpDrillEnd}
                dtpTime.ShowUpDown = True
                dtpTime.Format = DateTimePickerFormat.Custom
                dtpTime.CustomFormat = "h:mm tt"
            Next
            ShowSystemSettings()

            ShowSpecificDayTimetable(Today)
            InitialiseSemesterTab(intCurrentYear)
            InitialiseYearTab()
            rdbtnDay.Checked = True
            SetupMonthCalendarSelectionRange(Today.Year)

            txtboxDate.Text = Today.ToString("d")
            DigitalTimer.Interval = 1000
            DigitalTimer.Start()
            SetupAutoClosingTimer()
            If blnFirstTimeRun Then
                objfclsRegistrationAndActivation = New fclsRegistrationAndActivation(str_drameLioRoot)
                objfclsRegistrationAndActivation.ShowDialog()
                ShowWelcomeDialog()
            End If
        Catch ex As Exception
            TerminateBeforeOpen("norbeRen_Load() Exception: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the calendar back to this year with today's month shown.
    ''' </summary>
    Private Sub DisplayThisMonth()
        SetupMonthCalendarSelectionRange(Today.Year)
    End Sub

    ''' <summary>
    ''' Limits the calendar to the given year and shows today, or the year's first month when the
    ''' year is not this one.
    ''' </summary>
    Private Sub SetupMonthCalendarSelectionRange(ByVal intYear As Integer)
        ' The lower limit is cleared first, so the new upper limit can never fall below it.
        MonthCalendar.MinDate = DateTimePicker.MinimumDateTime
        MonthCalendar.MaxDate = New Date(intYear, 12, 31)
        MonthCalendar.MinDate = New Date(intYear, 1, 1)
        If intYear = Today.Year Then
            MonthCalendar.SetDate(Today)
        Else
            MonthCalendar.SetDate(MonthCalendar.MinDate)
        End If
    End Sub

End Class
