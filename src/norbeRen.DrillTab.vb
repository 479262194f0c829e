Imports iBell_Plus_Lib


Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

#Region "Fields"

#Region "Drill"

#Region "Drill Tab"


#End Region

#End Region

#End Region

#Region "Methods"

#Region "Drill"

#Region "Alarm Schedule Drill"

    Private Sub SetupControlsForNewDrill()

        ' State 5 means a past day is being shown; its list is cleared so the new drill does not
        ' join that day's entry.
        If intCurrentDayDrillState = gcintReadOnly Then
            InitialiseDayDrillListSection()
        End If

        Dim dtDrillDate As Date = objDayDrillInfo.DrillDate

        ' State 6 marks a new drill, and btnSaveDayDrill_Click uses it to look up whether the
        ' chosen date already has an entry.
        intCurrentDayDrillState = gcintNewDrill

        btnCancelEditingDrill.Enabled = True

        UpdateTwoNameBoxesOnDrillTab()

        'Amend the default value in date picker
        If dtpDrillDate.Value.Date < Date.Today.Date Then
            dtpDrillDate.Text = ""
        End If

        dtpDrillDate.Enabled = True
        cmboxAlarmNameForDrill.Enabled = True
        cmboxAllClearNameForDrill.Enabled = True

        dtpDrillStart.Text = ""
        dtpDrillStart.Enabled = True

        dtpDrillEnd.Text = ""
        dtpDrillEnd.Enabled = True

    End Sub
    ''' <summary>
    ''' Re-initialise Drill Editing section of SchedullingDrill Tab 
    ''' </summary>
    ''' <remarks>Initially build drill and display</remarks>
    Private Sub InitialiseDrillEditingSection()
        Try
            intCurrentDayDrillState = gcintInitial


            UpdateTwoNameBoxesOnDrillTab()

            ' The picker spans 1 January of this year to 31 December of next year. Earlier dates
            ' this year stay reachable so past entries can be shown.
            dtpDrillDate.MinDate = New Date(Date.Today.Year, 1, 1)               ' This works well to set the earliest day in the list
            dtpDrillDate.MaxDate = New Date(Date.Today.Year + 1, 12, 31)  ' This works well to set the latest day in the list

            If objDayDrillInfo IsNot Nothing Then
                objDayDrillInfo.EditedDrillIndex = -1
            End If

            InitialiseDrillInputControls()

        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseDrillEditingSection() Exception Error: " & ex.Message)
        End Try

    End Sub

    Private Sub InitialiseDayDrillListSection()

        ' A fresh clsDayDrillInfo replaces the current one, so any pairs not yet saved are
        ' dropped.
        objDayDrillInfo = New clsDayDrillInfo

        If lstboxDayDrills.Items.Count > 0 Then
            lstboxDayDrills.Items.Clear()
        End If

        btnEditDrill.Enabled = False
        btnDeleteDrill.Enabled = False

    End Sub

    Private Sub InitialiseSchedullingDrillSection()
        Try

            ' Device types 1 to 3 are known. Any other value is logged and the method returns
            ' before the editing and list sections are initialised, so objDayDrillInfo may stay
            ' unset.
            Select Case intAlarmDeviceType
                Case 1
                    txtboxDrillDeviceType.Text = "Electric Bell"
                Case 2
                    txtboxDrillDeviceType.Text = "Audio Speaker"
                Case 3
                    txtboxDrillDeviceType.Text = "Bell & Speaker"
                Case Else
                    txtboxDrillDeviceType.Text = "Unknown"
                    objMessage.DisplayAndLog("norbeRen() Error: unknown alarm device type: " & CStr(intAlarmDeviceType))
                    Exit Sub
            End Select

            InitialiseDrillEditingSection()

            InitialiseDayDrillListSection()

        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseSchedullingDrillSection() Exception Error: " & ex.Message)
        End Try
    End Sub

    Private Sub InitialiseScheduledDrillSection()
        Try
            UpdateScheduledDrills()

            ' To make the newest drill entries visible
            If lstboxScheduledDrills.Items.Count > 6 Then
                lstboxScheduledDrills.TopIndex = lstboxScheduledDrills.Items.Count - 2
            End If

            btnViewTheDayDrillDetails.Enabled = False
            btnRemoveTheDayDrill.Enabled = False

        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseScheduledDrillSection() Exception Error: " & ex.Message)
        End Try
    End Sub


    Private Sub InitialiseDrillTab()
        InitialiseSchedullingDrillSection()
        InitialiseScheduledDrillSection()
    End Sub


    ''' <summary>
    ''' Unlike InitialiseDrillInputControls, this keeps the entered values visible and only locks
    ''' the controls.
    ''' </summary>
    Private Sub ResetDrillInputControlsAfterSave()

        ' Note that one drill at a time is saved by clicking save button.

        intCurrentDayDrillState = gcintInitial

        btnNewDrill.Enabled = True
        btnCancelEditingDrill.Enabled = False
        btnSaveDayDrill.Enabled = False

        dtpDrillDate.Enabled = False
        cmboxAlarmNameForDrill.Enabled = False
        cmboxAllClearNameForDrill.Enabled = False
        dtpDrillStart.Enabled = False
        dtpDrillEnd.Enabled = False

    End Sub

    Private Sub InitialiseDrillInputControls()

        ' The state is set to 0 before the picker texts are cleared, so the ValueChanged handler
        ' exits at once and raises no past-date message during the reset.
        intCurrentDayDrillState = gcintInitial

        btnNewDrill.Enabled = True

        btnCancelEditingDrill.Enabled = False

        btnSaveDayDrill.Enabled = False

        dtpDrillDate.Text = ""
        dtpDrillDate.Enabled = False

        cmboxAlarmNameForDrill.Text = ""
        FollowComboText(cmboxAlarmNameForDrill)
        cmboxAlarmNameForDrill.Enabled = False

        cmboxAllClearNameForDrill.Text = ""
        FollowComboText(cmboxAllClearNameForDrill)
        cmboxAllClearNameForDrill.Enabled = False

        dtpDrillStart.Text = ""
        dtpDrillStart.Enabled = False

        dtpDrillEnd.Text = ""
        dtpDrillEnd.Enabled = False

    End Sub

    Private Sub btnCancelEditingDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelEditingDrill.Click

        InitialiseDrillInputControls()

    End Sub

    ''' <summary>
    ''' Save one drill even though there are multiple drills in a day. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>The last method for Drill editing to be called.</remarks>
    Private Sub btnSaveDayDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDayDrill.Click
        Try

            ' Save is disabled first, and each early exit below leaves it disabled. Only Cancel is
            ' re-enabled.
            btnSaveDayDrill.Enabled = False

            If VerifyDrillInput() = False Then
                btnCancelEditingDrill.Enabled = True

                Exit Sub

            End If

            'Get a row from table corresponding to the Drill date from the list if either a row is selected or a date is entered
            ' Datarow is the reference to a Day Drill of a date
            ' Check if there is a DayDrill per a date. If not, object data is Nothing

            If intCurrentDayDrillState = gcintNewDrill Then
                ' a) A drill entry on a date doesn't exist
                ' b) A drill entry on a date exist, call the GetRow command, DayDrillInfo is reinitialised to get the DrillSettings and it is displayed 
                '    for operator to consider

                If objDayDrillInfo.DrillDate = dtpDrillDate.Value.Date Then

                    ' The same date is already loaded with a stored ID, so the new drill is added
                    ' to that entry without reading the table again.
                    If objDayDrillInfo.ID > 0 Then ' DayDrillInfo contains a drill entry
                        intCurrentDayDrillState = gcintAdd
                    Else ' There isn't a DayDrillInfo that has also not got an ID
                        ' Note: Such a case could exist when a drill entry (rowDrill) is read back from the database table but not used to populate DayDrillInfo

                        Dim rwDrillTableRow As DataRow = objData.GetDrillRowByDate(dtpDrillDate.Value.Date, blnIsBellAlarmDrillMode)

                        If rwDrillTableRow Is Nothing Then
                            ' There is no DayDrill entry on the date in the database table

                            objDayDrillInfo = New clsDayDrillInfo(dtpDrillDate.Value.Date)

                        Else ' A drill entry exists on the date in the database table

                            rwDrillDataRow = rwDrillTableRow

                            ' If the row cannot be displayed, the state stays 6 and the drill is
                            ' handled as though the date had no entry.
                            If DisplayDayDrillEntryDetails(rwDrillDataRow) Then

                                objDayDrillInfo = New clsDayDrillInfo(rwDrillDataRow)

                                MsgBox("A drill entry exists on the date already." & vbNewLine &
                                       "This drill will be verified for adding to the drill entry.")
                                intCurrentDayDrillState = gcintAdd ' DayDrillInfo contains a drill entry

                            End If

                        End If

                    End If
                Else ' A different date from the existing one is selected

                    ' Simply read back again to see if a drill entry exists on the selected date

                    Dim rwDrillTableRow As DataRow = objData.GetDrillRowByDate(dtpDrillDate.Value.Date, blnIsBellAlarmDrillMode)

                    If rwDrillTableRow Is Nothing Then
                        ' There is no DayDrill entry on the date in the database table

                        objDayDrillInfo = New clsDayDrillInfo(dtpDrillDate.Value.Date)

                    Else ' A drill entry exists on the date in the database table

                        rwDrillDataRow = rwDrillTableRow

                        ' There exists a  drill datarow of the same date in the table
                        ' rwDrillRow may contain ID, DrillDate, IsBell, DrillSettings, SettingsAdopted

                        If DisplayDayDrillEntryDetails(rwDrillDataRow) Then

                            MsgBox("A drill entry exists on the date already." & vbNewLine &
                                   "This drill will be verified for adding to the drill entry.")

                            intCurrentDayDrillState = gcintAdd ' DayDrillInfo contains a drill entry 

                        End If

                    End If

                End If

            End If

            ' The pair is built from the text of the combo boxes and time pickers. If Update
            ' rejects it, Save stays disabled and only Cancel is offered.
            If objDayDrillInfo.Update(intCurrentDayDrillState, New clsAlarmDrillPair(cmboxAlarmNameForDrill.Text,
                                                                                     dtpDrillStart.Text,
                                                                                     cmboxAllClearNameForDrill.Text,
                                                                                     dtpDrillEnd.Text,
                                                                                     blnIsBellAlarmDrillMode)) Then

                ' Build and verify a drill item success
                ' Add one drill item in the listbox

                UpdateDayDrillListBox()

                'Preparation for next drill addition
                btnCancelEditingDrill.Enabled = False
            Else
                btnCancelEditingDrill.Enabled = True
                Exit Sub
            End If


            Dim intDrillTableAction As Integer = gcintInitial ' default

            ' Settings are joined with a leading and a trailing bar. For example, two list items
            ' "A" and "B" give "|A|B|", and this whole string replaces the column value for the
            ' date.
            Dim strDrillSettings As String = "|"

            ' An empty list box stops the save here, before any row is created or changed.
            If lstboxDayDrills.Items.Count > 0 Then
                For i As Integer = 0 To lstboxDayDrills.Items.Count - 1
                    strDrillSettings += lstboxDayDrills.Items(i) & "|"
                Next

            Else
                MsgBox("Error: the day drill list box is empty.")
                btnSaveDayDrill.Enabled = False
                Exit Sub
            End If


            ' An ID above 0 means the day's row already exists and is overwritten. Otherwise a new
            ' AlarmDrills row is added for the date before the columns are filled in.
            If objDayDrillInfo.ID > 0 Then

                ' DayDrill info is read from the table or saved into the table
                intDrillTableAction = gcintEdit

            Else ' objDayDrillInfo.ID = 0, a drill entry does not exist in the table

                intDrillTableAction = gcintAdd

                ' Insert a row in 'AlarmDrills' table
                rwDrillDataRow = objData.NewDataRow("AlarmDrills")

                ' Assign a drill date to the date column in the row
                rwDrillDataRow("Drill_Date") = dtpDrillDate.Value.Date

                objData.AddRowToTable("AlarmDrills", rwDrillDataRow)
            End If


            If intDrillTableAction = gcintInitial Then
                btnSaveDayDrill.Enabled = False
                Exit Sub ' Nothing to update in the table
            End If

            rwDrillDataRow("IsBell_Alarm") = blnIsBellAlarmDrillMode
            rwDrillDataRow("Drill_Settings") = strDrillSettings 'string containing  a Drill Entry
            rwDrillDataRow("Update_Date") = Date.Today.Date
            ' Every save resets Settings_Adopted to False, for new rows and for existing ones
            ' alike.
            rwDrillDataRow("Settings_Adopted") = False

            If objData.UpdateDayDrillSettings(dtpDrillDate.Value.Date, strDrillSettings, objDayDrillInfo.ID, blnIsBellAlarmDrillMode) Then

                ' Update controller if latest info has been updated to database
                ' The aim here is to update controller if today's drill have been changed.

                If intCurrentDayDrillState = gcintNewDrill Then
                    rwDrillDataRow = objData.GetDrillRowByDate(dtpDrillDate.Value.Date, blnIsBellAlarmDrillMode)
                    objDayDrillInfo.ID = rwDrillDataRow("ID")
                End If

                ' The controller is told only when the saved date is today. Changes to other dates
                ' are not sent to it here.
                If dtpDrillDate.Value.Date = Date.Today.Date Then

                    ' This method simply update controller with the latest settings for today

                    RequestBellControllerToUpdate(4)
                End If

                UpdateScheduledDrills()

                ResetDrillInputControlsAfterSave()

                'Update successfully
                MsgBox("Saving done.")
                btnNewDrill.Enabled = True
                btnCancelEditingDrill.Enabled = False

            Else
                btnCancelEditingDrill.Enabled = True
                btnNewDrill.Enabled = False

                ' After a failed save the editing section and the day list are reset, so the drill
                ' just added in memory is discarded.
                InitialiseDrillEditingSection()
                InitialiseDayDrillListSection()

                MsgBox("Saving failed.")
                Exit Sub
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* btnSaveDayDrill_Click() Exception Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Verify drill input before deciding to save.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Ensure that the drill date is not earlier than today.
    '''          Ensure that the start time is earlier than the end time.
    '''          Ensure that time intervals between the start and end times are reasonable.</remarks>

    Private Function VerifyDrillInput() As Boolean

        Const intMinDrillInterval As Integer = 5 ' in minute
        Const intMaxDrillInterval As Integer = 60 ' in minute

        ' The start time should normally be between 8am and 4pm
        ' When the start time is beyond this range , confirmation is needed
        Const strEarliestTime As String = " 08:00:00 AM" ' 8am
        Const strLatestTime As String = " 04:00:00 PM" ' 4pm

        ' Every early exit and any exception, including an unparseable time text in CDate, leaves
        ' the result False.
        VerifyDrillInput = False

        Try
            'Validate the date - the date cannot be earlier than today's date
            If dtpDrillDate.Value.Date < Date.Today.Date Then
                MsgBox("The drill date is invalid as it is earlier than today.")
                Exit Function
            End If

            'Validate that the Alarm Name is selected 
            If String.IsNullOrEmpty(cmboxAlarmNameForDrill.Text) Then
                MsgBox("The Alarm Name is empty. Please select a name from the Alarm Name dropdown list.")
                Exit Function
            End If

            If cmboxAlarmNameForDrill.Text = "Select an alarm name" Then
                MsgBox("Please select a name from the alarm name dropdown list.")
                Exit Function
            End If

            If String.IsNullOrEmpty(cmboxAllClearNameForDrill.Text) Then
                MsgBox("The All-Clear Name is empty. Please select a name from the All-Clear dropdown list.")
                Exit Function
            End If

            If cmboxAllClearNameForDrill.Text = "Select an all-clear name" Then
                MsgBox("Please select a name from the all-clear dropdown list.")
                Exit Function
            End If

            Dim dtStartTime As DateTime = CDate(dtpDrillStart.Text)
            Dim dtEndTime As DateTime = CDate(dtpDrillEnd.Text)

            'Validate the time - the start time cannot be earlier than the current time
            If dtpDrillDate.Value.Date = Date.Today.Date AndAlso dtpDrillStart.Value < Now Then
                MsgBox("The start time is invalid as it is eariler than the current time.")
                Exit Function
            End If

            ' If Start time is equal to or later than End time, exit
            If dtStartTime >= dtEndTime Then
                MsgBox("The Start time is later than or equal to the End time. " & vbNewLine &
                       "Please make the Start time earlier than the End time.")
                Exit Function
            End If

            ' Start times outside 8am to 4pm are allowed after the user confirms with Yes.
            If dtStartTime < strEarliestTime Then
                If MessageBox.Show("The Start time is earlier than " & strEarliestTime &
                                   "." & vbNewLine &
                                   "Would you like to proceed?", "Schedule Alarm Drills", MessageBoxButtons.YesNo) _
                                                                           = Windows.Forms.DialogResult.No Then

                    MsgBox("PLease change the Start time.")
                    Exit Function
                End If
            End If

            If dtStartTime > strLatestTime Then
                If MessageBox.Show("The Start time is later than " & strLatestTime &
                                   "." & vbNewLine &
                                   "Would you like to proceed?", "Schedule Alarm Drills", MessageBoxButtons.YesNo) _
                                                                           = Windows.Forms.DialogResult.No Then

                    MsgBox("PLease change the Start time.")
                    Exit Function
                End If
            End If

            Dim datespanDrillPeriod As TimeSpan = dtEndTime.Subtract(dtStartTime)
            ' Only whole hours and minutes are counted; seconds and any days part are dropped. For
            ' example, 9:00:00 to 10:05:30 gives 1 * 60 + 5 = 65 minutes, and a gap of 4 min 59 s
            ' counts as 4.
            Dim intDrillInterval As Integer = datespanDrillPeriod.Hours * 60 + CInt(datespanDrillPeriod.Minutes)

            ' Intervals from 5 to 60 minutes pass without a prompt. Values outside that range
            ' still pass if the user answers Yes.
            If intDrillInterval < intMinDrillInterval Then
                If MessageBox.Show("The interval between Start time and End time of the drill is less than " & intMinDrillInterval & " minutes." & vbNewLine &
                                   "Would you like to proceed?", "Schedule Alarm Drills", MessageBoxButtons.YesNo) _
                                                                           = Windows.Forms.DialogResult.No Then

                    MsgBox("PLease change the End time.")
                    Exit Function
                End If

            End If

            If intDrillInterval > intMaxDrillInterval Then
                If MessageBox.Show("The interval between Start time and End time of the drill is more than " & intMaxDrillInterval & " minutes." & vbNewLine &
                                   "Would you like to proceed?", "Schedule Alarm Drills", MessageBoxButtons.YesNo) _
                                                                         = Windows.Forms.DialogResult.No Then

                    MsgBox("PLease change the End time.")
                    Exit Function
                End If
            End If

            Return True

        Catch ex As Exception
            objMessage.DisplayAndLog("* VerifyDrillInput() Exception Error: " & ex.Message)
        End Try

    End Function


    Private Sub UpdateDayDrillListBox()
        Try
            If lstboxDayDrills.Items.Count > 0 Then
                lstboxDayDrills.Items.Clear()
            End If

            ' The list box is always rebuilt from objDayDrillInfo, so its order and indexes match
            ' DayDrillList.
            If objDayDrillInfo.DrillNum > 0 Then

                Dim lstDrillInfo As List(Of clsAlarmDrillPair)
                lstDrillInfo = objDayDrillInfo.DayDrillList

                For DrillIndex = 0 To objDayDrillInfo.DrillNum - 1
                    lstboxDayDrills.Items.Add(lstDrillInfo(DrillIndex).DrillPairInString)
                Next

            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateDayDrillListBox() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Add a new drill item to the existing day drill list.
    ''' </summary>
    ''' <returns> Sucessful when no time conflicts between drills.</returns>
    ''' <remarks></remarks>

    Private Function AddNewDrillToDayDrillList() As Boolean
        AddNewDrillToDayDrillList = False

        Dim blnResult As Boolean = False

        Dim dtStartTime As DateTime = dtpDrillStart.Value
        Dim dtEndTime As DateTime = dtpDrillEnd.Value

        Try
            ' 'lstboxDayDrills' is a list box for showing DayDrill items from 'objDayDrillInfo' info

            If objDayDrillInfo.DrillNum > 0 Then ' DayDrillInfo is initialised with persistent data from the data table or data found on the form

                Dim lstDrillPair As List(Of clsAlarmDrillPair)

                lstDrillPair = objDayDrillInfo.DayDrillList ' Get the existing List of new DrillPair

                ' This is the last index, not a count.
                Dim intNumOfDrillPair As Integer = lstDrillPair.Count - 1


                For DrillIndex = 0 To intNumOfDrillPair

                    ' This keeps the day list in time order: insert at the front if the drill ends
                    ' before the first one starts, append if it starts after the last one clears,
                    ' otherwise look for a gap between neighbours. All comparisons are strict, so
                    ' a drill that touches another counts as a conflict. For example, with
                    ' 9:00-9:30 and 10:00-10:30 in the list, 9:40-9:50 goes in at index 1 and
                    ' 9:30-9:45 is rejected.
                    If DrillIndex = 0 AndAlso dtEndTime < CDate(lstDrillPair(DrillIndex).StartTime) Then
                        objDayDrillInfo.DayDrillList.Insert(DrillIndex,
                                                            New clsAlarmDrillPair(cmboxAlarmNameForDrill.Text,
                                                                                  dtpDrillStart.Text,
                                                                                  cmboxAllClearNameForDrill.Text,
                                                                                  dtpDrillEnd.Text,
                                                                                  True))

                        blnResult = True
                        Exit For

                    Else
                        If dtStartTime > CDate(lstDrillPair(objDayDrillInfo.DayDrillList.Count - 1).ClearTime) Then

                            objDayDrillInfo.DayDrillList.Add(New clsAlarmDrillPair(cmboxAlarmNameForDrill.Text,
                                                                                   dtpDrillStart.Text,
                                                                                   cmboxAllClearNameForDrill.Text,
                                                                                   dtpDrillEnd.Text,
                                                                                   True))

                            blnResult = True
                            Exit For

                        Else

                            If DrillIndex + 1 <= intNumOfDrillPair Then

                                ' Find the possibility that the pair of day drill settings can be inserted in the middle of two day drill settings

                                If dtStartTime > CDate(lstDrillPair(DrillIndex).ClearTime) And
                                   dtEndTime < CDate(lstDrillPair(DrillIndex + 1).StartTime) Then

                                    objDayDrillInfo.DayDrillList.Insert(DrillIndex + 1,
                                                                        New clsAlarmDrillPair(cmboxAlarmNameForDrill.Text,
                                                                                              dtpDrillStart.Text,
                                                                                              cmboxAllClearNameForDrill.Text,
                                                                                              dtpDrillEnd.Text,
                                                                                              True))

                                    blnResult = True
                                    Exit For

                                End If

                            End If

                        End If

                    End If

                Next


                If blnResult = True Then

                    AddNewDrillToDayDrillList = True

                Else
                    MsgBox("There is a time conflict between this drill and an existing drill." & vbNewLine &
                           "Please check and choose a different period for the drill.")

                End If

            Else ' Drill List of a new Drill is empty

                objDayDrillInfo.DayDrillList.Add(New clsAlarmDrillPair(cmboxAlarmNameForDrill.Text,
                                                                       dtpDrillStart.Text,
                                                                       cmboxAllClearNameForDrill.Text,
                                                                       dtpDrillEnd.Text,
                                                                       True))

                AddNewDrillToDayDrillList = True

            End If


        Catch ex As Exception
            objMessage.DisplayAndLog("* AddNewDrillToDayDrillList() Exception Error: " & ex.Message)
            Return False
        End Try


    End Function

    Private Sub SetControlsOnDrillEditingSection()

        ' State 5 is a day before today: its inputs are emptied and locked, and the calendar is
        ' coloured yellow.
        If intCurrentDayDrillState = gcintReadOnly Then
            ' Editing a day of past

            cmboxAlarmNameForDrill.Text = ""
            cmboxAlarmNameForDrill.Enabled = False

            cmboxAllClearNameForDrill.Text = ""
            cmboxAllClearNameForDrill.Enabled = False

            dtpDrillDate.Enabled = False
            dtpDrillDate.CalendarForeColor = Color.Yellow

            dtpDrillStart.Enabled = False
            dtpDrillEnd.Enabled = False

        Else
            ' Adding a new drill or continuing editing an existing drill entry
            cmboxAlarmNameForDrill.Enabled = True
            cmboxAllClearNameForDrill.Enabled = True
            dtpDrillDate.Enabled = True
            dtpDrillStart.Enabled = True
            dtpDrillEnd.Enabled = True

        End If

        dtpDrillStart.Text = ""
        dtpDrillEnd.Text = ""

        btnCancelEditingDrill.Enabled = False
        btnSaveDayDrill.Enabled = False

    End Sub

    ''' <summary>
    ''' Display selected day drill entry at Drill editing control and listbox
    ''' </summary>
    ''' <param name="rwDrillRow">The selected datarow of day drill entry in the list box</param>
    ''' <returns>True if a given datarow is displayed at controls. False if a given datarow is nothing</returns>
    ''' <remarks></remarks>

    Private Function DisplayDayDrillEntryDetails(ByVal rwDrillRow As DataRow) As Boolean
        ' 'rwDrillRow' may contain a new drill row object in case of adding a new drill.
        '              It also may contain the existing drill row object read from a table 
        '               or the drill row object being modified.

        DisplayDayDrillEntryDetails = False

        Try
            ' A Nothing row returns False and leaves objDayDrillInfo and the list box unchanged.
            If rwDrillRow Is Nothing Then ' No DayDrill settings on the selected EventDate
                ' rwDrillRow does not have a vaild address of a datarow
                MsgBox("DisplayDayDrillEntryDetails() Error: the drill datarow is nothing")

                Exit Function ' Error: 'rwDrillRow' is nothing
            End If

            ' Build a new DayDrillInfo object that read data from the datarow rather than DayDrillInfo was built from many drill rows of the same selected date
            objDayDrillInfo = New clsDayDrillInfo(rwDrillRow)


            If lstboxDayDrills.Items.Count > 0 Then
                lstboxDayDrills.Items.Clear()
            End If

            If objDayDrillInfo.DrillDate.Date < Date.Today Then

                ' State 5 is set before the picker's date is changed below, so
                ' dtpDrillDate_ValueChanged sees state 5 and does not reject a past date while an
                ' old entry is being shown.
                intCurrentDayDrillState = gcintReadOnly

                'Update Drill date
                dtpDrillDate.Enabled = False
                dtpDrillDate.CalendarForeColor = Color.Yellow

            End If

            ' The picker is only changed when its date differs from the entry's, so ValueChanged
            ' is not raised without need.
            If Not objDayDrillInfo.DrillDate = dtpDrillDate.Value.Date Then

                dtpDrillDate.Value = objDayDrillInfo.DrillDate

            End If

            ' After an entry is displayed the date is locked whatever its date, so drills added
            ' next belong to that entry.
            dtpDrillDate.Enabled = False


            ' Update Drill list box if it includes day drill pair

            If objDayDrillInfo.DrillNum > 0 Then ' DayDrillInfo is initialised with persistent data from the data table or data found on the form

                Dim lstDrillPair As List(Of clsAlarmDrillPair)

                lstDrillPair = objDayDrillInfo.DayDrillList ' Get the existing List of new DrillPair

                For i As Integer = 0 To objDayDrillInfo.DrillNum - 1
                    lstboxDayDrills.Items.Add(lstDrillPair(i).DrillPairInString)
                Next

            End If

            btnNewDrill.Enabled = True

            DisplayDayDrillEntryDetails = True

        Catch ex As Exception
            objMessage.DisplayAndLog("* DisplayDayDrillEntryDetails() Exception Error: " & ex.Message)

            Exit Function
        End Try
    End Function


    Private Sub dtpDrillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDrillDate.ValueChanged

        ' It is important to set a date on each event because a date is the primary key in the database.

        If intCurrentDayDrillState = gcintInitial Then
            Exit Sub ' No date, event info can be set. 'Validation: a valid date has to be picked up before event info
        End If

        ' Outside state 5, a date before today is refused and the picker is cleared.
        If Not intCurrentDayDrillState = gcintReadOnly Then

            If dtpDrillDate.Value.Date < Date.Today Then ' Set a date earlier than today
                ' DayDrillInfo uninitialised, DrillDate property is today's date

                Beep()
                MsgBox("Drill cannot be set on a date earlier than today.")
                dtpDrillDate.Text = ""

                btnCancelEditingDrill.Enabled = True

                btnSaveDayDrill.Enabled = False

                Exit Sub

            End If
        End If

    End Sub

    Private Sub btnDeleteDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteDrill.Click
        Try
            ' Delete stays disabled after this click until the selection changes again.
            btnDeleteDrill.Enabled = False

            ' Deleting a row in the drill data table and update the drill settings

            If lstboxDayDrills.SelectedItems.Count > 0 Then
                If MessageBox.Show("Are you sure you want to delete the alarm drill at row " & CStr(lstboxDayDrills.SelectedIndex + 1) & "?",
                                   "Confirm Deleting an Alarm Drill", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    ' Clearing the selection raises SelectedIndexChanged, which enables Edit and
                    ' Delete again. Delete itself checks for an empty selection.
                    lstboxDayDrills.SelectedItem = Nothing
                    Exit Sub
                End If

                Dim intDrillTableAction As Integer = gcintEdit

                ' Update List Box 'lstboxDayDrills'
                ' Update DayDrillInfo's day drill settings

                'Delete DayDrill List item from list box
                If objDayDrillInfo.Delete(lstboxDayDrills.SelectedIndex) Then

                    lstboxDayDrills.Items.Remove(lstboxDayDrills.SelectedItem)

                    'Remove day drill setting pairs from 'DrillSettings' column in AlarmDrills table,
                    'in the day's row as the table holds it now
                    rwDrillDataRow = objData.GetDrillRowByDate(objDayDrillInfo.DrillDate, blnIsBellAlarmDrillMode)
                    rwDrillDataRow("Drill_Settings") = objDayDrillInfo.DayDrillsInString

                    ' When the last pair is deleted, the whole row for the date is deleted, and
                    ' today's controller settings are refreshed only if that delete succeeds.
                    If lstboxDayDrills.Items.Count <= 0 Then ' All day drills are deleted

                        intDrillTableAction = gcintDelete

                        '  Since Drill is empty, .ID remains unchanged 
                        rwDrillDataRow.Delete()


                        ' Action code 3 goes with deleting the row. Code 2 is used for updating
                        ' the row and 4 for inserting one.
                        If objData.DeleteRowInTable("AlarmDrills", intDrillTableAction) Then
                            objData.GetDataTable("Alarm").AcceptChanges()
                            ' Note: EndEdit() was done in DeleteRowInTable()

                            If objDayDrillInfo.DrillDate = Date.Today Then ' The deleted drill entry is today's
                                ' Update controller if the deleted row is today's
                                RequestBellControllerToUpdate(4)
                            End If
                        End If

                    Else ' There is some drill settings left, update the drill datarow
                        ' Some pairs remain, so the row keeps its ID and only its settings string
                        ' is rewritten.
                        objData.UpdateDayDrillSettings(objDayDrillInfo.DrillDate, objDayDrillInfo.DayDrillsInString, objDayDrillInfo.ID, blnIsBellAlarmDrillMode)

                    End If

                End If

                ' Remaining drills refresh the inputs, the day list and the scheduled list. An
                ' empty day reinitialises the whole tab, which also replaces objDayDrillInfo.
                If lstboxDayDrills.Items.Count > 0 Then
                    btnEditDrill.Enabled = False
                    'Initialise controls for drill input
                    InitialiseDrillInputControls()

                    'Update Day Drill listbox
                    UpdateDayDrillListBox()

                    ' Update list box for scheduled drills
                    InitialiseScheduledDrillSection()

                Else
                    ' If objDayDrillInfo.DrillNum = 0, initialise Drill tab to remove Drill listbox items
                    ' Drill listbox items are removed in 'InitialiseDrillTab()' -> 'InitialiseDayDrillListSection()'
                    InitialiseDrillTab()
                End If

            Else
                MsgBox("Please select a drill to delete.")
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* btnDeleteDrill_Click() Exception Error: " & ex.Message)
        End Try
    End Sub


    Private Sub lstboxDayDrills_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxDayDrills.SelectedIndexChanged
        ' Any change of selection enables Edit and Delete, even when the selection becomes empty.
        btnEditDrill.Enabled = True
        btnDeleteDrill.Enabled = True
    End Sub

    Private Sub lstboxDayDrills_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxDayDrills.DoubleClick
        'Execute Edit button if a day drill list item is selected when  double clicking the list item
        If lstboxDayDrills.SelectedItems.Count > 0 Then
            ' PerformClick does nothing while btnEditDrill is disabled or hidden.
            btnEditDrill.PerformClick()
        End If
    End Sub


#End Region

#End Region

#End Region

End Class
