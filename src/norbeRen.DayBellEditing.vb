Imports iBell_Plus_Lib

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The box must hold a date when the dialog succeeds, because CDate throws InvalidCastException
    ''' on text that is not a date.
    ''' </summary>
    Private Sub ProcessApplyingTemplateDay()
        ' check and set visibility of applying template day form
        Dim t As New fclsApplyTemplateDay(txtboxDay.Text)

        Dim intDialogResult As Integer = CInt(t.ShowDialog)

        ' ShowDialog results follow DialogResult: 1 OK, 2 Cancel, 3 Abort.
        If intDialogResult = 1 Then ' if applying template day success
            ' update timetable settings if the save day is today
            If CDate(txtboxDay.Text) = Today Then

                ' set ringtimetable and request bell controller to update scheduled timetable
                RequestBellControllerToUpdateTimetable()

            End If

            MsgBox("Template Daily Bell Timetable has been applied to database.")

            ' reset isUpdated indicator back to default false
            objDayBell.ResetBlnIndicators()

            RefreshCurrentDayBellSettings()

            ' IsUpdated is cleared after the reload, so the freshly loaded rows start unmodified.
            objDayBell.IsUpdated = False ' set updated status to false after save changes

            ' disable save and cancel buttons, 
            DisableDayBellButtons()

            HideDayBellInputControls()

            ' reload days grid view if template day is with this semester date range
            Dim dtTemplateDay As Date = CDate(txtboxDay.Text)
            ' The term grid is rebuilt only when the applied day falls in the term being shown.
            If dtTemplateDay >= dtCurrentTermStartDate And
                dtTemplateDay <= dtCurrentTermEndDate Then

                ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)

            End If

        ElseIf intDialogResult = 2 Then ' if cancel button was clicked

            MsgBox("Applying template Daily Bell Timetable was canceled.")

        ElseIf intDialogResult = 3 Then ' if applying template was aborted due to error
            MsgBox("Applying template Daily Bell Timetable was aborted.")
        End If

        ' IsFull is checked after every outcome, including cancel, against the 300-bell limit.
        If objDayBell.RowList.Count >= gcintMaxBellsPerDay Then
            objDayBell.IsFull = True
        End If

        ' clear selection after closing window
        MyDataGridViewDay.ClearSelection()

    End Sub

    Private Sub DisableDayBellButtons()
        btnDaySave.Enabled = False
        btnDayCancel.Enabled = False
        btnDayUndo.Enabled = False
        btnDayDelete.Enabled = False
    End Sub

    Private Sub MyDataGridViewDay_HightLightedRowsMouseUp(sender As Object, e As MouseEventArgs) Handles MyDataGridViewDay.MouseUp
        ' if bell timetable is readonly, quit the sub
        If objDayBell.IsReadOnly Then Exit Sub

        ' Multi-row delete needs at least two selected rows and at least three rows in the list.
        If MyDataGridViewDay.SelectedRows Is Nothing _
            Or MyDataGridViewDay.SelectedRows.Count < 2 _
            Or objDayBell.RowList.Count < 3 Then _
        Exit Sub

        ' Only a left-button release enables Delete; other buttons leave it as it was.
        If e.Button = MouseButtons.Left Then
            btnDayDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks dtNewStartTime against the other rows, then rebuilds RowList in start-time order.
    ''' Returns False on a duplicate time or an unexpected empty row, and in both cases RowList is
    ''' left unchanged.
    ''' </summary>
    Private Function ValidateAndSortStartTimeAndSetRow(ByVal dtNewStartTime As Date, _
                                                  ByVal intRowNo As Integer) As Boolean

        Dim dtBellStartTime As Date
        Dim j As Integer

        Dim intRowCount As Integer = objDayBell.RowList.Count

        Dim intLoopCounter As Integer = 0

        If intRowCount > 1 Then

            ' The trailing empty row is left out of the scan unless it is the row being edited or
            ' the list is full at 300 rows with no empty row. Example: with 5 rows, the empty one
            ' last, editing row index 2 gives intLoopCounter 3, and editing index 4 gives 4.
            If objDayBell.CellInfo.RowNumberInChange = MyDataGridViewDay.RowCount - 1 _
                Or objDayBell.IsFull Then
                intLoopCounter = intRowCount - 1
            Else
                intLoopCounter = intRowCount - 2

            End If

        Else
            ' With at most one row there is nothing to compare against, so the start-time list and
            ' row order are left as they are.
            Return True
        End If

        ' check if the new start time has already existed
        For i As Integer = 0 To intLoopCounter

            ' The edited row is skipped, so keeping its own time is not reported as a duplicate.
            If i <> intRowNo Then

                ' An empty name is accepted only at the last scanned row; anywhere else the edit
                ' is refused as an error.
                If String.IsNullOrEmpty(objDayBell.RowList(i).Name) Then ' check if the row is empty
                    If i = intLoopCounter Then ' if reach last row, then quit loop
                        Exit For

                    Else ' if the row no is not reaching last one
                        MsgBox("ValidateAndSortStartTimeAndSetRow() Error: row " & CStr(i) & _
                               " is empty." & vbCrLf & "Please close the window and reopen it " & _
                               "or contact your computer administrator.")
                        Return False
                    End If

                ElseIf dtNewStartTime = CDate(objDayBell.RowList(i).Start) Then

                    ' throw error message to user
                    MsgBox("The Bell Start time is the same as in row " & CStr(i + 1) & _
                           ". The bell cannot be set.")

                    ' change start time back to readiness row's value
                    MyDataGridViewDay.ClearSelection()
                    ' On a duplicate the edited row is reselected with only the start-time picker
                    ' shown, so another time can be chosen.
                    MyDataGridViewDay.Rows(intRowNo).Selected = True
                    MyDataGridViewDay.CurrentCell = MyDataGridViewDay(1, intRowNo)
                    objDayBell.CellInfo.CurrentRowNumber = intRowNo
                    cmboxBellTitle.Visible = False
                    dtpBellStartTime.Visible = True
                    nudRingSeconds.Visible = False

                    Return False
                End If
            End If
        Next

        ' clear confirm as true to avoid being deleted if the user clicks delete button
        objDayBell.RowList(intRowNo).Confirm = ""

        ' if no error, then create a new list of start time and new row list
        If intRowNo = intRowCount - 1 Then ' if intRowNo is the last row

            ' check if the row list has 300 rows and start time is null
            If objDayBell.IsFull And ltBellStartTime.Count = intRowCount Then
                ' A full list that already has a time for every row gets its last slot
                ' overwritten, so the list never grows past the row count.
                ltBellStartTime(intRowNo) = dtNewStartTime
            Else
                ltBellStartTime.Add(dtNewStartTime)
            End If
        ElseIf intRowNo <= ltBellStartTime.Count - 1 Then
            ' Rows are kept in start-time order, so slot intRowNo holds this row's previous time;
            ' the sort below puts the new time in place.
            ltBellStartTime(intRowNo) = dtNewStartTime
        Else
            ltBellStartTime.Add(dtNewStartTime)

        End If

        ' sort new start time list
        ltBellStartTime.Sort()

        Dim ltNewRowList As New List(Of DayGridData)

        ' set row list according to the start time order by copying the existing
        ' data into new list one by one 
        For i As Integer = 0 To ltBellStartTime.Count - 1

            ' Each sorted time is matched to the first row with that Start. That row is then
            ' removed from RowList and intLoopCounter is reduced, so later searches cover only the
            ' rows still left and no row is copied twice. A row whose Start matches no listed time
            ' is not copied, so the edited row must already hold dtNewStartTime.
            For j = 0 To intLoopCounter

                dtBellStartTime = objDayBell.RowList(j).Start

                If ltBellStartTime(i) = dtBellStartTime Then

                    ltNewRowList.Add(objDayBell.RowList(j))

                    objDayBell.RowList.Remove(objDayBell.RowList(j))

                    intLoopCounter -= 1 ' update loop no. to avoid invalid index error 

                    Exit For
                End If
            Next
        Next

        ' add one more to the row list if row list count is less than 300
        If ltNewRowList.Count < intRowCount And intRowCount < gcintMaxBellsPerDay Then
            ' Editing an existing row copies every row but the empty one, so one empty row is
            ' added back here. Example: 4 rows holding 3 bells, with row 2 edited, gives 3 copied
            ' rows, and 3 < 4 adds an empty fourth row. A bell set on the empty row leaves the
            ' counts equal, and ProcessDayBellChanges adds the new empty row instead. At 300 rows
            ' no empty row is kept.
            ltNewRowList.Add(New DayGridData)
        End If

        ' replace the row list with the new list
        objDayBell.RowList = ltNewRowList

        ltNewRowList = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds ltBellStartTime from RowList, leaving out the trailing empty row unless the list is
    ''' full.
    ''' </summary>
    Private Sub UpdateStartTimeList()

        ' initialise new start time list
        ltBellStartTime = New List(Of Date)

        ' check if row list is empty
        If objDayBell.RowList Is Nothing Then Exit Sub
        If objDayBell.RowList.Count < 2 Then Exit Sub

        ' Row indexes run from 0 to intNoOfRows. The last row is normally the empty entry row, so
        ' the scan stops one short of it. Example: 10 rows give intNoOfRows 9 and intLoopCounter
        ' 8.
        Dim intNoOfRows As Integer = objDayBell.RowList.Count - 1
        Dim intLoopCounter As Integer = intNoOfRows - 1

        ' check if the row list has 300 rows and start time is null
        If objDayBell.RowList.Count >= gcintMaxBellsPerDay AndAlso
            Not String.IsNullOrEmpty(objDayBell.RowList(intNoOfRows).Start) Then

            ' With 300 or more rows and a start time in the last row there is no empty row, so the
            ' last row is scanned too and IsFull is set.
            objDayBell.IsFull = True

            intLoopCounter = intNoOfRows
        End If

        Try
            ' fill the new start time list with existing start time by looping
            ' through one line a time
            For i As Integer = 0 To intLoopCounter

                ' check if current row is the last row
                If i = intLoopCounter Then

                    ' if last row, then add the start time only if the row is not empty
                    If Not String.IsNullOrEmpty(objDayBell.RowList(i).Name) Then
                        ' The last scanned row is counted only when it has a name, so an unfilled
                        ' row adds no time.
                        ltBellStartTime.Add(CDate(objDayBell.RowList(i).Start))
                    End If

                Else
                    ' if current row is not the last row, then add the start time
                    ' to the new start time list 
                    ltBellStartTime.Add(CDate(objDayBell.RowList(i).Start))

                End If

            Next

            ' sort the list
            If ltBellStartTime.Count > 1 Then ltBellStartTime.Sort()

        Catch ex As Exception
            ' A start that cannot be converted stops the scan here; ltBellStartTime keeps the
            ' times added so far, unsorted.
            objMessage.DisplayAndLog("UpdateStartTimeList() Exception: " & ex.Message)

        End Try

    End Sub

    Private Sub MyDataGridViewDay_CellValueChanged(sender As Object, _
                                                   e As DataGridViewCellEventArgs) _
                                                   Handles MyDataGridViewDay.CellValueChanged

        ' Column 3 is written by this handler, so skipping it stops the writes below from
        ' re-entering; -1 is the row-header column.
        If e.ColumnIndex = -1 Or e.ColumnIndex = 3 Then
            Exit Sub
        End If

        ' Only the row under edit gets its readiness mark updated.
        If e.RowIndex = objDayBell.CellInfo.CurrentRowNumber Then

            Dim strBellTitle As String
            Dim strScheduler As String
            Dim strStartTime As String

            strBellTitle = MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber). _
                                Cells(0).Value.ToString
            strStartTime = MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber). _
                                Cells(1).Value.ToString
            strScheduler = MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber). _
                                Cells(2).Value.ToString

            If String.IsNullOrEmpty(strBellTitle) _
                Or String.IsNullOrEmpty(strStartTime) _
                Or String.IsNullOrEmpty(strScheduler) Then

                ' A row is marked "OK" only when all three cells have text; any empty cell clears
                ' the mark and IsReady.
                MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber). _
                    Cells(3).Value = ""
                objDayBell.IsReady = False

            Else

                MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber). _
                    Cells(3).Value = "OK"
                objDayBell.IsReady = True
            End If

            btnDayUndo.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Returns False when the pending row change could not be kept, so callers stop. Returns True
    ''' when there was no change, or the change was kept or rolled back.
    ''' </summary>
    Private Function ProcessDayBellChanges() As Boolean

        If Not objDayBell.IsChanged Then Return True

        If MessageBox.Show("Would you like to keep the change in row " & _
                           CStr(objDayBell.CellInfo.RowNumberInChange + 1) & _
                           " ?", "Process Daily Bell Timetable",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then

            Dim strBellTitle, strStartTime, strScheduler As String

            strBellTitle = MyDataGridViewDay(0, objDayBell.CellInfo.RowNumberInChange).Value.ToString
            strStartTime = MyDataGridViewDay(1, objDayBell.CellInfo.RowNumberInChange).Value.ToString
            strScheduler = MyDataGridViewDay(2, objDayBell.CellInfo.RowNumberInChange).Value.ToString()

            If String.IsNullOrEmpty(strBellTitle) Or _
               String.IsNullOrEmpty(strStartTime) Or _
               String.IsNullOrEmpty(strScheduler) Then

                MsgBox("Empty value in row " & CStr(objDayBell.CellInfo.RowNumberInChange + 1) & _
                       " is invalid . Please input a valid value.")

                MyDataGridViewDay.ClearSelection()
                objDayBell.CellInfo.CurrentRowNumber = objDayBell.CellInfo.RowNumberInChange
                MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Selected = True

                HideDayBellInputControls()

                Return False

            End If

            Dim dtNewStartTime As Date = CDate(strStartTime)

            ' validate new start time and set the row with the start time
            If Not ValidateAndSortStartTimeAndSetRow(dtNewStartTime, _
                                                     objDayBell.CellInfo.RowNumberInChange) Then

                ' change current day button status from disabled to enabled

                If objDayBell.CurrentDate <> Today Then
                    btnToday.Enabled = True
                End If

                ' revert text box day text from processing template to proper date
                txtboxDay.Text = objDayBell.DateInChange.ToString("D")

                Return False
            End If

            ' add a new empty row to the day bell row list if the current row is the
            ' last empty row and the row list count is less than 300
            If objDayBell.CellInfo.RowNumberInChange = MyDataGridViewDay.RowCount - 1 Then
                If objDayBell.RowList.Count < gcintMaxBellsPerDay Then

                    objDayBell.IsFull = False
                    objDayBell.RowList.Add(New DayGridData)

                Else
                    objDayBell.IsFull = True

                End If
            End If

            ' reset bell settings data and grid view
            objDayBell.IsUpdated = True

            btnDayCancel.Enabled = True
            btnDayUndo.Enabled = False
            btnDayDelete.Enabled = False

            btnDaySave.Enabled = True

            HideDayBellInputControls()

            MyDataGridViewDay.ClearSelection()
            MsgBox("The bell settings have been set.")

            ' The limit message shows only when the bell just filled the last free row.
            If objDayBell.CellInfo.RowNumberInChange = MyDataGridViewDay.RowCount - 1 _
                And objDayBell.IsFull Then
                MsgBox("The number of bells has reached the maximum of " & _
                       CStr(gcintMaxBellsPerDay) & " per day. No more bell can be set.")
            End If

        Else ' if user choose not to keep the new settings

            RestoreBellRow(objDayBell.CellInfo.RowNumberInChange)

            btnDayUndo.Enabled = False

            HideDayBellInputControls()

            MyDataGridViewDay.ClearSelection()
            MsgBox("The bell settings in row " & CStr(objDayBell.CellInfo.RowNumberInChange + 1) & _
                   " have been restored.")

        End If

        ' The backup belongs to the row it was taken for, so it is marked not backed up once the
        ' edited row differs from the current one.
        If objDayBell.CellInfo.RowNumberInChange <> objDayBell.CellInfo.CurrentRowNumber Then
            objDayBell.IsBackedUp = False
        End If

        ' clear selection after closing window
        MyDataGridViewDay.ClearSelection()

        Return True

    End Function

    Private Sub cmboxBellTitle_TextChanged(sender As Object, e As EventArgs) Handles cmboxBellTitle.TextChanged

        ' Choosing "Special Event" opens the special-event dialog instead of writing a title. A
        ' pending change must be kept or rolled back first, and a refused change stops the dialog
        ' from opening.
        If cmboxBellTitle.Text = "Special Event" Then

            If objDayBell.IsChanged Then ' if the row has been changed
                If Not ProcessDayBellChanges() Then Exit Sub
            End If

            BackupCurrentBellRow()

            ProcessSpecialEvent()

            Exit Sub

        End If

        ' Writing only when the text differs means setting the same title does not mark the row
        ' changed.
        If MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(0).Value <> cmboxBellTitle.Text Then ' if text has been changed

            Try
                ' set bell title value to data grid view
                MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(0).Value = cmboxBellTitle.Text

                objDayBell.IsChanged = True
                btnDayCancel.Enabled = True


                ' RowNumberInChange records which row holds the unsaved edit; it can differ from
                ' CurrentRowNumber once another row is clicked.
                objDayBell.CellInfo.RowNumberInChange = objDayBell.CellInfo.CurrentRowNumber

                CheckAndSetRowReadiness()

                btnDayDelete.Enabled = False

            Catch ex As Exception
                objMessage.DisplayAndLog("* cmboxBellTitle_TextChanged() Exception Error: " & ex.Message)

            End Try

        End If

    End Sub

    Private Sub ProcessSpecialEvent()
        ' check if day bell grid view is Nothing and exit sub if true 
        ' Display and log error
        If objDayBell.RowList Is Nothing Then
            objMessage.DisplayAndLog("ProcessSpecialEvent() Error: objDayBell.RowList is Nothing")
            Exit Sub
        End If

        ' set rowNumberInChange to current row no
        ' when user clicks save button, grid view row changed when event handler MyDataGridViewDay_CellValueChanged  
        ' kicks in. It is important to use separate number row numbers for current row and changed row
        ' otherwise the value would not be saved in the right row.
        objDayBell.CellInfo.RowNumberInChange = objDayBell.CellInfo.CurrentRowNumber

        ' clear day grid view data (list)
        objDayBell.RowListBackup.Clear()

        ' back up day bell grid view when cmboxBellTitle text changed
        ' back up start time and ringer values are used to restore old settings in the grid view
        ' when a change is not kept by user.
        Dim rowCounter As Integer
        For rowCounter = 0 To objDayBell.RowList.Count - 1
            objDayBell.RowListBackup.Add(objDayBell.RowList(rowCounter))
        Next

        ' create SpecialBellParameters object if bell status is not readonly
        Dim objParameters As New SpecialBellParameters
        Dim strDataGridViewStartTime As String

        ' An existing row, or any row when the list is full, passes its start time and True; the
        ' trailing empty row passes an empty time and False.
        If objDayBell.CellInfo.CurrentRowNumber < MyDataGridViewDay.RowCount - 1 _
            Or objDayBell.IsFull Then

            strDataGridViewStartTime = MyDataGridViewDay(1, objDayBell.CellInfo.CurrentRowNumber).Value.ToString

            objParameters = New SpecialBellParameters(
                objDayBell.RowList, objDayBell.CellInfo.CurrentRowNumber, objDayBell.SpecialBellID, _
                objDayBell.IsFull, strDataGridViewStartTime, True)

        Else
            objParameters = New SpecialBellParameters(
                objDayBell.RowList, objDayBell.CellInfo.CurrentRowNumber, objDayBell.SpecialBellID, _
                objDayBell.IsFull, "", False)

        End If

        ' create form instance of special event with bell settings
        objSpecialEvent = New fclsSpecialEvent(objDayBell.DayData, objParameters)

        ' show form
        Dim intSelection As Integer = CInt(objSpecialEvent.ShowDialog)

        ' save settings if OK button is clicked 
        If intSelection = 1 Then

            ' update bell timr table if modified day is today
            If Not objDayBell.DayData.IsTemplateDay _
                AndAlso objDayBell.DayData.BellDate = Today Then
                ' intSelection follows DialogResult: 1 OK, 2 Cancel, 3 Abort for a failed save.
                ' Only a dated day that is today is pushed to the bell controller; template days
                ' never are.
                RequestBellControllerToUpdateTimetable()

            End If

            ' reset current row to updated status
            objDayBell.ResetBlnIndicators()

            If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                objDayBell.IsFull = False
            Else
                objDayBell.IsFull = True
            End If

            MsgBox("Special Bell Settings has been saved in database")

            ' refresh day grid view
            RefreshCurrentDayBellSettings()

            ' disable save and cancel buttons, 
            DisableDayBellButtons()

            HideDayBellInputControls()

            ' refresh semester grid view
            RefreshSemesterGridView()

        ElseIf objDayBell.IsBackedUp Then
            '   restore only when day bell grid view object has been backed up
            '   prior to clicking "Special Event" button.
            ' restore values if no change was kept 

            RestoreBellRow(objDayBell.CellInfo.RowNumberInChange)

            HideDayBellInputControls()

            If intSelection = 2 Then
                MsgBox("Special bell settings was cancelled." & vbNewLine & _
                       "The bell settings in row " & CStr(objDayBell.CellInfo.CurrentRowNumber + 1) & _
                       " have been restored.")
            ElseIf intSelection = 3 Then
                MsgBox("Saving special bell settings failed." & vbNewLine & _
                       "The bell settings in row " & CStr(objDayBell.CellInfo.CurrentRowNumber + 1) & _
                       " have been restored.")
            End If

        Else
            If intSelection = 2 Then
                MsgBox("Special bell settings were cancelled.")

            ElseIf intSelection = 3 Then
                '   intSelection = 3 means that the processing of saving special events failed
                objMessage.DisplayAndLog("ProcessSpecialEvent() Error: Saving special bell settings failed.")

            End If

        End If

    End Sub

    Private Sub cmboxBellTitle_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmboxBellTitle.KeyPress
        ValidateKeyInput(e, cmboxBellTitle, gcintBellTitleMaxLength)
    End Sub

    ''' <summary>
    ''' objText is late-bound, so any control with a Text property can be checked. The
    ''' reserved-symbol and length checks run independently. Each beeps and swallows the key, and
    ''' shows its message on every second rejection.
    ''' </summary>
    Private Sub ValidateKeyInput(e As KeyPressEventArgs, objText As Object, intTextMaxLength As Integer)

        ' Static counters keep their counts between key presses and are shared by every control
        ' that calls this method.
        Static intWarningCounter1 As Integer
        Static intWarningCounter2 As Integer

        If CStr(e.KeyChar) = "#" Or CStr(e.KeyChar) = "@" _
            Or CStr(e.KeyChar) = "^" Or CStr(e.KeyChar) = "|" Then

            Beep()
            e.Handled = True
            intWarningCounter2 += 1

            If intWarningCounter2 Mod 2 = 0 Then
                MsgBox("The symbols, #, @, ^, and | are reserved for the system. " & _
                      "Please use other symbols.")

                intWarningCounter2 = 0
            End If

        End If

        ' Text.Length is read before the pressed key is applied. Backspace is always let through,
        ' so full text can still be shortened.
        If objText.Text.Length >= intTextMaxLength Then

            ' validate key press and allow backspace key
            If e.KeyChar = ControlChars.Back Then
                Exit Sub
            End If

            Beep()
            e.Handled = True

            intWarningCounter1 += 1

            If intWarningCounter1 Mod 2 = 0 Then
                MsgBox("The text is too long. The maximum length is " & CStr(intTextMaxLength) & _
                       " charachers.")
                intWarningCounter1 = 0
            End If
        End If

    End Sub

    Private Sub dtpBellStartTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpBellStartTime.ValueChanged

        ' Only a real difference from the cell marks the row changed; the cell stores the picker's
        ' Text, not its Value.
        If MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(1).Value _
            <> dtpBellStartTime.Text Then

            MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Cells(1).Value _
                = dtpBellStartTime.Text

            objDayBell.IsChanged = True
            btnDayCancel.Enabled = True

            objDayBell.CellInfo.RowNumberInChange = objDayBell.CellInfo.CurrentRowNumber

            CheckAndSetRowReadiness()

            btnDayDelete.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' IsReady is only ever set True here; clearing it is left to the CellValueChanged handler.
    ''' </summary>
    Private Sub CheckAndSetRowReadiness()

        If Not (String.IsNullOrEmpty(MyDataGridViewDay(0, objDayBell.CellInfo.RowNumberInChange). _
            Value.ToString) Or _
            String.IsNullOrEmpty(MyDataGridViewDay(1, objDayBell.CellInfo.RowNumberInChange). _
                Value.ToString) Or _
            String.IsNullOrEmpty(MyDataGridViewDay(2, objDayBell.CellInfo.RowNumberInChange). _
            Value.ToString)) Then

            objDayBell.IsReady = True

            btnDayCancel.Enabled = True

        End If
    End Sub

    Private Sub MyDataGridViewDay_Scroll(sender As Object, e As ScrollEventArgs) Handles MyDataGridViewDay.Scroll
        HideDayBellInputControls()
    End Sub

    Private Sub btnThisOrNextYear_Click(sender As Object, e As EventArgs) Handles btnThisOrNextYear.Click

        ' The caption names the year the next click will show, so clicking "< This Year" loads
        ' this year and flips the caption to "Next Year >".
        If btnThisOrNextYear.Text = "< This Year" Then
            btnThisOrNextYear.Text = "Next Year >"
            intThisYear = Today.Year
            intCurrentYear = intThisYear
        Else
            btnThisOrNextYear.Text = "< This Year"
            ' Next year is counted from intThisYear as last set on this form.
            intNextYear = intThisYear + 1
            intCurrentYear = intNextYear
        End If

        ' display semester settings for this year
        InitialiseSemesterTab(intCurrentYear)
    End Sub

    Private Sub btnTermLeftArrow_Click(sender As Object, e As EventArgs) Handles btnTermLeftArrow.Click

        ' enable right arrow
        btnTermRightArrow.Enabled = True
        ' Check the term no is 1 or not
        If intCurrentTermNo > 1 Then

            intCurrentTermNo -= 1 ' decrement current term no by 1

            ' check if the term no is 1
            If intCurrentTermNo <= 1 Then
                ' The left arrow is disabled on reaching term 1, so it cannot step below it.
                btnTermLeftArrow.Enabled = False
            End If

            ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)

        Else
            ' disable left arrow at first term
            btnTermLeftArrow.Enabled = False

        End If

    End Sub

    Private Sub btnTermRightArrow_Click(sender As Object, e As EventArgs) Handles btnTermRightArrow.Click

        btnTermLeftArrow.Enabled = True

        If intCurrentTermNo < intCurrentYearTermTotal Then ' Check if term no is last one

            ' increment current term no by 1
            intCurrentTermNo += 1

            ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)

        ElseIf intCurrentTermNo >= intCurrentYearTermTotal Then

            ' The right arrow is disabled only by a click made while already at the last term.
            btnTermRightArrow.Enabled = False

        End If
    End Sub

    Private Sub RefreshCurrentDayBellSettings()
        ' get bell day data from db
        Dim objNewDayBellData As New DayBellData

        ' get existing day bell data
        objNewDayBellData = objData.GetDayBellData(objDayBell.DayData)

        ' refresh day grid view with new day bell data
        objDayBell.DayData.BellSettings = objNewDayBellData.BellSettings

        ' Refresh timetable display
        LoadTimetableToDayBellGridView(objDayBell.DayData.BellSettings)

    End Sub

    Private Sub txtboxDay_TextChanged(sender As Object, e As EventArgs) Handles txtboxDay.TextChanged

        ' reset special bell id to 1 to hide save as special event button
        objDayBell.SpecialBellID = 1

        ' set readonly and btnDaySave visibility for No School Bell Day
        If String.IsNullOrEmpty(txtboxDay.Text) _
            Or txtboxDay.Text = "No School Bell Day" Then

            ' An empty box or "No School Bell Day" clears the day data and disables the grid, and
            ' no mode is processed.
            objDayBell.DayData = New DayBellData
            objDayBell.RowList = New List(Of DayGridData)

            ' reset Day Bell Grid View object
            RefreshDayBellGridView()

            MyDataGridViewDay.Enabled = False

            btnDayLeftArrow.Enabled = False
            btnDayRightArrow.Enabled = False

            txtboxDay.BackColor = System.Drawing.Color.LightCyan
            btnToday.Enabled = True

            btnDaySave.Enabled = False
            btnDayUndo.Enabled = False
            btnDayCancel.Enabled = False
            btnDayDelete.Enabled = False

            Exit Sub

        End If

        objDayBell.ModeInChange = objDayBell.CurrentMode

        Select Case objDayBell.CurrentMode

            ' DateInChange is kept so the box text can be restored after a refused edit. Mode 0 is
            ' a date, 1 to 3 are template or special modes, and any other value is rejected.
            Case gcintSpecificDayMode ' check if text box value is date
                objDayBell.DateInChange = objDayBell.CurrentDate

            Case gcintTemplateDayMode, gcintTemplateWeekMode, gcintTemplateTermMode ' if title is a template, timetable is set ready
                objDayBell.NameInChange = objDayBell.CurrentName

            Case Else
                objMessage.DisplayAndLog("txtboxDay_TextChanged() Error: the bell type (" & _
                                         CStr(objDayBell.CurrentMode) & ") is not defined.")
                '   stop processing the template day setting if the title is not a date or template
                txtboxDay.Text = ""
                ' Clearing the text above raises this handler again with empty text, which takes
                ' the "No School Bell Day" branch and resets the grid.
                Exit Sub
        End Select

        ProcessNewDay()

    End Sub

    Private Sub ProcessNewDay()

        ' populate bell information for current box
        Select Case objDayBell.CurrentMode
            ' Mode -1 loads nothing and leaves the grid as it is.
            Case gcintInitialMode
                Exit Sub
            Case gcintSpecificDayMode ' current mode is date
                objDayBell.DayData.IsTemplateDay = False
                objDayBell.DayData.BellDate = objDayBell.CurrentDate

                If objDayBell.CurrentDate = Today Then
                    btnToday.Enabled = False
                Else
                    btnToday.Enabled = True
                End If

                btnDaySave.Enabled = False
                btnDayUndo.Enabled = False
                btnDayDelete.Enabled = False

                HideDayBellInputControls()

                ' set color for history bell. If a date is less than today, it is marked as yellow
                If objDayBell.CurrentDate < Today Then
                    '   readonly mode for history day bell
                    ' 1. set data grid view to read only

                    objDayBell.IsReadOnly = True
                    ' Dates before today are history, shown read-only in yellow; today and later
                    ' stay editable.
                    MyDataGridViewDay.ReadOnly = True

                    ' 2. set bell text box back color to yellow
                    txtboxDay.BackColor = System.Drawing.Color.Yellow

                    ' 3. disable buttons inputControls
                    DisableDayBellInputControls()

                    ' 4. hide add/delete button and day bell data grid view inputFields
                    HideDayBellInputControls()

                Else ' if mode is future date or today
                    MyDataGridViewDay.Enabled = True
                    MyDataGridViewDay.ReadOnly = False
                    objDayBell.IsReadOnly = False

                    ' enable buttons
                    EnableDayBellInputControls()

                    txtboxDay.BackColor = System.Drawing.Color.White
                End If

                ' get bell day data from db
                Dim objNewDayBellData As New DayBellData

                ' get existing day bell data
                objNewDayBellData = objData.GetDayBellData(objDayBell.DayData)

                ' Only a dated day takes its record from the database here; template and special
                ' modes use the DayData already held.
                objDayBell.DayData.BellRecordID = objNewDayBellData.BellRecordID
                objDayBell.DayData.BellSettings = objNewDayBellData.BellSettings

            Case Else ' current mode is special event or template

                ' Mode 1 templates are editable; other modes are read-only special bells.
                If objDayBell.CurrentMode = gcintTemplateDayMode Then ' if bell mode is template
                    objDayBell.IsReadOnly = False

                    MyDataGridViewDay.ReadOnly = False
                    MyDataGridViewDay.Enabled = True

                    txtboxDay.BackColor = System.Drawing.Color.White

                    ' enable day bell buttons
                    EnableDayBellInputControls()

                Else ' current mode is special bell
                    objDayBell.IsReadOnly = True

                    MyDataGridViewDay.ReadOnly = True
                    MyDataGridViewDay.Enabled = False

                    txtboxDay.BackColor = System.Drawing.Color.Yellow

                    MyDataGridViewDay.ClearSelection()

                    ' disable day bell buttons
                    DisableDayBellInputControls()

                End If

                txtboxDay.SelectAll()

                btnToday.Enabled = True

        End Select

        ' populate data grid view with ring time table
        Dim strDayBellSettings As String = objDayBell.DayData.BellSettings

        ' if a new timetable is not according to real data, then raise error
        If String.IsNullOrEmpty(strDayBellSettings) _
            AndAlso objDayBell.DayData.BellRecordID <> -1 Then ' new id is set to -1

            ' Empty settings are an error only for an existing record; a BellRecordID of -1 marks
            ' a new record, which loads an empty grid.
            If objDayBell.CurrentMode = gcintSpecificDayMode Then
                objMessage.DisplayAndLog("ProcessNewDay() Error: the bell timetable on " _
                        & objDayBell.CurrentDate.ToString("d") & " were not found in DataSet.")
            Else
                objMessage.DisplayAndLog("ProcessNewDay() Error: the bell timetable of " _
                        & objDayBell.CurrentName & " were not found in DataSet.")
            End If
            Exit Sub
        End If

        ' load timetable to day bell grid view and set the confirm column to read only
        LoadTimetableToDayBellGridView(strDayBellSettings)

        ' The confirm column is set read-only after each load, since only the code writes "OK"
        ' there.
        MyDataGridViewDay.Columns(3).ReadOnly = True

        ' clear selection after loading timetable
        MyDataGridViewDay.ClearSelection()

    End Sub

End Class
