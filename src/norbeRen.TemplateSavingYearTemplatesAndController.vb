Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Math

Imports iBell_Plus_Lib

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    Private Sub MyTemplateDayAndTermDataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyTemplateDayAndTermDataGridView.CellValueChanged
        Dim strNewWeekName As String = MyTemplateDayAndTermDataGridView.Item(e.ColumnIndex, e.RowIndex).Value.ToString
        Dim objTermGridData As TemplateTermGridData
        Dim objWeekData As TemplateData

        'ignore non-Template Week changes
        If strNewWeekName Is Nothing OrElse String.IsNullOrEmpty(strNewWeekName) Then Exit Sub
        ' The grid's prompt text is not a template week name, so it is ignored like an empty cell.
        If strNewWeekName = "Select a template week name." Then Exit Sub

        'if a template week is selected, get the term week settings and show on the TemplateDayAndTermDataGridView
        'disable the delete and cancel buttons
        btnTemplateDelete.Enabled = False
        btnTemplateChangeCancel.Enabled = False

        'refresh the week data
        objTermGridData = New TemplateTermGridData
        For Each objWeekData In ltTemplateWeekDataList
            If objWeekData.Name = strNewWeekName Then
                ' If no template week has this name, the row keeps the empty TemplateTermGridData
                ' created above.
                objTermGridData = ProcessTemplateWeekOnTermGrid(objWeekData.Name)
                Exit For
            End If
        Next

        'update the structure with a new week
        ltTemplateTermWeeks(e.RowIndex) = objTermGridData

        'add the last row with blank week data
        If e.RowIndex = ltTemplateTermWeeks.Count - 1 AndAlso Not String.IsNullOrEmpty(objTermGridData.Week) Then
            ' The term list always ends with one blank entry. Once a week is chosen on that last
            ' row, a new blank row is added so the term can keep growing. SaveTemplateChange
            ' leaves this trailing row out.
            ltTemplateTermWeeks.Add(New TemplateTermGridData)
        End If

        RefreshTemplateTermGridView()
        Exit Sub
    End Sub

    Private Sub btnTemplateRenameAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateRenameAs.Click
        'rename the current template name
        ProcessRenameTemplateOrSaveAs(True)
        MyTemplateDayAndTermDataGridView.ClearSelection()
    End Sub

    Private Sub btnTemplateSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateSaveAs.Click
        'save the current template as a new template name
        ProcessRenameTemplateOrSaveAs(False)
        MyTemplateDayAndTermDataGridView.ClearSelection()
    End Sub

    Private Sub ProcessRenameTemplateOrSaveAs(ByVal blnRename As Boolean)
        Dim strCurrentName As String = cmboxTemplateName.Text
        Dim intCurrentType As Integer
        Dim blnNameIsExist As Boolean
        Dim intDialogResult As Integer
        Dim intTemplateType As Integer
        Dim objRenameCloneForm As fclsRenameOrCloneTemplate
        Dim blnFromSave As Boolean
        Dim strRename As String

        ' With no name, both buttons are disabled, so neither action can start without a template.
        If String.IsNullOrEmpty(strCurrentName) Then
            btnTemplateRenameAs.Enabled = False
            btnTemplateSaveAs.Enabled = False
            Exit Sub
        End If

        blnNameIsExist = False
        blnFromSave = True
        strRename = ""

        If blnRename Then
            strRename = "Rename As"
            blnFromSave = True
        Else
            strRename = "Save As"
            blnFromSave = False
        End If
        'check current name exists or not

        intCurrentType = objTemplateDataState.CurrentType

        ' Template day names are checked against ltTemplateNameList, while week and term names are
        ' checked against the drop-down items.
        If intCurrentType = TemplateType.Day Then
            'Current type = 1 template day
            If ltTemplateNameList.Contains(cmboxTemplateName.Text) Then blnNameIsExist = True
        Else
            If cmboxTemplateName.Items.Contains(cmboxTemplateName.Text) Then blnNameIsExist = True
        End If
        If Not blnNameIsExist Then
            MsgBox(strCurrentName & " is not an existing template name. " & strRename & " cannot be performed.")
            Exit Sub
        End If

        'the current template name exists - go ahead
        Dim strTemplateName As String = ""
        Select Case intCurrentType
            Case TemplateType.Day
                intTemplateType = TemplateType.Day
                strTemplateName = "Template Day"
            Case TemplateType.Week
                intTemplateType = TemplateType.Week
            Case TemplateType.Term
                intTemplateType = TemplateType.Term
        End Select

        objRenameCloneForm = New fclsRenameOrCloneTemplate(cmboxTemplateName.Text, blnFromSave, intTemplateType)
        ' ShowDialog returns a DialogResult, and its numeric values are OK = 1, Cancel = 2 and
        ' Abort = 3, which the branches below test.
        intDialogResult = CInt(objRenameCloneForm.ShowDialog()) 'showdialogmodal
        'the rename/save as dialog is modal - execution continues here once the user closes it
        If intDialogResult = 1 Then 'renamed or saved
            MsgBox(strRename & " " & norbeRen.NewTemplateName & " - done.")
            ' The template list is reloaded before the new name is put in the combo box, so the
            ' selection can find the renamed or copied template.
            Call SetupTemplateDataList(intTemplateType)
            If intTemplateType = TemplateType.Day Then
                cmboxTemplateName.Text = norbeRen.NewTemplateName
                cmboxTemplateName.SelectAll()
                ' When the day bell is in mode 1, pending template changes are processed before
                ' the timetable is shown again under the new name.
                If objDayBell.CurrentMode = gcintTemplateDayMode Then
                    If objTemplateDataState.IsChanged Then
                        Call ProcessDayBellChanges()
                    End If
                    Call ShowTemplateDayTimetable(norbeRen.NewTemplateName, TemplateType.Day)
                End If
                Call RefreshTemplateDayGridView(ltTemplateNameList)
                Exit Sub
            Else
                Call UpdateTemplateNameDropDownList(intTemplateType)
                cmboxTemplateName.Text = norbeRen.NewTemplateName
                'put the new template into TemplateWeekDataGridView
                Call ProcessTemplateNameSelected()
                cmboxTemplateName.SelectAll()
            End If
        ElseIf intDialogResult = 2 Then  'This value matches the Return value of Cancel button on the rename/save as dialog
            MsgBox(strRename & " - canceled.")
        ElseIf intDialogResult = 3 Then  'This value matches the Return value of Abort button on the rename/save as dialog
            MsgBox(strRename & " - aborted.")
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Shared, so there is one value for the whole process. Here it is read only after the dialog
    ''' returns OK.
    ''' </summary>
    Public Shared Property NewTemplateName() As String
        Get
            Return strNewTemplateName
        End Get
        Set(ByVal Value As String)
            strNewTemplateName = Value
        End Set
    End Property

    Public Shared Property ChangedTableName() As String 'identify the changed name when creating new template name.
        Get
            Return strChangedTableName
        End Get
        Set(ByVal Value As String)
            strChangedTableName = Value
        End Set
    End Property

    Private Sub btnCreateTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateTemplate.Click
        If ValidateNewTemplateNameAndProcess() Then
            btnCreateTemplate.Enabled = False
            MyTemplateDayAndTermDataGridView.ClearSelection()
        End If
    End Sub

    Private Sub cmboxDayListOnWeekGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboxDayListOnWeekGrid.SelectedIndexChanged
        Dim strCurrentDropDownListSelection As String = cmboxDayListOnWeekGrid.Text

        'get the previous cell data
        Dim strOriginalCellTemplateDay As String = Me.MyTemplateWeekDataGridView.CurrentCell.Value.ToString

        ' The choice is accepted when the cell was blank, or when a non-empty choice differs from
        ' the cell. Picking the same day again changes nothing.
        If String.IsNullOrEmpty(strOriginalCellTemplateDay) Or (Not String.IsNullOrEmpty(strCurrentDropDownListSelection) And strCurrentDropDownListSelection <> strOriginalCellTemplateDay) Then

            ' ChangedType 2 marks an edit on the week grid, and the term grid uses 3.
            objTemplateDataState.ChangedType = 2
            objTemplateDataState.IsChanged = True
            ' The old cell value is kept in DataBackup before it is overwritten.
            objTemplateDataState.DataBackup = Me.MyTemplateWeekDataGridView.CurrentCell.Value.ToString
            Me.MyTemplateWeekDataGridView.CurrentCell.Value = strCurrentDropDownListSelection
            btnTemplateChangeCancel.Enabled = True
            btnTemplateSave.Enabled = True
            cmboxDayListOnWeekGrid.Visible = False

        End If
    End Sub

    Private Sub cmboxWeekListOnTermGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboxWeekListOnTermGrid.SelectedIndexChanged
        'when Week DropDownList list is selected:
        Dim strNewSelectedWeek As String = cmboxWeekListOnTermGrid.Text
        If Not String.IsNullOrEmpty(strNewSelectedWeek) Then
            Dim strOriginalCellValue As String = MyTemplateDayAndTermDataGridView.CurrentCell.Value.ToString
            ' The outer check already rules out an empty choice, so a change is recorded when the
            ' cell was blank or the chosen week differs.
            If String.IsNullOrEmpty(strOriginalCellValue) Or (Not String.IsNullOrEmpty(strNewSelectedWeek) And strNewSelectedWeek <> strOriginalCellValue) Then

                objTemplateDataState.ChangedType = 3
                objTemplateDataState.IsChanged = True
                objTemplateDataState.DataBackup = MyTemplateDayAndTermDataGridView.CurrentCell.Value.ToString  'original week name
                MyTemplateDayAndTermDataGridView.CurrentCell.Value = strNewSelectedWeek  'assign the new selected week name to the the datagridview
                Call HideWeekListOnTermGrid()
                btnTemplateChangeCancel.Enabled = True
                btnTemplateSave.Enabled = True
            End If
        End If
    End Sub

    Private Sub HideWeekListOnTermGrid()
        cmboxWeekListOnTermGrid.Visible = False
    End Sub

    Private Sub ShowWeekListOnTermGrid()
        cmboxWeekListOnTermGrid.Visible = True
    End Sub

    Private Sub Disable3TemplateOperationButtons()
        btnTemplateChangeCancel.Enabled = False
        btnTemplateDelete.Enabled = False
        btnTemplateSave.Enabled = False
    End Sub

    Private Sub Show3TemplateOperationButtons()
        btnTemplateChangeCancel.Visible = True
        btnTemplateDelete.Visible = True
        btnTemplateSave.Visible = True
    End Sub

    Private Sub btnTemplateDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateDelete.Click
        Dim strTemplateName As String = cmboxTemplateName.Text
        Dim blnIsUsedInComposite As Boolean = False
        Dim intCurrentType As Integer

        If String.IsNullOrEmpty(strTemplateName) Then
            btnTemplateDelete.Enabled = False
            Exit Sub
        End If
        ' These prompt texts and the built-in "No School Bell Day" entry are not stored templates,
        ' so deleting them is refused.
        If strTemplateName = "Input or select a template name." Or strTemplateName = "Input a template name." Or strTemplateName = "No School Bell Day" Then
            btnTemplateDelete.Enabled = False
            Exit Sub
        End If

        intCurrentType = objTemplateDataState.CurrentType
        Select Case intCurrentType
            Case TemplateType.Day 'template day
                'ask whether we are sure to delete the template day:
                'if the template day is used in one or more template weeks, we will remove from week and set "" in the week
                If objData.FindTemplateInCompositeTemplate(1, strTemplateName) Then
                    'found the templateday name in template week table
                    If MessageBox.Show("The template day """ & strTemplateName & """ is used in template week(s). Removing it will leave a blank on the day(s) in the template week(s)." & vbCrLf & _
                         "Are you sure you want to delete the template day?", "Delete a Template Day", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                    ' Remembered so that, after the delete, the ID is also passed to
                    ' ReplaceTemplateIdInContainingTemplate.
                    blnIsUsedInComposite = True
                Else
                    If MessageBox.Show("Are you sure you want to delete the template day """ & strTemplateName & """?", "Delete a Template Day", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                End If
                'delete the template day name from TemplateDay, TemplateWeek and TemplateTerm table tables
                Dim blnSuccess As Boolean = False
                Dim objTemplateData As TemplateData
                ' Every template day with this name is deleted, not only the first match. If no
                ' name matches, blnSuccess stays False and nothing is refreshed.
                For Each objTemplateData In ltTemplateDataList
                    If objTemplateData.Name = strTemplateName Then
                        blnSuccess = objData.DeleteTemplate(1, objTemplateData.ID)
                        If blnIsUsedInComposite Then objData.ReplaceTemplateIdInContainingTemplate(1, objTemplateData.ID)
                    End If
                Next
                If Not blnSuccess Then Exit Sub

                'refresh the template day grid data and datagridview
                Call SetupTemplateDataList(TemplateType.Day)
                Call RefreshTemplateDayGridView(ltTemplateNameList)
                cmboxTemplateName.Text = "Input or select a template name."

            Case TemplateType.Week 'template week
                'ask whether this template week is used in template term, and whether we want to delete it?
                strDeletedWeekName = cmboxTemplateName.Text
                If objData.FindTemplateInCompositeTemplate(2, strTemplateName) Then
                    'found the templateweek name in template term table
                    If MessageBox.Show("The template week (" & strTemplateName & ") is used in template term(s). Removing it will leave a blank on the week(s) in the template term(s)." & vbCrLf & _
                         "Are you sure you want to delete the template day?", "Delete a Template Week", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                    blnIsUsedInComposite = True
                Else
                    If MessageBox.Show("Are you sure you want to delete the template week """ & strTemplateName & """?", "Delete a Template Week", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                End If

                'delete the template week name from the database tables

                Dim objTemplateData As TemplateData
                Dim blnSuccess As Boolean = False
                For Each objTemplateData In ltTemplateDataList
                    If objTemplateData.Name = strTemplateName Then
                        blnSuccess = objData.DeleteTemplate(2, objTemplateData.ID)
                        If blnIsUsedInComposite Then objData.ReplaceTemplateIdInContainingTemplate(2, objTemplateData.ID)
                    End If
                Next
                If Not blnSuccess Then Exit Sub

                Call SetupTemplateDataList(TemplateType.Week)
                Call UpdateTemplateNameDropDownList(TemplateType.Week)
                Call RefreshTemplateWeekGridView()
                cmboxTemplateName.Text = "Input or select a template name."
                Call HideDayListOnWeekGrid()


            Case TemplateType.Term 'template term
                'retrieve all templateterm templates from database again
                strTemplateName = cmboxTemplateName.Text
                If MessageBox.Show("Are you sure you want to delete the template term """ & strTemplateName & """?", "Delete a Template Term", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                'delete the template term name from the database tables
                Dim objTemplateData As TemplateData
                Dim blnSuccess As Boolean = False
                ' Term deletion stops at the first template with this name.
                For Each objTemplateData In ltTemplateDataList
                    If objTemplateData.Name = strTemplateName Then
                        blnSuccess = objData.DeleteTemplate(3, objTemplateData.ID)
                        Exit For
                    End If
                Next
                If Not blnSuccess Then Exit Sub

                Call SetupTemplateDataList(TemplateType.Term)
                Call UpdateTemplateNameDropDownList(TemplateType.Term)
                Call RefreshTemplateTermGridView()
                objTemplateDataState.ChangedType = 3

        End Select

        'refresh the template name list in year tab to avoid user applying a deleted template name.
        If intCurrentType = TemplateType.Day Then
            ' The year tab list is refreshed only when its radio button for this type is enabled,
            ' so a deleted day or week is not offered for applying. Terms are never listed there,
            ' so a term deletion needs no refresh.
            If rdbtnTemplateDay.Enabled Then
                Call UpdateTemplateNameListOnYearTab()
            End If
        ElseIf intCurrentType = TemplateType.Week Then
            If rdbtnTemplateWeek.Enabled Then
                Call UpdateTemplateNameListOnYearTab()
            End If
        End If

        'after the template is deleted, disable the delete button
        btnTemplateDelete.Enabled = False
        MyTemplateDayAndTermDataGridView.ClearSelection()
        If objDayBell.CurrentMode <> gcintSpecificDayMode Then txtboxDay.Text = ""
    End Sub

    Private Sub btnTemplateChangeCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateChangeCancel.Click
        Select Case objTemplateDataState.CurrentType
            Case TemplateType.Day
                btnTemplateChangeCancel.Enabled = False
                Exit Sub
            Case TemplateType.Week
                Call ShowTemplateWeekGrid(objTemplateData.Name)  'this template name used as a flag only to refresh the week textbox and week data.
            Case TemplateType.Term
                ' A week picked on the grid is undone by showing the term as it was saved, which
                ' also brings back its removed weeks.
                If objTemplateDataState.ChangedType = 3 Then Call ShowTemplateTermGrid(objTemplateData.Name)
                If Not ltDeletedWeeks Is Nothing AndAlso ltDeletedWeeks.Count > 0 Then
                    Dim i, intWeekIndex As Integer
                    For i = 0 To ltDeletedWeeks.Count - 1
                        ' Deleted weeks are restored from the newest backup to the oldest, so each
                        ' stored Index matches the list as it was when that week was removed. For
                        ' example, start with A,B,C,D. Deleting B (index 1) gives A,C,D, and then
                        ' deleting D (index 2) gives A,C. Restoring D at 2 and then B at 1 gives
                        ' A,B,C,D again.
                        intWeekIndex = ltDeletedWeeks.Item(ltDeletedWeeks.Count - 1 - i).Index        'remember the index
                        ' An index past the current end can only be appended, because Insert
                        ' accepts at most Count.
                        If intWeekIndex > ltTemplateTermWeeks.Count - 1 Then
                            ltTemplateTermWeeks.Add(ltDeletedWeeks.Item(ltDeletedWeeks.Count - 1 - i).Data)   'get the copy of backup data from the list in reverse order
                        Else
                            ltTemplateTermWeeks.Insert(intWeekIndex, ltDeletedWeeks.Item(ltDeletedWeeks.Count - 1 - i).Data)   'get the copy of backup data from the list in reverse order 
                        End If                                          'insert back to the datagridview original position from the backup list
                    Next
                    ltDeletedWeeks.Clear()
                    Call RefreshTemplateTermGridView()
                    objTemplateDataState.ChangedType = 4
                End If
        End Select

        objTemplateDataState.IsChanged = False
        btnTemplateSave.Enabled = False
        Call HideDayListOnWeekGrid()
        btnTemplateChangeCancel.Enabled = False
        cmboxWeekListOnTermGrid.Visible = False
    End Sub

    Private Sub btnTemplateSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplateSave.Click
        If Not objTemplateDataState.IsChanged Then
            btnTemplateSave.Enabled = False
            Exit Sub
        End If
        Call SaveTemplateChange()
    End Sub

    Private Function SaveTemplateChange() As Boolean
        'retrieve each row of day/week name from dvgTemplateDay/Week/Term
        'save each template as an underscore separated string
        'save the string into the table TemplateDay / TemplateWeek / TemplateTerm
        If Not objTemplateDataState.IsChanged Then Exit Function
        Dim strSelectedTemplateDayName As String = ""
        Dim strSelectedTemplateWeekName As String = ""
        Dim strTemplateSettings As String = ""
        Dim strTable As String = ""
        Try
            Dim intTemplateType As Integer = objTemplateDataState.CurrentType
            Dim blnDayExists As Boolean = False
            Select Case intTemplateType
                Case TemplateType.Day  '1 = Template Day
                    ' Template day changes are not saved here. The function reports True without
                    ' writing anything.
                    SaveTemplateChange = True
                    Exit Function
                Case TemplateType.Week 'Template Week
                    strTable = "TemplateWeek"
                    Dim i As Integer
                    ' A template week is always stored as exactly seven day IDs, one for each of
                    ' rows 0 to 6. Rows 0 to 4 need confirmation to be left blank, while rows 5
                    ' and 6 become -1 without asking. Each ID is followed by an underscore,
                    ' including the last, e.g. "12_-1_7_7_7_-1_-1_".
                    For i = 0 To 6
                        blnDayExists = False
                        strSelectedTemplateDayName = MyTemplateWeekDataGridView.Rows(i).Cells(0).Value.ToString  'get day name selected for each day
                        If String.IsNullOrEmpty(strSelectedTemplateDayName) Then
                            If i < 5 Then
                                If MessageBox.Show("Row " & i + 1 & " is empty. Are you sure you want to leave the day blank?", "Confirm No School Bell Day", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    strTemplateSettings = strTemplateSettings & "-1" & "_"     'add -1 for a blank day (day = "No School Bell Day")
                                Else
                                    ' Declining a blank row returns False with nothing saved and
                                    ' IsChanged still True, so the user can fill the row and save
                                    ' again.
                                    Exit Function
                                End If
                            Else
                                strTemplateSettings = strTemplateSettings & "-1" & "_"     'add -1 for a blank day (day = "No School Bell Day")
                            End If
                        ElseIf strSelectedTemplateDayName = "No School Bell Day" Then
                            strTemplateSettings = strTemplateSettings & "-1" & "_"     'add -1 if day = "No School Bell Day"
                        Else
                            'loop through template day dataset and get the ID of the template day name
                            Dim objTemplateDay As TemplateData
                            For Each objTemplateDay In ltTemplateDayDataList
                                If objTemplateDay.Name.Equals(strSelectedTemplateDayName) Then
                                    ' Every template day with this name appends its ID, so names
                                    ' must be unique to keep exactly one entry per row.
                                    strTemplateSettings = strTemplateSettings & CStr(objTemplateDay.ID) & "_"    'remember each template day settings for each day of the week as underscore separated string
                                    blnDayExists = True
                                End If
                            Next
                            'if the day name is not in the template day list, add -1 as its id
                            If Not blnDayExists Then
                                objMessage.DisplayAndLog("SaveTemplateChange() Error: the template day (" & strSelectedTemplateDayName & ") was not found in DataSet.")
                                strTemplateSettings = strTemplateSettings & "-1" & "_"     'fill it as "No Bell Day"
                            End If
                        End If
                    Next
                    'template week requires 7 settings of day id
                Case TemplateType.Term 'Template Term
                    strTable = "TemplateTerm"
                    Dim i As Integer
                    ' Count - 2 leaves out the trailing blank row the term list always keeps. With
                    ' weeks W1, W2, W3 plus the blank row, Count is 4 and rows 0 to 2 are saved.
                    For i = 0 To ltTemplateTermWeeks.Count - 2
                        blnDayExists = False
                        strSelectedTemplateWeekName = MyTemplateDayAndTermDataGridView.Rows(i).Cells(0).Value.ToString  'get week name selected for each week
                        If String.IsNullOrEmpty(strSelectedTemplateWeekName) Or strSelectedTemplateWeekName = gcstrSelectTemplateWeekName Then
                            'Inform the user if he/she really wants a blank week? if yes, continue
                            If MessageBox.Show("Row " & i + 1 & " is empty. Are you sure you want to leave the whole week blank?", "Confirm No School Bell Day", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                strTemplateSettings = strTemplateSettings & "-1" & "_"     'add -1 for a blank week
                            Else
                                Exit Function
                            End If
                        Else
                            'loop through template week dataset and get the ID of the template week name
                            Dim objTemplateWeek As TemplateData
                            For Each objTemplateWeek In ltTemplateWeekDataList
                                If objTemplateWeek.Name.Equals(strSelectedTemplateWeekName) Then
                                    strTemplateSettings = strTemplateSettings & CStr(objTemplateWeek.ID) & "_"    'remember each template week settings for each week of the term as underscore separated string
                                    blnDayExists = True
                                End If
                            Next

                            'if the week name is not in the template week list, add -1 as its id
                            If Not blnDayExists Then
                                objMessage.DisplayAndLog("SaveTemplateChange() Error: the template week (" & strSelectedTemplateWeekName & ") was not found in DataSet.")
                                strTemplateSettings = strTemplateSettings & "-1" & "_"     'fill it as "No Bell Day"
                            End If
                        End If
                    Next
            End Select
            'save the strTemplateSettings into the database table TemplateDay/Week/Term.
            objTemplateData.Settings = strTemplateSettings
            ' Only the Settings of objTemplateData are replaced above before it is written back.
            If objData.SaveTemplate(objTemplateData) Then
                MsgBox("Template Settings has been saved in database.")
            Else
                'When an autohidden taskbar pops up at the moment this error is reported,
                'the message may render behind the main program instead of in front of it.
                objMessage.DisplayAndLog("SaveTemplateChange() Error: Saving Template Settings failed." & vbCrLf & "Please check " & strTable & " table in database.")
            End If

            Call UpdateTemplateNameDropDownList(intTemplateType)
            If intTemplateType = TemplateType.Week Then
                If rdbtnTemplateWeek.Enabled Then
                    Call UpdateTemplateNameListOnYearTab()
                End If
            End If
            objTemplateDataState.IsChanged = False
            ltDeletedWeeks = New List(Of IndexObjectBackup)
            Call HideDayListOnWeekGrid()
            btnTemplateChangeCancel.Enabled = False
            btnTemplateSave.Enabled = False
        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveTemplateChange() Exception Error: " & ex.Message)
            Exit Function
        End Try
        Return True
    End Function

    Private Sub lstboxYearTemplateList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstboxYearTemplateList.Click
        If lstboxYearTemplateList.SelectedItem Is Nothing Then Exit Sub
        objTemplateInYear.SelectedTemplateName = lstboxYearTemplateList.SelectedItem.ToString
        btnApplyYearTemplate.Enabled = True
        lblApplyTemplateMessage.Text = ""
    End Sub

    Private Sub tmrApplyTemplateInYear_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrApplyTemplateInYear.Tick
        'VERY IMPORTANT for Timer Control:
        'The Tick event runs on the same UI thread as the rest of the form.
        'The timer is stopped here by itself before applying the template,
        'so the "Applying..." message is shown before the long-running work starts.

        tmrApplyTemplateInYear.Stop()
        Call ApplyTemplateInYear()

    End Sub

    Private Sub ShowProgressAndApplyTemplate()
        lblApplyTemplateMessage.BackColor = Color.LightBlue
        lblApplyTemplateMessage.Text = "Applying..."
        ' The work starts from the timer tick instead of here. The click handler returns first, so
        ' the "Applying..." label can be painted before the long call holds the UI thread.
        tmrApplyTemplateInYear.Start()
    End Sub

    Private Sub btnApplyYearTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyYearTemplate.Click
        Call ShowProgressAndApplyTemplate()

    End Sub

    Private Sub lstboxYearTemplateList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstboxYearTemplateList.DoubleClick
        Call ShowProgressAndApplyTemplate()

    End Sub

    Private Sub ApplyTemplateInYear()
        Dim intIndex As Integer
        ' A replace confirmation is asked only when the text box shows an applied template and the
        ' selection differs from both the recorded applied name and that text.
        If objTemplateInYear.SelectedTemplateName <> objTemplateInYear.AppliedTemplateName And Not String.IsNullOrEmpty(txtTemplateApplied.Text) Then
            If objTemplateInYear.SelectedTemplateName <> txtTemplateApplied.Text Then
                If MessageBox.Show("Are you sure you want to replace the currently applied template: " & txtTemplateApplied.Text & "?", "Replace Template applied in the Year", MessageBoxButtons.YesNo) = DialogResult.No Then
                    lblApplyTemplateMessage.Text = ""
                    Exit Sub
                End If
            End If
        End If

        intIndex = CInt(lstboxYearTemplateList.SelectedIndex)
        ' The apply button stays disabled until a name is clicked in the list again.
        btnApplyYearTemplate.Enabled = False
        objTemplateInYear.ToApply = True

        'show the applying process
        Try
            lblApplyTemplateMessage.Focus()
            If objData.ApplyTempleteInYear(objTemplateInYear) Then
                'update the timetable in iBell controller program
                Call RequestBellControllerToUpdateTimetable()
                Call InitialiseYearTab()

                'always select the template name when changed applied template in yeartab
                lblApplyTemplateMessage.Text = "Applied"
                lblApplyTemplateMessage.BackColor = Color.LightGreen
                lblApplyTemplateMessage.Focus()

                'case1: when user first chooses a week in a different year, IsDayTimeTableChanged = False. refresh the currentyear with isdaytimetablechanged = true
                'check the calendar button is enabled to determine which one to show on the bottom of day grid
                'case2: when user has deleted a day timetable in the same year (and not on the day gridview), refresh according to isdaytimetablechanged = true
                'case3: when user has changed something in the same year (and not on the day gridview), IsDayTimeTableCHanged = True. refresh the tablename to show the change
                'so, these two procedures should be exclusive to each other for all 3 cases

                If objTemplateInYear.CurrentYear = Today.Year Then
                    ' Today's timetable is shown again only when the year applied is this calendar
                    ' year and the Today button is disabled.
                    If btnToday.Enabled = False Then
                        txtboxDay.Text = ""
                        Call ShowSpecificDayTimetable(Today)
                    End If
                End If
                Call UpdateCurrentSpecificDayOnDayGridView(objTemplateInYear.CurrentYear)

                'if current year is selected, update the data on term gridview too
                If objTemplateInYear.CurrentYear = intCurrentYear Then
                    Call ShowTermTitleAndGridView(intCurrentYear, intCurrentTermNo)
                End If
            Else
                lblApplyTemplateMessage.Text = "Failed"
                lblApplyTemplateMessage.Focus()
                objMessage.DisplayAndLog("btnApplyYearTemplate_Click(): Error: Applying template to the year failed. Please close this application and check database connection.")
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnApplyYearTemplate_Click(): Error: Applying template to the year failed. " & ex.Message)
        End Try
    End Sub

    Private Sub UpdateTemplateNameListOnYearTab()
        'retrieve data tables from dataset
        Dim strTableName As String = "TemplateDay"
        If rdbtnTemplateWeek.Checked Then strTableName = "TemplateWeek"
        btnApplyYearTemplate.Enabled = False
        Dim dtTemplate As DataTable
        dtTemplate = objData.GetDataTable(strTableName)

        If dtTemplate Is Nothing Or IsDBNull(dtTemplate) Then
            objMessage.DisplayAndLog(strTableName & " table is empty in DataSet. No template could not be found.")
            Exit Sub
        End If

        'Get data table from dataset, loop through rows and retrieve the name of each row
        'assign the name to each element of a list
        Dim ltListTemplateName As New List(Of String)
        Dim dr As DataRow
        Dim intRows As Integer
        For intRows = 0 To dtTemplate.Rows.Count - 1
            dr = dtTemplate.Rows.Item(intRows)
            If IsDBNull(dr) Or dr Is Nothing Then
                objMessage.DisplayAndLog("Error: Row i in " & strTableName & " table is null or empty.")
            Else
                ltListTemplateName.Add(CStr(dr.Item("Name")))
            End If
        Next
        ' Sorting happens before "No School Bell Day" is appended, so that entry always stays
        ' last, and it appears only in the template day list.
        ltListTemplateName.Sort()
        If strTableName = "TemplateDay" Then ltListTemplateName.Add("No School Bell Day")

        'refresh the template name list on the year tab
        lstboxYearTemplateList.DataSource = ltListTemplateName
        ' Assigning a new list as DataSource rebinds the list box. Clearing the selection,
        ' together with the disabled apply button, means nothing can be applied until the user
        ' clicks a name.
        lstboxYearTemplateList.ClearSelected()
    End Sub

    Private Sub rdbtnTemplateDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnTemplateDay.Click
        objTemplateInYear.TemaplateType = 1
        objTemplateInYear.IsTemplateDay = True
        Call UpdateTemplateNameListOnYearTab()
    End Sub

    Private Sub rdbtnTemplateWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnTemplateWeek.Click
        objTemplateInYear.TemaplateType = 2
        objTemplateInYear.IsTemplateDay = False
        Call UpdateTemplateNameListOnYearTab()
    End Sub

    Private Sub rdbtnThisYear_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnThisYear.Click
        Call InitialiseYearTab()
    End Sub

    Private Sub rdbtnNextYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnNextYear.Click
        Call InitialiseYearTab()
    End Sub

#Region "GoToConnectToController"


#End Region

#Region "Functions related to the iBell Controller program"

    Private Sub RequestBellControllerToUpdateTimetable()
        '1.notify the controller to update the timetable
        Dim ptrWindow As IntPtr
        Dim objCopyData As norbeRen.CopyData
        ' The controller is located by its exact window title. If no window has that title,
        ' nothing is sent and only the warning is shown.
        ptrWindow = FindWindow(Nothing, "iBell - Controller Plus")
        If ptrWindow.Equals(IntPtr.Zero) Then
            MessageBox.Show("The iBell - Controller Plus window was not found." & vbCrLf & "Please ensure the iBell Controller program is running.", "Bell Scheduler Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            objCopyData.dwData = CType(0, IntPtr)    'Time to update the timetable because the template has been applied
            objCopyData.lpData = Marshal.StringToHGlobalAuto("0")
            ' For this request cbData is 1. RequestBellControllerToUpdate passes its code in this
            ' same field.
            objCopyData.cbData = 1
            ' &H4A is WM_COPYDATA. SendMessage returns only after the controller has handled the
            ' message, which is why the unmanaged buffer can be freed straight after this call.
            ' The receiver must copy anything it needs during the call.
            SendMessage(ptrWindow, CInt(&H4A), Me.Handle, objCopyData)
            Marshal.FreeHGlobal(objCopyData.dwData)
            Marshal.FreeHGlobal(objCopyData.lpData)
        End If
    End Sub

    Private Sub RequestBellControllerToUpdate(ByVal intCode As Integer)
        '1.notify controller that the term changes (dates) and requests controller to update the timetable
        Dim ptrWindow As IntPtr
        Dim objCopyData As norbeRen.CopyData
        ptrWindow = FindWindow(Nothing, "iBell - Controller Plus")
        If ptrWindow.Equals(IntPtr.Zero) Then
            MessageBox.Show("The iBell - Controller Plus window was not found." & vbCrLf & "Please ensure the iBell Controller program is running.", "Bell Scheduler Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            objCopyData.dwData = CType(0, IntPtr)
            objCopyData.lpData = Marshal.StringToHGlobalAuto("0")
            ' The caller's code travels in cbData, the byte-count field, while lpData always
            ' carries the string "0".
            objCopyData.cbData = intCode
            SendMessage(ptrWindow, CInt(&H4A), Me.Handle, objCopyData)
            Marshal.FreeHGlobal(objCopyData.dwData)
            Marshal.FreeHGlobal(objCopyData.lpData)
        End If
    End Sub

    Private Sub SetupAutoClosingTimer()
        'Close the program automatically shortly before midnight
        Dim dtmStartTime As DateTime = Convert.ToDateTime(CStr(Today) & " 11:58:00 PM")
        ' CStr(Today) gives the date alone, because Visual Basic leaves out a midnight time. The
        ' text is parsed back with the same culture, so the target is today at 11:58 PM.
        Dim objTimeInterval As TimeSpan = dtmStartTime.Subtract(DateTime.Now)
        ' Only the Hours, Minutes and Seconds parts are summed, so the result is whole seconds and
        ' any Days part is dropped. At 10:00:00 PM the span to 11:58:00 PM is 1 h 58 min, which
        ' gives 7080 s and an interval of 7,080,000 ms. From 11:58 PM on, every part is zero or
        ' negative, so the else branch runs.
        Dim longWaitingTime As Long = objTimeInterval.Hours * 3600 + objTimeInterval.Minutes * 60 + objTimeInterval.Seconds
        If longWaitingTime > 0 Then
            ' A count of 2 gives three ticks. At 11:58 the tick shows the two-minute warning. One
            ' minute later it shows the one-minute warning. On the third tick the form closes.
            intClosingCount = 2
            AutoClosingTimer.Interval = CInt(longWaitingTime * 1000)
            AutoClosingTimer.Start()
        Else
            'less than 2 minutes left
            dtmStartTime = Convert.ToDateTime(CStr(Today) & " 11:59:59 PM")
            objTimeInterval = dtmStartTime.Subtract(DateTime.Now)
            longWaitingTime = objTimeInterval.Hours * 3600 + objTimeInterval.Minutes * 60 + objTimeInterval.Seconds
            ' This is the number of seconds left until 11:59:59 PM. At 11:59:30 it is 29, so the
            ' form closes on the first tick, 5 seconds after the timer starts.
            If longWaitingTime < 60 Then
                intClosingCount = 0
                AutoClosingTimer.Interval = 5000
                AutoClosingTimer.Start()
                ' The timer is started before this modal message box, so its countdown runs while
                ' the box is shown.
                MessageBox.Show("The Bell Scheduler program is closing for data update.", "Close iBell Scheduler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                'closing warning 1 minute later if between 11:58:00 and 11:58:59
                intClosingCount = 1
                ' With the count set to 1, the first tick one minute later shows the one-minute
                ' warning, and the next tick closes the form.
                AutoClosingTimer.Interval = 60000
                AutoClosingTimer.Start()
                MessageBox.Show("The Bell Scheduler program will close in 1 minute for data update. Please save your work right now.", "Close iBell Scheduler Notice", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    Private Sub AutoClosingTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoClosingTimer.Tick
        'close this program automatically before the date changes at midnight
        'display a warning message every minute so the user can save, then close
        AutoClosingTimer.Stop()
        ' The timer was stopped above and is restarted in each warning branch, so every 60-second
        ' interval counts from this tick. The last branch leaves it stopped and closes the form.
        If intClosingCount > 1 Then
            intClosingCount = intClosingCount - 1
            AutoClosingTimer.Interval = 60000
            AutoClosingTimer.Start()
            MessageBox.Show("The Bell Scheduler program will close in 2 minutes for data update. Please save your work now.", "Close iBell Scheduler", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf intClosingCount > 0 Then
            intClosingCount = intClosingCount - 1
            AutoClosingTimer.Interval = 60000
            AutoClosingTimer.Start()
            MessageBox.Show("The Bell Scheduler program will close in 1 minute for data update. Please save your work right now.", "Close iBell Scheduler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.Close()
        End If
    End Sub

#End Region
End Class
