' Handles the drill, log and help parts of the main form. Editing a day drill goes from the Edit
' button through a check on the selected list index to filling the name boxes and time pickers
' from the stored drill pair, with a form-wide state value deciding whether picker changes arm the
' Save and Cancel buttons. Scheduled drills are viewed or deleted through a row list kept in step
' with a listbox. Log files are listed into a combobox whose positions match a list of full paths,
' then loaded line by line. Most handlers catch exceptions and pass their message to
' objMessage.DisplayAndLog instead of rethrowing.
Imports iBell_Plus_Lib
Imports norbeRen.MyDataGridView
Imports norbeRen.MyTemplateWeekDataGridView

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

#Region " Private variables:"

    'Drill tab

    'Log - maintenance

#End Region


#Region " Controls:"

#End Region


#Region " General Weekly Timetable:"

    ''' <summary>
    ''' Finds the drill's alarm among the alarm name box items by a case-insensitive match. On a
    ''' match it selects the alarm and its all-clear name, copies the start and end times into the
    ''' pickers, and unlocks those controls while the date stays locked. On no match it shows the
    ''' stored name as box text and warns the user.
    ''' </summary>
    Private Sub DisplayDrillForEditing(ByVal objDrill As clsAlarmDrillPair)
        Try
            If objDrill Is Nothing Then
                MsgBox("DisplayDrillForEditing() Error: the drill object is nothing.")
                Exit Sub
            End If

            Dim blnAlarmFound As Boolean = False
            Dim k As Integer
            Dim strName As String

            'Highlight the alarm name; the name is already validated
            If cmboxAlarmNameForDrill.Items.Count > 0 Then
                For k = 0 To cmboxAlarmNameForDrill.Items.Count - 1
                    strName = cmboxAlarmNameForDrill.Items(k).ToString.ToLower
                    ' Both sides are lowercased, so "FIRE" matches the item "Fire". The first
                    ' matching item wins because of the Exit For.
                    If cmboxAlarmNameForDrill.Items(k).ToString.ToLower = objDrill.AlarmName.ToLower Then
                        'Found a match
                        blnAlarmFound = True

                        'Highlight the alarm name
                        cmboxAlarmNameForDrill.SelectedItem = cmboxAlarmNameForDrill.Items(k)
                        ' A change of selection in either box raises its SelectedIndexChanged
                        ' handler below, which enables Save and Cancel.
                        cmboxAllClearNameForDrill.SelectedItem = objDrill.ClearName

                        'Restore the start and end times
                        dtpDrillStart.Text = objDrill.StartTime
                        ' Picker changes raise the ValueChanged handlers below. Those arm Save and
                        ' Cancel only when the day drill state is not the initial one.
                        dtpDrillEnd.Text = objDrill.ClearTime

                        Exit For
                    End If
                Next
            End If
            ' The date picker is disabled for an edit, so a drill is changed only within its own
            ' day.
            If blnAlarmFound Then
                'Found an alarm match, the drill can be modified
                btnNewDrill.enabled = False
                dtpDrillDate.Enabled = False
                cmboxAlarmNameForDrill.Enabled = True
                cmboxAllClearNameForDrill.Enabled = True
                dtpDrillStart.Enabled = True
                dtpDrillEnd.Enabled = True
            Else
                ' Only the box text is set here. The name is not added to the items, so it cannot
                ' be selected later.
                cmboxAlarmNameForDrill.Text = objDrill.AlarmName
                MsgBox("The alarm: " & objDrill.AlarmName & " is unavailable." & ControlChars.NewLine & _
                       "The drill is invalid and should be deleted.")
                'Enable the following controls: allow the user to create a new drill if needed.
                btnNewDrill.Enabled = True
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* DisplayDrillForEditing() Exception Error: " & ex.Message)
        End Try
    End Sub     'DisplayDrillForEditing

    ''' <summary>
    ''' Loads the drill at the given list position from objDayDrillInfo and displays it. It then
    ''' records that position as the edited index and switches to edit state.
    ''' </summary>
    Private Sub VerifyDrillAndSetControlsForEditing(ByVal intIndex As Integer)
        Try
            Dim objDrill As clsAlarmDrillPair
            objDrill = objDayDrillInfo.GetTheDrillPair(intIndex)
            DisplayDrillForEditing(objDrill)

            ' The index and state are set after the display returns, whether or not the alarm was
            ' matched.
            objDayDrillInfo.EditedDrillIndex = intIndex

            'Set the state to 'edit mode'
            intCurrentDayDrillState = gcintEdit

            btnNewDrill.Enabled = False
        Catch ex As Exception
            objMessage.DisplayAndLog("* VerifyDrillAndSetControlsForEditing() Exception Error: " & ex.Message)
        End Try
    End Sub     'VerifyDrillAndSetControlsForEditing

    ''' <summary>
    ''' Refuses to edit a drill whose date is before today and leaves only Delete enabled. Otherwise
    ''' it needs a selected entry in the day drill list, whose index is passed on.
    ''' </summary>
    Private Sub btnEditDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDrill.Click
        Try
            Dim intPreviousState As Integer = intCurrentDayDrillState

            'Check date; hard code
            If dtpDrillDate.Value < Today Then
                MsgBox("The drill is expired. It is uneditable but deletable.")
                btnEditDrill.Enabled = False
                btnDeleteDrill.Enabled = True
                Exit Sub
            End If

            If lstboxDayDrills.SelectedItems.Count > 0 Then
                ' VerifyDrillAndSetControlsForEditing sets the same state again once the drill has
                ' been loaded.
                intCurrentDayDrillState = gcintEdit
                VerifyDrillAndSetControlsForEditing(lstboxDayDrills.SelectedIndex)
            Else
                MsgBox("Please select a drill entry.")
                intCurrentDayDrillState = intPreviousState
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnEditDrill_Click() Exception Error: " & ex.Message)
        End Try
    End Sub     'btnEditDrill_Click

    ''' <summary>
    ''' Any selection change arms Save and Cancel, with no check of the drill state. This includes
    ''' the selection made in code by DisplayDrillForEditing.
    ''' </summary>
    Private Sub cmboxAlarmNameForDrill_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboxAlarmNameForDrill.SelectedIndexChanged
        btnSaveDayDrill.Enabled = True
        btnCancelEditingDrill.Enabled = True
    End Sub

    ''' <summary>
    ''' Typed characters are swallowed with a beep, so the box text changes only by choosing from
    ''' the list. Arrow keys raise no KeyPress and still move the selection.
    ''' </summary>
    Private Sub cmboxAlarmNameForDrill_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmboxAlarmNameForDrill.KeyPress
        Beep()
        e.Handled = True
    End Sub

    Private Sub cmboxAllClearNameForDrill_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboxAllClearNameForDrill.SelectedIndexChanged
        btnSaveDayDrill.Enabled = True
        btnCancelEditingDrill.Enabled = True
    End Sub

    Private Sub cmboxAllClearNameForDrill_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmboxAllClearNameForDrill.KeyPress
        Beep()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A double-click on a selected entry goes through the same path as the View button.
    ''' </summary>
    Private Sub lstboxScheduledDrills_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstboxScheduledDrills.DoubleClick
        If lstboxScheduledDrills.SelectedItems.Count > 0 Then btnViewTheDayDrillDetails.PerformClick()
    End Sub

    ''' <summary>
    ''' ltDrillRows is indexed by the listbox position, so the two must hold the same entries in the
    ''' same order. The chosen row is kept in rwDrillDataRow before it is displayed.
    ''' </summary>
    Private Sub btnViewTheDayDrillDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTheDayDrillDetails.Click

        Try

            If lstboxScheduledDrills.SelectedItems.Count > 0 Then
                rwDrillDataRow = ltDrillRows(lstboxScheduledDrills.SelectedIndex)
                DisplayDayDrillEntryDetails(rwDrillDataRow)
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* btnViewTheDayDrillDetails_Click() Exception Error: " & ex.Message)
        End Try

    End Sub     'btnViewTheDayDrillDetails_Click

    ''' <summary>
    ''' Asks for confirmation, deletes the selected drill by its ID column, and then resets
    ''' whichever section shows that drill. Afterwards it selects the first remaining entry. The
    ''' button is disabled at the start, so it stays off on every early exit.
    ''' </summary>
    Private Sub btnRemoveTheDayDrill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTheDayDrill.Click
        Try
            'Check the currently 'selected' list item

            btnRemoveTheDayDrill.Enabled = False
            Dim dtrowEditedDrillRow As DataRow

            If lstboxScheduledDrills.SelectedItems.Count > 0 Then
                dtrowEditedDrillRow = ltDrillRows(lstboxScheduledDrills.SelectedIndex)
                If IsDBNull(dtrowEditedDrillRow) Or (dtrowEditedDrillRow Is Nothing) Then
                    MsgBox("btnRemoveTheDayDrill_Click() Error: the day drill row is null/nothing.")
                    btnRemoveTheDayDrill.Enabled = False
                    Exit Sub
                End If

                'Confirm deleting
                If MessageBox.Show("Are you sure you want to delete all alarm drill settings on " & _
                                   dtrowEditedDrillRow("Drill_Date") & "?", _
                                   "Confirm Deleting an Alarm Drill Entry", _
                                    MessageBoxButtons.YesNo) = DialogResult.No Then
                    ' Clearing the selection does not re-enable the buttons, because the selection
                    ' handler acts only when an item is selected.
                    lstboxScheduledDrills.SelectedItem = Nothing
                    Exit Sub
                End If

                'Delete
                Dim dtDate As Date = CDate(dtrowEditedDrillRow("Drill_Date"))
                ' Nothing is refreshed when DeleteOneDrill returns False.
                If objData.DeleteOneDrill(CInt(dtrowEditedDrillRow("ID"))) Then
                    'Differentiate between Scheduled or Day Drill list
                    If dtpDrillDate.Value.Date = dtDate Then
                        'Reset all controls in the day drill section
                        intCurrentDayDrillState = gcintInitial
                        InitialiseDrillTab()
                    Else
                        'Reset all controls in the scheduled drill section
                        InitialiseScheduledDrillSection()
                    End If

                    'Reset the list selected item control
                    If lstboxScheduledDrills.Items.Count > 0 Then lstboxScheduledDrills.SelectedItem = lstboxScheduledDrills.Items(0)
                End If

            Else
                MsgBox("Please select a drill entry in the list.")
                btnRemoveTheDayDrill.Enabled = False
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* btnRemoveTheDayDrill_Click() Exception Error: " & ex.Message)
        End Try
    End Sub     'btnRemoveTheDayDrill_Click

    ''' <summary>
    ''' Refills both name boxes from the names for the current drill mode. A name exactly equal to
    ''' the all-clear string goes to the all-clear box, and every other name goes to the alarm box.
    ''' </summary>
    Private Sub UpdateTwoNameBoxesOnDrillTab()
        Try
            'Alarm and all-clear name boxes
            cmboxAlarmNameForDrill.Items.Clear()
            cmboxAllClearNameForDrill.Items.Clear()
            Dim ltNameList As List(Of String)
            ltNameList = objData.GetAlarmNameListByType(blnIsBellAlarmDrillMode)
            If ltNameList.Count > 0 Then
                ' The comparison is exact and case-sensitive, so "all clear" in lower case would
                ' land in the alarm box.
                Dim strCompareName As String = "All Clear"      'drameLio Mode
                If blnIsBellAlarmDrillMode = False Then strCompareName = "All Clear"       'Schedule Mode

                For Each strName As String In ltNameList
                    If strName = strCompareName Then
                        'All-clear name
                        cmboxAllClearNameForDrill.Items.Add(strCompareName)
                    Else
                        'Alarm name
                        cmboxAlarmNameForDrill.Items.Add(strName)
                    End If
                Next
                ' The extra all-clear option and the placeholder texts appear only when at least
                ' one alarm name exists. If every name was an all-clear name, that name stays in
                ' its box while the box text is blanked.
                If cmboxAlarmNameForDrill.Items.Count > 0 Then
                    'Add an extra all clear option "No Signal"
                    cmboxAllClearNameForDrill.Items.Add("All Clear (no signal)")

                    'The empty combobox text
                    cmboxAlarmNameForDrill.Text = "Select an alarm name"
                    cmboxAllClearNameForDrill.Text = "Select an all-clear name"

                    'Sort the items in ascending order
                    cmboxAlarmNameForDrill.Sorted = True
                Else
                    cmboxAlarmNameForDrill.Text = "Alarm list is empty"
                    cmboxAllClearNameForDrill.Text = ""
                End If
            Else
                cmboxAlarmNameForDrill.Text = "Alarm list is empty"
                cmboxAllClearNameForDrill.Text = ""
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateTwoNameBoxesOnDrillTab() Exception Error: " & ex.Message)
        End Try
    End Sub     'UpdateTwoNameBoxesOnDrillTab

    ''' <summary>
    ''' A new audio file arms Save and Cancel for the alarm. If the alarm was in the saved state,
    ''' objEditedAlarm is marked unsaved.
    ''' </summary>
    Private Sub txtboxSelectedAudioFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxSelectedAudioFile.TextChanged
        btnCancelEditingAlarm.Enabled = True
        btnSaveAlarmSettings.Enabled = True

        'Reset the flag to false
        If intCurrentAlarmState = ENT_ALARM_STATE.SAVED_ALARM Then objEditedAlarm.IsSaved = False
    End Sub     'txtboxSelectedAudioFile_TextChanged

    ''' <summary>
    ''' In the initial state, picker changes leave Save and Cancel untouched. Values loaded while
    ''' the tab is being reset therefore do not arm them.
    ''' </summary>
    Private Sub dtpDrillStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDrillStart.ValueChanged
        If intCurrentDayDrillState <> gcintInitial Then
            btnSaveDayDrill.Enabled = True
            btnCancelEditingDrill.Enabled = True
        End If
    End Sub     'dtpDrillStart_ValueChanged

    Private Sub dtpDrillEnd_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDrillEnd.ValueChanged
        If intCurrentDayDrillState <> gcintInitial Then
            btnSaveDayDrill.Enabled = True
            btnCancelEditingDrill.Enabled = True
        End If
    End Sub     'dtpDrillEnd_ValueChanged

    ''' <summary>
    ''' The buttons are only enabled here. Clearing the selection does not disable them.
    ''' </summary>
    Private Sub lstboxScheduledDrills_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstboxScheduledDrills.SelectedIndexChanged
        If lstboxScheduledDrills.SelectedItems.Count > 0 Then
            btnViewTheDayDrillDetails.Enabled = True
            btnRemoveTheDayDrill.Enabled = True
        End If
    End Sub

    Private Sub btnOpenManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenManual.Click
        Try
            ' The folder and the file are checked separately so each gets its own message.
            ' The PDF opens with whatever application the desktop associates with it.
            Dim strManualFolder As String = str_drameLioRoot & "\" & "Setup and User Manual"
            If System.IO.Directory.Exists(strManualFolder) Then
                Dim strUserManual As String = strManualFolder & "\" & "drameLio Plus User Manual.pdf"
                If System.IO.File.Exists(strUserManual) Then
                    OpenWithDesktop(strUserManual)
                Else
                    objMessage.DisplayAndLog("The User Manual file was not found in " & strManualFolder)
                End If
            Else
                objMessage.DisplayAndLog("The User Manual folder: " & strManualFolder & " was not found.")
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnOpenManual_Click() Exception Error: " & ex.Message)
        End Try
    End Sub     'btnOpenManual_Click

    ''' <summary>
    ''' Refreshes the log file list when a tab whose Name contains "tbLog" is shown. The folder
    ''' follows the checked radio button, and the scheduler log is used when neither of the other
    ''' two is checked.
    ''' </summary>
    Private Sub tbTabs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTabs.SelectedIndexChanged
        Dim strCurrentTabName As String = tbTabs.SelectedTab.Name
        If strCurrentTabName.Contains("tbLog") Then
            If rdbtnControllerLog.Checked Then
                'The log Tab is selected
                UpdateLogFileDropdownList("Log Files\Controller Plus Log")
            ElseIf rdbtnAlarmLog.Checked Then
                UpdateLogFileDropdownList("Log Files\Alarm Log")
            Else
                UpdateLogFileDropdownList("Log Files\Scheduler Plus Log")
            End If
        End If
    End Sub

#End Region


#Region " Log Tab:"

    ''' <summary>
    ''' The list is reloaded on every click, even when the button was already checked.
    ''' </summary>
    Private Sub rdbtnSchedulerLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnSchedulerLog.Click
        UpdateLogFileDropdownList("Log Files\Scheduler Plus Log")
    End Sub

    Private Sub rdbtnControllerLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnControllerLog.Click
        UpdateLogFileDropdownList("Log Files\Controller Plus Log")
    End Sub

    Private Sub rdbtnAlarmLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnAlarmLog.Click
        UpdateLogFileDropdownList("Log Files\Alarm Log")
    End Sub

    ''' <summary>
    ''' Lists the files of a folder under the program root in the log combobox and empties the log
    ''' view. The full paths stay in ltLogFiles, in the same order as the combobox items, so a
    ''' selected index maps back to its path. When the folder is missing, both lists and ltLogFiles
    ''' are left as they were.
    ''' </summary>
    Private Sub UpdateLogFileDropdownList(ByVal strRelativePathLogFolder As String)
        Try
            If System.IO.Directory.Exists(str_drameLioRoot & "\" & strRelativePathLogFolder) Then
                ' GetLogFileList returns Nothing for a folder with no files, and that leads to the
                ' "No log file" text below.
                ltLogFiles = GetLogFileList(str_drameLioRoot & "\" & strRelativePathLogFolder)
                cmboxLogFileList.Items.Clear()
                lstboxLog.Items.Clear()
                Dim strFileName As String = ""
                If Not (ltLogFiles Is Nothing) Then
                    Dim strPathArray() As String
                    For Each strFilePath As String In ltLogFiles
                        ' The shown name is the part after the last separator, "\" or Mono's "/".
                        ' For example, "Root\Log Files\Alarm Log/today.log" becomes "today.log".
                        strPathArray = Split(strFilePath.Replace("/", "\"), "\")
                        strFileName = strPathArray(strPathArray.Length - 1)

                        'Save the file name to the combobox
                        cmboxLogFileList.Items.Add(strFileName)
                    Next
                    cmboxLogFileList.Text = "Select a log file to view"
                Else
                    cmboxLogFileList.Text = "No log file is available."
                End If
            Else
                objMessage.DisplayAndLog("* UpdateLogFileDropdownList() Error: the log folder " & _
                                         str_drameLioRoot & "\" & strRelativePathLogFolder & _
                                         " was not found.")
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateLogFileDropdownList() Exception Error: " & ex.Message)
        End Try
    End Sub     'UpdateLogFileDropDownList

    ''' <summary>
    ''' Returns the full paths of the files directly in the folder, in the order Directory.GetFiles
    ''' gives them. It returns Nothing instead of an empty list when the folder is missing or empty,
    ''' or when an error occurs; errors are logged.
    ''' </summary>
    Private Function GetLogFileList(ByVal strLogFolderPath As String) As List(Of String)
        Dim ltLogFiles As List(Of String) = Nothing
        Try
            If System.IO.Directory.Exists(strLogFolderPath) Then
                Dim strFiles() As String = System.IO.Directory.GetFiles(strLogFolderPath)
                If strFiles.Length > 0 Then
                    ltLogFiles = New List(Of String)
                    For Each strPath As String In strFiles
                        ltLogFiles.Add(strPath)
                    Next
                End If
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* GetLogFileList() Exception Error: " & ex.Message)
        End Try
        Return ltLogFiles
    End Function    'GetLogFileList

    ''' <summary>
    ''' The combobox position indexes ltLogFiles, which UpdateLogFileDropdownList filled in the same
    ''' order.
    ''' </summary>
    Private Sub cmboxLogFileList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboxLogFileList.SelectedIndexChanged
        OpenLogFile(ltLogFiles(cmboxLogFileList.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Clears the log view and adds one listbox item per line of the file, turning on the
    ''' horizontal scrollbar for long lines. An empty file shows a single message line, and a read
    ''' error is only logged.
    ''' </summary>
    Private Function OpenLogFile(ByVal strLogFile As String) As Boolean
        Dim blnFound As Boolean
        If lstboxLog.Items.Count > 0 Then lstboxLog.Items.Clear()

        'Load file content into the listbox
        Try
            Dim strLines() As String = System.IO.File.ReadAllLines(strLogFile)
            If strLines.Length > 0 Then
                For Each strLine As String In strLines
                    lstboxLog.Items.Add(strLine)
                Next
                lstboxLog.HorizontalScrollbar = True
            Else
                lstboxLog.Items.Add("The log file is empty.")
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* OpenLogFile() Exception Error: " & ex.Message)
        End Try
        Return blnFound
    End Function    'OpenLogFile


#End Region

    ''' <summary>
    ''' Marks the link as visited, then opens the address with the desktop's default handler.
    ''' </summary>
    Private Sub lnklblVisit_drameLioWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblVisit_drameLioWebsite.LinkClicked
        lnklblVisit_drameLioWebsite.LinkVisited = True
        OpenWithDesktop("http://www.alarm-systems.example")
    End Sub     'lnklblVisit_drameLioWebsite_LinkClicked


    Private Sub txtboxContact_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxContact.TextChanged

    End Sub     'txtboxContact_TextChanged

#Region " The DayDrillUnderEditing class:"

    ''' <summary>
    ''' AlarmUnderEditing records what alarm is being created or modified
    ''' when the user edits alarm settings
    ''' </summary>
    Private Class AlarmUnderEditing
        ''' <summary>
        ''' The name, list position and saved flag of the alarm being created or modified.
        ''' </summary>
        Private strName As String
        Private intIndex As Integer
        Private blnIsSaved As Boolean

        ''' <summary>
        ''' A fresh record has no name, index -1 (outside any list position) and counts as saved.
        ''' </summary>
        Public Sub New()
            strName = ""
            intIndex = -1
            blnIsSaved = True
        End Sub

        ''' <summary>
        ''' The saved flag defaults to True when it is omitted.
        ''' </summary>
        Public Sub New(ByVal strNm As String, ByVal intIndx As Integer, _
                       Optional ByVal blnSaved As Boolean = True)
            strName = strNm
            intIndex = intIndx
            blnIsSaved = blnSaved
        End Sub

        Public Property Name() As String
            Get
                Return strName
            End Get
            Set(ByVal Value As String)
                strName = Value
            End Set
        End Property

        Public Property Index() As Integer
            Get
                Return intIndex
            End Get
            Set(ByVal intValue As Integer)
                intIndex = intValue
            End Set
        End Property

        ''' <summary>
        ''' txtboxSelectedAudioFile_TextChanged sets this to False when the alarm state is
        ''' SAVED_ALARM.
        ''' </summary>
        Public Property IsSaved() As Boolean
            Get
                Return blnIsSaved
            End Get
            Set(ByVal blnValue As Boolean)
                blnIsSaved = blnValue
            End Set
        End Property
    End Class   'AlarmUnderEditing

    ''' <summary>
    ''' Has the same shape as AlarmUnderEditing but keys a day drill by its date instead of a name.
    ''' </summary>
    Private Class DayDrillUnderEditing
        Private dtDate As Date
        Private intIndex As Integer
        Private blnIsSaved As Boolean

        Public Sub New()
            ' Today is read when the record is constructed, so the default date does not move if
            ' the record outlives that day.
            dtDate = Today
            intIndex = -1
            blnIsSaved = True
        End Sub

        Public Sub New(ByVal dtDt As Date, ByVal intIndx As Integer, _
                       Optional ByVal blnSaved As Boolean = True)
            dtDate = dtDt
            intIndex = intIndx
            blnIsSaved = blnSaved
        End Sub

        Public Property DrillDate() As Date
            Get
                Return dtDate
            End Get
            Set(ByVal Value As Date)
                dtDate = Value
            End Set
        End Property

        Public Property Index() As Integer
            Get
                Return intIndex
            End Get
            Set(ByVal Value As Integer)
                intIndex = Value
            End Set
        End Property

        Public Property IsSaved() As Boolean
            Get
                Return blnIsSaved
            End Get
            Set(ByVal Value As Boolean)
                blnIsSaved = Value
            End Set
        End Property
    End Class
#End Region

    ''' <summary>
    ''' The field names and order follow the Win32 COPYDATASTRUCT record: a pointer-sized value, a
    ''' byte count, and a pointer to the data.
    ''' </summary>
    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

End Class
