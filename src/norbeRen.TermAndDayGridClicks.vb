' Handles mouse and keyboard events on two grids. The first is a term grid with one row per week
' and seven day columns; each day cell holds a date without its year. The second is a day grid
' with one row per bell. A right click on a term-grid row header applies a template through a
' dialog, either to the whole term or to selected weeks, and Tab on a term cell loads that date
' into the day grid. Day-grid clicks place an input control over the clicked cell. They track the
' row under edit in objDayBell.CellInfo, using the IsBackedUp, IsChanged and IsReady flags, and
' confirm or restore a pending edit before another row is taken. State shared between handlers
' includes objDayBell, rwcolHightlightedTermRows and blnNewRowAdded.
Imports iBell_Plus_Lib
Imports Microsoft.Win32
Imports norbeRen.MyDataGridView

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

#End Region

#Region "Controls"
#End Region

#Region "Bell Grid View Handlers"

    ''' <summary>
    ''' Only row-header clicks act. A left release stores the current selection, and a later right
    ''' release uses it to choose between applying a template to the whole term, to a range of weeks
    ''' or to one week.
    ''' </summary>
    Private Sub MyDataGridViewSemester_CellMouseUp( _
    ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles MyDataGridViewSemester.CellMouseUp

        ' Today is read once here, so the check after the dialog uses the same date as the checks
        ' before it.
        Dim datToday As Date = Today
        Dim blnWholeTerm As Boolean = False
        Dim datStartDate, datEndDate As Date
        Dim formTemplate As fclsApplyTemplateOnTermGrid
        Dim strSelectedWeek As String
        Dim strMessage As String
        Dim intResult As Integer
        Dim rowTerm As DataRow
        Dim intHighlightedRowCount As Integer
        Dim intClickedRowIndex As Integer
        Dim intTheFirstHighlightedRowIndex As Integer, intTheLastHighlightedRowIndex As Integer
        Dim intTheStartHighlightedRowIndex As Integer, intTheEndHighlightedRowIndex As Integer
        Dim intColumnIndex As Integer
        Dim strDate As String
        Dim blnDateFound, blnDateExists As Boolean
        Dim intLastDateColumnIndex As Integer

        ' Data cells and column headers have ColumnIndex >= 0 and are ignored, so only row headers
        ' and the top-left corner cell (-1, -1) go on.
        If e.ColumnIndex >= 0 Then
            Return
        End If

        blnWholeTerm = False

        ' A left release only stores the grid's SelectedRows, so that a following right click can
        ' test whether it lands inside that range.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            rwcolHightlightedTermRows = MyDataGridViewSemester.SelectedRows
            Return
        ElseIf e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If

        strSelectedWeek = ""
        ' Suffix added to the week labels built below, for example "Week 3 in " followed by the
        ' term text.
        strMessage = " in " & txtboxTerm.Text

        ' When every row is selected, a right click on any single row header is still handled as a
        ' whole-term request.
        If MyDataGridViewSemester.SelectedRows.Count = MyDataGridViewSemester.RowCount Then
            blnWholeTerm = True
        End If

        ' Whole-term path, taken from the top-left corner cell or when all rows are selected; the
        ' term's own start and end dates come from the data set, not from the grid.
        If e.RowIndex < 0 Or blnWholeTerm Then
            rowTerm = objData.GetTermRow(intCurrentYear, intCurrentTermNo)
            If rowTerm Is Nothing Then
                objMessage.DisplayAndLog("Error: Data of Term " & intCurrentTermNo & " in Year " & _
                                        intCurrentYear & " was not found in DataSet.")
                Return
            End If

            ' A missing end date stops with a logged error, and a term that has already ended
            ' cannot take a template.
            If String.IsNullOrEmpty(CStr(rowTerm("End_Date"))) Then
                objMessage.DisplayAndLog("MyDataGridViewSemester() Error: End_Date of Term " & _
                        intCurrentTermNo & " in Year " & intCurrentYear & " was not found in DataSet.")
                Return
            Else
                datEndDate = CDate(rowTerm("End_Date"))
                If datEndDate < Today.Date Then
                    MsgBox("The term end date is earlier than today. Template cannot be applied.")
                    Return
                End If
            End If

            ' A term that is already under way needs explicit confirmation, and answering No stops
            ' here; a missing start date is logged as an error.
            If Not String.IsNullOrEmpty(CStr(rowTerm("Start_Date"))) Then
                datStartDate = CDate(rowTerm("Start_Date"))
                If datStartDate < Today.Date Then
                    If MessageBox.Show("The term start date is earlier than today." & vbNewLine & _
                                "Are you sure you want to apply the template to the term?", _
                                "Confirm Applying Temaplate", MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Return
                    End If
                End If
            Else
                objMessage.DisplayAndLog("MyDataGridViewSemester() Error: Start_Date of Term " & _
                        intCurrentTermNo & " in Year " & intCurrentYear & " was not found in DataSet.")
                Return
            End If

            blnWholeTerm = True
            strSelectedWeek = txtboxTerm.Text
            ' All rows are highlighted while the dialog is open. The dialog receives Date.MinValue
            ' for both dates, so the range is given only by year, term number and the whole-term
            ' flag.
            MyDataGridViewSemester.SelectAll()
            formTemplate = New fclsApplyTemplateOnTermGrid(strSelectedWeek, blnWholeTerm, _
                                                           intCurrentYear, intCurrentTermNo, _
                                                           Date.MinValue, Date.MinValue)
            intResult = formTemplate.ShowDialog()

            If intResult = Windows.Forms.DialogResult.OK Then
                ' The bell controller is asked to reload only when today lies inside the term. For
                ' example, with a term running from 1 Feb to 10 Apr, a click on 5 Mar sends the
                ' request, while a click in January does not.
                If datStartDate <= datToday And datToday <= datEndDate Then
                    RequestBellControllerToUpdateTimetable()
                End If

                RefreshSemesterGridView()

                MsgBox("The template has been applied to this term.")

                ' Mode 0 means the day grid shows a specific date (see SemesterCell_KeyPress), so
                ' it is reloaded to show the template just applied.
                If objDayBell.CurrentMode = 0 Then
                    RefreshCurrentDayBellSettings()
                End If

            ElseIf intResult = Windows.Forms.DialogResult.Cancel Then
                MsgBox("Applying Template was canceled.")
                MyDataGridViewSemester.ClearSelection()
            ElseIf intResult = Windows.Forms.DialogResult.Abort Then
                objMessage.DisplayAndLog("Applying Template failed.")
                MyDataGridViewSemester.ClearSelection()
            End If

        Else
            ' Week path. By default only the clicked row is used, with the start and end indexes
            ' left at 0 unless a stored multi-row selection contains the click.
            blnWholeTerm = False
            strDate = ""
            blnDateFound = False
            intClickedRowIndex = e.RowIndex
            intHighlightedRowCount = 1
            intTheStartHighlightedRowIndex = 0
            intTheEndHighlightedRowIndex = 0

            ' SelectedRows may list rows from last to first, depending on the direction of
            ' selection, so both orders are handled. Example: stored rows 5, 4, 3, 2 with a click
            ' on row 3 give start 2, end 5 and count 4. A click outside that span falls back to
            ' the single clicked row. Only the first and last entries set the span.
            If Not rwcolHightlightedTermRows Is Nothing AndAlso rwcolHightlightedTermRows.Count > 1 Then
                intTheFirstHighlightedRowIndex = rwcolHightlightedTermRows(0).Index
                intTheLastHighlightedRowIndex = rwcolHightlightedTermRows(rwcolHightlightedTermRows.Count - 1).Index
                If intTheFirstHighlightedRowIndex - intTheLastHighlightedRowIndex > 0 Then
                    If intTheLastHighlightedRowIndex <= intClickedRowIndex And _
                            intClickedRowIndex <= intTheFirstHighlightedRowIndex Then
                        intHighlightedRowCount = rwcolHightlightedTermRows.Count
                        intTheStartHighlightedRowIndex = intTheLastHighlightedRowIndex
                        intTheEndHighlightedRowIndex = intTheFirstHighlightedRowIndex
                    End If
                ElseIf intTheFirstHighlightedRowIndex - intTheLastHighlightedRowIndex < 0 Then
                    If intTheFirstHighlightedRowIndex <= intClickedRowIndex And _
                        intClickedRowIndex <= intTheLastHighlightedRowIndex Then
                        intHighlightedRowCount = rwcolHightlightedTermRows.Count
                        intTheStartHighlightedRowIndex = intTheFirstHighlightedRowIndex
                        intTheEndHighlightedRowIndex = intTheLastHighlightedRowIndex
                    End If
                End If
            End If

            If intHighlightedRowCount > 1 Then

                ' The first non-empty day cell of the start row gives the start date. The cell
                ' text has "/" and intCurrentYear appended before CDate, so day and month order
                ' follows the current culture.
                For intColumnIndex = 0 To 6
                    If Not String.IsNullOrEmpty(MyDataGridViewSemester.Rows(intTheStartHighlightedRowIndex). _
                                                Cells(intColumnIndex).Value.ToString()) Then
                        blnDateFound = True
                        strDate = MyDataGridViewSemester.Rows(intTheStartHighlightedRowIndex).Cells(intColumnIndex).Value.ToString()
                        datStartDate = CDate(strDate & "/" & intCurrentYear)
                        Exit For
                    End If
                Next

                If Not blnDateFound Then
                    objMessage.DisplayAndLog("Error: no date in the selected row in the Semester DataGridView.")
                    Return
                End If

                strDate = ""
                blnDateFound = False
                ' There is no Exit For here, so strDate ends as the last non-empty day cell of the
                ' end row, which is the latest date in the range.
                For intColumnIndex = 0 To 6
                    If Not String.IsNullOrEmpty(MyDataGridViewSemester.Rows(intTheEndHighlightedRowIndex). _
                                                Cells(intColumnIndex).Value.ToString()) Then
                        strDate = MyDataGridViewSemester.Rows(intTheEndHighlightedRowIndex).Cells(intColumnIndex).Value.ToString()
                        blnDateFound = True
                    End If
                Next

                If blnDateFound Then
                    datEndDate = CDate(strDate & "/" & intCurrentYear)
                    If datEndDate < Today.Date Then
                        MsgBox("The last date in the selected weeks is earlier than today. Template cannot be applied.")
                        Return
                    End If
                Else
                    MsgBox("Error: no date in the selected row in the Semester DataGridView.")
                    Trace.WriteLine("MyDataGridViewSemester_CellMouseUp() Error: no date in the selected row in the Semester DataGridView.")
                    Trace.Flush()
                    Return
                End If

                ' Labels are 1-based and always put the lower week first; for example, rows 5 and
                ' 2 in either order give "Week 3 to 6" plus the term suffix.
                If intTheFirstHighlightedRowIndex < intTheLastHighlightedRowIndex Then
                    strSelectedWeek = "Week " & intTheFirstHighlightedRowIndex + 1 & " to " & _
                                        intTheLastHighlightedRowIndex + 1 & strMessage
                Else
                    strSelectedWeek = "Week " & intTheLastHighlightedRowIndex + 1 & " to " & _
                                        intTheFirstHighlightedRowIndex + 1 & strMessage
                End If
            Else

                ' Single-week path: the first non-empty day cell is the start date, and the scan
                ' stops with intColumnIndex on that column.
                For intColumnIndex = 0 To 6
                    If Not String.IsNullOrEmpty(MyDataGridViewSemester.Rows(e.RowIndex). _
                                                Cells(intColumnIndex).Value.ToString()) Then
                        blnDateFound = True
                        strDate = MyDataGridViewSemester.Rows(e.RowIndex).Cells(intColumnIndex).Value.ToString()
                        datStartDate = CDate(strDate & "/" & intCurrentYear)
                        Exit For
                    End If
                Next

                If Not blnDateFound Then
                    objMessage.DisplayAndLog("Error: no date in the selected row in the Semester DataGridView.")
                    Return
                End If

                ' The second scan starts at the start-date column and keeps overwriting, so the
                ' end date is the last non-empty day cell in the row.
                intLastDateColumnIndex = intColumnIndex
                strDate = ""
                blnDateExists = False

                For intColumnIndex = intLastDateColumnIndex To 6
                    If Not String.IsNullOrEmpty(MyDataGridViewSemester.Rows(e.RowIndex). _
                                                Cells(intColumnIndex).Value.ToString()) Then
                        blnDateExists = True
                        strDate = MyDataGridViewSemester.Rows(e.RowIndex).Cells(intColumnIndex).Value.ToString()
                        datEndDate = CDate(strDate & "/" & intCurrentYear)
                    End If
                Next

                If Not blnDateExists Then
                    datEndDate = datStartDate
                End If

                ' A week is refused only when its last date is already past; a week that has
                ' started but not finished is still accepted.
                If datEndDate < Today.Date Then
                    MsgBox("The last day in the week is earlier than today. Template cannot be applied.")
                    Return
                End If

                strSelectedWeek = "Week " & e.RowIndex + 1 & strMessage

            End If

            ' Unlike the whole-term call, this one passes the computed start and end dates with
            ' the whole-term flag set to False.
            formTemplate = New fclsApplyTemplateOnTermGrid(strSelectedWeek, blnWholeTerm, _
                                                           intCurrentYear, intCurrentTermNo, _
                                                           datStartDate, datEndDate)
            intResult = formTemplate.ShowDialog()

            If intResult = Windows.Forms.DialogResult.OK Then
                ' As in the whole-term path, the controller is asked to reload only when today
                ' falls between the chosen start and end dates.
                If datStartDate <= datToday And datToday <= datEndDate Then
                    RequestBellControllerToUpdateTimetable()
                End If

                RefreshSemesterGridView()
                MsgBox("The template has been applied to the selected week(s).")
            ElseIf intResult = Windows.Forms.DialogResult.Cancel Then
                MsgBox("Applying Template was canceled.")
                MyDataGridViewSemester.ClearSelection()
            ElseIf intResult = Windows.Forms.DialogResult.Abort Then
                objMessage.DisplayAndLog("Applying Template failed.")
                MyDataGridViewSemester.ClearSelection()
            End If

            ' The stored left-click selection is dropped after every outcome, so the next right
            ' click uses a range again only if the user reselects rows with the left button.
            rwcolHightlightedTermRows = Nothing
            RefreshSemesterGridView()
            MyDataGridViewSemester.ClearSelection()

        End If

    End Sub

    ''' <summary>
    ''' Tab on one selected data cell that holds a date switches the day grid to that date.
    ''' CheckAndProcessDayBell must return True first; otherwise nothing changes.
    ''' </summary>
    Private Sub SemesterCell_KeyPress( _
    ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyDataGridViewSemester.KeyPress

        Dim strWeek As String
        Dim datSelectedDate As Date
        Dim result As Boolean

        If e.KeyChar = ChrW(Keys.Tab) Then

            ' Requiring both indexes to be >= 0 excludes header cells; an empty cell, such as a
            ' day outside the term, is ignored.
            If MyDataGridViewSemester.SelectedCells.Count = 1 AndAlso _
            (MyDataGridViewSemester.SelectedCells(0).ColumnIndex >= 0 And MyDataGridViewSemester.SelectedCells(0).RowIndex >= 0) Then

                If String.IsNullOrEmpty(MyDataGridViewSemester.CurrentCell.Value.ToString()) Then
                    Return
                End If

                result = CheckAndProcessDayBell()
                If result = False Then
                    Return
                End If

                strWeek = MyDataGridViewSemester.CurrentCell.Value.ToString()
                ' The year is appended the same way as in the term-grid handler, and the day is
                ' shown in the long date format "D".
                datSelectedDate = CDate(strWeek & "/" & intCurrentYear)
                objDayBell.CurrentMode = 0
                objDayBell.CurrentDate = datSelectedDate

                txtboxDay.Text = objDayBell.CurrentDate.ToString("D")
            End If

        End If

    End Sub

    ''' <summary>
    ''' A click on a day-grid cell records its row and column in CellInfo, then routes it. Row
    ''' headers go to ProcessRowHeaderSelected, an "OK" in column 3 commits the row under edit, and
    ''' a click on another row first resolves the pending edit. Otherwise the matching input control
    ''' is shown over the cell.
    ''' </summary>
    Private Sub MyDataGridViewDay_CellClick( _
    ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MyDataGridViewDay.CellClick

        If objDayBell.IsReadOnly Then
            Return
        End If

        ' Column-header clicks are ignored, but the top-left corner (-1, -1) continues and is
        ' treated as a row-header click.
        If e.RowIndex < 0 And e.ColumnIndex <> -1 Then
            Return
        End If

        If objDayBell.CellInfo.CurrentRowNumber <> e.RowIndex Then
            objDayBell.CellInfo.CurrentRowNumber = e.RowIndex
        End If

        If objDayBell.CellInfo.CurrentColumnNumber <> e.ColumnIndex Then
            objDayBell.CellInfo.CurrentColumnNumber = e.ColumnIndex
        End If

        If objDayBell.CellInfo.CurrentColumnNumber < 0 Then
            ProcessRowHeaderSelected()
            Return
        End If

        If objDayBell.CellInfo.CurrentColumnNumber = 3 Then
            If MyDataGridViewDay.CurrentCell.Value = "OK" Then
                ProcessOKedRow()
                Return
            End If
        End If

        ' Example: while row 2 is under edit (RowNumberInChange = 2), a click on row 5 asks
        ' whether to keep row 2. If that is not resolved, row 2 is selected again and the click
        ' goes no further; a changed row that is not ready is restored without asking.
        If objDayBell.CellInfo.CurrentRowNumber <> objDayBell.CellInfo.RowNumberInChange Then
            If objDayBell.IsReady Then
                If ProcessReadyRow() = False Then
                    MyDataGridViewDay.Rows(objDayBell.CellInfo.RowNumberInChange).Selected = True
                    Return
                End If

            ElseIf objDayBell.IsChanged Then
                RestoreBellRow(objDayBell.CellInfo.RowNumberInChange)
            End If

            MyDataGridViewDay.ClearSelection()
            MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Selected = True
            HideDayBellInputControls()
            ' Clearing the flag makes the next cell click on the newly selected row take a fresh
            ' backup.
            objDayBell.IsBackedUp = False
        End If

        ProcessBellDataCellClick(e.ColumnIndex, e.RowIndex)

    End Sub

    ''' <summary>
    ''' Row-header selection enables Delete and Undo where they apply, and resolves pending changes
    ''' when the selected row differs from the previous one.
    ''' </summary>
    Private Sub ProcessRowHeaderSelected()

        If objDayBell.CellInfo.CurrentColumnNumber >= 0 Then
            Return
        End If

        btnDayDelete.Enabled = True

        If MyDataGridViewDay.SelectedRows.Count = 1 Then

            ' When the day is not full, the last row is the blank entry row that ProcessOKedRow
            ' appends, so it cannot be deleted.
            If MyDataGridViewDay.CurrentRow.Index = MyDataGridViewDay.RowCount - 1 And objDayBell.IsFull = False Then
                btnDayDelete.Enabled = False
            End If

            ' Moving to another row drops the backup. Pending changes go through
            ' ProcessDayBellChanges, and a False result returns early, leaving the input controls
            ' visible. Staying on the same row only toggles Undo according to IsChanged.
            If objDayBell.CellInfo.CurrentRowNumber <> objDayBell.CellInfo.PreviousRowNumber Then
                objDayBell.IsBackedUp = False
                If objDayBell.IsChanged Then
                    If ProcessDayBellChanges() = False Then
                        Return
                    Else
                        MyDataGridViewDay.ClearSelection()
                        MyDataGridViewDay.Rows(objDayBell.CellInfo.CurrentRowNumber).Selected = True
                    End If
                End If

            ElseIf objDayBell.IsChanged Then
                btnDayUndo.Enabled = True
            Else
                btnDayUndo.Enabled = False
            End If

        End If

        HideDayBellInputControls()

    End Sub

    ''' <summary>
    ''' Commits the row in RowNumberInChange by reading its title, start time and duration from the
    ''' grid. It returns True on success and False on empty fields, a failed start-time validation,
    ''' or any exception.
    ''' </summary>
    Private Function ProcessOKedRow() As Boolean

        Dim blnResult As Boolean = False
        Dim blnBellRowAdded As Boolean
        Dim strBellTitle As String = ""
        Dim strRingDuration As String
        Dim strStartTime As String = ""
        Dim intInsertedIndex As Integer
        Dim datStartTime As Date

        strRingDuration = ""
        blnBellRowAdded = False

        Try
            strBellTitle = MyDataGridViewDay(0, objDayBell.CellInfo.RowNumberInChange).Value.ToString()
            strStartTime = MyDataGridViewDay(1, objDayBell.CellInfo.RowNumberInChange).Value.ToString()
            strRingDuration = MyDataGridViewDay(2, objDayBell.CellInfo.RowNumberInChange).Value.ToString()

            ' Any empty field stops the commit. The message uses the 1-based row number, and the
            ' title cell is selected so the user can correct the row.
            If String.IsNullOrEmpty(strBellTitle) Or _
                        String.IsNullOrEmpty(strStartTime) Or _
                        String.IsNullOrEmpty(strRingDuration) Then
                MsgBox("Empty value is invalid in row " & objDayBell.CellInfo.RowNumberInChange + 1 & ".")
                MyDataGridViewDay(0, objDayBell.CellInfo.RowNumberInChange).Selected = True
                Return blnResult
            Else
                ' CDate throws on unreadable time text, which lands in the Catch and returns
                ' False.
                datStartTime = CDate(strStartTime)
            End If

            ' With a single row there is nothing to sort against, so the time is added to
            ' ltBellStartTime and the row is written straight into RowList(0).
            If objDayBell.RowList.Count = 1 Then
                ltBellStartTime.Add(datStartTime)
                objDayBell.RowList(0).Name = strBellTitle
                objDayBell.RowList(0).Start = strStartTime
                objDayBell.RowList(0).Duration = strRingDuration

                MyDataGridViewDay(3, objDayBell.CellInfo.RowNumberInChange).Value = ""

            ElseIf objDayBell.RowList.Count > 1 Then
                ' With more rows, ValidateAndSortStartTimeAndSetRow decides whether the time is
                ' accepted. Return ProcessOKedRow returns the function's own unassigned value,
                ' which is False for a Boolean.
                If Not ValidateAndSortStartTimeAndSetRow(datStartTime, objDayBell.CellInfo.RowNumberInChange) Then
                    MyDataGridViewDay(0, objDayBell.CellInfo.RowNumberInChange).Selected = True
                    Return ProcessOKedRow
                End If

                Dim valueOK As String = MyDataGridViewDay(3, objDayBell.CellInfo.RowNumberInChange).Value
                ' Clearing column 3 removes the "OK" marker, and IsFull is then set from the row
                ' count against gcintMaxBellsPerDay.
                MyDataGridViewDay(3, objDayBell.CellInfo.RowNumberInChange).Value = ""
                If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                    objDayBell.IsFull = False
                Else
                    objDayBell.IsFull = True
                End If
                intInsertedIndex = MyDataGridViewDay.CurrentRow.Index
            End If

            ' Committing the last row (the blank entry row) appends a new blank DayGridData while
            ' under the limit. blnNewRowAdded makes RefreshDayBellGridView scroll to the bottom,
            ' and IsFull becomes True once the added row brings the count up to
            ' gcintMaxBellsPerDay.
            If objDayBell.CellInfo.RowNumberInChange = MyDataGridViewDay.RowCount - 1 Then
                If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                    objDayBell.RowList.Add(New DayGridData)
                    blnNewRowAdded = True
                    blnBellRowAdded = True
                    If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                        objDayBell.IsFull = False
                    Else
                        objDayBell.IsFull = True
                    End If
                Else
                    objDayBell.IsFull = True
                End If
            End If

            ' Success clears the edit flags, marks the day as updated and rebinds the grid so
            ' RowList changes appear.
            blnResult = True
            objDayBell.IsChanged = False
            objDayBell.IsReady = False
            objDayBell.IsUpdated = True
            btnDayCancel.Enabled = True
            objDayBell.IsBackedUp = False
            RefreshDayBellGridView()
            MyDataGridViewDay.ClearSelection()

            ' When no row could be added because the limit was reached, the user is told;
            ' otherwise the title cell of the last row is selected for the next entry.
            If blnBellRowAdded = False And objDayBell.IsFull Then
                MsgBox("The number of bells has reached the limit of " & _
                        gcintMaxBellsPerDay & " per day." & vbNewLine & _
                        "No more bell can be set.")
            Else
                MyDataGridViewDay(0, MyDataGridViewDay.RowCount - 1).Selected = True
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("ProcessOKedRow() Exception: " & ex.Message)
            Return ProcessOKedRow
        End Try
        ' Reached only when the Try block finishes without an early Return, so these button states
        ' apply only after a successful commit.
        HideDayBellInputControls()

        btnDayUndo.Enabled = False
        btnDayDelete.Enabled = False
        btnDaySave.Enabled = True

        Return blnResult

    End Function

    ''' <summary>
    ''' Ancillary sub to process clicked row content
    ''' </summary>
    ''' <returns>False if changed row unresolved; True otherwise</returns>
    Private Function ProcessReadyRow() As Boolean
        Dim blnResult As Boolean = False
        Dim blnChanged As Boolean = False

        ' Only a row marked ready needs resolving; otherwise False is returned at once.
        If objDayBell.IsReady = False Then
            Return blnResult
        End If

        If MessageBox.Show("Would you like to keep the changes made in row " & _
                           objDayBell.CellInfo.RowNumberInChange + 1 & _
                           " ?", "Daily Bell Timetable", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                           Windows.Forms.DialogResult.Yes Then
            ' When the user keeps the changes but the commit fails, False is returned and IsReady
            ' stays set, so the caller keeps the edited row selected.
            blnResult = ProcessOKedRow()
            If blnResult Then
                blnChanged = True
            Else
                Return blnResult
            End If
        Else
            ' When the changes are discarded, the row is reverted from its backup if one exists,
            ' and the method reports the row as resolved.
            If objDayBell.IsBackedUp Then
                RestoreBellRow(objDayBell.CellInfo.RowNumberInChange)
            End If
            btnDayUndo.Enabled = False
            HideDayBellInputControls()
            MyDataGridViewDay.ClearSelection()
            MsgBox("The bell settings in row " & objDayBell.CellInfo.RowNumberInChange + 1 & _
                    " have been restored.")
            blnChanged = True
        End If

        ' The backup belongs to the row under edit, so it is dropped once the user has moved to a
        ' different row.
        If objDayBell.CellInfo.RowNumberInChange <> objDayBell.CellInfo.CurrentRowNumber Then
            objDayBell.IsBackedUp = False
        End If

        objDayBell.IsReady = False
        MyDataGridViewDay.ClearSelection()
        Return blnChanged
    End Function

    ''' <summary>
    ''' Shows one editor over the clicked cell, offset by lctnDayBellOffset: the title combo for
    ''' column 0, the time picker for column 1 and the seconds spinner for column 2. Any other
    ''' column hides them all. Each editor case backs up the row first, if it is not already backed
    ''' up, so RestoreBellRow can revert it.
    ''' </summary>
    Private Sub ProcessBellDataCellClick(ByVal intColumnIndex As Integer, ByVal intRowIndex As Integer)
        Dim lctnBellDataInputControl As Point

        lctnBellDataInputControl = MyDataGridViewDay.GetCellDisplayRectangle( _
                                   intColumnIndex, intRowIndex, True).Location + lctnDayBellOffset

        If objDayBell.CellInfo.CurrentColumnNumber = 0 Then

            If Not objDayBell.IsBackedUp Then
                BackupCurrentBellRow()
            End If

            cmboxBellTitle.Text = MyDataGridViewDay(0, objDayBell.CellInfo.CurrentRowNumber).Value.ToString()

            cmboxBellTitle.Location = lctnBellDataInputControl
            cmboxBellTitle.Visible = True
            dtpBellStartTime.Visible = False
            nudRingSeconds.Visible = False


        ElseIf objDayBell.CellInfo.CurrentColumnNumber = 1 Then

            If Not objDayBell.IsBackedUp Then
                BackupCurrentBellRow()
            End If

            ' An empty start cell is filled at once with the picker's current text, which marks
            ' the row as changed and makes it the row under edit.
            If String.IsNullOrEmpty(MyDataGridViewDay.CurrentCell.Value.ToString()) Then
                MyDataGridViewDay.CurrentCell.Value = dtpBellStartTime.Text
                objDayBell.IsChanged = True
                btnDayCancel.Enabled = True
                objDayBell.CellInfo.RowNumberInChange = objDayBell.CellInfo.CurrentRowNumber
            Else
                dtpBellStartTime.Text = MyDataGridViewDay(1, objDayBell.CellInfo.CurrentRowNumber).Value.ToString()
            End If

            dtpBellStartTime.Location = lctnBellDataInputControl
            dtpBellStartTime.Visible = True
            cmboxBellTitle.Visible = False
            nudRingSeconds.Visible = False

        ElseIf objDayBell.CellInfo.CurrentColumnNumber = 2 Then

            If Not objDayBell.IsBackedUp Then
                BackupCurrentBellRow()
            End If

            ' An empty duration defaults to 5 seconds and is written into the cell, but unlike the
            ' start time this does not mark the row as changed.
            If String.IsNullOrEmpty(MyDataGridViewDay(2, objDayBell.CellInfo.CurrentRowNumber).Value.ToString()) Then
                nudRingSeconds.Value = 5
                nudRingSeconds.Text = nudRingSeconds.Value
                MyDataGridViewDay(2, objDayBell.CellInfo.CurrentRowNumber).Value = nudRingSeconds.Text
            Else
                nudRingSeconds.Text = MyDataGridViewDay(2, objDayBell.CellInfo.CurrentRowNumber).Value.ToString()
            End If

            nudRingSeconds.Location = lctnBellDataInputControl
            nudRingSeconds.Visible = True
            cmboxBellTitle.Visible = False
            dtpBellStartTime.Visible = False

        Else
            HideDayBellInputControls()

        End If

        ' Delete stays off while a cell is being edited; only row-header selection turns it on.
        btnDayDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Reloads the day grid when it shows a specific date (mode 0) in intYear; mode -1 and other
    ''' years are left alone. A past date makes the grid read-only, while today or later makes it
    ''' editable. The bell settings text and record ID are then fetched from objData and loaded into
    ''' the grid.
    ''' </summary>
    Private Sub UpdateCurrentSpecificDayOnDayGridView(ByVal intYear As Integer)
        Dim intCurrentMode As Integer
        Dim drBellSettings As DayBellData

        intCurrentMode = objDayBell.CurrentMode

        If intCurrentMode = -1 Then
            Return

        ElseIf intCurrentMode = 0 Then
            If intYear <> objDayBell.CurrentDate.Year Then
                Return
            End If

            btnDaySave.Enabled = False
            btnDayUndo.Enabled = False
            btnDayDelete.Enabled = False

            HideDayBellInputControls()
            If objDayBell.CurrentDate < Today Then
                objDayBell.IsReadOnly = True
                MyDataGridViewDay.ReadOnly = True
                DisableDayBellInputControls()
                HideDayBellInputControls()
            Else
                MyDataGridViewDay.Enabled = True
                MyDataGridViewDay.ReadOnly = False
                objDayBell.IsReadOnly = False
                EnableDayBellInputControls()
            End If

            drBellSettings = New DayBellData
            drBellSettings = objData.GetDayBellData(objDayBell.DayData)

            objDayBell.DayData.BellSettings = drBellSettings.BellSettings
            objDayBell.DayData.BellRecordID = drBellSettings.BellRecordID

            Dim strSettingLines As String = objDayBell.DayData.BellSettings
            ' Empty settings are reported as missing only when the record ID is not -1; an ID of
            ' -1 with empty settings goes on and loads an empty timetable.
            If String.IsNullOrEmpty(strSettingLines) AndAlso objDayBell.DayData.BellRecordID <> -1 Then
                If objDayBell.CurrentMode = 0 Then
                    objMessage.DisplayAndLog("ProcessNewDay() Error: the bell settings on " & _
                                         objDayBell.CurrentDate.ToString("d") & " were not found in DataSet.")
                Else
                    objMessage.DisplayAndLog("ProcessNewDay() Error: the bell settings of " & _
                                         objDayBell.CurrentName & " were not found in DataSet.")
                End If
                Return
            End If
            LoadTimetableToDayBellGridView(strSettingLines)
            MyDataGridViewDay.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the day grid to objDayBell.RowList. Binding to a temporary empty list first forces a
    ''' real rebind, since assigning the same list object again would not refresh the grid and a
    ''' List(Of T) raises no change notifications.
    ''' </summary>
    Private Sub RefreshDayBellGridView()
        Dim ltDayOC As New List(Of DayGridData)

        MyDataGridViewDay.DataSource = ltDayOC
        ltDayOC = Nothing

        MyDataGridViewDay.DataSource = objDayBell.RowList
        UpdateStartTimeList()

        ' Widths and resize locks are set again after each rebind, so the columns keep fixed
        ' sizes.
        MyDataGridViewDay.Columns(0).Width = 98
        MyDataGridViewDay.Columns(1).Width = 70
        MyDataGridViewDay.Columns(2).Width = 54
        MyDataGridViewDay.Columns(3).Width = 50

        MyDataGridViewDay.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        MyDataGridViewDay.Columns(0).Resizable = DataGridViewTriState.False
        MyDataGridViewDay.Columns(1).Resizable = DataGridViewTriState.False
        MyDataGridViewDay.Columns(2).Resizable = DataGridViewTriState.False
        MyDataGridViewDay.Columns(3).Resizable = DataGridViewTriState.False

        ' After a row is appended, the grid scrolls near the bottom. For example, with 15 rows the
        ' first displayed index becomes 4, so rows 4 to 14 are shown and the new blank row is
        ' visible.
        If blnNewRowAdded Then
            If MyDataGridViewDay.Rows.Count > 12 Then
                MyDataGridViewDay.FirstDisplayedScrollingRowIndex = MyDataGridViewDay.Rows.Count - 11
            End If
            blnNewRowAdded = False
        End If

    End Sub

    ''' <summary>
    ''' Right-click on the day grid, which acts only when the grid is editable and shows a specific
    ''' date.
    ''' </summary>
    Private Sub MyDataGridViewDay_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) _
    Handles MyDataGridViewDay.CellMouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then

            If objDayBell.IsReadOnly Or objDayBell.CurrentMode <> 0 Then
                Return
            End If

            ' On a title cell of another row, a pending ready row is resolved first, then the new
            ' row is backed up. A second right click on the same row restores it from that backup.
            ' Either way the title cell is selected before ProcessSpecialEvent runs.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then

                If e.RowIndex <> objDayBell.CellInfo.CurrentRowNumber Then

                    If objDayBell.IsReady Then
                        If ProcessReadyRow() = False Then
                            Return
                        End If
                    End If

                    objDayBell.CellInfo.CurrentRowNumber = e.RowIndex
                    BackupCurrentBellRow()
                    objDayBell.IsBackedUp = True

                Else

                    If objDayBell.IsBackedUp Then
                        RestoreBellRow(objDayBell.CellInfo.CurrentRowNumber)
                    End If

                End If

                HideDayBellInputControls()
                MyDataGridViewDay.ClearSelection()
                MyDataGridViewDay(0, objDayBell.CellInfo.CurrentRowNumber).Selected = True
                ProcessSpecialEvent()

                Return

            ElseIf e.ColumnIndex = -1 And e.RowIndex = -1 Then

                If objDayBell.CurrentDate < Date.Today Then
                    Return
                End If

                MyDataGridViewDay.SelectAll()

                If objDayBell.RowList.Count > 1 Then
                    If MessageBox.Show("Are you sure you want to replace all the bell settings with " & _
                            "template settings?", "Daily Bell Timetable", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ProcessApplyingTemplateDay()
                    Else
                        MyDataGridViewDay.ClearSelection()
                    End If
                Else
                    ProcessApplyingTemplateDay()
                End If
            End If

        End If
    End Sub

#End Region

End Class
