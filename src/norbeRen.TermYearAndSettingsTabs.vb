' Keeps the form's year, term and settings views in step with the database behind objData. The
' synchronisation function checks that this year and next year exist in YearIndex and in the
' SpecificDayEven or SpecificDayOdd table. InitialiseSemesterTab works out the term total before
' ShowTermTitleAndGridView draws one term as a Monday-to-Sunday grid, because the arrow buttons
' depend on that total. InitialiseYearTab fills the Year tab from the selected year's YearIndex
' row. The settings click handlers show modal dialogs, then re-read data and refresh shared form
' state such as ltYearTermInfoList, intCurrentYearTermTotal, objTemplateInYear and the device
' types.
Imports iBell_Plus_Lib

Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    'Semester Tab Controls

    'System setting variables

    'Year Tab Control

    Private Function SynchroniseYearNumberInYearIndexAndSpeficidDay() As Boolean

        ' blnUpdated is reset on each pass, and every pass either sets it True or returns False.
        ' The final Return therefore only runs after both years have been confirmed.
        Dim blnUpdated As Boolean = False
        ' The loop covers exactly two years: the current year and the next one.
        Dim intCurrentYear As Integer = Today.Year
        Dim rowYearIndex As DataRow
        Dim rowSpecificDay As DataRow
        Dim strSpecificDay As String
        Dim strYearTableDiscription As Object

        strSpecificDay = ""
        strYearTableDiscription = ""

        'add year from current year to next 1 year 
        For i As Integer = intCurrentYear To (intCurrentYear + 1) Step 1
            blnUpdated = False

            ' When no YearIndex row has this Year_No, a row is added first, and a failed add stops
            ' the whole check.
            rowYearIndex = objData.GetRowByFieldValue("YearIndex", "Year_No", i)
            If rowYearIndex Is Nothing Then
                'add year to YearIndex table as Year_No cell is empty 
                If objData.AddNewYearInYearIndex(i) = False Then
                    objMessage.DisplayAndLog("SynchroniseYearNumberInYearIndexAndSpeficidDay() Error: failed to add year " & i & " in YearIndex data table." & vbCrLf & "Please ask your system administrator to check drameLio database.")
                    Return False
                End If
            End If

            'select even or odd year table
            If (i Mod 2 = 0) Then
                ' Year parity chooses the table. Two consecutive years always have opposite
                ' parity, so the loop's two passes never share a table, and a table's single
                ' Year_No shows which year it holds.
                strSpecificDay = "SpecificDayEven"
                strYearTableDiscription = "Even Year data table."
            Else
                strSpecificDay = "SpecificDayOdd"
                strYearTableDiscription = "Odd Year data table."
            End If

            'Update current year term dates 
            rowSpecificDay = objData.GetRowByFieldValue(strSpecificDay, "Day_No", 1)

            ' The Year_No on the Day_No 1 row marks the year the table was last set up for. A
            ' missing row is treated as a database fault.
            If rowSpecificDay Is Nothing Then
                objMessage.DisplayAndLog("SynchroniseYearNumberInYearIndexAndSpeficidDay() Error: Day_No " & 1 & " in " & strSpecificDay & " was not found." & vbCrLf & "Please ask your system administrator to check drameLio database.")
                Return False
            End If

            ' A DBNull Year_No, or one that belongs to another year, leaves blnUpdated False and
            ' leads to the prompt below.
            If Not IsDBNull(rowSpecificDay("Year_No")) Then
                Dim intYear As Integer = rowSpecificDay("Year_No")
                If intYear = i Then
                    'YearIndex table and specificXX table are synchronised
                    blnUpdated = True
                End If
            End If

            ' Answering No (no bells scheduled) allows InitialiseSpecificDay to rebuild the table
            ' for year i. Answering Yes leaves the table untouched and returns False, so existing
            ' bell data is never overwritten without consent.
            If Not blnUpdated Then
                'ask if user already scheduled the year's bells in database before sychronising the table
                If MessageBox.Show("Year " & i & " entry was not found in " & strYearTableDiscription & vbCrLf & _
                        "Have you scheduled any bells in the year?" & vbCrLf & "", _
                        "Confirm the Bells Scheduled in the Year", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then

                    'Initialise table in DataBase 
                    If objData.InitialiseSpecificDay(i) Then
                        blnUpdated = True
                        objMessage.TraceLog("SynchroniseYearNumberInYearIndexAndSpeficidDay() was called to initialilse " & strSpecificDay & " table in database.")
                    Else
                        objMessage.DisplayAndLog("SynchroniseYearNumberInYearIndexAndSpeficidDay() Error: Initialising the specific day datatable " & strSpecificDay & " failed.")
                        Return False
                    End If
                Else
                    objMessage.DisplayAndLog("Year " & i & " is not sychronised in " & strSpecificDay & " table." & vbCrLf & _
                        "The Scheduler program will close." & vbCrLf & "Please reopen it afterward or ask your system adminnistrator to check drameLio database.")
                    Return False
                End If
            End If
        Next

        ' Reached only when both years passed, so this is True in practice.
        Return blnUpdated

    End Function

    ''' <summary>
    ''' Loads the year's terms, sets the term total and arrow states, then shows term 1. A missing
    ''' or empty term list leaves an empty, disabled grid.
    ''' </summary>
    Private Sub InitialiseSemesterTab(ByVal intYear As Integer)

        ' This new list is replaced on the next line by the query result, which may be Nothing.
        Me.ltYearTermInfoList = New List(Of TermInfo)

        '1.get year term dates
        ltYearTermInfoList = objData.GetTermInfoList(intYear)

        ' The tab always opens on term 1, so there is no earlier term to move back to.
        Me.btnTermLeftArrow.Enabled = False

        ' Nothing and an empty list are handled the same way. Binding an empty WeekGridData list
        ' clears rows left over from an earlier year.
        If ltYearTermInfoList Is Nothing Then
            Me.txtboxTerm.Text = intYear & " school year is undefined."
            Me.MyDataGridViewSemester.Enabled = False

            Me.intCurrentYearTermTotal = 0
            Dim ltDataList As New List(Of WeekGridData)

            Me.MyDataGridViewSemester.DataSource = ltDataList
            ltDataList = Nothing
            Me.btnTermRightArrow.Enabled = False

            Exit Sub
        End If

        If Me.ltYearTermInfoList.Count < 1 Then
            Me.txtboxTerm.Text = intYear & " school year is undefined."
            Me.MyDataGridViewSemester.Enabled = False

            Me.intCurrentYearTermTotal = 0
            Dim ltDataList As New List(Of WeekGridData)

            Me.MyDataGridViewSemester.DataSource = ltDataList
            ltDataList = Nothing
            Me.btnTermRightArrow.Enabled = False
            Exit Sub
        End If

        '2.find the total terms in the year
        Me.intCurrentYearTermTotal = ltYearTermInfoList(0).TermNo

        ' The total is the highest TermNo, not the count of entries. For example, entries numbered
        ' 1, 2 and 4 give a total of 4.
        For i As Integer = 1 To ltYearTermInfoList.Count - 1
            If Me.intCurrentYearTermTotal < ltYearTermInfoList(i).TermNo Then
                Me.intCurrentYearTermTotal = ltYearTermInfoList(i).TermNo
            End If
        Next

        ' blnCurrentYearIsDefined is only ever set True here. It is not reset when the total is
        ' below 1.
        If Me.intCurrentYearTermTotal >= 1 Then
            Me.blnCurrentYearIsDefined = True
            intCurrentTermNo = 1
            Me.btnTermRightArrow.Enabled = True
        Else
            intCurrentTermNo = 0
            Me.btnTermRightArrow.Enabled = False
        End If

        'Show first term and gridView
        Me.ShowTermTitleAndGridView(intYear, 1)

    End Sub

    ''' <summary>
    ''' Used where neither term arrow should be clickable.
    ''' </summary>
    Private Sub DisableTermArrowButtons()

        Me.btnTermLeftArrow.Enabled = False
        Me.btnTermRightArrow.Enabled = False

    End Sub

    ''' <summary>
    ''' Shows the title for one term and fills the grid with its dates, one week per row, Monday
    ''' first. It then colours weekdays whose Bell_Pointer is DBNull or negative.
    ''' </summary>
    Private Sub ShowTermTitleAndGridView(ByVal intYear As Integer, ByVal intTermNo As Integer)

        ' The grid is emptied first, so every early Exit Sub below leaves a blank grid rather than
        ' the previous term.
        Me.MyDataGridViewSemester.DataSource = New List(Of WeekGridData)

        ' For example, term 2 of 4 enables the right arrow, but term 4 of 4 disables it.
        If intTermNo < Me.intCurrentYearTermTotal Then
            Me.btnTermRightArrow.Enabled = True
        Else
            Me.btnTermRightArrow.Enabled = False
        End If

        'get the term information and show term title 
        Dim dtStartDate As Date
        Dim dtEndDate As Date

        Dim strTermTitle As String = "Term " & intTermNo & " in " & intYear

        ' The term list is fetched again on each call instead of reusing the list from
        ' InitialiseSemesterTab.
        ltYearTermInfoList = objData.GetTermInfoList(intYear)

        If ltYearTermInfoList Is Nothing Then
            Me.txtboxTerm.Text = intYear & " school year is undefined."
            Me.MyDataGridViewSemester.Enabled = False
            Exit Sub
        End If

        'find the term in the year's term list
        Dim intTermStartDayOfYear As Integer
        Dim intTermEndDayOfYear As Integer
        Dim blnFound As Boolean = False

        ' Takes the first entry whose TermNo matches. It stores the start and end dates in form
        ' fields and converts them to day-of-year numbers for the row query.
        For intIndex As Integer = 0 To ltYearTermInfoList.Count - 1
            If (intTermNo = ltYearTermInfoList(intIndex).TermNo) Then
                dtStartDate = ltYearTermInfoList(intIndex).StartDate
                Me.dtCurrentTermStartDate = dtStartDate
                intTermStartDayOfYear = dtStartDate.DayOfYear

                dtEndDate = ltYearTermInfoList(intIndex).EndDate
                Me.dtCurrentTermEndDate = dtEndDate
                intTermEndDayOfYear = dtEndDate.DayOfYear

                Me.txtboxTerm.Text = strTermTitle
                blnFound = True
                Exit For
            End If
        Next

        ' An unknown term number marks the term undefined and disables the grid without loading
        ' any dates.
        If Not blnFound Then
            Me.blnCurrentTermIsDefined = False
            Me.txtboxTerm.Text = strTermTitle & " is undefined."
            Me.MyDataGridViewSemester.Enabled = False
            Exit Sub
        End If

        Me.blnCurrentTermIsDefined = True
        Me.MyDataGridViewSemester.Enabled = True

        Dim strSpecificDayName As String

        ' This uses the same even/odd rule as the synchronisation function, so the year must
        ' already be in step in that table.
        If (intYear Mod 2 = 0) Then
            strSpecificDayName = "SpecificDayEven"
        Else
            strSpecificDayName = "SpecificDayOdd"
        End If

        ' Each specific-day row holds separate date text for common and leap years. The column is
        ' picked to match intYear.
        Dim strDateFieldName As String = "CommonYear_Date"

        If Date.IsLeapYear(intYear) Then
            strDateFieldName = "LeapYear_Date"
        End If

        'remember term info in the parameters 
        objTermInfo.Year = intYear
        ' objTermInfo keeps the term now on show for use elsewhere on the form.
        objTermInfo.TermNo = intTermNo
        objTermInfo.StartDate = dtStartDate
        objTermInfo.EndDate = dtEndDate

        Dim ltTermDateRowsList As List(Of DataRow)

        ' The empty list is replaced by the rows between the term's start and end day-of-year.
        ltTermDateRowsList = New List(Of DataRow)

        'get dates table for term
        ltTermDateRowsList = objData.GetTermDdMmDateRowsFromSpecificDay(strSpecificDayName, intTermStartDayOfYear, intTermEndDayOfYear)

        ' A missing or empty row list is logged. The grid stays empty from the clearing at the
        ' top.
        If ltTermDateRowsList Is Nothing Then
            objMessage.DisplayAndLog("ShowTermTitleAndGridView() Data Error: Term Dates were not found in the " & strSpecificDayName & " table in DataSet.")
            Exit Sub
        End If

        If ltTermDateRowsList.Count < 1 Then
            objMessage.DisplayAndLog("ShowTermTitleAndGridView() Data Error: Term Dates were not found in the " & strSpecificDayName & " table in DataSet.")
            Exit Sub
        End If

        Dim ltWeekGridRowList As List(Of WeekGridData)
        ltWeekGridRowList = New List(Of WeekGridData)

        ' Grid columns 0 to 6 are Monday to Sunday.
        Dim intMaxDayOfWeek As Integer = 6

        Dim strEmptyCell As String = ""
        ' Declared with bounds 0 to 7, but only indexes 0 to 6 are filled.
        Dim strDateEachWeek(7) As String
        Dim intWeek_Day As Integer = 0
        Dim i As Integer
        Dim intMonDateIndex As Integer
        Dim intTotalDateIndex As Integer
        Dim blnStart As Boolean

        'save objects in WeekGridData
        'determine start position in gridview

        intMonDateIndex = dtStartDate.DayOfWeek - 1     'Sunday =0 in DayOfWeek

        ' DayOfWeek counts Sunday as 0, so subtracting 1 puts Monday at 0 and gives Sunday -1,
        ' which is moved to column 6. For example, a Wednesday start (DayOfWeek 3) gives column 2,
        ' so columns 0 and 1 stay blank.
        If intMonDateIndex < 0 Then
            intMonDateIndex = 6     'Sunday is set to 6 in gridview
        End If

        ' Highest usable index into the term rows. intWeek_Day counts the rows used so far.
        intTotalDateIndex = ltTermDateRowsList.Count - 1

        'add blank cells before the first term day in gridview
        For i = 0 To intMaxDayOfWeek Step 1

            ' The first week starts at the start column. If the term ends within that week, later
            ' columns are left blank.
            If i = intMonDateIndex Then
                strDateEachWeek(i) = ltTermDateRowsList(intWeek_Day)(strDateFieldName)
                intWeek_Day += 1
            ElseIf i > intMonDateIndex Then
                'check the end of date, if there is no date next, then fill the cell with empty char.
                If intWeek_Day > intTotalDateIndex Then
                    'add empty cell for other cells 
                    strDateEachWeek(i) = strEmptyCell
                Else
                    strDateEachWeek(i) = ltTermDateRowsList(intWeek_Day)(strDateFieldName)
                    intWeek_Day += 1
                End If
            Else
                'add empty cell for other cells 
                strDateEachWeek(i) = strEmptyCell
            End If
        Next

        'add a week
        ltWeekGridRowList.Add(New WeekGridData(strDateEachWeek(0), strDateEachWeek(1), strDateEachWeek(2), strDateEachWeek(3), strDateEachWeek(4), strDateEachWeek(5), strDateEachWeek(6)))

        '' if the current td is the last td, then stop adding date 
        If intWeek_Day <= intTotalDateIndex Then
            ' Each later week is filled Monday to Sunday, with blanks after the last date, and
            ' added when column 6 is reached. For example, 10 rows starting on a Wednesday give a
            ' first week of Wednesday to Sunday (5 rows) and a second week of Monday to Friday,
            ' with blank Saturday and Sunday.
            blnStart = True
            Do While blnStart
                For i = 0 To intMaxDayOfWeek Step 1
                    If intWeek_Day > intTotalDateIndex Then
                        strDateEachWeek(i) = strEmptyCell
                    Else
                        strDateEachWeek(i) = ltTermDateRowsList(intWeek_Day)(strDateFieldName)
                        intWeek_Day += 1
                    End If

                    If i = intMaxDayOfWeek Then
                        'add new row(week days) if this is the end of current week
                        ltWeekGridRowList.Add(New WeekGridData(strDateEachWeek(0), strDateEachWeek(1), strDateEachWeek(2), strDateEachWeek(3), strDateEachWeek(4), strDateEachWeek(5), strDateEachWeek(6)))

                        If intWeek_Day > intTotalDateIndex Then
                            blnStart = False
                        End If
                    End If
                Next
            Loop
        End If

        'refresh the grid view
        SetTermDataView(ltWeekGridRowList)

        'Highlight term dates whose Bell_Pointer is empty or less than 0
        intWeek_Day = 0
        ' intWeek_Day walks the same rows again, in the order they were laid out. Each non-empty
        ' cell therefore matches the next term row, but only while the grid keeps the bound order.
        For i = 0 To Me.MyDataGridViewSemester.RowCount - 1 Step 1

            'get each TD
            For intCell As Integer = 0 To 6 Step 1
                Dim strTodayMonthDay As String

                strTodayMonthDay = Me.MyDataGridViewSemester.Rows(i).Cells(intCell).Value

                If Not String.IsNullOrEmpty(strTodayMonthDay) Then

                    ' Columns 0 to 4 (weekdays) whose Bell_Pointer is DBNull or negative get
                    ' OrangeRed text. Weekend cells with a pointer of 0 or more get a white
                    ' background. Other cells keep their default style.
                    If IsDBNull(ltTermDateRowsList(intWeek_Day).Item("Bell_Pointer")) Then
                        If intCell < 5 Then
                            Me.MyDataGridViewSemester.Rows(i).Cells(intCell).Style.ForeColor = System.Drawing.Color.OrangeRed
                        End If
                    ElseIf (ltTermDateRowsList(intWeek_Day).Item("Bell_Pointer") < 0) Then
                        If intCell < 5 Then
                            Me.MyDataGridViewSemester.Rows(i).Cells(intCell).Style.ForeColor = System.Drawing.Color.OrangeRed
                        End If
                    ElseIf intCell > 4 Then
                        Me.MyDataGridViewSemester.Rows(i).Cells(intCell).Style.BackColor = System.Drawing.Color.White
                    End If
                    ' Only non-empty cells move the row index forward, which skips the blank cells
                    ' before and after the term.
                    intWeek_Day += 1
                End If

            Next

        Next

    End Sub

    ''' <summary>
    ''' Binds an empty list before the new week list, so the grid drops the previous rows before
    ''' showing the new ones.
    ''' </summary>
    Private Sub SetTermDataView(ByVal ltTermWeekList As List(Of WeekGridData))

        Me.MyDataGridViewSemester.DataSource = New List(Of WeekGridData)
        Me.MyDataGridViewSemester.DataSource = ltTermWeekList

    End Sub

    ''' <summary>
    ''' Rebuilds the Year tab for the selected year. If the year has no YearIndex row or no defined
    ''' terms, applying a template is disabled.
    ''' </summary>
    Private Sub InitialiseYearTab()
        ' A new TemplateInYear on each call drops any values stored for a previously selected
        ' year.
        Me.objTemplateInYear = New TemplateInYear
        Me.rdbtnThisYear.Text = "Year " & Today.Year
        Me.rdbtnNextYear.Text = "Year " & Today.Year + 1

        'check which year is selected 
        If rdbtnThisYear.Checked Then
            ' If neither year button is checked, this year is checked and used.
            objTemplateInYear.CurrentYear = Today.Year
        ElseIf rdbtnNextYear.Checked Then
            objTemplateInYear.CurrentYear = Today.Year + 1
        Else
            rdbtnThisYear.Checked = True
            objTemplateInYear.CurrentYear = Today.Year
        End If

        If Not rdbtnTemplateDay.Checked Then
            rdbtnTemplateDay.Checked = True
        End If

        'set the template day type
        objTemplateInYear.TemaplateType = 1 'fixed
        ' The Template Day button is always checked above, so this flag matches the UI.
        objTemplateInYear.IsTemplateDay = True

        If Me.ltYearTermInfoList Is Nothing Then
            Me.ltYearTermInfoList = New List(Of TermInfo)
        End If

        ' The selected year's YearIndex row supplies the record ID, the defined terms, the
        ' templated terms and the template name.
        Dim rowYearIndex As DataRow = objData.GetRowByFieldValue("YearIndex", "Year_No", objTemplateInYear.CurrentYear)

        ' Either failure resets the text boxes and the template list data source, and blocks
        ' template use.
        If IsDBNull(rowYearIndex) Or rowYearIndex Is Nothing Then
            'data row could not be found
            Me.ResetTextInYearTab()
            Me.lblSelectTemplete.Text = "Template cannot be applied without defined term(s)."
            Me.btnApplyYearTemplate.Enabled = False
            Me.lstboxYearTemplateList.Enabled = False

            Exit Sub
        End If

        'get the current year defined terms
        Me.objTemplateInYear.RecordID = rowYearIndex("ID")

        'check if terms are set. return if it is not
        If IsDBNull(rowYearIndex("Defined_Terms")) Then
            'defined terms are not set
            Me.ResetTextInYearTab()
            Me.lblSelectTemplete.Text = "Template cannot be applied without defined term(s)."
            Me.btnApplyYearTemplate.Enabled = False
            Me.lstboxYearTemplateList.Enabled = False
            Exit Sub

        ElseIf String.IsNullOrEmpty(rowYearIndex("Defined_Terms")) Then
            'defined terms are empty
            Me.ResetTextInYearTab()
            Me.lblSelectTemplete.Text = "Template cannot be applied without defined term(s)."
            Me.btnApplyYearTemplate.Enabled = False
            Me.lstboxYearTemplateList.Enabled = False
            Exit Sub
        End If

        ' Defined_Terms holds term numbers joined by underscores.
        Me.objTemplateInYear.DefinedTermNumbers = rowYearIndex("Defined_Terms")

        'copy it in objTemplateInYear and txtDefinedTerms
        Dim strTermList() As String = Split(Me.objTemplateInYear.DefinedTermNumbers, "_")
        ' The loop below stops at Length-2, so the last piece of the split is not listed. For
        ' example, "1_2_3_" splits into "1", "2", "3" and "" and shows as "Term 1, Term 2, Term
        ' 3". A single piece such as "1" shows as "Term 1".
        Dim strTermSet As String = ""
        strTermSet = "Term " & strTermList(0)

        If strTermList.Length > 1 Then
            For i As Integer = 1 To strTermList.Length - 2 Step 1
                strTermSet = strTermSet & ", Term " & strTermList(i)
            Next
        End If

        Me.txtDefinedTerms.Text = strTermSet
        Me.objTemplateInYear.DefinedTermNames = strTermSet
        ' Only reached once defined terms exist, so IsDefined means this year has at least one
        ' defined term.
        Me.objTemplateInYear.IsDefined = True

        'check if templated term is set in Year Tab
        If IsDBNull(rowYearIndex("Templated_Terms")) Then
            'data row is DBNull
            'the year has not been templated
            Me.txtTemplateApplied.Text = ""
            Me.txtTemplatedTerms.Text = ""

        ElseIf String.IsNullOrEmpty(rowYearIndex("Templated_Terms")) Then
            'data row has empty string
            'the year has not been templated
            Me.txtTemplateApplied.Text = ""
            Me.txtTemplatedTerms.Text = ""
        Else

            'copy it in objTemplateInYear and txtTemplatedTerms
            Me.objTemplateInYear.TemplatedTermNumbers = rowYearIndex("Templated_Terms")
            ' Templated_Terms is formatted the same way and uses the same Length-2 loop as
            ' Defined_Terms.
            Dim strCurrentYearTermList() As String = Split(rowYearIndex("Templated_Terms"), "_")
            Dim strTermSet_2 As String = ""
            strTermSet_2 = "Term " & strCurrentYearTermList(0)

            If strCurrentYearTermList.Length > 1 Then
                For i As Integer = 1 To strCurrentYearTermList.Length - 2 Step 1
                    strTermSet_2 = strTermSet_2 & ", Term " & strCurrentYearTermList(i)
                Next
            End If

            Me.txtTemplatedTerms.Text = strTermSet_2

            'check if templated term name is set in Year Tab
            If IsDBNull(rowYearIndex("Template_Name")) Then
                ' Templated terms without a template name count as a data error. The method exits
                ' before the template list is filled or enabled.
                Me.txtTemplatedTerms.Text = ""
                MsgBox("Error: Applied template name was not found in DataSet.")
                Trace.WriteLine("InitialiseYearTab(): Error: Applied template name was not found in DataSet.")
                Trace.Flush()
                Exit Sub
            Else
                objTemplateInYear.AppliedTemplateName = rowYearIndex("Template_Name")
            End If

            If Not String.IsNullOrEmpty(objTemplateInYear.AppliedTemplateName) Then
                txtTemplateApplied.Text = objTemplateInYear.AppliedTemplateName
            End If

        End If

        ' Reached when the year has defined terms, whether or not a template has been applied.
        Me.lblSelectTemplete.Text = "Select a template to apply to Year " & objTemplateInYear.CurrentYear & ":"

        'fill the template list
        Me.UpdateTemplateNameListOnYearTab()

        ' The list is enabled here, but btnApplyYearTemplate is not changed.
        Me.lstboxYearTemplateList.Enabled = True
        Me.lblApplyTemplateMessage.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the Year tab text boxes and unbinds the template list.
    ''' </summary>
    Private Sub ResetTextInYearTab()

        Me.txtDefinedTerms.Text = ""
        Me.txtTemplateApplied.Text = ""
        Me.txtTemplatedTerms.Text = ""
        Me.lstboxYearTemplateList.DataSource = Nothing

    End Sub

    ''' <summary>
    ''' The settings dialog is modal. It is disposed once closed, and ShowSystemSettings then
    ''' reloads the stored values. Any exception is logged instead of being raised to the form.
    ''' </summary>
    Private Sub btnManageSystemSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManageSystemSettings.Click
        Try
            'show popup window and receive system setting result after OK button 
            Me.objSetupSystem = New fclsSetupSystem
            objSetupSystem.ShowDialog()
            objSetupSystem.Dispose()

            ShowSystemSettings()
        Catch ex As Exception
            objMessage.DisplayAndLog("btnManageSystemSettings_Click() Exception: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the system settings and shows them. The Alarm and Drill tabs are rebuilt when the
    ''' alarm device type changed, as it does at start-up.
    ''' </summary>
    Private Sub ShowSystemSettings()
        Try
            'after system setup form is closed (hidden) 
            objData.RetrieveSystemData()     'reload system settings and relay port name
            ' Reached after RetrieveSystemData has reloaded objData.SystemData, so these values
            ' are the ones just saved.
            Me.chkboxMobileAlarmControl.Checked = objData.SystemData.SetMobileAlarm     'show Mobile Alarm Control setting

            'update bell device type 
            Dim strRelayPort As String
            strRelayPort = objData.SystemData.RelayPort     'update relay port name 

            ' The port names are compared without regard to case, and the text box is only
            ' rewritten when the name really differs.
            If strRelayPort.ToLower <> Me.txtboxPortName.Text.ToLower Then
                Me.txtboxPortName.Text = strRelayPort
            End If

            Dim intChangedBellDeviceType As Integer
            intChangedBellDeviceType = objData.SystemData.BellDeviceType      'update bell device type

            ' The label is only updated when the type changes. An unknown type is still stored in
            ' intBellDeviceType and is reported.
            If Me.intBellDeviceType <> intChangedBellDeviceType Then
                intBellDeviceType = intChangedBellDeviceType

                Select Case intBellDeviceType
                    Case 1
                        Me.txtBoxBellDeviceType.Text = "Electric Bell"
                    Case 2
                        Me.txtBoxBellDeviceType.Text = "Audio Speaker"
                    Case 3
                        Me.txtBoxBellDeviceType.Text = "Bell & Speaker"
                    Case Else
                        objMessage.DisplayAndLog("btnManageSystemSettings_Click() Error: Unknown bell device type: " & intBellDeviceType & vbCrLf & _
                                                 " The school bell will not work. Pleaes ask your system administrator to check the database.")
                End Select
            End If

            Dim intChangedAlarmDeviceType As Integer
            intChangedAlarmDeviceType = objData.SystemData.AlarmDeviceType

            If intAlarmDeviceType <> intChangedAlarmDeviceType Then

                intAlarmDeviceType = intChangedAlarmDeviceType

                Select Case intAlarmDeviceType
                    Case 1
                        ' Only type 1 (bell) turns on drill mode. Speaker and combined types turn
                        ' it off.
                        blnIsBellAlarmDrillMode = True
                        Me.txtboxAlarmDeviceType.Text = "Electric Bell"
                    Case 2
                        blnIsBellAlarmDrillMode = False
                        Me.txtboxAlarmDeviceType.Text = "Audio Speaker"
                    Case 3
                        blnIsBellAlarmDrillMode = False
                        Me.txtboxAlarmDeviceType.Text = "Bell & Speaker"
                    Case Else
                        objMessage.DisplayAndLog("btnManageSystemSettings_Click() Error: Unknown alarm device type: " & intAlarmDeviceType & vbCrLf & _
                                                 " The Alarm will not work. Pleaes ask your system administrator to check the database.")
                End Select

                ' The Alarm and Drill tabs are rebuilt only when the alarm type changed, including
                ' when it was an unknown value.
                InitialiseAlarmAndDrillTabs()

            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("ShowSystemSettings() Exception: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the day label, shows today's timetable and asks the bell controller to reload it, in
    ''' that order.
    ''' </summary>
    Private Sub UpdateTodaysTimetableAndRequestBellController()

        'update today's timetable
        Me.txtboxDay.Text = ""
        Me.ShowSpecificDayTimetable(Today)

        Me.RequestBellControllerToUpdateTimetable()

    End Sub

    ''' <summary>
    ''' Shows the term and holiday dialog, then refreshes what it reports as changed through the
    ''' clsDataSource flags. The semester grid is refreshed every time.
    ''' </summary>
    Private Sub btnManageSchoolSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnManageSchoolSettings.Click
        Try
            'show popup window 
            Me.objfclsSetupSchoolTermsAndHolidays = New fclsSetupSchoolTermsAndHolidays
            Me.objfclsSetupSchoolTermsAndHolidays.ShowDialog()
            Me.objfclsSetupSchoolTermsAndHolidays.Dispose()

            ' Today's timetable is reloaded only when btnToday is disabled.
            If clsDataSource.TodaysTimetableIsChanged Then
                If Me.btnToday.Enabled = False Then
                    Me.UpdateTodaysTimetableAndRequestBellController()
                End If
            End If

            If clsDataSource.TermIsChanged Then
                'get the year's term information
                If Me.ltYearTermInfoList Is Nothing Then
                    Me.ltYearTermInfoList = New List(Of TermInfo)
                End If

                ' Terms are reloaded for intCurrentYear. The total is then the highest TermNo, as
                ' in InitialiseSemesterTab.
                Me.ltYearTermInfoList = objData.GetTermInfoList(intCurrentYear)

                If ltYearTermInfoList Is Nothing Then
                    Me.intCurrentYearTermTotal = 0
                    Me.btnTermLeftArrow.Enabled = False
                    Me.btnTermRightArrow.Enabled = False

                ElseIf ltYearTermInfoList.Count < 1 Then
                    Me.intCurrentYearTermTotal = 0
                    Me.btnTermLeftArrow.Enabled = False
                    Me.btnTermRightArrow.Enabled = False
                Else
                    'check the total terms in a year 
                    Me.intCurrentYearTermTotal = ltYearTermInfoList(0).TermNo

                    For i As Integer = 1 To ltYearTermInfoList.Count - 1
                        If Me.intCurrentYearTermTotal < ltYearTermInfoList(i).TermNo Then
                            Me.intCurrentYearTermTotal = ltYearTermInfoList(i).TermNo
                        End If
                    Next

                    ' The right arrow needs more than one term. blnCurrentYearIsDefined is set
                    ' True in both branches.
                    If Me.intCurrentYearTermTotal > 1 Then
                        Me.btnTermRightArrow.Enabled = True
                        Me.blnCurrentYearIsDefined = True
                    Else
                        Me.btnTermRightArrow.Enabled = False
                        Me.blnCurrentYearIsDefined = True
                    End If
                End If

                'update Year Tab
                Me.InitialiseYearTab()
            End If

            ' Runs whether or not any flag was set.
            Me.RefreshSemesterGridView()


        Catch ex As Exception
            objMessage.DisplayAndLog("btnManageSchoolSettings_Click() Exception: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' If CheckAndProcessDayBell returns False, the picked date's timetable is not shown.
    ''' </summary>
    Private Sub MonthCalendar_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        If Not CheckAndProcessDayBell() Then
            Exit Sub
        End If

        Me.ShowSpecificDayTimetable(Me.MonthCalendar.SelectionStart)

    End Sub

    ''' <summary>
    ''' Sets the month and year shortcut buttons for the month now shown. Years other than this one,
    ''' next one or the previous one leave the year buttons unchanged.
    ''' </summary>
    Private Sub MonthCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateChanged
        If Today.Month = e.Start.Month Then
            Me.btnThisMonth.Enabled = False
        Else
            Me.btnThisMonth.Enabled = True
        End If

        ' intThisYear is refreshed from Today on each call, so the comparisons below follow the
        ' clock.
        Me.intThisYear = Today.Year
        If e.Start.Year = Today.Year Then
            Me.btnThisYear.Enabled = False
            Me.btnNextYear.Enabled = True
        ElseIf e.Start.Year = Me.intThisYear + 1 Then
            Me.btnThisYear.Enabled = True
            Me.btnNextYear.Enabled = False
        ElseIf e.Start.Year = Me.intThisYear - 1 Then
            Me.btnThisYear.Enabled = True
            Me.btnNextYear.Enabled = True
        End If

    End Sub

    Private Sub MyDataGridViewSemester_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDataGridViewSemester.CellClick

        ' A negative column index is the row-header area, which has no date.
        If e.ColumnIndex < 0 Then
            'do nothing if user clicks a column header
            Exit Sub
        End If

        ''remove a highligh from previous selection 
        Me.rwcolHightlightedTermRows = Nothing

        If e.RowIndex >= 0 Then

            ' Blank cells before or after the term are ignored.
            If Not String.IsNullOrEmpty(Me.MyDataGridViewSemester.CurrentCell.Value.ToString) Then
                Dim dtTermDate As Date

                If Not CheckAndProcessDayBell() Then
                    Exit Sub
                End If

                Dim strDayValue As String = Me.MyDataGridViewSemester.CurrentCell.Value.ToString
                ' The cell text is joined with "/" and intCurrentYear, then parsed by CDate using
                ' the current culture. The date shown therefore always uses intCurrentYear,
                ' whichever year the grid is showing.
                dtTermDate = CDate(strDayValue & "/" & intCurrentYear)

                Me.ShowSpecificDayTimetable(dtTermDate)
            End If

        End If

    End Sub

End Class
