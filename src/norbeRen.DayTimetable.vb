' Runs the day bell timetable editor of the main form. It parses a stored bell string into grid
' rows, moves between specific dates or opens a template day, and edits, deletes, undoes and saves
' those rows. Shared state lives in objDayBell, whose flags (IsReady, IsUpdated, IsChanged,
' IsDeleted, IsFull and others) record pending work, so CheckAndProcessDayBell has to pass before
' the shown day or template is switched. Saving rebuilds the same Name@Start^Duration| string that
' loading parses and writes it through objData, either as a specific-day record or as a template.
' While a day is editable and not full, the grid keeps one blank entry row at the end, and several
' row counts here allow for it.
Imports iBell_Plus_Lib

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    ' Load and show bell timetable.
    Private Sub LoadTimetableToDayBellGridView(ByVal strBellString As String)
        Dim strBellData() As String

        ' RowList is replaced before anything else, so an empty string leaves exactly one blank
        ' row and no rows from the previously shown day remain.
        objDayBell.RowList = New List(Of DayGridData)

        If String.IsNullOrEmpty(strBellString) Then
            objDayBell.RowList.Add(New DayGridData)

            RefreshDayBellGridView()
            Return
        End If

        Dim i, intMax, intID, intNO As Integer
        Dim blnIsSpecial As Boolean
        Dim o As DayGridData
        Dim str() As String
        Dim x() As String
        Dim strNewBellString As String
        Dim lt As List(Of DayGridData)


        ' Each bell ends with "|", so the split gives one trailing empty element. For example,
        ' "A@08:00^5|B@09:00^5|" yields three parts, intMax is 2, and the loop reads only parts 0
        ' and 1.
        str = Split(strBellString, "|", , CompareMethod.Binary)
        intMax = str.Length - 1

        intID = 1
        blnIsSpecial = False

        objDayBell.SpecialBellID = 1

        lt = New List(Of DayGridData)

        For i = 0 To intMax - 1
            o = New DayGridData

            ' Element 0 is the bell name and element 1 holds the start and duration, joined by
            ' "^".
            strBellData = Split(str(i), "@", , CompareMethod.Binary)

            If Not String.IsNullOrEmpty(strBellData(0)) Then
                o.Name = strBellData(0)

                ' Names that start with "#" are special bells numbered like "#3-...". The number
                ' between "#" and the first "-" raises SpecialBellID past the highest one seen, so
                ' "#3-x" makes the next special ID 4.
                If CStr(strBellData(0)(0)) = "#" Then
                    x = Split(strBellData(0), "-", , CompareMethod.Binary)
                    strNewBellString = x(0).Substring(1)
                    intNO = CInt(strNewBellString)

                    If objDayBell.SpecialBellID <= intNO Then
                        objDayBell.SpecialBellID = intNO + 1
                    End If

                    blnIsSpecial = True
                End If

                x = Split(strBellData(1), "^", , CompareMethod.Binary)

                o.Start = x(0)
                o.Duration = x(1)

                ' The fourth grid column starts as a single space for every loaded bell.
                o.Confirm = " "

                lt.Add(o)
            Else
                ' On a nameless bell the method stops without assigning lt, so RowList stays as
                ' the empty list set at the top and the grid is not refreshed.
                objMessage.DisplayAndLog("LoadTimetableToDayBellGridView() Error: Bell Name is empty.Please check data in SpecificDay table in database.")
                Exit Sub
            End If
        Next i

        ' The blank entry row is added only when the day is editable: in template mode, or in
        ' specific-day mode for today or a later date. Past dates show only their stored bells.
        If lt.Count < gcintMaxBellsPerDay Then
            If objDayBell.CurrentMode = gcintTemplateDayMode Or (objDayBell.CurrentMode = gcintSpecificDayMode And objDayBell.CurrentDate >= Today) Then
                lt.Add(New DayGridData)
            End If
        End If

        objDayBell.RowList = lt
        ' IsFull counts the blank entry row too, so a full day is one with gcintMaxBellsPerDay
        ' rows and no blank row.
        If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
            objDayBell.IsFull = False
        Else
            objDayBell.IsFull = True
        End If

        RefreshDayBellGridView()
    End Sub

    ''' <summary>
    ''' Recomputes the next special bell number from what the grid now shows, after rows were
    ''' deleted or restored. It does nothing outside the two day modes.
    ''' </summary>
    Private Sub CheckDayGridViewAndSetSpecialBellID()
        If objDayBell.CurrentMode = gcintSpecificDayMode Or objDayBell.CurrentMode = gcintTemplateDayMode Then
            Dim intID As Integer
            Dim x() As String
            Dim strNewBellString As String
            Dim intOriginal As Integer = 0

            Dim intLast As Integer = 0

            ' Scans column 0 for names like "#N-...". It skips empty names and names without "#",
            ' and keeps the largest N, so no special bells gives an ID of 1, and "#2-a" with
            ' "#5-b" gives 6.
            For intID = 0 To MyDataGridViewDay.RowCount - 1

                Dim cell As String = MyDataGridViewDay.Rows(intID).Cells(0).Value
                If String.IsNullOrEmpty(cell) Then
                    Continue For
                End If

                x = Split(cell, "-", , CompareMethod.Binary)
                If CStr(x(0)(0)) <> "#" Then
                    Continue For
                End If

                strNewBellString = x(0).Substring(1)
                intOriginal = CInt(strNewBellString)

                If intLast < intOriginal Then
                    intLast = intOriginal
                End If
            Next

            objDayBell.SpecialBellID = intLast + 1
        End If
    End Sub

    Private Sub btnDayLeftArrow_Click(sender As System.Object, e As System.EventArgs) Handles btnDayLeftArrow.Click
        If objDayBell.CurrentMode <> gcintSpecificDayMode Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtboxDay.Text) Then
            Exit Sub
        End If

        ' DayOfYear minus one is below 1 only on 1 January, so stepping back never leaves the
        ' current year; the button is disabled instead.
        If (objDayBell.CurrentDate.DayOfYear - 1) < 1 Then
            btnDayLeftArrow.Enabled = False
            Return
        End If

        ' Pending edits must be saved or discarded before the date moves. A False result means the
        ' user chose to keep working on the current day.
        If Not CheckAndProcessDayBell() Then
            Exit Sub
        End If

        ' Only the date and its long-format text change here; the button for the other direction
        ' is re-enabled because a step back always leaves room to step forward.
        objDayBell.CurrentDate = objDayBell.CurrentDate.AddDays(-1)
        txtboxDay.Text = objDayBell.CurrentDate.ToString("D")

        btnDayRightArrow.Enabled = True
    End Sub

    Private Sub btnDayRightArrow_Click(sender As System.Object, e As System.EventArgs) Handles btnDayRightArrow.Click
        If objDayBell.CurrentMode <> gcintSpecificDayMode Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtboxDay.Text) Then
            Exit Sub
        End If

        ' The last day of the year is 365, or 366 in a leap year, so from 31 December the forward
        ' button is disabled and the date stays put.
        Dim intMax As Integer = 365
        If DateTime.IsLeapYear(objDayBell.CurrentDate.Year) Then
            intMax = 366
        End If

        If (objDayBell.CurrentDate.DayOfYear + 1) > intMax Then
            btnDayRightArrow.Enabled = False
            Exit Sub
        End If

        If Not CheckAndProcessDayBell() Then
            Exit Sub
        End If

        objDayBell.CurrentDate = objDayBell.CurrentDate.AddDays(1)
        txtboxDay.Text = objDayBell.CurrentDate.ToString("D")

        btnDayLeftArrow.Enabled = True
    End Sub

    Private Sub btnToday_Click(sender As System.Object, e As System.EventArgs) Handles btnToday.Click
        If Not CheckAndProcessDayBell() Then
            Exit Sub
        End If

        ' Clears the semester grid selection so no semester row stays highlighted while today's
        ' timetable is shown.
        MyDataGridViewSemester.ClearSelection()

        ShowSpecificDayTimetable(Today)
    End Sub

    ' Initialise and show bell timetable of any specific day.
    Private Sub ShowSpecificDayTimetable(ByVal dtDate As Date)
        ' A fresh DayBellInfo drops every flag, row list and backup from the previous day or
        ' template.
        objDayBell = New DayBellInfo

        objDayBell.CurrentMode = gcintSpecificDayMode
        objDayBell.CurrentDate = dtDate

        txtboxDay.Text = dtDate.ToString("D")

        lblBellDateName.Text = "Bell Date:"

        btnDayLeftArrow.Visible = True
        btnDayRightArrow.Visible = True

        ' The arrow states follow the same year-boundary rules as the arrow click handlers, so the
        ' first and last days of the year open with one arrow already disabled.
        If (objDayBell.CurrentDate.DayOfYear - 1) < 1 Then
            btnDayLeftArrow.Enabled = False
        Else
            btnDayLeftArrow.Enabled = True
        End If

        Dim intMax As Integer = 365
        If DateTime.IsLeapYear(objDayBell.CurrentDate.Year) Then
            intMax = 366
        End If

        If (objDayBell.CurrentDate.DayOfYear + 1) > intMax Then
            btnDayRightArrow.Enabled = False
        Else
            btnDayRightArrow.Enabled = True
        End If

        DisableDayBellButtons()
    End Sub

    ''' <summary>
    ''' Switches the editor to a named template. An intType of 1 also starts a new objTemplateData
    ''' and searches ltTemplateDataList, while any other type searches ltTemplateDayDataList.
    ''' intType is stored as CurrentMode, so it takes the values of the mode constants. The function
    ''' returns False when pending edits are kept or the name is not found.
    ''' </summary>
    Private Function ShowTemplateDayTimetable(strName As String, intType As Integer) As Boolean
        If Not CheckAndProcessDayBell() Then
            Return False
        End If

        Dim lst As List(Of TemplateData)
        If intType = 1 Then
            objTemplateData = New TemplateData
            objTemplateData.Type = intType
            objTemplateData.Name = strName
            lst = ltTemplateDataList
        Else
            lst = ltTemplateDayDataList
        End If

        Dim intID As Integer = -1
        Dim strBellSettings As String = ""
        Dim blnNameExists As Boolean = False

        ' "No School Bell Day" is accepted without a list lookup, leaving the record ID at -1 and
        ' the settings empty.
        If strName.Equals("No School Bell Day") Then
            blnNameExists = True
            GoTo LABEL_PROCESS_COMPLETE
        End If

        For Each t As TemplateData In lst
            If t.Name.Equals(strName) Then
                blnNameExists = True
                intID = t.ID

                strBellSettings = t.Settings

                Exit For
            End If
        Next

LABEL_PROCESS_COMPLETE:

        If Not blnNameExists Then
            objMessage.DisplayAndLog("ShowTemplateDayTimetable() Error: the template day (" & strName & ") was not found in the template data list.")
            Return False
        End If

        If intType = 1 Then
            ' The template's settings are cleared here; ProcessAndSaveDayBell fills them from the
            ' grid before saving.
            objTemplateData.ID = intID
            objTemplateData.Settings = ""
        End If

        txtboxDay.Text = ""

        objDayBell.IsNewTemplateDay = False

        objDayBell.CurrentMode = intType
        objDayBell.CurrentName = strName
        ' DayData is what a later save reads, so it is marked as a template day and given the
        ' found ID and stored settings.
        objDayBell.DayData.IsTemplateDay = True
        objDayBell.DayData.BellDayName = objDayBell.CurrentName
        objDayBell.DayData.BellRecordID = intID
        objDayBell.DayData.BellSettings = strBellSettings

        txtboxDay.Text = strName

        lblBellDateName.Text = "Template:"

        btnDayLeftArrow.Visible = False
        btnDayRightArrow.Visible = False

        Return True
    End Function

    ''' <summary>
    ''' Decides whether the editor may leave the current day or template. It returns True when
    ''' nothing is pending, or when the changes were saved or discarded. It returns False when the
    ''' user answers Yes to keep processing after a row or save could not be completed. The label is
    ''' the short date in specific-day mode, otherwise the template name.
    ''' </summary>
    Private Function CheckAndProcessDayBell() As Boolean
        Dim blnSaved As Boolean = False
        Dim str As String = ""

        If objDayBell.CurrentMode = gcintSpecificDayMode Then
            str = objDayBell.CurrentDate.ToString("d")
        Else
            str = objDayBell.CurrentName
        End If

        If objDayBell.IsReady Then
            ' A row still being entered is committed first. If that fails and the user declines, a
            ' discard message is shown, and the method then goes on to the unsaved-changes check.
            If Not ProcessReadyRow() Then
                If MessageBox.Show("Would you like to process the change on " & str & "?", "Process Change to Daily Bell Timetable", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Return False
                Else
                    MsgBox("Changes have been discarded.")
                End If
            End If
        End If

        If objDayBell.IsUpdated Then
            If MessageBox.Show("Would you like to save data on " & str & "?", "Save Daily Bell Timetable", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                If Not ProcessAndSaveDayBell() Then
                    ' A failed save offers the same choice: Yes keeps the user on this day, and No
                    ' clears IsUpdated so the changes are dropped.
                    If MessageBox.Show("Would you like to process the change on " & str & "?", "Process Change to Daily Bell Timetable", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Return False
                    Else
                        MsgBox("Changes have been discarded.")
                        objDayBell.IsUpdated = False

                        blnSaved = True
                    End If
                Else
                    blnSaved = True
                End If
            Else
                MsgBox("Changes have been discarded.")
                objDayBell.IsUpdated = False

                blnSaved = True
            End If
        Else
            blnSaved = True
        End If

        ' The save and cancel buttons are disabled only when nothing is left pending.
        If blnSaved Then
            Me.btnDaySave.Enabled = False
            Me.btnDayCancel.Enabled = False
        End If

        Return blnSaved
    End Function

    Private Sub btnThisMonth_Click(sender As System.Object, e As System.EventArgs) Handles btnThisMonth.Click
        DisplayThisMonth()
    End Sub

    Private Sub btnThisYear_Click(sender As System.Object, e As System.EventArgs) Handles btnThisYear.Click
        ' Selects the year for the month calendar and toggles the two year buttons, so exactly one
        ' of them is enabled.
        SetupMonthCalendarSelectionRange(Today.Year)
        btnThisYear.Enabled = False
        btnNextYear.Enabled = True
    End Sub

    Private Sub btnNextYear_Click(sender As System.Object, e As System.EventArgs) Handles btnNextYear.Click
        SetupMonthCalendarSelectionRange(Today.Year + 1)
        btnNextYear.Enabled = False
        btnThisYear.Enabled = True
    End Sub

    Private Sub btnDayCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnDayCancel.Click
        ' Confirmation is asked only when there is pending work; otherwise the reload goes ahead
        ' silently.
        If objDayBell.IsReady Or objDayBell.IsUpdated Then
            If MessageBox.Show("Are you sure you want to cancel all changes made since last saving?", "Cancel Changes", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' An unsaved new template has no database record to reload, so cancelling only clears its
        ' name and allows creating a template again.
        If objDayBell.IsNewTemplateDay Then
            txtboxDay.Text = ""
            btnCreateTemplate.Enabled = True
            objDayBell.IsNewTemplateDay = False
            Exit Sub
        End If

        Dim o As New DayBellData

        ' The day or template is reloaded from the database using the current DayData, and its
        ' stored settings are then parsed back into the grid.
        o = objData.GetDayBellData(objDayBell.DayData)
        objDayBell.ResetBlnIndicators()

        LoadTimetableToDayBellGridView(o.BellSettings)
        CheckDayGridViewAndSetSpecialBellID()

        btnDayUndo.Enabled = False
        btnDayDelete.Enabled = False
        btnDaySave.Enabled = False
        btnDayCancel.Enabled = False

        HideDayBellInputControls()

        MsgBox("Changes have been discarded.")
    End Sub

    Private Sub btnDaySave_Click(sender As System.Object, e As System.EventArgs) Handles btnDaySave.Click
        If objDayBell.IsReady Then
            If Not ProcessReadyRow() Then
                Exit Sub
            End If
        End If

        ' RowList may hold more rows than the maximum, so saving is refused in that case.
        If objDayBell.RowList.Count > gcintMaxBellsPerDay Then
            MsgBox("The number of bells exceed the maximum of " & gcintMaxBellsPerDay & " per day. The Bell settings cannot be saved.")
            Exit Sub
        End If

        If objDayBell.IsUpdated Then
            If Not ProcessAndSaveDayBell() Then Exit Sub

            ' After a save the flags are cleared and IsFull is recomputed from the row count,
            ' using the same rule as when loading.
            objDayBell.ResetBlnIndicators()
            If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                objDayBell.IsFull = False
            Else
                objDayBell.IsFull = True
            End If

            DisableDayBellButtons()
            HideDayBellInputControls()
        End If
    End Sub

    ''' <summary>
    ''' Writes the current rows to the database and returns True when nothing needed saving or the
    ''' save succeeded. An unfinished row is committed first. Fewer than two rows means at most the
    ''' blank entry row, that is an empty timetable: templates reject it, while a specific day is
    ''' stored with empty settings and the current BellRecordID as its pointer.
    ''' </summary>
    Private Function ProcessAndSaveDayBell() As Boolean
        Dim blnSaved As Boolean = False

        If Not objDayBell.IsUpdated Then
            Return True
        End If

        If objDayBell.IsReady Then
            If Not ProcessReadyRow() Then
                Return False
            End If
        End If

        ' A ModeInChange of 0 forces a specific-day save for DateInChange, even when DayData last
        ' described a template.
        If objDayBell.ModeInChange = 0 Then
            objDayBell.DayData.IsTemplateDay = False
            objDayBell.DayData.BellDate = objDayBell.DateInChange
        End If

        Dim o1 As New SpecificDayData

        If objDayBell.RowList.Count < 2 Then
            If objDayBell.DayData.IsTemplateDay Then
                MsgBox("Empty bell timetable is invalid for a tempate day.")
                Return False
            Else
                o1.DayNo1 = objDayBell.DayData.BellDate.DayOfYear
                o1.YearNo = objDayBell.DayData.BellDate.Year
                ' For an empty day the pointer comes from BellRecordID, which btnDayDelete_Click
                ' sets to -1 when it empties the day.
                o1.BellPointer = objDayBell.DayData.BellRecordID

                o1.BellSettings = ""

                If objData.UpdateSpecificDay(o1) Then
                    objDayBell.IsUpdated = False
                    blnSaved = True
                End If
            End If
        Else
            ' SetupBellSettings writes the settings string into DayData.BellSettings, which both
            ' branches below read.
            If Not SetupBellSettings() Then
                Return False
            End If

            If objDayBell.DayData.IsTemplateDay Then
                objTemplateData.Settings = objDayBell.DayData.BellSettings
                If objData.SaveTemplate(objTemplateData) Then
                    blnSaved = True

                    ' The template list is rebuilt from the database after saving, so the ID
                    ' lookup that follows can find the saved name.
                    SetupTemplateDataList(TemplateType.Day)
                    ' A new template now has its row, which the next save updates.
                    objTemplateData.ID = ltTemplateDataList.Find(Function(t) t.Name.Equals(objTemplateData.Name)).ID
                    RefreshTemplateDayGridView(ltTemplateNameList)
                    objTemplateDataState.IsChanged = False

                    objDayBell.IsUpdated = False

                    MsgBox("The template (" & objTemplateData.Name & ") bell timetable is saved in database.")

                    If rdbtnTemplateDay.Enabled Then
                        UpdateTemplateNameListOnYearTab()
                    End If
                End If
            Else
                o1.DayNo1 = objDayBell.DayData.BellDate.DayOfYear
                o1.YearNo = objDayBell.DayData.BellDate.Year
                ' A day with its own bell list points to no template record, so both the stored
                ' pointer and BellRecordID become 0.
                o1.BellPointer = 0
                objDayBell.DayData.BellRecordID = 0

                o1.BellSettings = objDayBell.DayData.BellSettings

                If objData.UpdateSpecificDay(o1) Then
                    ' Only a change to today's timetable asks the bell controller to reload it.
                    If objDayBell.DayData.BellDate = Today Then
                        RequestBellControllerToUpdateTimetable()
                    End If

                    If blnCurrentTermIsDefined Then
                        ' The term view is redrawn only when the saved date falls inside the
                        ' current term, inclusive at both ends.
                        If dtCurrentTermStartDate <= objDayBell.DayData.BellDate And objDayBell.DayData.BellDate <= dtCurrentTermEndDate Then
                            ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)
                        End If
                    End If

                    MsgBox("The bell timetable on " & objDayBell.DayData.BellDate & " is saved in database.")
                    objDayBell.IsUpdated = False

                    btnDaySave.Enabled = False

                    blnSaved = True
                End If
            End If
        End If

        Return blnSaved
    End Function

    ''' <summary>
    ''' Joins the rows into "Name@Start^Duration|" entries, the same format
    ''' LoadTimetableToDayBellGridView splits. Rows missing a name, start or duration are skipped.
    ''' With one row or none it returns False and leaves DayData.BellSettings unchanged.
    ''' </summary>
    Private Function SetupBellSettings() As Boolean
        Dim i As Integer
        Dim intMax As Integer = 0
        Dim strBellName, strBellStart, strBellDuration As String
        Dim blnProcessed As Boolean = False

        Dim strBellSetting As String = ""

        If objDayBell.RowList.Count > 1 Then
            ' A full list has no blank entry row, so every row is used; otherwise the last row is
            ' the blank one and is left out. For example, 4 rows below the maximum give intMax 2,
            ' so rows 0 to 2 are used.
            If objDayBell.RowList.Count = gcintMaxBellsPerDay Then
                intMax = objDayBell.RowList.Count - 1
            Else
                intMax = objDayBell.RowList.Count - 2
            End If

            For i = 0 To intMax
                strBellName = objDayBell.RowList(i).Name
                strBellStart = objDayBell.RowList(i).Start
                strBellDuration = objDayBell.RowList(i).Duration

                If Not String.IsNullOrEmpty(strBellName) And Not String.IsNullOrEmpty(strBellStart) And Not String.IsNullOrEmpty(strBellDuration) Then
                    strBellSetting = strBellSetting & strBellName & "@" & strBellStart & "^" & strBellDuration & "|"
                End If
            Next

            objDayBell.DayData.BellSettings = strBellSetting
            blnProcessed = True
        End If

        Return blnProcessed
    End Function

    ''' <summary>
    ''' Undoes a single kind of change, chosen in this order: a deletion, an edit to one row, or an
    ''' applied special event. Afterwards all four flags are cleared, whichever branch ran.
    ''' </summary>
    Private Sub btnDayUndo_Click(sender As System.Object, e As System.EventArgs) Handles btnDayUndo.Click
        Dim i As Integer

        If objDayBell.IsDeleted Then
            If Not objDayBell.DeletedRows Is Nothing Then
                If objDayBell.DeletedRows.Count > 0 Then
                    If MessageBox.Show("Are you sure you want to restore deleted bell settings on the day?", "Confirm Cancelling Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' DeletedRows is sorted by ascending index, so inserting in that order
                        ' puts each row back where it was. Deleting rows 1 and 3 from
                        ' [A,B,C,D,blank] leaves [A,C,blank]; inserting B at 1 and then D at 3
                        ' rebuilds [A,B,C,D,blank].
                        For Each o As IndexObjectBackup In objDayBell.DeletedRows
                            objDayBell.RowList.Insert(o.Index, DirectCast(o.Data, DayGridData))
                        Next

                        If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                            objDayBell.IsFull = False
                        Else
                            objDayBell.IsFull = True
                            ' When a restore pushes the list past the maximum, the last row,
                            ' normally the blank entry row, is dropped so the list ends full.
                            If objDayBell.RowList.Count > gcintMaxBellsPerDay Then
                                objDayBell.RowList.Remove(objDayBell.RowList(objDayBell.RowList.Count - 1))
                            End If
                        End If
                    End If

                    RefreshDayBellGridView()

                    MyDataGridViewDay.ClearSelection()
                    If Not objDayBell.IsFull Then
                        MyDataGridViewDay(0, MyDataGridViewDay.RowCount - 1).Selected = True
                    End If
                End If
            End If
        ElseIf objDayBell.IsChanged Then
            If objDayBell.IsBackedUp Then
                ' Only the row being edited is rolled back, using the copy made by
                ' BackupCurrentBellRow.
                RestoreBellRow(objDayBell.CellInfo.CurrentRowNumber)

                MsgBox("The bell settings in row " & objDayBell.CellInfo.CurrentRowNumber + 1 & " have been restored.")

                MyDataGridViewDay.ClearSelection()
                MyDataGridViewDay(0, objDayBell.CellInfo.CurrentRowNumber).Selected = True
            Else
                MyDataGridViewDay.ClearSelection()
                If Not objDayBell.IsFull Then
                    MyDataGridViewDay(0, MyDataGridViewDay.RowCount - 1).Selected = True
                End If
            End If
        ElseIf objDayBell.SpecialEventApplied Then
            ' RowListBackup is copied element by element into the existing RowList instead of
            ' being assigned to it.
            objDayBell.RowList.Clear()

            For i = 0 To objDayBell.RowListBackup.Count - 1
                objDayBell.RowList.Add(objDayBell.RowListBackup(i))
            Next

            RefreshDayBellGridView()

            CheckDayGridViewAndSetSpecialBellID()
        End If

        objDayBell.IsChanged = False
        objDayBell.IsDeleted = False
        objDayBell.IsBackedUp = False
        objDayBell.SpecialEventApplied = False

        HideDayBellInputControls()

        btnDayUndo.Enabled = False
        btnDayDelete.Enabled = False
    End Sub

    Private Sub btnDayDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDayDelete.Click
        Dim strMsg As String
        Dim y As Integer
        Dim i As Integer

        Dim intMax As Integer
        Dim intRow As Integer

        Dim blnDeleted As Boolean = False

        ' The delete button is disabled straight away and is enabled again only through later
        ' selection handling.
        btnDayDelete.Enabled = False

        y = MyDataGridViewDay.SelectedRows.Count
        If y > 0 Then
            ' A grid with fewer than two rows holds only the blank entry row, so there is nothing
            ' to delete.
            If MyDataGridViewDay.Rows.Count < 2 Then
                MyDataGridViewDay.ClearSelection()
                Exit Sub
            End If

            strMsg = "Are you sure you want to delete the " & y & " rows of bell settings?"
            intRow = MyDataGridViewDay.CurrentRow.Index
            If MyDataGridViewDay.SelectedRows.Count = 1 Then
                strMsg = "Are you sure you want to delete the bell settings in row " & intRow + 1 & "?"
            ElseIf y = MyDataGridViewDay.RowCount Then
                strMsg = "Are you sure you want to delete all of the bell settings on the day?"
            End If

            If MessageBox.Show(strMsg, "Confirm Deleting Bell Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                intMax = objDayBell.RowList.Count
                objDayBell.DeletedRows.Clear()

                For Each row As DataGridViewRow In MyDataGridViewDay.SelectedRows
                    i = row.Index

                    ' The last grid row is the blank entry row unless the day is full, so it is
                    ' never queued for deletion.
                    If i = MyDataGridViewDay.RowCount - 1 Then
                        If Not objDayBell.IsFull Then
                            Continue For
                        End If
                    End If

                    objDayBell.DeletedRows.Add(New IndexObjectBackup(i, objDayBell.RowList(i), ""))
                Next

                ' Sorting by index lets the loop below remove rows from the highest index down, so
                ' earlier removals never shift the indexes still waiting. Deleting rows 1 and 3
                ' removes 3 first, then 1.
                SortDeletedDayBells()

                For i = 0 To objDayBell.DeletedRows.Count - 1
                    objDayBell.RowList.Remove(objDayBell.RowList(objDayBell.DeletedRows(objDayBell.DeletedRows.Count - 1 - i).Index))
                Next

                ' A blank entry row is restored when the list became empty, or when it was full
                ' and so had none.
                If objDayBell.RowList.Count < 1 Or objDayBell.IsFull Then
                    objDayBell.RowList.Add(New DayGridData)

                    If objDayBell.RowList.Count < gcintMaxBellsPerDay Then
                        objDayBell.IsFull = False
                    Else
                        objDayBell.IsFull = True
                    End If
                End If

                blnDeleted = True
            End If
        End If

        If blnDeleted Then
            btnDayUndo.Enabled = True
            objDayBell.IsDeleted = True

            ' An emptied template cannot be saved, because ProcessAndSaveDayBell rejects empty
            ' templates. Otherwise the day is marked as updated and no longer tied to a template.
            If objDayBell.CurrentMode = gcintTemplateDayMode And objDayBell.RowList.Count < 2 Then
                btnDaySave.Enabled = False
            Else
                btnDaySave.Enabled = True
                objDayBell.IsUpdated = True

                objDayBell.DayData.TemplateApplied = False
                If objDayBell.RowList.Count < 2 Then
                    ' A BellRecordID of -1 marks a day emptied by deletion, and 0 marks a day that
                    ' keeps its own bells; ProcessAndSaveDayBell stores one of these as the
                    ' pointer.
                    objDayBell.DayData.BellRecordID = -1
                Else
                    objDayBell.DayData.BellRecordID = 0
                End If
            End If

            objDayBell.IsFull = False

            RefreshDayBellGridView()

            CheckDayGridViewAndSetSpecialBellID()

            ' A fresh coordinate object drops the cell position of the deleted rows, so no later
            ' edit or undo uses it.
            objDayBell.CellInfo = New GridCellCoordinate

            ltBellStartTimeBackup = New List(Of DateTime)
            ltBellStartTimeBackup = ltBellStartTime
            UpdateStartTimeList()
        End If

        HideDayBellInputControls()

        MyDataGridViewDay.ClearSelection()
        MyDataGridViewDay(0, MyDataGridViewDay.RowCount - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Insertion sort of DeletedRows by ascending Index into a new list, which then replaces the
    ''' old one. Because the comparison is strict, equal indexes keep their original order. A null
    ''' or empty list is left unchanged.
    ''' </summary>
    Private Sub SortDeletedDayBells()
        If objDayBell.DeletedRows Is Nothing OrElse objDayBell.DeletedRows.Count < 1 Then
            Exit Sub
        End If

        Dim i, j As Integer
        Dim blnAssigned As Boolean

        Dim lt As New List(Of IndexObjectBackup)

        lt.Add(objDayBell.DeletedRows(0))

        For i = 1 To objDayBell.DeletedRows.Count - 1
            blnAssigned = False
            For j = 0 To lt.Count - 1
                If objDayBell.DeletedRows(i).Index < lt(j).Index Then
                    lt.Insert(j, objDayBell.DeletedRows(i))
                    blnAssigned = True
                    Exit For
                End If
            Next

            If Not blnAssigned Then
                lt.Add(objDayBell.DeletedRows(i))
            End If
        Next

        objDayBell.DeletedRows = lt
    End Sub

    Private Sub BackupCurrentBellRow()
        ' When a backup already exists and the selection has moved to another row, the existing
        ' backup is kept. Otherwise the current row's name, start and duration cells are copied
        ' into BackedupRow.
        If objDayBell.IsBackedUp Then
            If objDayBell.CellInfo.CurrentRowNumber <> objDayBell.CellInfo.PreviousRowNumber Then
                Return
            End If
        End If

        If objDayBell.BackedupRow Is Nothing Then
            objDayBell.BackedupRow = New DayGridData
        End If

        objDayBell.BackedupRow.Name = MyDataGridViewDay(0, objDayBell.CellInfo.CurrentRowNumber).Value.ToString
        objDayBell.BackedupRow.Start = MyDataGridViewDay(1, objDayBell.CellInfo.CurrentRowNumber).Value.ToString
        objDayBell.BackedupRow.Duration = MyDataGridViewDay(2, objDayBell.CellInfo.CurrentRowNumber).Value.ToString

        objDayBell.IsBackedUp = True
    End Sub

    Private Sub RestoreBellRow(ByVal intRowNo As Integer)
        If Not objDayBell.BackedupRow Is Nothing Then
            MyDataGridViewDay(0, intRowNo).Value = objDayBell.BackedupRow.Name
            MyDataGridViewDay(1, intRowNo).Value = objDayBell.BackedupRow.Start
            MyDataGridViewDay(2, intRowNo).Value = objDayBell.BackedupRow.Duration
            ' Restoring also clears the fourth column, and the backup is replaced with an empty
            ' object so it cannot be restored twice.
            MyDataGridViewDay(3, intRowNo).Value = ""
            objDayBell.IsChanged = False
            objDayBell.IsBackedUp = False
            objDayBell.BackedupRow = New DayGridData
        End If
    End Sub

    ''' <summary>
    ''' Hiding the name, start time and ring-seconds editors ends in-place editing; the Disable and
    ''' Enable helpers below only grey them out or make them usable again.
    ''' </summary>
    Private Sub HideDayBellInputControls()
        cmboxBellTitle.Visible = False
        dtpBellStartTime.Visible = False
        nudRingSeconds.Visible = False
    End Sub

    Private Sub DisableDayBellInputControls()
        cmboxBellTitle.Enabled = False
        dtpBellStartTime.Enabled = False
        nudRingSeconds.Enabled = False
    End Sub

    Private Sub EnableDayBellInputControls()
        cmboxBellTitle.Enabled = True
        dtpBellStartTime.Enabled = True
        nudRingSeconds.Enabled = True
    End Sub

    Private Sub RefreshTemplateWeekGridView()
        ' An empty list is bound first so the grid keeps its columns when there is no data. The
        ' widths below are set by column index and need at least two columns.
        Me.MyTemplateWeekDataGridView.DataSource = New List(Of TemplateDayWeekGridData)

        If Not ltTemplateWeekDays Is Nothing Then
            If ltTemplateWeekDays.Count > 0 Then
                Me.MyTemplateWeekDataGridView.DataSource = ltTemplateWeekDays
            End If
        End If

        Me.MyTemplateWeekDataGridView.Columns(0).Width = 240
        Me.MyTemplateWeekDataGridView.Columns(1).Width = 80
        Me.MyTemplateWeekDataGridView.Columns(0).Resizable = DataGridViewTriState.False
        Me.MyTemplateWeekDataGridView.Columns(1).Resizable = DataGridViewTriState.False
    End Sub

    Private Sub RefreshTemplateDayGridView(ByVal ltNameList As List(Of String))
        Dim lt As New List(Of TemplateDayWeekGridData)
        Dim obj As TemplateDayWeekGridData
        Dim i As Integer

        ' Each template name is wrapped in a grid row object, leaving its other fields at their
        ' defaults.
        If ltNameList.Count > 0 Then
            For i = 0 To ltNameList.Count - 1
                obj = New TemplateDayWeekGridData
                obj.Name = ltNameList(i)

                lt.Add(obj)
            Next
        End If

        ' Binding an empty list before the real one keeps the two columns that the fixed widths
        ' below depend on, even when there are no names.
        Me.MyTemplateDayAndTermDataGridView.DataSource = New List(Of TemplateDayWeekGridData)

        If Not lt Is Nothing Then
            If lt.Count > 0 Then
                Me.MyTemplateDayAndTermDataGridView.DataSource = lt
            End If
        End If

        Me.MyTemplateDayAndTermDataGridView.Columns(0).Width = 254
        Me.MyTemplateDayAndTermDataGridView.Columns(1).Width = 80
        Me.MyTemplateDayAndTermDataGridView.Columns(0).Resizable = DataGridViewTriState.False
        Me.MyTemplateDayAndTermDataGridView.Columns(1).Resizable = DataGridViewTriState.False
    End Sub
End Class
