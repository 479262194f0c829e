' Drives the alarm editing tab of the form and the start of its drill tab. Alarms are picked from
' a name list, loaded into the editing controls, validated, encoded into a pattern string, written
' to a DataRow, saved through objData, and deleted by ID. The fields intCurrentAlarmState,
' rwAlarmDataRow and objEditedAlarm carry the edit from one handler to the next: viewing an entry
' or starting a new one sets the state to SAVED_ALARM or NEW_ALARM, and SaveAlarmSettings uses
' that state to choose between updating the loaded row and adding a new one. SaveAlarmSettings
' writes the pattern as "ring+gap|...|#repeat" for bell alarms or "file|#repeat" for audio alarms,
' and ShowAlarm_AllClearDetails parses that same layout back, so the two must change together.
' After each save or delete the bell controller is asked to update its alarms.
#Region " Imports "

Imports System.IO
Imports System.Media

Imports iBell_Plus_Lib.modConst

#End Region

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

#Region " Alarm Tab Event-Handler Methods "

    ''' <summary>
    ''' Validates the editing controls, builds the pattern string and saves the alarm, returning
    ''' True only when the database save succeeds. Each early exit shows a message and returns
    ''' False. The state kept in intOriginalAlarmState is restored on validation failures after the
    ''' duplicate check, because that check can switch a new entry into editing an existing row.
    ''' </summary>
    Private Function SaveAlarmSettings() As Boolean
        Dim blnSuccess As Boolean = False
        Dim intOriginalAlarmState As Integer = intCurrentAlarmState

        Try
            Dim strEntryName As String
            strEntryName = ""

            If String.IsNullOrEmpty(txtboxAlarmAndClearName.Text) Then
                MsgBox("Please input an alarm name.") : Return blnSuccess
            Else
                strEntryName = txtboxAlarmAndClearName.Text.Trim
            End If

            Dim blnToSave As Boolean = False

            ' A duplicate-name check is needed for a new alarm, or for a saved alarm whose name
            ' changed. The comparison ignores case, so renaming "fire" to "Fire" skips the check.
            If intCurrentAlarmState = ENT_ALARM_STATE.NEW_ALARM Then
                blnToSave = True
            ElseIf intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then
                If rwAlarmDataRow.Item("Alarm_Name").ToString.ToLower <> strEntryName.ToLower Then
                    blnToSave = True
                End If
            Else
                ' Only NEW_ALARM and SAVED_ALARM are accepted; any other state stops without
                ' saving.
                MsgBox("SaveAlarmSettings() Error: invalid alarm data state " & intCurrentAlarmState)
                Return blnSuccess
            End If

            ' The reserved name is compared with case here, unlike the duplicate check below.
            If strEntryName = "All Clear (no signal)" Then
                MsgBox("The name of All Clear (no signal) is reserved. Please choose a different name.") : Return blnSuccess
            End If

            ' The loop matches names without regard to case, but the row is then looked up by name
            ' and by the selected alarm type. If that lookup returns Nothing, the save goes on
            ' unchanged. Confirming the replacement turns the save into an update of the row found
            ' here.
            If blnToSave AndAlso Not ltAlarm_AllClear_Names.Count = 0 Then
                For i As Integer = 0 To ltAlarm_AllClear_Names.Count - 1
                    If strEntryName.ToLower = ltAlarm_AllClear_Names(i).ToLower Then
                        Dim rwDataRow As DataRow = objData.GetAlarmRowByNameAndType(strEntryName, rdbtnBellAlarm.Checked)
                        If rwDataRow IsNot Nothing Then
                            Dim result As Integer = MessageBox.Show("An entry with the same name exists already." & vbNewLine & _
                                                             "Are you going to replace it?", "Confirm Replacing an Existing Entry", MessageBoxButtons.YesNo)
                            If result = DialogResult.No Then
                                Return blnSuccess
                            Else
                                intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM
                                rwAlarmDataRow = rwDataRow
                            End If
                        End If
                    End If
                Next
            End If

            ' An emptied repeat box is treated as zero repeats.
            If String.IsNullOrEmpty(nudAlarmRepeatNo.Text) Then
                nudAlarmRepeatNo.Value = 0
            End If

            Dim strMelody As String = ""

            If rdbtnBellAlarm.Checked Then
                If String.IsNullOrEmpty(nudSegmentNo.Text) Then
                    MsgBox("Please input a number for pairs of ring-gap in Ring-Gap No box.")
                    intCurrentAlarmState = intOriginalAlarmState
                    Return blnSuccess
                Else
                    ' One grid row is read per ring-gap pair, rows 0 to nudSegmentNo.Value - 1, so
                    ' the grid must hold at least that many rows. Each ring cell is followed by
                    ' "+" and each gap cell by "|". For two rows (3,1) and (2,2) the pattern so
                    ' far is "3+1|2+2|".
                    For i As Integer = 0 To Convert.ToInt32((nudSegmentNo.Value - 1))
                        If String.IsNullOrEmpty(dgvAlarmPattern.Item(0, i).Value.ToString) Then
                            MsgBox("Please input the number of seconds in Ring cell in row " & (i + 1) & ".")
                            intCurrentAlarmState = intOriginalAlarmState
                            Return blnSuccess
                        Else
                            strMelody &= dgvAlarmPattern.Item(0, i).Value.ToString & "+"
                        End If

                        If String.IsNullOrEmpty(dgvAlarmPattern.Item(1, i).Value.ToString) Then
                            MsgBox("Please input the number of seconds in Gap cell in row " & (i + 1) & ".")
                            intCurrentAlarmState = intOriginalAlarmState
                            Return blnSuccess
                        Else
                            strMelody &= dgvAlarmPattern.Item(1, i).Value.ToString & "|"
                        End If
                    Next

                End If
            Else
                If String.IsNullOrEmpty(txtboxSelectedAudioFile.Text) Then
                    MsgBox("Please select an audio file to link with the audio alarm.")
                    intCurrentAlarmState = intOriginalAlarmState
                    Return blnSuccess
                ElseIf Not Directory.Exists(strAudioFileFolderPath) Then
                    Directory.CreateDirectory(strAudioFileFolderPath)
                    MsgBox("Please move the audio file to the folder: " & strAudioFileFolderPath)
                    intCurrentAlarmState = intOriginalAlarmState
                    Return blnSuccess
                ElseIf Not File.Exists(strAudioFileFolderPath & "\" & txtboxSelectedAudioFile.Text) Then
                    MsgBox("The file " & txtboxSelectedAudioFile.Text & " is not found in the folder: " & strAudioFileFolderPath & vbNewLine & _
                           "Please move the audio file to the above folder.")
                    intCurrentAlarmState = intOriginalAlarmState
                    Return blnSuccess
                Else
                    strMelody = txtboxSelectedAudioFile.Text & "|"
                End If
            End If

            ' The repeat count ends the pattern after "#". With 4 repeats the bell example becomes
            ' "3+1|2+2|#4", and an audio alarm becomes "bell.wav|#4".
            strMelody &= "#" & nudAlarmRepeatNo.Value.ToString

            Dim blnIsSuccess As Boolean
            ' A new alarm passes -1 as its ID to SaveEmergencyAlarm; a saved alarm passes the ID
            ' from its row.
            Dim intAlarmID As Integer = -1

            If intCurrentAlarmState = ENT_ALARM_STATE.NEW_ALARM Then
                rwAlarmDataRow = objData.NewDataRow("Alarm")
            Else
                intAlarmID = CInt(rwAlarmDataRow.Item("ID"))
            End If

            ' The row is filled before the database call. Settings_Adopted is reset on every save,
            ' and Update_Date holds today's date as a short date string in the current culture.
            rwAlarmDataRow.Item("Alarm_Name") = strEntryName
            rwAlarmDataRow.Item("Alarm_Pattern") = strMelody
            rwAlarmDataRow.Item("IsBell_Alarm") = rdbtnBellAlarm.Checked
            rwAlarmDataRow.Item("Settings_Adopted") = False
            rwAlarmDataRow.Item("Update_Date") = Today.Date.ToShortDateString

            ' Only a new row is added to the table; a row loaded for editing is changed in place.
            If intCurrentAlarmState = ENT_ALARM_STATE.NEW_ALARM Then
                objData.AddRowToTable("Alarm", rwAlarmDataRow)
            End If

            blnIsSuccess = objData.SaveEmergencyAlarm(strEntryName, strMelody, rdbtnBellAlarm.Checked, intAlarmID)

            If blnIsSuccess Then
                If intCurrentAlarmState = ENT_ALARM_STATE.NEW_ALARM Then
                    ' A new row gets its ID by looking up the saved name and type in the Alarm table.
                    Dim rwAlarmKey As DataRow = objData.GetAlarmRowByNameAndType(strEntryName, rdbtnBellAlarm.Checked)
                    rwAlarmDataRow.Item("ID") = rwAlarmKey.Item("ID")
                End If
                ' After a successful save the controller is told to update its alarms and the name
                ' list is refreshed. The entry then counts as saved, so a second save updates the
                ' row rather than adding another.
                RequestBellControllerToUpdate(ENT_FUNCTION.UPDATE_ALARM_CLEAR)
                UpdateAlarm_AllClear_NameList_Box()
                intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM
                blnSuccess = True
            Else
                MsgBox("Saving the alarm in database failed.")
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveAlarmSettings() Exception Error: " & ex.Message)
            Return False
        End Try

        ' Reached only after a save attempt that passed validation, whether or not the database
        ' save succeeded.
        nudRingPauseSec.Visible = False
        Return blnSuccess
    End Function

    ''' <summary>
    ''' Loads the alarm with the given name and the selected type into the editing controls. When no
    ''' row is found, it prepares a new entry with that name instead. An empty name does nothing.
    ''' </summary>
    Private Sub ShowAlarm_AllClearDetails(ByVal strName As String)
        Try
            If Not String.IsNullOrEmpty(strName) Then
                rwAlarmDataRow = objData.GetAlarmRowByNameAndType(strName, rdbtnBellAlarm.Checked)
                If Not rwAlarmDataRow Is Nothing Then
                    intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM
                    txtboxAlarmAndClearName.Text = rwAlarmDataRow.Item("Alarm_Name")

                    Dim intPartNo As Integer = 0

                    ' The pattern is split on "|": "3+1|2+2|#4" gives three parts, so intPartNo is
                    ' 2. The first two parts are split on "+" into ring-gap pairs, and the last,
                    ' "#4", loses its "#" to give 4 repeats.
                    Dim strMelodySegments() As String = Strings.Split(rwAlarmDataRow.Item("Alarm_Pattern"), "|", , CompareMethod.Binary)
                    If CBool(rwAlarmDataRow.Item("IsBell_Alarm")) Then
                        dgvAlarmPattern.Enabled = True
                        intPartNo = strMelodySegments.Length - 1
                        ' A fresh list is bound to the grid so that it shows only this alarm's
                        ' pairs.
                        ltAlarmRingGapPairs = New List(Of clsAlarmRingPausePair)
                        For i As Integer = 0 To intPartNo - 1
                            Dim pair() As String = Strings.Split(strMelodySegments(i), "+", , CompareMethod.Binary)
                            Dim objRunner As New clsAlarmRingPausePair(pair(0), pair(1))
                            ltAlarmRingGapPairs.Add(objRunner)
                        Next
                        dgvAlarmPattern.DataSource = ltAlarmRingGapPairs
                        nudAlarmRepeatNo.Value = CDec(strMelodySegments(intPartNo).Remove(0, 1))
                        nudSegmentNo.Value = intPartNo
                    Else
                        ' An audio pattern "bell.wav|#4" splits into the file name and "#4", from
                        ' which the "#" is removed to give the repeat count. A missing file only
                        ' triggers a warning; the alarm still loads.
                        Dim strAudioFile As String = strMelodySegments(0)
                        strMelodySegments(1) = strMelodySegments(1).Remove(0, 1)
                        nudAlarmRepeatNo.Value = CDec(strMelodySegments(1))
                        txtboxSelectedAudioFile.Text = strAudioFile
                        If Not File.Exists(strAudioFileFolderPath & "\" & txtboxSelectedAudioFile.Text) Then
                            MessageBox.Show("The alarm audio file " & strAudioFile & " was not found in the folder: " & strAudioFileFolderPath & "." & vbNewLine & _
                                            "Please place it in the above folder, otherwise the alarm would not work.", "Alert: File Not Found", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                    ' The edit is recorded with its list index and marked as saved;
                    ' btnDeleteAlarm_Click compares that index with the current selection.
                    objEditedAlarm = New AlarmUnderEditing(strName, lstboxAlarmAndAllClearNames.SelectedIndex, True)
                    EnableControlsForEditingAlarm_AllClear()  'Enable all controls only when an alarm or clear is selected.
                    ' These built-in names keep their name box locked so they cannot be renamed.
                    Select Case strName
                        Case "All Clear", "Fire", "Lockdown"
                            txtboxAlarmAndClearName.Enabled = False : txtboxAlarmAndClearName.BackColor = Color.White
                        Case Else
                            txtboxAlarmAndClearName.Enabled = True
                    End Select
                Else
                    MsgBox("The data of " & strName & " was not found in DataSet." & vbNewLine & _
                           "The name is to be used for creating a new entry.")
                    ' The name is set after SetupControlsForNewAlarm so that it is not cleared,
                    ' and the locked box keeps it fixed.
                    SetupControlsForNewAlarm() : txtboxAlarmAndClearName.Text = strName : txtboxAlarmAndClearName.Enabled = False
                    btnNewAlarm.Enabled = True : btnCancelEditingAlarm.Enabled = True
                End If
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* ShowAlarm_AllClearDetails() Exception Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Caps values typed into the repeat box at gcintMaxAlarmLoopNo and returns focus to the box.
    ''' </summary>
    Private Sub nudAlarmLoopNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAlarmRepeatNo.TextChanged
        If nudAlarmRepeatNo.Value > gcintMaxAlarmLoopNo Then
            MsgBox("The maximum value for Alarm Loop No is " & gcintMaxAlarmLoopNo & ".")
            nudAlarmRepeatNo.Value = gcintMaxAlarmLoopNo : nudAlarmRepeatNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Also caps the value at the maximum. Setting Value here raises this handler again, but the
    ''' value then equals the maximum, so no second message appears. Any change enables Save and
    ''' Cancel and marks a loaded alarm as having unsaved changes.
    ''' </summary>
    Private Sub nudAlarmLoopNo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAlarmRepeatNo.ValueChanged
        If nudAlarmRepeatNo.Value > gcintMaxAlarmLoopNo Then
            MsgBox("The maximum value for Alarm Loop No is " & gcintMaxAlarmLoopNo & ".")
            nudAlarmRepeatNo.Value = gcintMaxAlarmLoopNo : nudAlarmRepeatNo.Focus()
        End If
        btnCancelEditingAlarm.Enabled = True : btnSaveAlarmSettings.Enabled = True
        If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then objEditedAlarm.IsSaved = False
    End Sub

    ''' <summary>
    ''' Filters keys typed into the name box; setting e.Handled = True drops the key.
    ''' </summary>
    Private Sub txtboxAlarmAndClearName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxAlarmAndClearName.KeyPress
        Dim intMaxNameLen As Integer = 30

        ' The characters @, ^, | and + are blocked. The message appears only on every second
        ' blocked press, because the counter is reset to 0 each time it reaches an even value.
        If e.KeyChar = "@" Or e.KeyChar = "^" Or e.KeyChar = "|" Or e.KeyChar = "+" Then
            Beep() : e.Handled = True
            intDuplicateKeyPress += 1
            If intDuplicateKeyPress Mod 2 = 0 Then
                MsgBox("The symbols, #, @, ^, | and + are reserved for the system. " & "Please use other symbols.")
                intDuplicateKeyPress = 0
            End If
        End If

        ' Once the text reaches 30 characters, any key except Backspace is dropped, and the
        ' warning again appears only on every second such press.
        If txtboxAlarmAndClearName.Text.Length >= intMaxNameLen Then
            If e.KeyChar <> Chr(Keys.Back) Then
                Beep() : e.Handled = True
                intTooLongKeyPress += 1
                If intTooLongKeyPress Mod 2 = 0 Then
                    MsgBox("The text is too long. The maximum length is " & intMaxNameLen & " charachers.")
                    intTooLongKeyPress = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change to the name makes Cancel available, including text set by code.
    ''' </summary>
    Private Sub txtboxAlarmAndClearName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxAlarmAndClearName.TextChanged
        btnCancelEditingAlarm.Enabled = True
    End Sub

    ''' <summary>
    ''' A double-click opens the selected entry the same way the view button does.
    ''' </summary>
    Private Sub lstboxAlarmAndAllClearNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxAlarmAndAllClearNames.DoubleClick
        If lstboxAlarmAndAllClearNames.SelectedItems.Count > 0 Then btnViewAlarmDetails.PerformClick()
    End Sub

    Private Sub lstboxAlarmAndAllClearNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxAlarmAndAllClearNames.SelectedIndexChanged
        ' In a single-line If, both statements after Then run only when something is selected.
        If lstboxAlarmAndAllClearNames.SelectedItems.Count > 0 Then btnViewAlarmDetails.Enabled = True : btnDeleteAlarm.Enabled = True
    End Sub

#Region " Modify-Delete-NewAlarm Methods "

    ''' <summary>
    ''' Switches the controls to editing a saved entry: a bell alarm shows the ring-gap grid and
    ''' count, and an audio alarm shows the file picker. New stays disabled while an entry is open.
    ''' </summary>
    Private Sub EnableControlsForEditingAlarm_AllClear()
        Try
            intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM
            txtboxAlarmAndClearName.Enabled = True : nudAlarmRepeatNo.Enabled = True
            If rdbtnBellAlarm.Checked Then
                nudSegmentNo.Enabled = True : dgvAlarmPattern.Visible = True
                lblSegmentNo.Visible = True : nudSegmentNo.Visible = True
                btnSelectAudioFile.Visible = False : lblSelectedAudioFile.Visible = False : txtboxSelectedAudioFile.Visible = False
            Else
                btnSelectAudioFile.Enabled = True : btnSelectAudioFile.Visible = True
                txtboxSelectedAudioFile.Visible = True : lblSelectedAudioFile.Visible = True
                dgvAlarmPattern.Visible = False : lblSegmentNo.Visible = False : nudSegmentNo.Visible = False
            End If
            btnNewAlarm.Enabled = False : btnCancelEditingAlarm.Enabled = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* EnableControlsForEditingAlarm_AllClear() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected list entry. With nothing selected it prompts the user, or disables itself
    ''' when the list is empty.
    ''' </summary>
    Private Sub btnViewAlarmDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewAlarmDetails.Click
        If Not lstboxAlarmAndAllClearNames.SelectedItems.Count = 0 Then
            nudRingPauseSec.Visible = False

            If lstboxAlarmAndAllClearNames.SelectedItems.Count > 0 Then
                Dim strSelectedName As String = lstboxAlarmAndAllClearNames.SelectedItem.ToString
                If Not String.IsNullOrEmpty(strSelectedName) Then
                    ShowAlarm_AllClearDetails(strSelectedName)
                End If
            Else
                MsgBox("Pleaes selecte an entry from the name list.")
            End If
            ' Re-enables btnNewDrill, which btnNewDrill_Click disables.
            btnNewDrill.Enabled = True
        Else
            If lstboxAlarmAndAllClearNames.Items.Count > 0 Then
                MsgBox("Please select an alarm name to view its details.")
            Else
                btnViewAlarmDetails.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected alarm unless its name is reserved. It first offers to save unsaved
    ''' changes to a different entry that is open for editing, then asks for confirmation.
    ''' </summary>
    Private Sub btnDeleteAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAlarm.Click
        Try
            If Not lstboxAlarmAndAllClearNames.SelectedItems.Count = 0 Then
                Dim strName As String = lstboxAlarmAndAllClearNames.SelectedItem.ToString

                Select Case strName
                    Case "Fire", "Lockdown", "All Clear", "All Clear (no signal)"
                        MsgBox("The alarm name is reserved and cannot be deleted." & vbNewLine & _
                               "Its settings can be changed in the above section.")
                        Exit Sub
                End Select

                ' Applies only when an open saved entry has unsaved changes and is not the one
                ' being deleted. If the user chooses to save and the save fails, the deletion
                ' stops.
                If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM AndAlso _
                    Not objEditedAlarm.IsSaved AndAlso Not objEditedAlarm.Index = lstboxAlarmAndAllClearNames.SelectedIndex Then
                    Dim result As Integer = MessageBox.Show("Would you like to save change to the alarm " & objEditedAlarm.Name & "?", _
                                                            "Save Changes", MessageBoxButtons.YesNo)
                    If result = DialogResult.Yes Then
                        If SaveAlarmSettings() Then MsgBox("Saving done.") Else Exit Sub
                    End If
                End If

                Dim result1 As Integer = MessageBox.Show("Are you sure you want to delete " & lstboxAlarmAndAllClearNames.SelectedItem.ToString & "?", _
                                                         "Delete Alarm", MessageBoxButtons.YesNo)
                If result1 = DialogResult.No Then
                    Exit Sub
                End If

                Dim strSelectName As String = lstboxAlarmAndAllClearNames.SelectedItem.ToString
                If Not String.IsNullOrEmpty(strSelectName) Then
                    ' The row is looked up by name and the selected type, which the delete passes too.
                    rwAlarmDataRow = objData.GetAlarmRowByNameAndType(strSelectName, rdbtnBellAlarm.Checked)
                    If rwAlarmDataRow IsNot Nothing Then
                        ' The row's ID and the selected type identify the alarm passed to
                        ' DeleteAnAlarm.
                        objData.DeleteAnAlarm(CInt(rwAlarmDataRow("ID")), rdbtnBellAlarm.Checked)
                        RequestBellControllerToUpdate(ENT_FUNCTION.UPDATE_ALARM_CLEAR)
                        ' The name is removed by the list box's selected index, so
                        ' ltAlarm_AllClear_Names must be in the same order as the list box items.
                        ltAlarm_AllClear_Names.Remove(ltAlarm_AllClear_Names(lstboxAlarmAndAllClearNames.SelectedIndex))
                        ' Clearing DataSource first forces the list box to rebind, because
                        ' assigning the same list object again does not refresh the items.
                        lstboxAlarmAndAllClearNames.DataSource = Nothing : lstboxAlarmAndAllClearNames.DataSource = ltAlarm_AllClear_Names
                        ' An entry open for editing is cleared by reinitialising the tab, and the
                        ' drill tab's name boxes are then refreshed from the changed names.
                        If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then InitialiseAlarmTab()
                        UpdateTwoNameBoxesOnDrillTab()
                    Else
                        MsgBox("The selected Alarm: " & strSelectName & " was not found in the Alarm table in DataSet.")
                        Exit Sub
                    End If
                End If
            Else
                ' With nothing selected the user is prompted, or the button disables itself if the
                ' list is empty.
                If lstboxAlarmAndAllClearNames.Items.Count > 0 Then
                    MsgBox("Please select an alarm name.")
                Else
                    btnDeleteAlarm.Enabled = False
                End If
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnDeleteAlarm_Click() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry; objEditedAlarm is replaced with a default instance so that no earlier
    ''' edit is tracked.
    ''' </summary>
    Private Sub btnNewAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewAlarm.Click
        Try
            objEditedAlarm = New AlarmUnderEditing
            ' Cancel is enabled again after SetupControlsForNewAlarm turns it off.
            SetupControlsForNewAlarm() : btnCancelEditingAlarm.Enabled = True : txtboxAlarmAndClearName.Focus()
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnNewAlarm_Click() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the tab into NEW_ALARM state with an empty name and zero repeats. A bell alarm starts
    ''' with one ring-gap row and a reset grid; an audio alarm starts with no file.
    ''' </summary>
    Private Sub SetupControlsForNewAlarm()
        Try
            intCurrentAlarmState = ENT_ALARM_STATE.NEW_ALARM
            txtboxAlarmAndClearName.Text = "" : txtboxAlarmAndClearName.Enabled = True : nudAlarmRepeatNo.Value = 0 : nudAlarmRepeatNo.Enabled = True
            nudRingPauseSec.Visible = False

            If rdbtnBellAlarm.Checked Then
                dgvAlarmPattern.Enabled = True : nudSegmentNo.Enabled = True
                dgvAlarmPattern.Visible = True : lblSegmentNo.Visible = True : nudSegmentNo.Visible = True
                nudSegmentNo.Value = 1
                btnSelectAudioFile.Visible = False : lblSelectedAudioFile.Visible = False : txtboxSelectedAudioFile.Visible = False
                InitialiseAlarmBellPatternDataView()
            Else
                btnSelectAudioFile.Enabled = True : btnSelectAudioFile.Visible = True
                txtboxSelectedAudioFile.Visible = True : txtboxSelectedAudioFile.Text = ""
                lblSelectedAudioFile.Visible = True
                dgvAlarmPattern.Visible = False : lblSegmentNo.Visible = False : nudSegmentNo.Visible = False
            End If
            ' New and Cancel start disabled; typing a name enables Cancel again through the
            ' TextChanged handler.
            btnNewAlarm.Enabled = False : btnCancelEditingAlarm.Enabled = False
        Catch ex As Exception
            objMessage.DisplayAndLog("* SetupControlsForNewAlarm() Exception Error: " & ex.Message)
        End Try
    End Sub

#End Region

#End Region

#Region " Drill Tab Event-Handler Methods "
#Region " Drill-Tab-Related Methods "

    Private Sub Disable3DrillButtons()
        btnEditDrill.Enabled = False : btnDeleteDrill.Enabled = False : btnSaveDayDrill.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the drill rows in ascending Drill_Date order. It sorts the dates, then for each date
    ''' moves the first remaining row with that date from ltDrillRows into the result, so
    ''' ltDrillRows ends up empty and the caller must assign the result back. Rows with equal dates
    ''' keep their original order: rows dated the 5th, 2nd and 5th come back as the 2nd, then the
    ''' first 5th, then the second 5th.
    ''' </summary>
    Private Function SortDrillDataRowsByDate() As List(Of DataRow)
        Dim ltRows As New List(Of DataRow)
        Dim lstAllDates As New List(Of Date)

        Try
            If ltDrillRows.Count > 0 Then
                Dim rwRunner As DataRow
                Dim rwDate As Date

                For i As Integer = 0 To ltDrillRows.Count - 1
                    rwRunner = ltDrillRows(i)
                    rwDate = rwRunner.Item("Drill_Date")
                    lstAllDates.Add(rwDate)
                Next

                lstAllDates.Sort()

                For i As Integer = 0 To lstAllDates.Count - 1
                    For j As Integer = 0 To ltDrillRows.Count - 1
                        rwDate = ltDrillRows(j).Item("Drill_Date")
                        If lstAllDates(i) = rwDate Then
                            ltRows.Add(ltDrillRows(j))
                            ' Removing the matched row stops a later equal date from picking the
                            ' same row again.
                            ltDrillRows.Remove(ltDrillRows(j))
                            Exit For
                        End If
                    Next
                Next
            Else
                ' With no rows, the list itself is returned unchanged.
                Return ltDrillRows
            End If
        Catch ex As Exception
            ' On error, the rows moved so far are returned.
            objMessage.DisplayAndLog("* SortDrillDataRowsByDate() Exception Error: " & ex.Message)
            Return ltRows
        End Try

        Return ltRows
    End Function

    ''' <summary>
    ''' Reloads the drills for the current bell or audio mode, sorts them by date, and lists each
    ''' one as its short date followed by its settings text.
    ''' </summary>
    Private Sub UpdateScheduledDrills()
        Try
            If ltDrillRows Is Nothing Then
                ltDrillRows = New List(Of DataRow) : ltDrillRows.Clear()
            End If

            ' The list from objData replaces ltDrillRows.
            ltDrillRows = objData.GetDrillRowList(blnIsBellAlarmDrillMode)
            If lstboxScheduledDrills.Items.Count > 0 Then lstboxScheduledDrills.Items.Clear()

            If ltDrillRows.Count > 0 Then
                ltDrillRows = SortDrillDataRowsByDate()

                Dim rowRunner As DataRow
                Dim dateRunner As DateTime

                For i As Integer = 0 To ltDrillRows.Count - 1
                    rowRunner = ltDrillRows(i)
                    dateRunner = rowRunner.Item("Drill_Date")

                    lstboxScheduledDrills.Items.Add(dateRunner.ToString("d") + " " + rowRunner.Item("Drill_Settings"))
                Next
                lstboxScheduledDrills.Enabled = True
                ' With more than six entries, the list scrolls so that the last entries are in
                ' view.
                If lstboxScheduledDrills.Items.Count > 6 Then
                    lstboxScheduledDrills.TopIndex = lstboxScheduledDrills.Items.Count - 2
                End If
            Else
                ' An empty schedule shows a placeholder line and disables the list so that it
                ' cannot be selected.
                lstboxScheduledDrills.Items.Add("No alarm drills were schedulled.")
                lstboxScheduledDrills.Enabled = False
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateScheduledDrills() Exception Error: " & ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Disables itself before setting up the controls for a new drill; btnViewAlarmDetails_Click
    ''' enables it again.
    ''' </summary>
    Private Sub btnNewDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewDrill.Click
        Try
            btnNewDrill.Enabled = False : SetupControlsForNewDrill()
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnNewDrill_Click() Exception Error: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
