' Runs the form's clock and welcome timers, switches the template editor between day, week and
' term templates, checks bell ring durations, and drives the alarm tab where a bell pattern or an
' audio file is chosen and saved. Alarm setup runs in a fixed order: SetAlarmRadioButtons picks
' bell or audio from intAlarmDeviceType, InitialiseAlarmTab resets the editor, and then the grid
' and spinner handlers edit ltAlarmRingGapPairs. nudRingPauseSec is one spinner moved over
' whichever pattern cell was clicked, and it writes its value back into the grid's current cell.
' intCurrentAlarmState and objEditedAlarm.IsSaved record whether a saved alarm now has unsaved
' edits.
Imports iBell_Plus_Lib
Imports norbeRen.MyDataGridView
Imports norbeRen.MyDataGridView.MyDataGridView 'This is a self-defined user control
Imports norbeRen.MyTemplateWeekDataGridView.TemplateWeekDataGridView 'This is a self-defined user control
Partial Class norbeRen
    Inherits System.Windows.Forms.Form

    Private Sub DigitalTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DigitalTimer.Tick
        ' Called on every tick, so the box shows the current time in the current culture's long
        ' time format.
        txtboxTime.Text = Now().ToLongTimeString
    End Sub

    Private Sub WelcomeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WelcomeTimer.Tick
        ' Stopping first makes the welcome window open only once, even though the timer would
        ' otherwise keep ticking.
        WelcomeTimer.Stop()
        Dim objWelcome As New fclsWelcome(str_drameLioRoot)
        objWelcome.Show()
        WelcomeTimer.Dispose()
    End Sub

    Private Sub tbTabs_YearTabSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTabs.SelectedIndexChanged
        ' SelectedIndexChanged fires for every tab change, so the Year tab's template name list is
        ' rebuilt each time that tab is entered.
        If tbTabs.SelectedTab Is tpYear Then
            UpdateTemplateNameListOnYearTab()
        End If
    End Sub

    ''' <summary>
    ''' Switches the editor to the template kind named by strType; any other string only clears the
    ''' name box and disables buttons. Unsaved changes are offered for saving first, and answering
    ''' No drops them.
    ''' </summary>
    Private Sub SetTempleteType(ByVal strType As String)
        cmboxTemplateName.Enabled = True
        If objTemplateDataState.IsChanged Then
            Select Case MessageBox.Show("Would you like to save changes you have made?", "Save Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    ProcessTemplateChange()
            End Select
        End If
        cmboxTemplateName.Text = ""
        Disable3TemplateButtons()

        ' The day editor gets one placeholder entry in the name box and a read-only grid; names
        ' are picked from the grid and not from a list.
        If strType = "Template Day" Then
            objTemplateDataState.CurrentType = TemplateType.Day
            SetupTemplateDataList(TemplateType.Day)
            Dim ltTemplateDayName As New List(Of String)
            ltTemplateDayName.Add("Input a template name or select from grid list.")
            cmboxTemplateName.DataSource = ltTemplateDayName
            Me.MyTemplateWeekDataGridView.Visible = False
            Me.MyTemplateDayAndTermDataGridView.Visible = True
            Me.MyTemplateDayAndTermDataGridView.ReadOnly = True
            ShowTemplateDayGrid()
        ElseIf strType = "Template Week" Then
            objTemplateDataState.CurrentType = TemplateType.Week
            SetupTemplateDataList(TemplateType.Week)
            ' A week is built from day templates, so the day template list is loaded to fill the
            ' day drop-down on the week grid.
            ltTemplateDayDataList = objData.GetTemplateDataList(TemplateType.Day)
            UpdateTemplateNameDropDownList(TemplateType.Week)
            UpdateDayNameListOnWeekGrid()
        ElseIf strType = "Template Term" Then
            objTemplateDataState.CurrentType = TemplateType.Term
            SetupTemplateDataList(TemplateType.Term)
            ' A term is built from weeks, and its week drop-down also needs the day templates, so
            ' both lists are loaded and the term's week rows start empty.
            ltTemplateDayDataList = objData.GetTemplateDataList(TemplateType.Day)
            ltTemplateWeekDataList = objData.GetTemplateDataList(TemplateType.Week)
            UpdateTemplateNameDropDownList(TemplateType.Term)
            ltTemplateTermWeeks = New List(Of TemplateTermGridData)
            UpdateWeekNameListOnTermGrid()
        End If

        ' Whichever branch ran, the in-grid drop-downs are hidden and the create and template
        ' buttons are disabled until the user chooses a name.
        Me.cmboxDayListOnWeekGrid.Visible = False
        Me.cmboxWeekListOnTermGrid.Visible = False
        btnCreateTemplate.Enabled = False
        Disable3TemplateButtons()
        Disable3TemplateOperationButtons()
    End Sub

    Private Sub rdbtnDay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnDay.CheckedChanged
        ' CheckedChanged fires both on the button being unchecked and on the one being checked, so
        ' this check makes only the newly selected kind reload the editor.
        If rdbtnDay.Checked Then
            SetTempleteType("Template Day")
        End If
    End Sub

    Private Sub rdbtnWeek_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnWeek.CheckedChanged
        If rdbtnWeek.Checked Then
            SetTempleteType("Template Week")
        End If
    End Sub

    Private Sub rdbtnTerm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnTerm.CheckedChanged
        If rdbtnTerm.Checked Then
            SetTempleteType("Template Term")
        End If
    End Sub

    ''' <summary>
    ''' Keeps the day bell duration within 2 to 58 seconds and copies it into column 2 of the day
    ''' grid row held in objDayBell.CellInfo.CurrentRowNumber.
    ''' </summary>
    Private Sub nudRingSeconds_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRingSeconds.ValueChanged
        ' A Static local keeps its value between calls, so only the very first event after the
        ' form is created is skipped; every later change is checked.
        Static IsFirstTimeAfterInit As Boolean = True
        If IsFirstTimeAfterInit Then
            IsFirstTimeAfterInit = False
            Exit Sub
        End If

        Try
            If nudRingSeconds.Value < 2 Then
                nudRingSeconds.Text = "2"
                MsgBox("The minimum bell ringing duration is 2 seconds for a normal bell.")
            ElseIf nudRingSeconds.Value > 58 Then
                MsgBox("The maximun bell ringing duration is 58 seconds for a usual bell.")
                nudRingSeconds.Text = "58"
                Me.MyDataGridViewDay.CurrentCell.Selected = True
            End If
            ' Only a real change is written back, so setting the spinner to the value already in
            ' the row does not mark the day as changed or disable Delete.
            If Me.MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(2).Value <> nudRingSeconds.Value.ToString Then
                Dim iCurRowIndex As Integer = Me.MyDataGridViewDay.CurrentRow.Index
                Me.MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(2).Value = nudRingSeconds.Value.ToString
                ' Marking the row and the bell as changed enables Cancel and turns off Delete
                ' until the edit is saved or cancelled.
                objDayBell.CellInfo.RowNumberInChange = objDayBell.CellInfo.CurrentRowNumber 'This line and following line is used to highlight changed cells. 
                objDayBell.IsChanged = True
                btnDayCancel.Enabled = True
                CheckAndSetRowReadiness()
                btnDayDelete.Enabled = False
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* nudRingSeconds_ValueChanged() Exception Error: " & ex.Message)
        End Try

    End Sub

#Region "Alarm task Tab"
    ''' <summary>
    ''' The Click events are used rather than CheckedChanged, so setting Checked in code does not
    ''' reset the tab; only a user click does.
    ''' </summary>
    Private Sub rdbtnBellAlarm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnBellAlarm.Click
        InitialiseAlarmTab()
    End Sub

    Private Sub rdbtnAudioAlarm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnAudioAlarm.Click
        InitialiseAlarmTab()
    End Sub

    ''' <summary>
    ''' SetAlarmRadioButtons must run before InitialiseAlarmTab, because the edit section picks its
    ''' bell or audio layout from which radio button is checked.
    ''' </summary>
    Private Sub InitialiseAlarmAndDrillTabs()
        Try
            SetAlarmRadioButtons()
            InitialiseAlarmTab()
            InitialiseDrillTab()
        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseAlarmAndDrillTabs() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a new list with one empty ring and gap pair, so a new bell pattern starts with one
    ''' segment; the grid makes its columns from the pair's properties, ring in column 0 and gap in
    ''' column 1.
    ''' </summary>
    Private Sub InitialiseAlarmBellPatternDataView()
        nudRingPauseSec.Visible = False
        ltAlarmRingGapPairs = New List(Of clsAlarmRingPausePair)
        ltAlarmRingGapPairs.Add(New clsAlarmRingPausePair)
        dgvAlarmPattern.DataSource = ltAlarmRingGapPairs
        dgvAlarmPattern.Columns(0).Width = 54
        dgvAlarmPattern.Columns(1).Width = 54
        dgvAlarmPattern.Columns(0).Resizable = DataGridViewTriState.False
        dgvAlarmPattern.Columns(1).Resizable = DataGridViewTriState.False
    End Sub

    ''' <summary>
    ''' Grows or shrinks ltAlarmRingGapPairs to intRingGapNo rows, keeping the existing rows and
    ''' working only at the end. A count of zero or less leaves the list alone.
    ''' </summary>
    Private Sub SynchroniseBellPatternGridViewWithRingGapNo(ByVal intRingGapNo As Integer)
        Dim i, intDeltaNo As Integer

        If intRingGapNo > 0 Then
            If ltAlarmRingGapPairs Is Nothing Then ltAlarmRingGapPairs = New List(Of clsAlarmRingPausePair)
            If ltAlarmRingGapPairs.Count <> intRingGapNo Then
                intDeltaNo = intRingGapNo - ltAlarmRingGapPairs.Count
                If intDeltaNo > 0 Then 'Add ring&gap pairs on the grid
                    ' Example: with 3 pairs and a target of 5, intDeltaNo is 2 and the loop runs
                    ' for i = 0 and 1, adding two empty pairs.
                    For i = 0 To intDeltaNo - 1
                        ltAlarmRingGapPairs.Add(New clsAlarmRingPausePair)
                    Next
                ElseIf intDeltaNo < 0 Then 'Remove ring&gap pairs on the grid
                    ' Example: with 3 pairs and a target of 1, intDeltaNo is -2 and the loop runs
                    ' for i = -1 and 0, removing the last pair twice.
                    For i = intDeltaNo + 1 To 0
                        ltAlarmRingGapPairs.Remove(ltAlarmRingGapPairs(ltAlarmRingGapPairs.Count - 1))
                    Next
                End If
                ' A plain List raises no change events and setting DataSource to the object it
                ' already holds does not rebind, so an empty list goes in first to make the grid
                ' redraw its rows.
                dgvAlarmPattern.DataSource = New List(Of clsAlarmRingPausePair)
                dgvAlarmPattern.DataSource = ltAlarmRingGapPairs
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lays the shared seconds spinner over the clicked pattern cell, shifted by
    ''' lctnRingGapSetOffset, and loads it from the cell.
    ''' </summary>
    Private Sub VisibleRingGapControl(ByVal intColumnIndex As Integer, ByVal intRowIndex As Integer)
        Dim pntRingGapLocation As Point = dgvAlarmPattern.GetCellDisplayRectangle(intColumnIndex, intRowIndex, True).Location + lctnRingGapSetOffset
        ' Header clicks report a row or column of -1, so the spinner is placed only for real
        ' cells, while Cancel is enabled on any click.
        If (intColumnIndex >= 0) And (intRowIndex >= 0) Then
            nudRingPauseSec.Location = pntRingGapLocation
            nudRingPauseSec.Visible = True
            ' An empty cell gets a default of 2 seconds for a ring (column 0) or 1 second for a
            ' gap (column 1), which is written straight into the cell.
            If String.IsNullOrEmpty(dgvAlarmPattern(intColumnIndex, intRowIndex).Value.ToString) Then
                If intColumnIndex = 0 Then
                    nudRingPauseSec.Value = 2
                Else
                    nudRingPauseSec.Value = 1
                End If
                dgvAlarmPattern(intColumnIndex, intRowIndex).Value = nudRingPauseSec.Value.ToString
            Else
                nudRingPauseSec.Value = dgvAlarmPattern(intColumnIndex, intRowIndex).Value
            End If
        End If
        Me.btnCancelEditingAlarm.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up the same bell layout as the bell branch of InitialiseAlarmEditSection: grid and
    ''' segment count shown but locked, audio file controls hidden, and one empty pair bound.
    ''' </summary>
    Private Sub DisplayBellAlarmPattern()
        dgvAlarmPattern.Enabled = False
        nudSegmentNo.Enabled = False
        dgvAlarmPattern.Visible = True
        lblSegmentNo.Visible = True
        nudSegmentNo.Visible = True
        nudSegmentNo.Value = 1
        btnSelectAudioFile.Visible = False
        lblSelectedAudioFile.Visible = False
        txtboxSelectedAudioFile.Visible = False
        InitialiseAlarmBellPatternDataView()
    End Sub

    ''' <summary>
    ''' Clears the edit section for a new alarm and lays it out for the checked alarm type; if
    ''' neither button is checked, only the shared fields are reset.
    ''' </summary>
    Private Sub InitialiseAlarmEditSection()
        Try
            intCurrentAlarmState = 0
            txtboxAlarmAndClearName.Text = ""
            txtboxAlarmAndClearName.Enabled = False
            nudAlarmRepeatNo.Value = 0
            nudAlarmRepeatNo.Enabled = False
            nudRingPauseSec.Visible = False

            If rdbtnBellAlarm.Checked = True Then
                dgvAlarmPattern.Enabled = False
                nudSegmentNo.Enabled = False
                dgvAlarmPattern.Visible = True
                lblSegmentNo.Visible = True
                nudSegmentNo.Visible = True
                ' Setting the segment count can fire its change handlers, which enable Cancel and
                ' Save, so those buttons are switched off again only at the end of this method.
                nudSegmentNo.Value = 1
                btnSelectAudioFile.Visible = False
                lblSelectedAudioFile.Visible = False
                txtboxSelectedAudioFile.Visible = False
                InitialiseAlarmBellPatternDataView()
            ElseIf rdbtnAudioAlarm.Checked = True Then
                btnSelectAudioFile.Enabled = False
                btnSelectAudioFile.Visible = True
                txtboxSelectedAudioFile.Visible = True
                txtboxSelectedAudioFile.Text = ""
                lblSelectedAudioFile.Visible = True
                dgvAlarmPattern.Visible = False
                lblSegmentNo.Visible = False
                nudSegmentNo.Visible = False
            End If
            btnNewAlarm.Enabled = True
            btnCancelEditingAlarm.Enabled = False
            btnSaveAlarmSettings.Enabled = False
        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseAlarmEditSection() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' intAlarmDeviceType 1 allows only bell alarms and 2 only audio alarms, each shown locked. 3
    ''' allows both, with bell chosen first. Any other value shows both disabled and unchecked, and
    ''' logs the value.
    ''' </summary>
    Private Sub SetAlarmRadioButtons()
        Try
            Select Case intAlarmDeviceType
                Case 1
                    rdbtnBellAlarm.Visible = True
                    rdbtnBellAlarm.Enabled = False
                    rdbtnBellAlarm.Checked = True
                    rdbtnAudioAlarm.Visible = False
                Case 2
                    rdbtnAudioAlarm.Visible = True
                    rdbtnAudioAlarm.Enabled = False
                    rdbtnAudioAlarm.Checked = True
                    rdbtnBellAlarm.Visible = False
                Case 3
                    rdbtnBellAlarm.Visible = True
                    rdbtnBellAlarm.Enabled = True
                    rdbtnBellAlarm.Checked = True
                    rdbtnAudioAlarm.Visible = True
                    rdbtnAudioAlarm.Enabled = True
                Case Else
                    rdbtnBellAlarm.Visible = True
                    rdbtnBellAlarm.Enabled = False
                    rdbtnBellAlarm.Checked = False
                    rdbtnAudioAlarm.Visible = True
                    rdbtnAudioAlarm.Enabled = False
                    rdbtnAudioAlarm.Checked = False
                    objMessage.DisplayAndLog("SetAlarmRadioButtons() Error: invalid Alarm device type = " & intAlarmDeviceType & _
                    vbCrLf & "Please ask your system administrator to check database.")
            End Select
        Catch ex As Exception
            objMessage.DisplayAndLog("* SetAlarmRadioButtons() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the alarm name list box with the stored names for the checked alarm type and makes
    ''' sure Fire, Lockdown and All Clear always appear, even before they are saved.
    ''' </summary>
    Private Sub UpdateAlarm_AllClear_NameList_Box()
        Dim strName As String
        Dim bFire, bLockdown, bAllClear As Boolean

        Try
            'Only for the name list in the ListBox lstboxAlarmAndAllClearNames,
            'not for comboList of alarm, allclear and drill NameBoxes on DrillTab
            ltAlarm_AllClear_Names.Clear()
            bFire = False : bLockdown = False : bAllClear = False
            If rdbtnBellAlarm.Checked = True Then
                ltAlarm_AllClear_Names = objData.GetAlarmNameListByType(True)
                ' The three built-in names are matched exactly, with case; a stored name in a
                ' different case counts as missing, and the built-in name is added beside it.
                For Each strName In ltAlarm_AllClear_Names
                    Select Case strName
                        Case "Fire"
                            bFire = True
                        Case "Lockdown"
                            bLockdown = True
                        Case "All Clear"
                            bAllClear = True
                    End Select
                Next
                If Not bFire Then ltAlarm_AllClear_Names.Add("Fire")
                If Not bLockdown Then ltAlarm_AllClear_Names.Add("Lockdown")
                If Not bAllClear Then ltAlarm_AllClear_Names.Add("All Clear")
            ElseIf rdbtnAudioAlarm.Checked = True Then
                ' False asks for audio alarm names and True, above, for bell alarm names.
                ltAlarm_AllClear_Names = objData.GetAlarmNameListByType(False)
                For Each strName In ltAlarm_AllClear_Names
                    Select Case strName
                        Case "Fire"
                            bFire = True
                        Case "Lockdown"
                            bLockdown = True
                        Case "All Clear"
                            bAllClear = True
                    End Select
                Next
                If Not bFire Then ltAlarm_AllClear_Names.Add("Fire")
                If Not bLockdown Then ltAlarm_AllClear_Names.Add("Lockdown")
                If Not bAllClear Then ltAlarm_AllClear_Names.Add("All Clear")
            End If
            ' If neither radio button is checked, the cleared list is still sorted and bound, so
            ' the box ends up empty.
            ltAlarm_AllClear_Names.Sort()
            lstboxAlarmAndAllClearNames.DataSource = ltAlarm_AllClear_Names
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateAlarm_AllClear_NameList_Box() Exception Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the whole alarm tab: the edit controls, a new AlarmUnderEditing for the next edit,
    ''' and the name list.
    ''' </summary>
    Private Sub InitialiseAlarmTab()
        Try
            InitialiseAlarmEditSection()
            objEditedAlarm = New AlarmUnderEditing
            UpdateAlarm_AllClear_NameList_Box()
            ' Binding the list selects its first item, so the selection is cleared so that no
            ' alarm looks picked.
            lstboxAlarmAndAllClearNames.SelectedItem = Nothing
        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseAlarmTab() Exception Error: " & ex.Message)
        End Try
    End Sub

#Region "Alarm Control Event handlers"
    Private Sub dgvAlarmPattern_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAlarmPattern.CellClick
        VisibleRingGapControl(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Lets the user pick an audio file and accepts it only when it sits directly in
    ''' strAudioFileFolderPath; only the bare file name is kept in the text box.
    ''' </summary>
    Private Sub btnSelectAudioFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAudioFile.Click
        Dim myStream As IO.Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog

        If Not IO.Directory.Exists(strAudioFileFolderPath) Then 'Should not happen if audio files have been installed correctly. So no notice sounds.
            objMessage.DisplayAndLog("btnSelectAudioFile_Click() Error: Audio file folder " & strAudioFileFolderPath & " was not found.")
            openFileDialog1.Dispose()
            Exit Sub
        End If
        openFileDialog1.InitialDirectory = strAudioFileFolderPath
        openFileDialog1.Filter = "audio files (*.mp3;*.mp4)|*.mp3;*.mp4|All files (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 opens the dialog with the All files filter.
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' Opening the file proves it can be read; a read failure shows its message in the
                ' Catch below.
                myStream = openFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then
                    Dim strFileAndPath As String = openFileDialog1.FileName.Replace("/", "\")
                    If String.IsNullOrEmpty(strFileAndPath) Then
                        MessageBox.Show("The selected file name is empty.")
                        ' Leaving here still runs the Finally block, so the stream is closed and
                        ' the dialog disposed.
                        Exit Sub
                    Else
                        ' The chosen file must sit directly in the audio folder. For example, with
                        ' folder Audio, picking Audio\Sub\bell.mp3 gives bell.mp3, and
                        ' Audio\bell.mp3 does not equal the full name, so the file is rejected.
                        ' This relies on strAudioFileFolderPath not ending in a separator. Both are
                        ' compared with "\" separators, as Mono's dialog and folder give "/".
                        Dim arrayString() As String = strFileAndPath.Split("\")
                        Dim strFileNameOnly As String = arrayString(arrayString.Length - 1)
                        ' A file outside the folder disables Save and Cancel, so it can't be
                        ' stored as the alarm's sound.
                        If strFileAndPath <> (strAudioFileFolderPath & "\" & strFileNameOnly).Replace("/", "\") Then
                            MsgBox("The selected file " & strFileNameOnly & " is not in the right folder." & vbCrLf & "Please move the file to the " & strAudioFileFolderPath & " folder.")
                            btnCancelEditingAlarm.Enabled = False
                            btnSaveAlarmSettings.Enabled = False
                        Else
                            txtboxSelectedAudioFile.Text = strFileNameOnly
                            btnCancelEditingAlarm.Enabled = True
                            btnSaveAlarmSettings.Enabled = True
                        End If
                    End If
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Exception: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If (myStream IsNot Nothing) Then
                    myStream.Close()
                End If
                openFileDialog1.Dispose()
            End Try
        Else
            openFileDialog1.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Checks the seconds spinner against the limit for the current column, ring or gap, and copies
    ''' its value into the grid's current cell.
    ''' </summary>
    Private Sub nudRingGapSec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRingPauseSec.ValueChanged
        Static IsFirstTimeAfterInit As Boolean = True
        ' Like the day bell spinner, only the first event after the form is created is skipped;
        ' later changes, including those made by VisibleRingGapControl, reach the cell.
        If IsFirstTimeAfterInit Then
            IsFirstTimeAfterInit = False
            Exit Sub
        End If

        Try
            If dgvAlarmPattern.CurrentCell.ColumnIndex = 0 Then 'Bell ring duration in seconds
                If nudRingPauseSec.Value > gcintMaxAlarmRingSec Then
                    MsgBox("The maximun ringing duration is 3600 seconds for a bell pulse in an emergency alarm setting.")
                    ' Setting Value here raises this handler again; that inner call finds the
                    ' value within the limit and writes it to the cell.
                    nudRingPauseSec.Value = gcintMaxAlarmRingSec
                    dgvAlarmPattern.CurrentCell.Selected = True
                End If
            ElseIf dgvAlarmPattern.CurrentCell.ColumnIndex = 1 Then 'Gap duration in seconds
                If nudRingPauseSec.Value > gcintMaxAlarmGapSec Then
                    MsgBox("The maximun gap duration is 300 seconds between two bell pulses.")
                    nudRingPauseSec.Value = gcintMaxAlarmGapSec
                    dgvAlarmPattern.CurrentCell.Selected = True 'This line used to generate cell group required by the below if statement
                End If
            End If
            If dgvAlarmPattern.CurrentCell.Value.ToString <> nudRingPauseSec.Value.ToString Then
                dgvAlarmPattern.CurrentCell.Value = nudRingPauseSec.Value.ToString
            End If
            btnCancelEditingAlarm.Enabled = True
            btnSaveAlarmSettings.Enabled = True
            ' Only an alarm already saved gets its IsSaved flag cleared; a new alarm has no saved
            ' copy to differ from.
            If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then
                objEditedAlarm.IsSaved = False
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* nudRingGapSec_ValueChanged() Exception Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' With no alarm name there is nothing to lose, so the tab is reset without asking; otherwise
    ''' the user must confirm dropping the edits.
    ''' </summary>
    Private Sub btnCancelEditingAlarm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelEditingAlarm.Click
        If String.IsNullOrEmpty(txtboxAlarmAndClearName.Text) Then
            InitialiseAlarmTab()
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to cancel changes to the alarm: " & txtboxAlarmAndClearName.Text & "?", "Confirm cancelling changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        InitialiseAlarmTab()
        Me.btnNewAlarm.Enabled = True
        btnNewAlarm.Select()
        btnNewAlarm.Focus()
    End Sub

    ''' <summary>
    ''' An empty spinner text disables Save; a positive count resizes the pattern grid to that many
    ''' ring and gap rows.
    ''' </summary>
    Private Sub nudRingGapNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSegmentNo.TextChanged
        If String.IsNullOrEmpty(nudSegmentNo.Text) Then
            btnSaveAlarmSettings.Enabled = False
        Else
            If nudSegmentNo.Value > 0 Then
                SynchroniseBellPatternGridViewWithRingGapNo(nudSegmentNo.Value)
            End If
            btnSaveAlarmSettings.Enabled = True
        End If
    End Sub

    Private Sub nudRingGapNo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSegmentNo.ValueChanged
        ' Setting Value back to gcintMaxRingGapPairNo raises this handler again, and the second
        ' pass finds the value in range.
        If nudSegmentNo.Value > gcintMaxRingGapPairNo Then
            MsgBox("The maximum value for Ring-Gap No is 9.")
            nudSegmentNo.Value = gcintMaxRingGapPairNo
            nudSegmentNo.Focus()
        End If
        btnCancelEditingAlarm.Enabled = True
        btnSaveAlarmSettings.Enabled = True
        If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then
            objEditedAlarm.IsSaved = False
        End If
    End Sub

    ''' <summary>
    ''' SaveAlarmSettings reports success with True; on False the editor stays as it is so the user
    ''' can correct the alarm.
    ''' </summary>
    Private Sub btnSaveAlarmSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAlarmSettings.Click
        If SaveAlarmSettings() = True Then
            If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then
                objEditedAlarm.IsSaved = True
            End If
            ' The drill tab's alarm and all clear name boxes are refreshed so that a newly saved
            ' alarm can be chosen there at once.
            UpdateTwoNameBoxesOnDrillTab()
            MsgBox("Saving done.")
            nudRingPauseSec.Visible = False
            btnNewAlarm.Enabled = True
            btnSaveAlarmSettings.Enabled = False
            btnCancelEditingAlarm.Enabled = False
            lstboxAlarmAndAllClearNames.SelectedItems.Clear()
        End If
    End Sub

#End Region


#End Region

End Class
