' Drives the template screens of the form: one grid shared by day and term templates, a separate
' week grid, and the template name combo box. Template records come from objData as TemplateData,
' and their Settings hold IDs separated by underscores. A week lists seven day IDs and a term
' lists week IDs; these methods turn the IDs into names by scanning ltTemplateDayDataList and
' ltTemplateWeekDataList. Picking or typing a name sets objTemplateData. Then ShowTemplateWeekGrid
' or ShowTemplateTermGrid rebuilds ltTemplateWeekDays or ltTemplateTermWeeks and rebinds the
' matching grid. Grid clicks place floating combo boxes over cells, open timetables, and set
' objTemplateDataState.IsChanged together with the Save and Cancel buttons.
Imports iBell_Plus_Lib

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds the shared grid to ltTemplateTermWeeks and fixes the width and sizing of eight
    ''' columns. Columns(0) through Columns(7) are indexed directly, so the bound type must produce
    ''' at least eight columns.
    ''' </summary>
    Private Sub RefreshTemplateTermGridView()

        ' An empty typed list is bound first, so the grid still builds TemplateTermGridData
        ' columns when there are no weeks, and the width settings below have columns to act on.
        MyTemplateDayAndTermDataGridView.DataSource = New List(Of TemplateTermGridData)

        If Not ltTemplateTermWeeks Is Nothing AndAlso ltTemplateTermWeeks.Count > 0 Then
            MyTemplateDayAndTermDataGridView.DataSource = ltTemplateTermWeeks
        End If

        MyTemplateDayAndTermDataGridView.Columns(0).Width = 125

        MyTemplateDayAndTermDataGridView.Columns(1).Width = 30
        MyTemplateDayAndTermDataGridView.Columns(2).Width = 30
        MyTemplateDayAndTermDataGridView.Columns(3).Width = 32
        MyTemplateDayAndTermDataGridView.Columns(4).Width = 30
        MyTemplateDayAndTermDataGridView.Columns(5).Width = 29
        MyTemplateDayAndTermDataGridView.Columns(6).Width = 30
        MyTemplateDayAndTermDataGridView.Columns(7).Width = 30

        ' The last two of the eight columns get the same green that ShowTemplateWeekGrid applies
        ' to week-grid rows 5 and 6.
        MyTemplateDayAndTermDataGridView.Columns(6).DefaultCellStyle.BackColor = Color.LightGreen
        MyTemplateDayAndTermDataGridView.Columns(7).DefaultCellStyle.BackColor = Color.LightGreen

        ' Every one of the eight columns is locked against user resizing, so the fixed widths
        ' above stay in place.
        For i As Integer = 0 To 7

            MyTemplateDayAndTermDataGridView.Columns(i).Resizable = DataGridViewTriState.False

        Next


        ' With more than seven rows, the grid scrolls so the last five rows are in view; for
        ' example, 12 rows makes row 7 the first displayed row.
        If MyTemplateDayAndTermDataGridView.Rows.Count > 7 Then
            MyTemplateDayAndTermDataGridView.FirstDisplayedScrollingRowIndex = MyTemplateDayAndTermDataGridView.Rows.Count - 5
        End If

    End Sub

    Public Sub RefreshSemesterGridView()

        ' A term number of zero or less is raised to 1, so the title and grid always show a real
        ' term.
        If intCurrentTermNo < 1 Then
            intCurrentTermNo = 1

        End If

        ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)

    End Sub

    ''' <summary>
    ''' Return True if  the current template or daybell has changed and the changes are either
    ''' saved or abandoned.
    ''' Return False if  the current template or daybell has changed but the changes are neither
    ''' saved nor abandoned.
    ''' </summary>
    Private Function ProcessTemplateChange() As Boolean

        ' False is the default result. An unchanged template returns True at once. A change of
        ' type 1 saves the day bell only when the day bell itself changed and is in template day
        ' mode, and the result stays False when ProcessDayBellChanges declines, when the day bell
        ' is unchanged, or when it is in another mode. Every other change type returns whatever
        ' SaveTemplateChange gives.
        ProcessTemplateChange = False

        If Not objTemplateDataState.IsChanged Then
            ProcessTemplateChange = True
            Exit Function
        Else
            If objTemplateDataState.ChangedType = 1 Then
                If objDayBell.IsChanged And objDayBell.CurrentMode = gcintTemplateDayMode Then
                    If ProcessDayBellChanges() Then
                        ProcessTemplateChange = ProcessAndSaveDayBell()
                    Else
                        Exit Function
                    End If
                End If

            Else
                ProcessTemplateChange = SaveTemplateChange()
            End If

        End If

    End Function

    ''' <summary>
    ''' Reloads the names for the given mode and binds them to cmboxTemplateName, with a prompt at
    ''' index 0. The prompt asks to input or select when stored templates exist, and only to input
    ''' when none do. The function returns whether any stored templates were found.
    ''' </summary>
    Private Function UpdateTemplateNameDropDownList(ByVal intTemplateMode As Integer) As Boolean

        Dim blnTemplateDataExit As Boolean = False
        Dim strInitText As String = "Input or select a template name."

        If Not SetupTemplateDataList(intTemplateMode) Then
            strInitText = "Input a template name."
            blnTemplateDataExit = False
        Else
            blnTemplateDataExit = True
        End If

        ' The prompt is inserted after SetupTemplateDataList has sorted the names, so it stays
        ' first. Other methods compare the combo text with these exact prompt strings, so the
        ' wording must match everywhere.
        ltTemplateNameList.Insert(0, strInitText)

        cmboxTemplateName.DataSource = ltTemplateNameList
        cmboxTemplateName.SelectedIndex = 0

        UpdateTemplateNameDropDownList = blnTemplateDataExit

    End Function

    ''' <summary>
    ''' Fills ltTemplateDataList from objData for the mode and builds a fresh, sorted
    ''' ltTemplateNameList from it. It returns True only when at least one template came back; a
    ''' Nothing result is swapped for an empty list so later loops can still iterate it.
    ''' </summary>
    Private Function SetupTemplateDataList(ByVal intMode As Integer) As Boolean

        SetupTemplateDataList = False

        ltTemplateDataList = New List(Of TemplateData)
        ' Day, Week, Term

        ltTemplateDataList = objData.GetTemplateDataList(intMode)
        ' The name list is always rebuilt, so names from a previous mode never remain in the combo
        ' box.
        ltTemplateNameList = New List(Of String)

        If Not ltTemplateDataList Is Nothing Then
            If ltTemplateDataList.Count > 0 Then

                For Each objItem As TemplateData In ltTemplateDataList
                    ltTemplateNameList.Add(objItem.Name)
                Next

                ' Only the name list is sorted; ltTemplateDataList keeps the order objData
                ' returned.
                ltTemplateNameList.Sort()

                SetupTemplateDataList = True
            End If

        Else
            ltTemplateDataList = New List(Of TemplateData)
        End If

        Return SetupTemplateDataList

    End Function

    ''' <summary>
    ''' Used when the combo text is a prompt or the reserved No School Bell Day, where rename,
    ''' save-as and delete have no template to act on.
    ''' </summary>
    Private Sub Disable3TemplateButtons()
        btnTemplateRenameAs.Enabled = False
        btnTemplateSaveAs.Enabled = False
        btnTemplateDelete.Enabled = False

    End Sub

    Private Sub Enable3TemplateButtons()
        btnTemplateRenameAs.Enabled = True
        btnTemplateSaveAs.Enabled = True
        btnTemplateDelete.Enabled = True

    End Sub

    ''' <summary>
    ''' Enables the same three buttons as Enable3TemplateButtons and also turns off Create, because
    ''' the name now belongs to an existing template.
    ''' </summary>
    Private Sub Enable3Disable1TemplateNameButtons()

        btnTemplateRenameAs.Enabled = True
        btnTemplateSaveAs.Enabled = True
        btnTemplateDelete.Enabled = True

        btnCreateTemplate.Enabled = False

    End Sub

    Private Sub NewTemplateDaySettings()

    End Sub

    ''' <summary>
    ''' Chooses the prompt by whether ltTemplateNameList has entries, then redraws the day grid from
    ''' that same list.
    ''' </summary>
    Private Sub ShowTemplateDayGrid()

        If ltTemplateNameList.Count > 0 Then
            cmboxTemplateName.Text = "Input or select a template name."
        Else
            cmboxTemplateName.Text = "Input a template name."
        End If

        RefreshTemplateDayGridView(ltTemplateNameList)

    End Sub

    ''' <summary>
    ''' Builds the seven day rows for the named week template. A new template (ID -1) gets seven
    ''' blank rows. Otherwise the first seven parts of the template's Settings are read as day IDs
    ''' and each is turned into a day name. The function returns False for a prompt or empty name,
    ''' short Settings, or an empty day list, and True once the rows are built.
    ''' </summary>
    Private Function ShowTemplateWeekGrid(ByVal strName As String) As Boolean

        Dim blnWeekDataExit As Boolean

        Dim intIndex As Integer
        Dim intDayID As Integer
        Dim intCount As Integer

        blnWeekDataExit = False
        ShowTemplateWeekGrid = False

        ' The prompt strings can be left in the combo text, so they are rejected like an empty
        ' name.
        If String.IsNullOrEmpty(strName) Or strName = "Input or select a template name." Or strName = "Input a template name." Then
            Return False
        End If

        ltTemplateWeekDays = New List(Of TemplateDayWeekGridData)

        If objTemplateData.ID = -1 Then
            For intIndex = 0 To 6
                ltTemplateWeekDays.Add(New TemplateDayWeekGridData)
            Next intIndex

        Else

            Dim blnNotTemplateDay As Boolean = False
            Dim arr() As String = {"-1"}

            ' The loop does not exit early, so if names repeat, the last match supplies the
            ' settings. If no name matches, arr stays {"-1"} and the length check below rejects
            ' it.
            For Each objWeekTemplate As TemplateData In ltTemplateDataList
                If objWeekTemplate.Name.Equals(strName) Then
                    arr = Split(objWeekTemplate.Settings, "_")
                End If

            Next

            ' At least eight parts are needed: seven day IDs plus one more. For example,
            ' "4_4_4_4_4_-1_-1_" splits into eight parts, the last one empty, and passes.
            If arr.Length < 8 Then
                objMessage.DisplayAndLog("ShowTemplateWeekGrid() Error: There are less than 7 days in the template week (" & strName & "). The data is corrupted.")
                Return False
            End If

            If ltTemplateDayDataList.Count < 1 Then
                Return False
            End If

            For intCount = 0 To 6
                blnNotTemplateDay = False
                ' Each part must be numeric, since CInt throws on text it cannot convert.
                intDayID = CInt(arr(intCount))

                ' The first day template with this ID supplies the row's name. An ID that matches
                ' no day template leaves the row blank.
                For Each objDayTemplate As TemplateData In ltTemplateDayDataList
                    If objDayTemplate.ID = intDayID Then
                        ltTemplateWeekDays.Add(New TemplateDayWeekGridData(objDayTemplate.Name))
                        blnNotTemplateDay = True
                        Exit For
                    End If
                Next

                If Not blnNotTemplateDay Then
                    ltTemplateWeekDays.Add(New TemplateDayWeekGridData)
                End If

            Next intCount

        End If

        ' The grid is refreshed before rows 5 and 6 are coloured, because those rows only exist
        ' once the seven entries built above are bound.
        RefreshTemplateWeekGridView()

        If ltTemplateWeekDays.Count > 0 Then

            blnWeekDataExit = True
            MyTemplateWeekDataGridView.Rows(5).DefaultCellStyle.BackColor = Color.LightGreen
            MyTemplateWeekDataGridView.Rows(6).DefaultCellStyle.BackColor = Color.LightGreen

        Else
            blnWeekDataExit = False

        End If

        Return blnWeekDataExit

    End Function

    ''' <summary>
    ''' Clears and refills the floating day combo with all day template names from objData, so it
    ''' reflects templates created or renamed since the last fill.
    ''' </summary>
    Private Sub UpdateDayNameListOnWeekGrid()

        Dim lt As New List(Of String)

        lt = objData.GetTemplateNameList(TemplateType.Day)

        cmboxDayListOnWeekGrid.Items.Clear()

        If lt.Count > 0 Then
            For i As Integer = 0 To lt.Count - 1
                cmboxDayListOnWeekGrid.Items.Add(lt(i))
            Next

        End If

    End Sub

    ''' <summary>
    ''' Same refill as for the day combo, but with week template names for the floating combo on the
    ''' term grid.
    ''' </summary>
    Private Sub UpdateWeekNameListOnTermGrid()

        Dim lt As New List(Of String)

        lt = objData.GetTemplateNameList(TemplateType.Week)

        cmboxWeekListOnTermGrid.Items.Clear()

        If lt.Count > 0 Then
            For i As Integer = 0 To lt.Count - 1
                cmboxWeekListOnTermGrid.Items.Add(lt(i))
            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds one term-grid row per week ID in objTemplateData.Settings. A new template (ID -1)
    ''' gets one blank row. Each ID is looked up in ltTemplateWeekDataList: a match is expanded by
    ''' ProcessTemplateWeekOnTermGrid into a row of day names, and "-1" or an unmatched ID gives an
    ''' empty row. ltDeletedWeeks is reset here, so right-click deletions are only tracked for the
    ''' term now shown.
    ''' </summary>
    Private Function ShowTemplateTermGrid(ByVal strName As String) As Boolean

        Dim blnDataExit As Boolean
        Dim blnPerTermWeekDataExit As Boolean

        Dim intIndex As Integer

        ShowTemplateTermGrid = False

        If String.IsNullOrEmpty(strName) Or strName = "Input or select a template name." Or strName = "Input a template name." Then

            Return False
        End If

        ltTemplateTermWeeks = New List(Of TemplateTermGridData)
        ltDeletedWeeks = New List(Of IndexObjectBackup)

        blnPerTermWeekDataExit = False

        Dim objTermWeekData As New TemplateTermGridData

        If objTemplateData.ID = -1 Then
            ltTemplateTermWeeks.Add(objTermWeekData)
        Else
            Dim intTotalWeeks As Integer

            Dim arrWeeksOnSameLineID() As String = {"-1"}

            arrWeeksOnSameLineID = Split(objTemplateData.Settings, "_")
            ' The last split part is not a week. For example, "12_-1_15_" splits into four parts,
            ' so intTotalWeeks is 2 and indexes 0 to 2 are read. Empty Settings split into one
            ' part, which gives -1, and no rows are added.
            intTotalWeeks = arrWeeksOnSameLineID.Length - 2

            If intTotalWeeks >= 0 Then
                For intIndex = 0 To intTotalWeeks

                    blnPerTermWeekDataExit = False
                    objTermWeekData = New TemplateTermGridData

                    For Each objWeekTemplateData In ltTemplateWeekDataList

                        ' A "-1" entry skips the lookup and becomes an empty row, which keeps
                        ' blank weeks in their position within the term.
                        If Not arrWeeksOnSameLineID(intIndex).Equals("-1") AndAlso objWeekTemplateData.ID = arrWeeksOnSameLineID(intIndex) Then

                            blnPerTermWeekDataExit = True
                            objTermWeekData = ProcessTemplateWeekOnTermGrid(objWeekTemplateData.Name)

                            Exit For

                        End If

                    Next

                    ltTemplateTermWeeks.Add(objTermWeekData)
                Next
            End If
        End If

        ' Both the flag and objTermWeekData hold only the result for the final index. A trailing
        ' blank row is therefore added only when the last entry resolved to a named week; when the
        ' last entry was "-1", the list already ends in a blank row.
        If blnPerTermWeekDataExit AndAlso Not String.IsNullOrEmpty(objTermWeekData.Week) Then
            ' This is to make sure that only one blank week is left after
            ' the last valid week

            ltTemplateTermWeeks.Add(New TemplateTermGridData)

        End If

        RefreshTemplateTermGridView()

        Return blnDataExit

    End Function

    ''' <summary>
    ''' Finds the week template by name (first match), splits its Settings and, when there are
    ''' exactly eight parts, fills Mon through Sun from positions 0 to 6. A "-1" or unmatched day ID
    ''' leaves that day empty. If the name is not found, the row carries only the week name. If the
    ''' part count is wrong, a fully blank row is returned and the week name is dropped.
    ''' </summary>
    Private Function ProcessTemplateWeekOnTermGrid(ByVal strWeekName As String) As TemplateTermGridData

        Dim intIndex As Integer
        Dim intCount As Integer

        Dim arrDaysOnSameLine() As String = {"-1"}

        Dim objWeekData As TemplateTermGridData
        objWeekData = New TemplateTermGridData

        objWeekData.Week = strWeekName

        Dim blnPerWeekDataExit As Boolean = False
        Dim blnNotTemplateDay As Boolean = False

        For Each objWeek In ltTemplateWeekDataList

            If objWeek.Name.Equals(strWeekName) Then
                blnPerWeekDataExit = True

                arrDaysOnSameLine = Split(objWeek.Settings, "_")

                Exit For

            End If

        Next

        If blnPerWeekDataExit Then

            ' Length minus one equal to 7 means eight parts: seven day IDs and a final part that
            ' is never read.
            intCount = arrDaysOnSameLine.Length - 1

            If intCount = 7 Then
                For intIndex = 0 To 6
                    blnNotTemplateDay = False

                    ' Day ID=-1 means blank
                    If arrDaysOnSameLine(intIndex).Equals("-1") Then

                        blnNotTemplateDay = True
                        Select Case intIndex

                            Case 0
                                objWeekData.Mon = ""
                            Case 1
                                objWeekData.Tue = ""
                            Case 2
                                objWeekData.Wed = ""
                            Case 3
                                objWeekData.Thu = ""
                            Case 4
                                objWeekData.Fri = ""
                            Case 5
                                objWeekData.Sat = ""
                            Case 6
                                objWeekData.Sun = ""
                        End Select

                        Continue For
                    End If

                    ' The Continue For below belongs to this inner scan, so the remaining days are
                    ' still checked, and a later day with the same ID would overwrite the name.
                    For Each objDay In ltTemplateDayDataList

                        If objDay.ID = arrDaysOnSameLine(intIndex) Then
                            blnNotTemplateDay = True

                            Select Case intIndex

                                Case 0
                                    objWeekData.Mon = objDay.Name
                                Case 1
                                    objWeekData.Tue = objDay.Name
                                Case 2
                                    objWeekData.Wed = objDay.Name
                                Case 3
                                    objWeekData.Thu = objDay.Name
                                Case 4
                                    objWeekData.Fri = objDay.Name
                                Case 5
                                    objWeekData.Sat = objDay.Name
                                Case 6
                                    objWeekData.Sun = objDay.Name
                            End Select
                            Continue For

                        End If

                    Next

                    ' A day ID found in no day template leaves that day empty rather than showing
                    ' a stale value.
                    If Not blnNotTemplateDay Then
                        Select Case intIndex

                            Case 0
                                objWeekData.Mon = ""
                            Case 1
                                objWeekData.Tue = ""
                            Case 2
                                objWeekData.Wed = ""
                            Case 3
                                objWeekData.Thu = ""
                            Case 4
                                objWeekData.Fri = ""
                            Case 5
                                objWeekData.Sat = ""
                            Case 6
                                objWeekData.Sun = ""
                        End Select

                    End If

                Next intIndex

            Else
                objWeekData = New TemplateTermGridData
            End If
        End If

        Return objWeekData

    End Function

    ''' <summary>
    ''' Right-clicking the row header of any term row except the last opens the insert/remove
    ''' dialog. OK inserts a blank week at the clicked position. Ignore removes that week and stores
    ''' it with its index in ltDeletedWeeks so it can be restored on Cancel. The last row is
    ''' excluded, so the trailing blank row is never the target.
    ''' </summary>
    Private Sub MyTemplateDayAndTermDataGridView_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MyTemplateDayAndTermDataGridView.CellMouseUp

        ' ColumnIndex -1 is the row header and RowIndex -1 is the column header, so only
        ' row-header clicks pass.
        If e.Button = Windows.Forms.MouseButtons.Right And e.ColumnIndex = -1 And e.RowIndex >= 0 Then

            If objTemplateDataState.CurrentType <> TemplateType.Term Then
                Exit Sub

            End If

            ' if last line at present
            If e.RowIndex = MyTemplateDayAndTermDataGridView.RowCount - 1 Then
                Exit Sub
            End If

            ' Selecting the row's first cell marks which week the dialog refers to while it is
            ' open.
            MyTemplateDayAndTermDataGridView.Item(0, e.RowIndex).Selected = True

            Dim objDialogInputBox As fclsInsertOrRemoveRow
            ' The dialog gets the 1-based row number; right-clicking the third row passes 3.
            objDialogInputBox = New fclsInsertOrRemoveRow(e.RowIndex + 1)

            Dim result As Integer

            result = objDialogInputBox.ShowDialog()
            ' The result is read before the dialog is disposed, since the choice is all that is
            ' needed afterwards.
            objDialogInputBox.Dispose()

            If (result = DialogResult.OK) Then

                ' Inserting at the clicked index pushes that week down one row, so the new blank
                ' row appears where the user clicked.
                ltTemplateTermWeeks.Insert(e.RowIndex, New TemplateTermGridData)

                objTemplateDataState.IsChanged = True

                RefreshTemplateTermGridView()

                ' The prompt is written after the refresh, because the refresh rebinds the grid
                ' and would replace any earlier cell value.
                MyTemplateDayAndTermDataGridView.Item(0, e.RowIndex).Value = "Select a template week name."
                MyTemplateDayAndTermDataGridView.ClearSelection()

                MyTemplateDayAndTermDataGridView.Item(0, e.RowIndex).Selected = True

                btnTemplateSave.Enabled = True

            ElseIf result = DialogResult.Ignore Then
                ' delete this row, kept with its index for Cancel
                ltDeletedWeeks.Add(New IndexObjectBackup(e.RowIndex, ltTemplateTermWeeks(e.RowIndex), ""))
                ltTemplateTermWeeks.Remove(ltTemplateTermWeeks(e.RowIndex))
                objTemplateDataState.IsChanged = True
                btnTemplateChangeCancel.Enabled = True

                RefreshTemplateTermGridView()

                MyTemplateDayAndTermDataGridView.ClearSelection()

                btnTemplateSave.Enabled = True

            End If

        End If


    End Sub

    ''' <summary>
    ''' The first click after a selection clears the text so a new name can be typed.
    ''' blnTemplateNameClicked stops further clicks from wiping the typed text until
    ''' SelectedIndexChanged or a day-grid click resets it.
    ''' </summary>
    Private Sub cmboxTemplateName_Click(sender As Object, e As System.EventArgs) Handles cmboxTemplateName.Click

        If blnTemplateNameClicked = False Then
            cmboxTemplateName.Text = ""
            FollowComboText(cmboxTemplateName)
            btnCreateTemplate.Enabled = False
            blnTemplateNameClicked = True
        End If

    End Sub

    ''' <summary>
    ''' Each keypress hides both floating grid combos and turns off rename, save-as and delete,
    ''' since the typed text no longer names a selected template. Create is then enabled or disabled
    ''' from the text as it stood before this key, and Enter runs the new-name check.
    ''' </summary>
    Private Sub cmboxTemplateName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cmboxTemplateName.KeyPress

        ' Static, so the count of rejected keys carries across keypresses.
        Static intTooLongCount As Integer

        cmboxDayListOnWeekGrid.Visible = False
        cmboxWeekListOnTermGrid.Visible = False

        btnTemplateRenameAs.Enabled = False
        btnTemplateSaveAs.Enabled = False
        btnTemplateDelete.Enabled = False

        Dim strNewName As String
        strNewName = cmboxTemplateName.Text

        ' KeyPress runs before the key is applied, so Text is the value before this key. At 30
        ' characters Enter and Backspace still pass, so the name can be created or shortened; other
        ' keys are swallowed and every second rejection shows the message.
        If strNewName.Length >= gcintTemplateNameMaxLength AndAlso e.KeyChar <> Chr(13) Then

            ' ASCII # 8 = backspace
            If Not e.KeyChar = Chr(8) Then
                ' Ignore the key press
                Beep()
                e.Handled = True

                intTooLongCount += 1
                If intTooLongCount Mod 2 = 0 Then
                    MsgBox("The text is too long. The maximum length is " & gcintTemplateNameMaxLength & " charachers.")
                    intTooLongCount = 0
                End If
            End If

            ' Enter never reaches here, and the name cannot grow past 30.
            Exit Sub

        ElseIf strNewName.Length > 1 Then
            ' This branch runs when the text before this key has at least two characters. For
            ' example, while typing "ABC", Create turns on when C is pressed. Text made only of
            ' spaces leaves the button as it was.
            strNewName = strNewName.Trim()
            If Not strNewName = "" Then
                btnCreateTemplate.Enabled = True
            End If

        Else
            ' With zero or one character before this key, Create stays off.
            btnCreateTemplate.Enabled = False
        End If

        ' ASCII #13 = enter
        If Asc(e.KeyChar) = 13 Then
            ' On success Create is turned off, so pressing Enter again cannot start the same
            ' template twice.
            If ValidateNewTemplateNameAndProcess() Then
                btnCreateTemplate.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Trims the typed name and stops on an empty name, a prompt string, the reserved No School
    ''' Bell Day, or a name already in ltTemplateNameList. Otherwise it starts a new objTemplateData
    ''' with ID -1 and sets up the day, week or term view to match the current type. The function
    ''' returns True only when a new template was started.
    ''' </summary>
    Private Function ValidateNewTemplateNameAndProcess() As Boolean

        Dim strNewName As String
        Dim strTemplateMode As String
        Dim blnSuccessAndExit As Boolean = False

        strNewName = cmboxTemplateName.Text
        strNewName = strNewName.TrimStart()
        strNewName = strNewName.TrimEnd()

        If String.IsNullOrEmpty(strNewName) Then
            Exit Function
        End If

        If strNewName = "Input or select a template name." Or strNewName = "Input a template name." Or strNewName = "No School Bell Day" Then
            If strNewName = "No School Bell Day" Then
                MsgBox("No School Bell Day is reserved. Please use a different name.")
            End If
            btnCreateTemplate.Enabled = False
            ' do nothing, simply exit
            Exit Function
        ElseIf ltTemplateNameList.Contains(strNewName) Then
            MsgBox("The template name (" & strNewName & ") already exists. Please use a different name.")
            Exit Function
        Else

            strTemplateMode = objTemplateDataState.CurrentType

            ' A CurrentType of zero or less means no template mode is active, so nothing is
            ' created and False is returned.
            If strTemplateMode > 0 Then

                objTemplateData = New TemplateData
                ' ID -1 is the value that ShowTemplateWeekGrid and ShowTemplateTermGrid treat as
                ' new, which gives seven blank day rows or one blank week row.
                objTemplateData.ID = -1
                objTemplateData.Name = strNewName

                Select Case strTemplateMode

                    Case TemplateType.Day
                        ' Any pending day-bell edit must be resolved first. If it is not, the
                        ' function exits with False and objTemplateData stays as the unsaved new
                        ' record.
                        If Not CheckAndProcessDayBell() Then
                            Exit Function
                        End If

                        objTemplateData.Type = TemplateType.Day
                        objTemplateData.Settings = ""
                        ' The day bell gets a fresh, template-flagged DayBellData in template day
                        ' mode, which is the mode ProcessTemplateChange checks before saving
                        ' day-bell changes.
                        objDayBell.IsNewTemplateDay = True
                        objDayBell.CurrentMode = gcintTemplateDayMode
                        objDayBell.DayData = New DayBellData

                        objDayBell.DayData.IsTemplateDay = True
                        objDayBell.DayData.BellDayName = strNewName

                        txtboxDay.Text = strNewName
                        btnCreateTemplate.Enabled = False
                        btnTemplateDelete.Enabled = False

                    Case TemplateType.Week
                        objTemplateData.Type = TemplateType.Week

                        ShowTemplateWeekGrid(strNewName)
                        btnTemplateDelete.Enabled = True

                    Case TemplateType.Term
                        objTemplateData.Type = TemplateType.Term

                        ShowTemplateTermGrid(strNewName)

                End Select

                blnSuccessAndExit = True

            End If


        End If

        Return blnSuccessAndExit

    End Function

    Private Sub cmboxTemplateName_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmboxTemplateName.SelectedIndexChanged

        ProcessTemplateNameSelected()

        ' The flag is reset so the next click on the combo clears its text again.
        blnTemplateNameClicked = False
    End Sub

    ''' <summary>
    ''' Reads the combo text, sets the buttons by whether it is a real name, and builds
    ''' objTemplateData, copying ID and Settings from the list entry with that name. In week or term
    ''' mode it then shows the matching grid and records its list in CurrentDataList. In day mode
    ''' only the buttons and objTemplateData change.
    ''' </summary>
    Private Sub ProcessTemplateNameSelected()

        Dim strTemplateModeReselected As Integer
        Dim strNewName As String

        If objTemplateDataState.CurrentType < 0 Then

            Exit Sub

        End If

        cmboxDayListOnWeekGrid.Visible = False
        cmboxWeekListOnTermGrid.Visible = False

        strTemplateModeReselected = objTemplateDataState.CurrentType

        strNewName = cmboxTemplateName.Text

        Dim blnNormalTemplateName As Boolean

        blnNormalTemplateName = False

        If String.IsNullOrEmpty(strNewName) Or strNewName = "Input or select a template name." Or strNewName = "Input a template name." Then

            blnNormalTemplateName = False
            Disable3TemplateButtons()

        Else
            blnNormalTemplateName = True
            Enable3Disable1TemplateNameButtons()

        End If

        objTemplateData = New TemplateData
        objTemplateData.Name = strNewName

        If strTemplateModeReselected = TemplateType.Week Then

            objTemplateData.Type = TemplateType.Week

            ' The loop does not exit early, so the last entry with the name wins. A name that
            ' matches nothing leaves ID and Settings at whatever TemplateData sets by default.
            For Each objTempType In ltTemplateDataList
                If objTempType.Name.Equals(strNewName) Then
                    objTemplateData.ID = objTempType.ID
                    objTemplateData.Settings = objTempType.Settings
                End If
            Next

            If blnNormalTemplateName Then
                ShowTemplateWeekGrid(strNewName)
            Else
                ltTemplateWeekDays = New List(Of TemplateDayWeekGridData)

                RefreshTemplateWeekGridView()


            End If

            ' This is set after the grid is shown, because ShowTemplateWeekGrid replaces
            ' ltTemplateWeekDays with a new list object.
            objTemplateDataState.CurrentDataList = ltTemplateWeekDays

            MyTemplateDayAndTermDataGridView.Visible = False
            MyTemplateWeekDataGridView.Visible = True

        ElseIf strTemplateModeReselected = TemplateType.Term Then

            objTemplateData.Type = TemplateType.Term


            For Each objTempType In ltTemplateDataList
                If objTempType.Name.Equals(strNewName) Then
                    objTemplateData.ID = objTempType.ID
                    objTemplateData.Settings = objTempType.Settings
                End If
            Next


            If blnNormalTemplateName Then

                ShowTemplateTermGrid(strNewName)
            Else

                ltTemplateTermWeeks = New List(Of TemplateTermGridData)
                ltDeletedWeeks = New List(Of IndexObjectBackup)

                RefreshTemplateTermGridView()

            End If

            ' This is set after the show or refresh step for the same reason: both branches above
            ' create a new ltTemplateTermWeeks.
            objTemplateDataState.CurrentDataList = ltTemplateTermWeeks

            MyTemplateWeekDataGridView.Visible = False
            MyTemplateDayAndTermDataGridView.Visible = True

        End If

    End Sub


    ''' <summary>
    ''' A row-header click enables Delete. Column 0 shows the floating day combo over the cell,
    ''' shifted by lctnWeekOffset, and records the row. Column 1 opens the timetable for the day
    ''' named in column 0, unless the details cell is empty or the day is No School Bell Day.
    ''' </summary>
    Private Sub MyTemplateWeekDataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyTemplateWeekDataGridView.CellClick

        Dim strText As Object

        If e.RowIndex < 0 Then Exit Sub
        strText = Me.MyTemplateWeekDataGridView.CurrentRow.Cells(0).Value.ToString

        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            btnTemplateDelete.Enabled = True

        ElseIf e.ColumnIndex = 0 And e.RowIndex >= 0 Then

            ' The row is recorded so the floating day combo's choice can be written back to this
            ' row.
            objTemplateDataState.CurrentRowIndex = e.RowIndex

            Dim location As Point = Me.MyTemplateWeekDataGridView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Location + lctnWeekOffset

            cmboxDayListOnWeekGrid.Location = location
            cmboxDayListOnWeekGrid.Text = strText
            FollowComboText(cmboxDayListOnWeekGrid)
            cmboxDayListOnWeekGrid.Visible = True

        ElseIf e.ColumnIndex = 1 And e.RowIndex >= 0 Then

            Dim strDayName As String

            ' Column 1 holds the "Details -->" label set by CellValueChanged. An empty cell means
            ' there is no day timetable to show.
            strDayName = Me.MyTemplateWeekDataGridView.CurrentCell.Value.ToString

            If String.IsNullOrEmpty(strDayName) Then
                HideDayListOnWeekGrid()
                Exit Sub
            End If

            If Not CheckAndProcessDayBell() Then
                Exit Sub
            End If

            ' No School Bell Day has no timetable, so its details cell is cleared instead of
            ' opening one.
            If Me.MyTemplateWeekDataGridView.CurrentRow.Cells(0).Value = "No School Bell Day" Then
                Me.MyTemplateWeekDataGridView.CurrentRow.Cells(1).Value = "Blank"
                Me.MyTemplateWeekDataGridView.CurrentRow.Cells(1).Value = ""
            Else
                ShowTemplateDayTimetable(strText, TemplateType.Week)
            End If

            HideDayListOnWeekGrid()

        End If


    End Sub

    Private Sub HideDayListOnWeekGrid()

        cmboxDayListOnWeekGrid.Visible = False

    End Sub


    ''' <summary>
    ''' When a day name in column 0 changes, the details cell is rebuilt: it is cleared for No
    ''' School Bell Day and set to "Details --&gt;" otherwise. Save and Cancel are then enabled. The
    ''' writes to column 1 raise this event again with ColumnIndex 1, which this handler ignores, so
    ''' it does not recurse.
    ''' </summary>
    Private Sub MyTemplateWeekDataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyTemplateWeekDataGridView.CellValueChanged

        If e.ColumnIndex = 0 Then
            If Not String.IsNullOrEmpty(Me.MyTemplateWeekDataGridView.CurrentRow.Cells(0).Value.ToString) Then
                Me.MyTemplateWeekDataGridView.CurrentRow.Cells(1).Value = "Blank"
                Me.MyTemplateWeekDataGridView.CurrentRow.Cells(1).Value = ""

                ' The name is trimmed first, so a padded No School Bell Day is still treated as
                ' the reserved day.
                If Me.MyTemplateWeekDataGridView.CurrentRow.Cells(0).Value.ToString.Trim <> "No School Bell Day" Then
                    Me.MyTemplateWeekDataGridView.CurrentRow.Cells(1).Value = "Details -->"
                End If

                Me.MyTemplateWeekDataGridView.CurrentRow.Cells(0).Selected = True
            End If


            btnTemplateChangeCancel.Enabled = True
            btnTemplateSave.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' In day mode, column 0 copies the day name into the combo, and column 1 opens that day's
    ''' timetable. In term mode, column 0 shows the floating week combo, and any other column opens
    ''' the timetable for the clicked cell's text. Before either mode, no active template type means
    ''' the click does nothing.
    ''' </summary>
    Private Sub MyTemplateDayAndTermDataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyTemplateDayAndTermDataGridView.CellClick

        Dim strText As String = ""
        Dim intCurrentType As Integer

        intCurrentType = objTemplateDataState.CurrentType

        If intCurrentType < 0 Then
            Exit Sub
        End If

        If intCurrentType = TemplateType.Day Then

            ' day
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then

                strText = MyTemplateDayAndTermDataGridView.CurrentCell.Value.ToString

                ' Because of AndAlso, CheckAndProcessDayBell runs only when a different name is
                ' clicked while the day bell is not in NoAction. If it declines, the click is
                ' ignored and the current day stays shown.
                If strText <> cmboxTemplateName.Text AndAlso Not objDayBell.CurrentMode = CurrentViewMode.NoAction AndAlso Not CheckAndProcessDayBell() Then
                    Exit Sub
                End If

                If Not String.IsNullOrEmpty(strText) Then
                    cmboxTemplateName.Text = strText

                    If strText <> "No School Bell Day" Then
                        Enable3Disable1TemplateNameButtons()
                    Else
                        ' No School Bell Day is reserved, so it cannot be renamed, copied, deleted
                        ' or created.
                        Disable3TemplateButtons()
                        btnCreateTemplate.Enabled = False

                    End If

                End If

                MyTemplateDayAndTermDataGridView.ClearSelection()

                MyTemplateDayAndTermDataGridView.Rows(e.RowIndex).Cells(0).Selected = True

            ElseIf e.ColumnIndex = 1 And e.RowIndex >= 0 Then

                strText = MyTemplateDayAndTermDataGridView.CurrentRow.Cells(0).Value.ToString
                If Not String.IsNullOrEmpty(strText) Then
                    ShowTemplateDayTimetable(strText, CInt(TemplateType.Day))
                    cmboxTemplateName.Text = strText
                    Enable3Disable1TemplateNameButtons()

                End If

                MyTemplateDayAndTermDataGridView.ClearSelection()

                ' A column-1 click selects the whole row, while a column-0 click selects only the
                ' name cell.
                MyTemplateDayAndTermDataGridView.Rows(e.RowIndex).Selected = True

            End If

            ' The flag is reset after any day-mode click, so the next click on the combo clears
            ' its text.
            blnTemplateNameClicked = False
        ElseIf intCurrentType = TemplateType.Term Then
            ' term

            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then

                ' lctnTermOffset shifts the floating week combo from the cell's top-left corner so
                ' it lines up over the week name cell.
                Dim location As Point = MyTemplateDayAndTermDataGridView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Location + lctnTermOffset

                cmboxWeekListOnTermGrid.Location = location
                cmboxWeekListOnTermGrid.Text = MyTemplateDayAndTermDataGridView.CurrentCell.Value
                FollowComboText(cmboxWeekListOnTermGrid)
                cmboxWeekListOnTermGrid.Visible = True

            ElseIf e.ColumnIndex > 0 And e.RowIndex >= 0 Then

                cmboxWeekListOnTermGrid.Visible = False

                ' The clicked cell's text is passed to ShowTemplateDayTimetable with the term
                ' type. Empty cells open nothing.
                Dim strDefaultWeekName As String = MyTemplateDayAndTermDataGridView.CurrentCell.Value.ToString

                If Not String.IsNullOrEmpty(strDefaultWeekName) Then
                    If CheckAndProcessDayBell() Then
                        ShowTemplateDayTimetable(strDefaultWeekName, CInt(TemplateType.Term))
                    Else
                        Exit Sub
                    End If

                End If

            Else
                ' Header clicks only hide the floating week combo.
                cmboxWeekListOnTermGrid.Visible = False

            End If

        End If


    End Sub

    Private Sub MyTemplateDayAndTermDataGridView_DoubleClick(sender As Object, e As EventArgs) Handles MyTemplateDayAndTermDataGridView.DoubleClick

        Dim strTemplateName As String = ""

        ' Only a column-0 cell of the template day list puts the day bell into edit mode under that
        ' cell's text; in term mode the column holds week names.
        If objTemplateDataState.CurrentType = TemplateType.Day AndAlso MyTemplateDayAndTermDataGridView.CurrentCell.ColumnIndex = 0 Then
            strTemplateName = MyTemplateDayAndTermDataGridView.CurrentCell.Value.ToString
            ' CurrentName and txtboxDay both take the cell text, so later day-bell edits apply to
            ' the day that was double-clicked.
            objDayBell.CurrentMode = CurrentViewMode.Edit
            objDayBell.CurrentName = strTemplateName
            txtboxDay.Text = strTemplateName

        End If

    End Sub

End Class
