Imports iBell_Plus_Lib
Partial Public Class fclsSetupSchoolTermsAndHolidays
  Private objData As clsDataSource
  Private ltTermInfoList As List(Of TermInfo)
  Private ltHolidayInfoList As List(Of HolidayInfo)
  Private objTermUnderChange As TermUnderChange
  Private objHolidayUnderChange As HolidayUnderChange
  Private ltTermGridData As List(Of TermGridData)
  Private objBackupDeletedTermRow As IndexObjectBackup
  Private ltHolidayGridData As List(Of HolidayGridData)
  Private ltDeletedHolidayGridData As List(Of HolidayGridData)
  Private intThisYear As Integer
  Private intCurrentTermYear As Integer
  Private intCurrentHolidayYear As Integer
  Private dtThisNewYearDay As Date
  Private dtThisYearLastDay As Date
  Private dtNextNewYearDay As Date
  Private dtNextYearLastDay As Date
  Private dtCurrentNewYearDay As Date
  Private dtCurrentYearLastDay As Date
  Private intTermMonth As Integer
  Private intTermeTotalDifference As Integer
  Private blnTermTotalChanged As Boolean
  Private blnTermTotalNumFirstClick As Boolean
  Private ltTermNameDropDownList As List(Of String)
  Private blnTermStartDateClicked As Boolean
  Private blnTermEndDateClicked As Boolean
  Private intHolidayTotal As Integer = 0 'No previous holidays
  Private intMaxDateNo As Integer
  Private intHolidayMonth As Integer
  Private blnThisSchoolYearChecked As Boolean = False
  Private blnNextSchoolYearChecked As Boolean = False
  Private blnTermSaved As Boolean
  Private blnHolidaySaved As Boolean
  Private blnIsDate As Boolean
  Private blnFirstCall As Boolean = True
  Private blnTermTotalInitialised As Boolean
  ''' <summary>
  ''' Results of the holiday checks. Error means the holiday is missing or the user declined.
  ''' Duplicate means the user refused to rename a same-date holiday. Rename means the same-date
  ''' holiday takes the new name.
  ''' </summary>
  Private Const intHolidayOK As Integer = 0
  Private Const intHolidayError As Integer = 1
  Private Const intHolidayDuplicate As Integer = 2
  Private Const intHolidayRename As Integer = 3

  Public Sub New()
    InitializeComponent()
    AddHandler Me.Load, AddressOf fclsSetupSchoolTermsAndHolidays_Load
  End Sub

  ''' <summary>
  ''' Opens on this year's terms and holidays, with nothing changed yet.
  ''' </summary>
  Private Sub fclsSetupSchoolTermsAndHolidays_Load(ByVal sender As Object, ByVal e As EventArgs)
    objData = New clsDataSource
    intThisYear = Today.Year
    objTermUnderChange = New TermUnderChange
    objHolidayUnderChange = New HolidayUnderChange
    blnTermSaved = True
    blnHolidaySaved = True
    Call SetupTermNameDropDownList()
    rdbtnThisSchoolYear.Checked = True
    intCurrentTermYear = intThisYear
    Call InitialiseTermControls(intThisYear)
    rdbtnHolidayThisYear.Checked = True
    intCurrentHolidayYear = intThisYear
    Call InitialiseHolidayControls(intThisYear)
  End Sub

  ''' <summary>
  ''' Set-but-unsaved changes are offered for saving before plainly unsaved ones. Answering No
  ''' resets the change tracker.
  ''' </summary>
  Private Sub fclsSetupSchoolTermsAndHolidays_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    CheckAndProcessSettledTerm()
    CheckAndProcessUnsavedTerm()
    CheckAndProcessSettledHoliday()
    CheckAndProcessUnsavedHoliday()
  End Sub

  Private Sub DisableAllTermButtons()
    btnSetOneTerm.Enabled = False
    btnUndoTermDeletion.Enabled = False
    btnCancelTermChanges.Enabled = False
    btnSaveTerms.Enabled = False
  End Sub

  Private Sub DisableStartEndDatePickers()
    dtPickerTermStartDate.Enabled = False
    dtPickerTermEndDate.Enabled = False
  End Sub

  Private Sub EnableStartEndDatePickers()
    dtPickerTermStartDate.Enabled = True
    dtPickerTermEndDate.Enabled = True
  End Sub

  Private Sub InitialiseTermControls(ByVal intYear As Integer)
    lblSchoolYear.Text = "in Year " & intYear
    Call SetupTermGridView(intYear)
    Call SetupTermCalendarRange(intYear)
    Call SetTermNameAndDates(0)
    Call DisableAllTermButtons()
    Call DisableStartEndDatePickers()
    Call dgvTermGridData.ClearSelection()
  End Sub

  Private Sub SetupTermNameDropDownList()
    ltTermNameDropDownList = New List(Of String)
    ' Index 0 is a placeholder. Its text "Select or type." is compared throughout this form as the
    ' "no term chosen" value, so it must be changed everywhere together.
    ltTermNameDropDownList.Add("Select or type.") 'default item for Term dropdown list
    Dim intIndexNo As Integer
    For intIndexNo = gcintMinTermTotal To gcintMaxTermTotal
      ltTermNameDropDownList.Add(CStr(intIndexNo)) '1 to 12 need to be converted to String
    Next
    cmboxTermNumberList.DataSource = ltTermNameDropDownList
  End Sub

  Private Sub DisableAllHolidayButtons()
    btnSetOneHoliday.Enabled = False
    btnUndoOneHolidayChange.Enabled = False
    btnDeleteHoliday.Enabled = False
    btnCancelHolidayDeletion.Enabled = False
    btnSaveHolidays.Enabled = False
  End Sub

  Private Sub InitialiseHolidayControls(ByVal intYear As Integer)
    Call SetupHolidayCalendarRange(intYear)
    If ltHolidayGridData Is Nothing Then ltHolidayGridData = New List(Of HolidayGridData)
    If ltHolidayGridData Is Nothing Then ltHolidayGridData = New List(Of HolidayGridData)
    Call SetupHolidayGridView()
    If intYear = 9000 Then
      lblHoidayYear.Text = "in every year"
      lblHolidayDate.Text = "Yearly Date:"
    Else
      lblHoidayYear.Text = "in Year " & intYear
      lblHolidayDate.Text = "Holiday Date:"
    End If
    txtboxHolidayName.Text = ""
    Call dgvHolidayGridData.ClearSelection()
    Call DisableAllHolidayButtons()
    blnHolidaySaved = True
    objHolidayUnderChange.IsSettled = False
  End Sub

  Private Function CheckAndProcessSettledTerm() As Boolean
    ' Settled is set once a term change has been accepted with OK. If saving fails, the radio
    ' button for the year being edited is checked again.
    If objTermUnderChange.Settled Then
      If MessageBox.Show("Would you like to save term changes?", "Confirm saving term changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        If Not ProcessAndSaveTermInfo() Then
          If intCurrentTermYear = intThisYear Then
            rdbtnThisSchoolYear.Checked = True
          Else
            rdbtnNextSchoolYear.Checked = True
          End If
          Return False
        End If
      End If
      objTermUnderChange = New TermUnderChange 'reset objTermUnderChange
    End If
    Return True
  End Function
  Private Function CheckAndProcessUnsavedTerm() As Boolean
    If Not blnTermSaved Then
      If MessageBox.Show("Would you like to save Term?", "Confirm saving Term changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        If Not ProcessAndSaveTermInfo() Then
          Return False
        End If
      Else
        ' Answering No leaves the flag unset, so switching years asks again.
        blnTermSaved = False 'to make sure it will pick up next year in one step.
        objTermUnderChange = New TermUnderChange
      End If
    End If
    Return True
  End Function

  Private Sub SetupHolidayGridView()
    ' Binding an empty list first forces the grid to rebind. Assigning the same List instance
    ' again would not refresh it, because List(Of T) raises no change notifications.
    dgvHolidayGridData.DataSource = New List(Of HolidayGridData)
    ltHolidayGridData = GetHolidayGridInSortedDatesList(intCurrentHolidayYear)
    If Not ltHolidayGridData Is Nothing Then
      dgvHolidayGridData.DataSource = ltHolidayGridData
    End If
    ' Columns are generated again on each rebinding, so the widths are reapplied every time.
    dgvHolidayGridData.Columns(0).Width = 165
    dgvHolidayGridData.Columns(1).Width = 82

    If dgvHolidayGridData.RowCount > 0 Then
      dgvHolidayGridData.Enabled = True
    Else
      dgvHolidayGridData.Enabled = False
    End If
    dgvHolidayGridData.ClearSelection()
  End Sub

  Private Sub RefreshHolidayGridView()
    Try
      ' A fresh empty list is bound before ltHolidayGridData so that in-place edits to the same
      ' list instance show up.
      dgvHolidayGridData.DataSource = New List(Of HolidayGridData)
      If Not ltHolidayGridData Is Nothing Then
        dgvHolidayGridData.DataSource = ltHolidayGridData
      End If
      dgvHolidayGridData.Refresh()
      dgvHolidayGridData.Columns(0).Width = 165
      dgvHolidayGridData.Columns(1).Width = 82

      If dgvHolidayGridData.RowCount > 0 Then
        dgvHolidayGridData.Enabled = True
      Else
        dgvHolidayGridData.Enabled = False
      End If
      dgvHolidayGridData.ClearSelection()
    Catch ex As Exception
      mdl_Globals.objMessage.DisplayAndLog("RefreshHolidayGridView() Exception: " & ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Returns Nothing when the store has no list or no holidays for the year, so callers must check
  ''' for Nothing rather than for an empty list.
  ''' </summary>
  Private Function GetHolidayGridInSortedDatesList(ByVal intYear As Integer) As List(Of HolidayGridData)
    GetHolidayGridInSortedDatesList = Nothing
    Dim ltHolidayInfoList_temp As List(Of HolidayInfo)
    ltHolidayInfoList_temp = objData.GetHolidayOfSortedDatesList(intYear)
    ' Only the year on screen replaces ltHolidayInfoList. Look-ups for other years, such as the
    ' every-year check and the duplicate removal, leave it untouched.
    If intCurrentHolidayYear = intYear Then
      ltHolidayInfoList = ltHolidayInfoList_temp 'available for other class variables from other functions
    End If
    If ltHolidayInfoList_temp Is Nothing Then Exit Function
    If ltHolidayInfoList_temp.Count < 1 Then Exit Function
    GetHolidayGridInSortedDatesList = New List(Of HolidayGridData)
    'Convert HolidayInfoList to String for each year's holiday data
    Dim intIndexNo As Integer
    For intIndexNo = 0 To ltHolidayInfoList_temp.Count - 1
      ' Items arrive in the store's date order, so inserting at each index keeps that order.
      GetHolidayGridInSortedDatesList.Insert(intIndexNo, New HolidayGridData(ltHolidayInfoList_temp(intIndexNo).Name, ltHolidayInfoList_temp(intIndexNo).Day))
    Next
  End Function

  Private Sub SetupTermGridView(ByVal intYear As Integer)
    dgvTermGridData.DataSource = New List(Of TermGridData)
    ltTermGridData = GetTermList(intYear) 'get term info list
    If Not ltTermGridData Is Nothing Then
      dgvTermGridData.DataSource = ltTermGridData
    End If
    dgvTermGridData.Columns(0).Width = 60
    dgvTermGridData.Columns(1).Width = 85
    dgvTermGridData.Columns(2).Width = 85
  End Sub

  ''' <summary>
  ''' Replaces ltTermInfoList with the store's terms for the year. Returns Nothing when there are
  ''' none.
  ''' </summary>
  Private Function GetTermList(ByVal intYear As Integer) As List(Of TermGridData)
    GetTermList = Nothing

    If ltTermInfoList Is Nothing Then ltTermInfoList = New List(Of TermInfo)
    ltTermInfoList = objData.GetTermInfoList(intYear)

    If ltTermInfoList Is Nothing Then Exit Function
    Dim objTermInfo As New TermInfo
    If ltTermInfoList.Count > 0 Then
      GetTermList = New List(Of TermGridData)
      Dim intIndexNo As Integer
      For intIndexNo = 0 To ltTermInfoList.Count - 1
        objTermInfo = ltTermInfoList(intIndexNo)
        GetTermList.Add(New TermGridData(objTermInfo.TermNo, objTermInfo.StartDate, objTermInfo.EndDate)) 'convert TermInfo to DataGridData
      Next
    End If
  End Function

  Private Sub rdbtnThisSchoolYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnThisSchoolYear.Click
    ' The prompt appears only when the grid holds terms. If saving fails, the other year's radio
    ' button is checked again and the switch is abandoned.
    If Not blnTermSaved And Not ltTermGridData Is Nothing Then
      If ltTermGridData.Count > 0 Then
        If MessageBox.Show("Would you like to save the terms in year: " & intCurrentTermYear & "?", "Confirm Saving Terms", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          If ltTermGridData.Count < 1 And ltTermInfoList Is Nothing Then
            btnSaveTerms.Enabled = False
            Exit Sub
          End If
          If ProcessAndSaveTermInfo() Then
            blnTermSaved = True
            btnSaveTerms.Enabled = False
            cmboxTermNumberList.Text = "Select or type."
            dgvTermGridData.ClearSelection()
          Else
            btnSaveTerms.Enabled = True
            rdbtnThisSchoolYear.Checked = False
            rdbtnNextSchoolYear.Checked = True
            Exit Sub
          End If
        End If
      End If
    End If
    ' "This school year" is the calendar year of today's date.
    Dim intNewYear As Integer = Today.Year
    intCurrentTermYear = intNewYear
    Call InitialiseTermControls(intNewYear)
  End Sub

  Private Sub rdbtnNextSchoolYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnNextSchoolYear.Click
    If Not blnTermSaved And Not ltTermGridData Is Nothing Then
      If ltTermGridData.Count > 0 Then
        If MessageBox.Show("Would you like to save the terms in year: " & intCurrentTermYear & "?", "Confirm Saving Terms", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          If ltTermGridData.Count < 1 And ltTermInfoList Is Nothing Then
            btnSaveTerms.Enabled = False
            Exit Sub
          End If
          If ProcessAndSaveTermInfo() Then
            blnTermSaved = True
            btnSaveTerms.Enabled = False
            cmboxTermNumberList.Text = "Select or type."
            dgvTermGridData.ClearSelection()
          Else
            btnSaveTerms.Enabled = True
            rdbtnThisSchoolYear.Checked = True
            rdbtnNextSchoolYear.Checked = False
            Exit Sub
          End If
        End If
      End If
    End If
    ' "Next school year" is the calendar year after today's.
    Dim intNewYear As Integer = Today.Year + 1
    intCurrentTermYear = intNewYear
    Call InitialiseTermControls(intNewYear)
  End Sub

  Private Sub SetupTermCalendarRange(ByVal intYear As Integer)
    intCurrentTermYear = intYear

    ' MinDate is first dropped to two years back so the MaxDate assignment can never fall below
    ' the old MinDate. DateTimePicker rejects a MaxDate earlier than MinDate. For example,
    ' switching from next year back to this year would otherwise set MaxDate to 31/12 of this year
    ' while MinDate is still 1/1 of next year. MinDate is raised to 1/1 of the chosen year only
    ' after MaxDate is in place.
    dtPickerTermStartDate.MinDate = New DateTime(Today.Year - 2, 1, 1)
    dtPickerTermStartDate.MaxDate = New DateTime(intYear, 12, 31)
    dtPickerTermStartDate.MinDate = New DateTime(intYear, 1, 1)

    ' For the current year the pickers start on today. For next year they start on 1 January.
    If intYear = intThisYear Then
      dtPickerTermStartDate.Value = Today.Date
    Else
      dtPickerTermStartDate.Value = dtPickerTermStartDate.MinDate
    End If

    dtPickerTermEndDate.MinDate = New DateTime(Today.Year - 2, 1, 1)
    dtPickerTermEndDate.MaxDate = New DateTime(intYear, 12, 31)
    dtPickerTermEndDate.MinDate = New DateTime(intYear, 1, 1)

    If intYear = intThisYear Then
      dtPickerTermEndDate.Value = Today.Date
    Else
      dtPickerTermEndDate.Value = dtPickerTermEndDate.MinDate
    End If
    btnSetOneTerm.Enabled = False
  End Sub

  ''' <summary>
  ''' A term number below 1 clears the selection and resets both pickers. Any other number shows
  ''' that term's dates, or marks it as new.
  ''' </summary>
  Private Sub SetTermNameAndDates(ByVal intTermNo As Integer)
    objTermUnderChange.UnderChangeTerm = New TermGridData
    If intTermNo < 1 Then
      cmboxTermNumberList.Text = "Select or type."
      If intCurrentTermYear <> Today.Year Then
        dtPickerTermStartDate.Text = New DateTime(intCurrentTermYear, 1, 1)
        dtPickerTermEndDate.Text = New DateTime(intCurrentTermYear, 1, 1)
      Else
        dtPickerTermStartDate.Text = Today.ToShortDateString
        dtPickerTermEndDate.Text = Today.ToShortDateString()
      End If
    Else
      cmboxTermNumberList.Text = intTermNo
      Call ShowTermStartAndEnd(intTermNo) 'in case the term No is found in the ltTermGridData
    End If

    btnSetOneTerm.Enabled = False 'show nothing is changed yet.
  End Sub

  Private Sub RefreshTermListView(ByVal intYear As Integer)
    ltTermGridData = GetTermList(intYear)
    dgvTermGridData.DataSource = New List(Of TermGridData)
    If Not ltTermGridData Is Nothing Then
      dgvTermGridData.DataSource = ltTermGridData
    End If
    dgvTermGridData.Columns(0).Width = 60
    dgvTermGridData.Columns(1).Width = 85
    dgvTermGridData.Columns(2).Width = 85
  End Sub

  Private Sub UpdateTermGridView(ByVal ltTermGridData As List(Of TermGridData))
    dgvTermGridData.DataSource = New List(Of TermGridData)
    If Not ltTermGridData Is Nothing Then
      dgvTermGridData.DataSource = ltTermGridData
    End If
    dgvTermGridData.Columns(0).Width = 60
    dgvTermGridData.Columns(1).Width = 85
    dgvTermGridData.Columns(2).Width = 85

    If dgvTermGridData.RowCount > 0 Then
      dgvTermGridData.Enabled = True
    Else
      dgvTermGridData.Enabled = False
    End If
  End Sub

  Private Sub ShowTermStartAndEnd(ByVal intTermNo As Integer)
    Dim blnFound As Boolean = False
    If Not ltTermGridData Is Nothing Then
      Dim intCount As Integer = ltTermGridData.Count
      If intCount > 0 Then
        Dim intIndexNo As Integer = 0
        For intIndexNo = 0 To intCount - 1
          ' Only the first row with this term number is used. Its row index is remembered for
          ' later edits.
          If intTermNo = ltTermGridData(intIndexNo).Term Then
            objTermUnderChange.UnderChangeTerm = ltTermGridData(intIndexNo)
            objTermUnderChange.RowIndex = intIndexNo
            dtPickerTermStartDate.Value = ltTermGridData(intIndexNo).Starting 'it previously existed, show start and end dates in date pickers for users to change if they want to.
            dtPickerTermEndDate.Value = ltTermGridData(intIndexNo).Ending
            dgvTermGridData.ClearSelection()
            dgvTermGridData(0, intIndexNo).Selected = True
            blnFound = True
            Exit For
          End If
        Next
      End If
    End If
    ' If no row matches, the number is treated as a new term starting and ending on today, or on 1
    ' January for next year.
    If Not blnFound Then
      If intCurrentTermYear = Today.Year Then
        dtPickerTermStartDate.Value = Today.Date
        dtPickerTermEndDate.Value = Today.Date

        objTermUnderChange.UnderChangeTermStart = Today.Date
        objTermUnderChange.UnderChangeTermEnd = Today.Date
      Else
        dtPickerTermStartDate.Value = New DateTime(intCurrentTermYear, 1, 1)
        dtPickerTermEndDate.Value = New DateTime(intCurrentTermYear, 1, 1)
        objTermUnderChange.UnderChangeTermStart = New DateTime(intCurrentTermYear, 1, 1)
        objTermUnderChange.UnderChangeTermEnd = New DateTime(intCurrentTermYear, 1, 1)
      End If

      objTermUnderChange.IsNewTerm = True
      objTermUnderChange.UnderChangeTermNo = intTermNo
      dgvTermGridData.ClearSelection()
    End If

    btnSetOneTerm.Enabled = False 'show nothing is changed yet.
  End Sub

  Private Sub dtPickerTermStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtPickerTermStartDate.ValueChanged
    If Not String.IsNullOrEmpty(cmboxTermNumberList.Text) AndAlso cmboxTermNumberList.Text <> "Select or type." Then 'an term number is selected, so it is possible the term is in ltTermGridData
      btnSetOneTerm.Enabled = True
    Else
      btnSetOneTerm.Enabled = False
    End If
    btnDeleteTerm.Enabled = False
  End Sub

  Private Sub dtPickerTermEndDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtPickerTermEndDate.ValueChanged
    If Not String.IsNullOrEmpty(cmboxTermNumberList.Text) AndAlso cmboxTermNumberList.Text <> "Select or type." Then 'an term number is selected, so it is possible the term is in ltTermGridData
      btnSetOneTerm.Enabled = True
    Else
      btnSetOneTerm.Enabled = False
    End If
    btnDeleteTerm.Enabled = False
  End Sub

  Private Sub btnSetOneTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetOneTerm.Click
    If Not String.IsNullOrEmpty(cmboxTermNumberList.Text) AndAlso cmboxTermNumberList.Text <> "Select or type." Then
      If SetOneTermChange() Then
        objTermUnderChange.Settled = True
        dgvTermGridData.ClearSelection()
      End If
    End If
  End Sub

  Private Function SetOneTermChange() As Boolean
    SetOneTermChange = False

    Dim dtNewTermStartDate As Date = Me.dtPickerTermStartDate.Value
    Dim dtNewTermEndDate As Date = Me.dtPickerTermEndDate.Value

    'Check the validity of dates
    If dtNewTermStartDate >= dtNewTermEndDate Then
      btnSetOneTerm.Enabled = False
      MsgBox("Invalid dates: the term ending date is the same as or earlier than the term starting date.", MsgBoxStyle.OkOnly)
      Exit Function
    End If

    Dim intThisTermNo As Integer = 0 'new term number
    Dim dtTermStart As Date
    Dim dtTermEnd As Date

    If String.IsNullOrEmpty(cmboxTermNumberList.Text) Or cmboxTermNumberList.Text = "Select or type." Then
      Exit Function
    End If

    ' The text is converted implicitly to Integer. This relies on KeyPress allowing only digits
    ' and TextChanged keeping the value between 1 and 12.
    intThisTermNo = cmboxTermNumberList.Text

    objTermUnderChange.UnderChangeTermNo = cmboxTermNumberList.Text

    If ltTermGridData Is Nothing Then ltTermGridData = New List(Of TermGridData)

    Dim blnEditMode As Boolean = False
    Dim intEditTermIndex As Integer = 0
    Dim intIndexNo As Integer = 0
    ' The checks assume ltTermGridData is in ascending term order. Every lower-numbered term must
    ' end before the new start. The first higher-numbered term must start after the new end, and
    ' nothing beyond it is checked. Example: with term 1 from 1/2 to 10/4 and term 3 from 1/7 to
    ' 20/9, a new term 2 from 20/4 to 25/6 passes, while a start of 5/4 is rejected.
    If ltTermGridData.Count > 0 Then
      For intIndexNo = 0 To ltTermGridData.Count - 1
        If intThisTermNo > ltTermGridData(intIndexNo).Term Then 'new term number, but not matching the last one.
          dtTermEnd = ltTermGridData(intIndexNo).Ending
          If dtNewTermStartDate <= dtTermEnd Then
            MsgBox("Invalid term starting date: the starting date is the same as or earlier than the ending date of previous term.", MsgBoxStyle.OkOnly)
            btnSetOneTerm.Enabled = False
            SetOneTermChange = False
            Me.dtPickerTermStartDate.Focus()
            Exit Function
          End If
        ElseIf intThisTermNo < ltTermGridData(intIndexNo).Term Then
          dtTermStart = ltTermGridData(intIndexNo).Starting
          'no checking of terms or dates after the one being changed
          If dtNewTermEndDate >= dtTermStart Then
            MsgBox("Invalid term ending date: the ending date is the same as or later than the starting date of next term.", MsgBoxStyle.OkOnly)
            btnSetOneTerm.Enabled = False
            SetOneTermChange = False
            Exit Function
          End If
          Exit For
        ElseIf intThisTermNo = ltTermGridData(intIndexNo).Term Then
          blnEditMode = True

          If intIndexNo > 0 Then
            'check with previous
            dtTermEnd = ltTermGridData(intIndexNo - 1).Ending
            If dtNewTermStartDate <= dtTermEnd Then
              MsgBox("Invalid term starting date: the starting date is the same as or earlier than the ending date of previous term.", MsgBoxStyle.OkOnly)
              btnSetOneTerm.Enabled = False
              SetOneTermChange = False
              Me.dtPickerTermStartDate.Focus()
              Exit Function
            End If
          End If

          If ltTermGridData.Count - 1 > intIndexNo Then
            'check with next
            dtTermStart = ltTermGridData(intIndexNo + 1).Starting
            If dtNewTermEndDate >= dtTermStart Then
              MsgBox("Invalid term ending date: the ending date is the same as or later than the starting date of next term.", MsgBoxStyle.OkOnly)
              btnSetOneTerm.Enabled = False
              SetOneTermChange = False
              Exit Function
            End If
          End If
          intEditTermIndex = intIndexNo
          Exit For
        End If
      Next
      'updating the term grid view

      If blnEditMode Then
        ' Inserting at the same index and then removing the next element replaces the term in
        ' place, so its position in the list is kept.
        ltTermGridData.Insert(intEditTermIndex, New TermGridData(intThisTermNo, dtNewTermStartDate, dtNewTermEndDate))
        ltTermGridData.Remove(ltTermGridData(intEditTermIndex + 1)) 'Remove old term info for this term 
        SetOneTermChange = True
        objTermUnderChange.Settled = True

      Else 'add dtNewTermStartEnd to ltTermGridData
        ' When the For loop runs to completion, intIndexNo ends at Count, so no higher term number
        ' was found and the term is appended. After an Exit For it holds the index of the first
        ' higher term, and inserting there keeps the list ordered by term number.
        If intIndexNo > ltTermGridData.Count - 1 Then
          ltTermGridData.Add(New TermGridData(intThisTermNo, dtNewTermStartDate, dtNewTermEndDate))
          objTermUnderChange.RowIndex = ltTermGridData.Count - 1
        Else
          ltTermGridData.Insert(intIndexNo, New TermGridData(intThisTermNo, dtNewTermStartDate, dtNewTermEndDate))
          objTermUnderChange.RowIndex = intIndexNo
        End If
        objTermUnderChange.IsNewTerm = True
        objTermUnderChange.Settled = True
        SetOneTermChange = True
      End If
    Else 'first term set
      ltTermGridData.Add(New TermGridData(intThisTermNo, dtNewTermStartDate, dtNewTermEndDate))
      objTermUnderChange.RowIndex = ltTermGridData.Count - 1
      objTermUnderChange.IsNewTerm = True
      objTermUnderChange.Settled = True
      SetOneTermChange = True
    End If

    UpdateTermGridView(ltTermGridData)
    btnSetOneTerm.Enabled = False 'done the change to this term
    btnDeleteTerm.Enabled = False
    btnCancelTermChanges.Enabled = True
    btnSaveTerms.Enabled = True

    blnTermSaved = False
    Return SetOneTermChange
  End Function

  Private Sub txtboxHolidayName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxHolidayName.KeyPress
    ' Letters, digits, punctuation, space and backspace are the only keys accepted.
    If Not (Char.IsLetterOrDigit(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or e.KeyChar = ControlChars.Back Or e.KeyChar = " ") Then 'space
      Call Beep()
      e.Handled = True
    End If
  End Sub

  Private Sub btnSetOneHoliday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetOneHoliday.Click
    'check not empty name input
    Dim strHolidayName As String = txtboxHolidayName.Text.TrimEnd()
    If String.IsNullOrEmpty(strHolidayName) Then
      MsgBox("The holiday name is empty. Please input a name.", MsgBoxStyle.OkOnly)
      Exit Sub
    End If

    ' The round trip through the short date string drops the picker's time of day. The comparison
    ' with Today.Date and the later date matches then work on whole days.
    Dim dtDate As Date = dtpckrHolidayDate.Value.ToString("d")
    If rdbtnHolidayThisYear.Checked Then 'only to check if this year's date is earlier than today. Next year's date does not need to be checked.
      If dtDate < Today.Date Then
        MsgBox("The holiday date is invalid, which is earlier than today.", MsgBoxStyle.OkOnly)
        Exit Sub
      End If
    End If
    dgvHolidayGridData.ClearSelection()
    btnUndoOneHolidayChange.Focus()

    ' State 2 is set when an existing row is clicked for editing and is kept here, so the change
    ' replaces that row. Any other state starts a new add with State 1.
    If Not objHolidayUnderChange.State = gcintUpdate Then 'change address of object to show a new change is underway
      objHolidayUnderChange = New HolidayUnderChange
      objHolidayUnderChange.State = gcintNew
    End If

    'Check if the holiday to be added is identical with any others in ltHolidayIndividualYear?
    Dim objHoliday As New HolidayGridData(strHolidayName, dtDate) 'for the purpose of checking identical cases only
    Dim intNameDateAdded As Integer = CheckHolidayNameAndDate(objHoliday)
    ' The add stops here on an error or a refused rename.
    If intNameDateAdded = intHolidayError Or intNameDateAdded = intHolidayDuplicate Then Exit Sub
    'need checking if intCurrentHolidayYear <> 9000 as year 9000's every year holiday will be checked once saved
    Dim intEveryYearAdded As Integer
    ' Every-year holidays are not compared with the every-year list here. They are compared with
    ' this and next year's lists after saving.
    If rdbtnHolidayEveryYear.Checked = False Then
      intEveryYearAdded = CInt(CheckHolidayAgainstEveryYearList)
      If intEveryYearAdded = intHolidayError Or intEveryYearAdded = intHolidayDuplicate Then Exit Sub
    End If
    Dim blnRename As Boolean = False
    ' A rename replaces the existing same-date row instead of inserting a second row for that
    ' date.
    If intNameDateAdded = intHolidayRename Or intEveryYearAdded = intHolidayRename Then blnRename = True
    If Not PlaceHolidayInGridList(objHoliday, blnRename) Then Exit Sub

    Call RefreshHolidayGridView()

    txtboxHolidayName.Text = ""

    blnHolidaySaved = False 'either changed holiday name or date, but not saved yet.

    btnSaveHolidays.Enabled = True
    btnUndoOneHolidayChange.Enabled = True
    btnSetOneHoliday.Enabled = False
    btnDeleteHoliday.Enabled = False
  End Sub

  Private Function ProcessPostSavingEveryYearHolidays() As Boolean
    'new change added to every_year holiday list has been inserted. Now check if it has the same name and date as those in the current and next year.
    If rdbtnHolidayEveryYear.Checked Then
      If Not ltHolidayGridData Is Nothing AndAlso ltHolidayGridData.Count > 0 Then 'check ltHolidayGridData
        Dim ltHolidayIndividualYear As List(Of HolidayGridData)
        ' GetHolidayGridInSortedDatesList replaces ltHolidayInfoList only for
        ' intCurrentHolidayYear. Here that year is 9000, so reading this year and next year leaves
        ' the every-year list in place.
        ltHolidayIndividualYear = GetHolidayGridInSortedDatesList(Today.Year)
        If Not ltHolidayIndividualYear Is Nothing Then
          If ltHolidayIndividualYear.Count > 0 Then
            If Not CheckAndRemoveDuplicateHolidayIndividualYear(ltHolidayIndividualYear) Then Return False
          End If
        End If
        ltHolidayIndividualYear = Nothing
        ltHolidayIndividualYear = GetHolidayGridInSortedDatesList(Today.Year + 1)
        If Not ltHolidayIndividualYear Is Nothing Then
          If ltHolidayIndividualYear.Count > 0 Then
            If Not CheckAndRemoveDuplicateHolidayIndividualYear(ltHolidayIndividualYear) Then Return False
          End If
        End If
      End If
    End If
    Return True
  End Function

  Private Function CheckAndRemoveDuplicateHolidayIndividualYear(ByVal ltIndividualYear As List(Of HolidayGridData)) As Boolean
    If Not rdbtnHolidayEveryYear.Checked Then Return True
    Dim blnFound As Boolean = False
    Dim dtYearlyCheck As Date
    Dim intDayCount As Integer
    Dim intIndexNo As Integer
    Dim strNameDate As String = ""
    For intDayCount = 0 To ltIndividualYear.Count - 1
      dtYearlyCheck = ltIndividualYear(intDayCount).GetDate
      ' Only day and month are compared. The match relies on every-year rows holding their Day
      ' text in the same day/month form.
      strNameDate = dtYearlyCheck.Day & "/" & dtYearlyCheck.Month
      For intIndexNo = 0 To ltHolidayGridData.Count - 1
        If strNameDate = ltHolidayGridData(intIndexNo).Day Then
          ' Removal is by full date in the individual year. A failure aborts and reports that
          ' year.
          If Not objData.RemoveOneHoliday(dtYearlyCheck) Then
            mdl_Globals.objMessage.DisplayAndLog("Removing duplicate holiday in Year " & dtYearlyCheck.Year & " failed.")
            Return False
          Else
            blnFound = True
          End If
        End If
      Next
    Next
    ' The holiday table is refreshed once, after all removals, and only if at least one was
    ' removed.
    If blnFound Then objData.RefreshDataSetTable("InSemesterHoliday")
    Return True
  End Function

  Private Function CheckHolidayAgainstEveryYearList() As Integer
    If Not rdbtnHolidayEveryYear.Checked Then
      Dim ltHolidayEveryYear As List(Of HolidayGridData)
      ltHolidayEveryYear = New List(Of HolidayGridData)
      ltHolidayEveryYear = GetHolidayGridInSortedDatesList(9000)
      If Not ltHolidayEveryYear Is Nothing Then
        If ltHolidayEveryYear.Count > 0 Then
          Dim dtYearlyCheck As Date
          Dim intIndexNo As Integer
          Dim intDay As Integer = dtpckrHolidayDate.Value.Day
          Dim intMonth As Integer = dtpckrHolidayDate.Value.Month
          ' Year 9000 is the key under which every-year holidays are stored.
          dtYearlyCheck = New Date(9000, intMonth, intDay)
          For intIndexNo = 0 To ltHolidayEveryYear.Count - 1
            If dtYearlyCheck = ltHolidayEveryYear(intIndexNo).GetDate Then
              If MessageBox.Show("A holiday named " & ltHolidayEveryYear(intIndexNo).Holiday & " already exits on the same date in every year. Are you sure you want to save it anyway?", _
                                 "Confirm Saving Holiday", _
                                 MessageBoxButtons.YesNo, _
                                 MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return intHolidayError
              Else
                Return intHolidayOK
              End If
            End If
          Next
        End If
      End If
    End If
    Return intHolidayOK
  End Function

  Private Function CheckHolidayNameAndDate(ByVal objHoliday As HolidayGridData) As Integer
    Dim intNameDate As Integer = intHolidayOK 'return object
    'check if new holiday has the same name and date as other holidays in the same year
    If objHoliday Is Nothing Then
      objMessage.DisplayAndLog("CheckHolidayNameAndDate(): Error: invalid holiday object.")
      Return intHolidayError
    End If
    If ltHolidayGridData Is Nothing Then Return intHolidayOK
    If ltHolidayGridData.Count < 1 Then Return intHolidayOK
    Dim strName As String = objHoliday.Holiday
    Dim dtDate As Date = objHoliday.GetDate
    Dim intIndexNo As Integer
    ' A matching name alone does not stop the add. Only a matching date prompts the user.
    For intIndexNo = 0 To ltHolidayGridData.Count - 1
      If strName = ltHolidayGridData(intIndexNo).Holiday Then
        'duplicate name
      End If
      If dtDate = ltHolidayGridData(intIndexNo).GetDate Then
        'same date, different name
        If MessageBox.Show("A holiday named " & ltHolidayGridData(intIndexNo).Holiday & _
                           " already exits on the same date in the year. Are you sure you want to rename it?", _
                           "Confirm Renaming Holiday", _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
          Return intHolidayDuplicate
        Else
          Return intHolidayRename
        End If
      End If
    Next
    Return intNameDate 'OK means to add a completely new holiday with different name and date
  End Function

  Private Function PlaceHolidayInGridList(ByVal objHoliday As HolidayGridData, Optional ByVal blnRename As Boolean = False) As Boolean
    PlaceHolidayInGridList = False
    'Input: a HolidayGridData object called "objHoliday"

    If objHoliday Is Nothing Then
      objMessage.DisplayAndLog("PlaceHolidayInGridList(): Error: the input holiday is empty.")
      Exit Function
    End If

    'take objHoliday and place it with date order in ltHolidayGridData
    '1) if objHoliday has a new date, then insert it in ascending order
    '2) if objHoliday was reset (4 textboxes emptied) and hence ValueChanged event occured, the date was changed, so the row is removed and then re-inserted in ascending order

    Try
      ' The first holiday for an empty list goes in at index 0 as a new entry.
      If ltHolidayGridData Is Nothing Then ' an empty holiday gridview presents
        ltHolidayGridData = New List(Of HolidayGridData)
        ltHolidayGridData.Add(objHoliday)
        objHolidayUnderChange.State = gcintNew
        objHolidayUnderChange.IsSettled = True
        objHolidayUnderChange.RowIndex = 0
        Return True
      End If

      If ltHolidayGridData.Count < 1 Then 'ltHolidayGridData exists but holiday gridview is empty
        ltHolidayGridData.Add(objHoliday)
        objHolidayUnderChange.State = gcintNew
        objHolidayUnderChange.IsSettled = True
        objHolidayUnderChange.RowIndex = 0
        Return True
      End If

      '1) if objHoliday index is in a holiday, then change that one
      If objHolidayUnderChange.RowIndex <> -1 Then
        ltHolidayGridData.Remove(ltHolidayGridData(objHolidayUnderChange.RowIndex))  'remove the old holiday row
        ltHolidayGridData.Insert(objHolidayUnderChange.RowIndex, objHoliday) 'insert the new holiday row
        objHolidayUnderChange.State = gcintUpdate
        objHolidayUnderChange.IsSettled = True
        Return True
      End If

      '2) Place a new holidayobjHoliday in ascending date order in the list ltHolidayGridData
      'Check if have identical name and date
      Dim blnRenameFound As Boolean
      Dim intIndexNo As Integer
      If blnRename Then
        blnRenameFound = False
        For intIndexNo = 0 To ltHolidayGridData.Count - 1
          ' Only dates are compared, because a rename keeps the date and changes just the name.
          If objHoliday.GetDate = ltHolidayGridData(intIndexNo).GetDate Then 'only check holidays' dates for renaming works as it is only about the name
            blnRenameFound = True
            'remove and insert the renamed holiday data to ltHoidayGridData
            ltHolidayGridData.Remove(ltHolidayGridData(intIndexNo))
            ltHolidayGridData.Insert(intIndexNo, objHoliday)
            Exit For
          End If
        Next
        If Not blnRenameFound Then ' renamed holiday object is not found in ltHolidayGridData
          objMessage.DisplayAndLog("PlaceHolidayInGridList(): Error: the renamed holiday is not found in ltHolidayGridData.")
          Return False
        Else
          Return True
        End If
      Else
        Dim blnDateDropped As Boolean = False
        Dim dtObjDate As Date = objHoliday.GetDate
        For intIndexNo = 0 To ltHolidayGridData.Count - 1
          ' The holiday goes in before the first later date, which keeps the list in ascending
          ' order. A holiday whose date equals an existing one lands after it.
          If dtObjDate < ltHolidayGridData(intIndexNo).GetDate Then 'convert string to date type for comparing
            ltHolidayGridData.Insert(intIndexNo, objHoliday)
            objHolidayUnderChange.State = gcintNew
            blnDateDropped = True
            objHolidayUnderChange.RowIndex = intIndexNo
            Exit For
          End If
        Next
        If Not blnDateDropped Then 'new date is the largest one,, to be added later than the last one.
          ltHolidayGridData.Add(objHoliday)
          objHolidayUnderChange.RowIndex = ltHolidayGridData.Count - 1
        End If
        objHolidayUnderChange.State = gcintNew
        objHolidayUnderChange.IsSettled = True
      End If
      Return True
    Catch ex As Exception
      objMessage.DisplayAndLog("PlaceHolidayInGridList(): Exception: " & ex.Message)
    End Try
  End Function

  Private Sub btnUndoOneHolidayChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndoOneHolidayChange.Click
    ' don't think these should be on when undo has been clicked
    btnDeleteHoliday.Enabled = False
    btnCancelHolidayDeletion.Enabled = False
    
    'This updates the dgvHolidayGridData data source after user makes changes in the text boxes.
    ' This means they have deleted a holiday in the list dgvHolidayGridData for the second time,
    ' they have changed the name of the holiday in the holiday text box , the date holiday or both and
    ' on deciding not to change it, they hit the Update List Button to reset the text boxes and to
    ' bring the gridview list back to last accepted state

    If objHolidayUnderChange.IsSettled Then 'only if a holiday is being changed
      ' State 1 means the row was newly added, so undo removes it. State 2 means an existing row
      ' was edited, so undo puts RowBackup back at the same index.
      If objHolidayUnderChange.State = gcintNew Then
        If MessageBox.Show("Are you sure you want to remove """ & ltHolidayGridData(objHolidayUnderChange.RowIndex).Holiday & """ ?", "Cancel Holiday Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
          Exit Sub
        Else
          ltHolidayGridData.Remove(ltHolidayGridData(objHolidayUnderChange.RowIndex))
        End If
      ElseIf objHolidayUnderChange.State = gcintUpdate Then
        ltHolidayGridData.Remove(ltHolidayGridData(objHolidayUnderChange.RowIndex))
        ltHolidayGridData.Insert(objHolidayUnderChange.RowIndex, objHolidayUnderChange.RowBackup)
      Else
        txtboxHolidayName.Text = ""
        dtpckrHolidayDate.Value = Today.Date
      End If
    Else
      txtboxHolidayName.Text = ""
      dtpckrHolidayDate.Value = Today.Date
    End If
    objHolidayUnderChange = New HolidayUnderChange
    Call RefreshHolidayGridView()
    btnSetOneHoliday.Enabled = False
    btnUndoOneHolidayChange.Enabled = False
    Call dgvHolidayGridData.ClearSelection()
  End Sub

  Private Sub btnSaveTerms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTerms.Click
    ' A date change not yet set with OK can be set first. If it fails validation, nothing is
    ' saved.
    If btnSetOneTerm.Enabled Then
      If MessageBox.Show("Would you like to settle the changes to " & cmboxTermNumberList.Text & " ?", "Set Term Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        If Not SetOneTermChange() Then
          Exit Sub
        End If
      End If
    End If
    If ltTermGridData.Count < 1 And ltTermInfoList Is Nothing Then
      btnSaveTerms.Enabled = False
      Exit Sub
    End If
    If ProcessAndSaveTermInfo() Then 'save data from ltTermGridData
      blnTermSaved = True
      btnSaveTerms.Enabled = False
      cmboxTermNumberList.Text = "Select or type."
      dgvTermGridData.ClearSelection()
    Else
      btnSaveTerms.Enabled = True
    End If
  End Sub

  Private Sub btnCancelTermChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelTermChanges.Click

    If MessageBox.Show("Are you sure you want to cancel all changes you have made?", "Confirm Deleting Term", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
      ' Reloads the year from the store, discarding every unsaved term edit shown in the grid.
      GetTermList(intCurrentTermYear)
      SetupTermGridView(intCurrentTermYear)
      btnCancelTermChanges.Enabled = False
      btnSaveTerms.Enabled = False
      btnUndoTermDeletion.Enabled = False
      cmboxTermNumberList.Text = "Select or type."
      btnDeleteTerm.Enabled = False
    End If
  End Sub


  Private Sub btnDeleteTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTerm.Click
    Dim strPromptMsg As String
    Dim intCurrentRowIndex As Integer
    Try
      If dgvTermGridData.RowCount > 0 Then 'there is at least a row, so one row can be deleted.
        ' Deletes the grid's current row, not necessarily a highlighted one.
        intCurrentRowIndex = dgvTermGridData.CurrentRow.Index
        If intCurrentRowIndex >= 0 Then 'at least one row exists and one row is selected.
          strPromptMsg = "Are you sure you want to delete the Term " & dgvTermGridData(0, intCurrentRowIndex).Value & " ?"
          If MessageBox.Show(strPromptMsg, "Confirm Deleting Term", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Only one deleted term is kept for undo. A second delete overwrites the backup.
            objBackupDeletedTermRow = New IndexObjectBackup(intCurrentRowIndex, ltTermGridData(intCurrentRowIndex), "") 'allow for undo of the deletion
            ltTermGridData.Remove(ltTermGridData(intCurrentRowIndex))
            UpdateTermGridView(ltTermGridData)
            btnSaveTerms.Enabled = True
            btnUndoTermDeletion.Enabled = True
            blnTermSaved = False
            cmboxTermNumberList.Text = "Select or type."
          End If
        End If
        dgvTermGridData.ClearSelection()
        btnDeleteTerm.Enabled = False
      Else 'No rows in ltTermGridData
        btnDeleteTerm.Enabled = False
      End If

    Catch ex As Exception
      mdl_Globals.objMessage.DisplayAndLog("btnDeleteTerm_Click() Exception: " & ex.Message)
    End Try
  End Sub

  Private Sub btnUndoTermDeletion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndoTermDeletion.Click
    If Not objBackupDeletedTermRow Is Nothing Then
      If objBackupDeletedTermRow.Index >= 0 Then
        ' If the list has shrunk below the saved index, the term is appended at the end.
        If objBackupDeletedTermRow.Index <= ltTermGridData.Count - 1 Then
          ltTermGridData.Insert(objBackupDeletedTermRow.Index, objBackupDeletedTermRow.Data)
        Else
          ltTermGridData.Add(objBackupDeletedTermRow.Data)
        End If
      End If
      objBackupDeletedTermRow = New IndexObjectBackup
      UpdateTermGridView(ltTermGridData)
      MsgBox("The deleted term data were restored.", MsgBoxStyle.OkOnly)
    End If
    btnUndoTermDeletion.Enabled = False
    btnSetOneTerm.Enabled = False 'show nothing is changed yet.
    dgvTermGridData.ClearSelection()
  End Sub

  ''' <summary>
  ''' Closing is never cancelled here. A failed save is reported and the window still closes.
  ''' Not wired to Closing: fclsSetupSchoolTermsAndHolidays_Closing already offers every unsaved change.
  ''' </summary>
  Private Sub SetupSchoolTermsAndHolidays_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
    If blnTermSaved = False Or blnHolidaySaved = False Then
      If blnTermSaved = False Then
        If MessageBox.Show("Do you want to save change to terms?", "Setup School Year", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
          If ProcessAndSaveTermInfo() Then
            MsgBox("Saving was done. The Window is closing now.", MsgBoxStyle.OkOnly)
          Else
            MsgBox("Saving failed. The Window is closing now.", MsgBoxStyle.OkOnly)
          End If
        End If
      End If

      If blnHolidaySaved = False Then
        If MessageBox.Show("Do you want to save change to holidays?", "Setup School Year", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
          If SaveHolidayInfo() Then
            MsgBox("Saving was done. The Window is closing now.", MsgBoxStyle.OkOnly)
          Else
            MsgBox("Saving failed. The Window is closing now.", MsgBoxStyle.OkOnly)
          End If
        End If
      End If

      e.Cancel = False
    End If
  End Sub

  ''' <summary>
  ''' Merges the grid into ltTermInfoList before saving. Terms whose number and both dates are
  ''' unchanged are removed from the list. Changed terms get Code 2, and terms with no matching
  ''' number are added with Code 1 and id -1. Only changed and new rows therefore reach SaveTerms.
  ''' </summary>
  Private Function ProcessAndSaveTermInfo() As Boolean
    Dim blnSaved As Boolean = False
    Dim blnHasNewTerm As Boolean = False
    Dim blnMapped As Boolean = False
    Dim intIndexNo As Integer
    Dim intNewTermNo As Integer
    Dim intExistTermNo As Integer
    Dim strTermNameRange As String = ""
    Dim dtNewTermStart As Date
    Dim dtNewTermEnd As Date
    Dim dtExistTermStart As Date
    Dim dtExistTermEnd As Date

    If Not ltTermGridData Is Nothing Then
      If ltTermGridData.Count > 0 Then
        If ltTermInfoList Is Nothing Then
          ltTermInfoList = New List(Of TermInfo)
        End If
        For intIndexNo = 0 To ltTermGridData.Count - 1
          intNewTermNo = ltTermGridData(intIndexNo).Term 'new Term No
          dtNewTermStart = ltTermGridData(intIndexNo).Starting 'new Term start
          dtNewTermEnd = ltTermGridData(intIndexNo).Ending 'new Term end
          If ltTermInfoList.Count > 0 Then
            Dim intTermIndexNo As Integer
            For intTermIndexNo = 0 To ltTermInfoList.Count - 1
              intExistTermNo = ltTermInfoList(intTermIndexNo).TermNo
              dtExistTermStart = ltTermInfoList(intTermIndexNo).StartDate
              dtExistTermEnd = ltTermInfoList(intTermIndexNo).EndDate
              'check if data is modification of an existing Term
              If intNewTermNo = intExistTermNo Then 'New Term is modification of Term data in ltTermInfoList
                If dtNewTermStart = dtExistTermStart Then 'Reset term startdate
                  If dtNewTermEnd = dtExistTermEnd Then 'No changes
                    ' The unchanged term is dropped so it is not written again. The Exit For below
                    ' keeps the removal from disturbing the loop.
                    ltTermInfoList.Remove(ltTermInfoList(intTermIndexNo))
                  Else 'reset term end
                    ltTermInfoList(intTermIndexNo).EndDate = dtNewTermEnd
                    ltTermInfoList(intTermIndexNo).Code = gcintUpdate
                  End If
                Else 'changed term startdate
                  ltTermInfoList(intTermIndexNo).StartDate = dtNewTermStart
                  If dtNewTermEnd <> dtExistTermEnd Then 'changed term end date
                    ltTermInfoList(intTermIndexNo).EndDate = dtNewTermEnd
                  End If
                  ltTermInfoList(intTermIndexNo).Code = gcintUpdate
                End If
                blnMapped = True
                Exit For 'term loop ends
              End If
            Next
          End If
          If Not blnMapped Then
            ' The year stored with a new term is taken from its start date, not from
            ' intCurrentTermYear.
            ltTermInfoList.Add(New TermInfo(dtNewTermStart.Year, intNewTermNo, dtNewTermStart, dtNewTermEnd, 1, -1))
            blnHasNewTerm = True
          End If
          blnMapped = False
        Next

        Dim objTermInfo As TermGridData
        For Each objTermInfo In ltTermGridData
          ' Every term number left in the grid is joined with a trailing underscore. For terms 1,
          ' 2 and 4 this gives "1_2_4_".
          strTermNameRange = strTermNameRange & objTermInfo.Term & "_"
        Next
      ElseIf ltTermInfoList.Count < 1 Then
        DisableAllTermButtons()
        Return True
      End If
    Else
      DisableAllTermButtons()
      Return True
    End If

    If objData.SaveTerms(ltTermInfoList, strTermNameRange) Then
      MsgBox("Term settings are saved.", MsgBoxStyle.OkOnly)

      If blnHasNewTerm Then 'If a new term was added, make sure holidays are checked and removed if they are in the new terms

        'check that a template has been applied and if so, tell the User to apply it to the new terms
        'or to reapply it to the entire year.
        Dim intYear As Integer = ltTermInfoList(0).Year
        ' The year for the template lookup comes from the first entry in ltTermInfoList after the
        ' merge.
        Dim row As DataRow = objData.GetRowByFieldValue("YearIndex", "Year_No", intYear)
        If Not row Is Nothing And Not IsDBNull(row) Then
          If Not row.Item("Template_Name") Is Nothing And Not IsDBNull(row.Item("Template_Name")) Then
            Dim strTemplateName As String = row.Item("Template_Name")
            If Not String.IsNullOrEmpty(strTemplateName) Then
              MsgBox("The template applied in Year " & intYear & " is " & row.Item("Template_Name") & ". You can apply it to the new terms in Term tab or reapply it to the entire year in Year tab.")
            End If
          End If
        End If

      End If

      ' After a successful save, the list and grid are reloaded from the store so they carry the
      ' stored state.
      ltTermInfoList = objData.GetTermInfoList(intCurrentTermYear) 'update data
      Call RefreshTermListView(intCurrentTermYear)
      blnTermSaved = True
      blnSaved = True
    Else
      MsgBox("Error: Saving term settings failed.", MsgBoxStyle.OkOnly)
      ltTermInfoList = objData.GetTermInfoList(intCurrentTermYear) 'the stored terms, for the next save
      Trace.WriteLine("ProcessAndSaveTermInfo(): Error: Saving term settings failed.")
      Trace.Flush()
    End If

    intTermeTotalDifference = 0
    'check to disable only termbutton set/undo and save button in Term tab
    DisableAllTermButtons()
    Return blnSaved
  End Function

  Private Sub dgvTermGridData_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTermGridData.CellClick
    ' Index -1 denotes a header. Both -1 is the top-left corner cell.
    If e.ColumnIndex < 0 And e.RowIndex < 0 Then 'no row at all
      dgvTermGridData.ClearSelection() 'change Index to unselect all
      btnDeleteTerm.Enabled = False
      Exit Sub
    End If
    ' Clicks on the date columns are ignored. Only the term column opens a term for editing.
    If e.ColumnIndex >= 1 Then
      Exit Sub
    End If

    If e.ColumnIndex = 0 And e.RowIndex >= 0 Then 'a valid row
      If btnSetOneTerm.Enabled Then
        If MessageBox.Show("Would you like to keep the change to Term " & objTermUnderChange.UnderChangeTermNo & " ?", "Confirm keeping term changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          If Not SetOneTermChange() Then
            Exit Sub
          End If
        End If
        If ltTermGridData IsNot Nothing Then
          SetTermNameAndDates(ltTermGridData(e.RowIndex).Term)
          btnSetOneTerm.Enabled = False 'nothing is changed yet.
        End If
      Else
        'Check if chosen term exists in grid view. If it exists, show its start & end date, otherwise show a empty start and end.
        If ltTermGridData IsNot Nothing Then
          SetTermNameAndDates(ltTermGridData(e.RowIndex).Term)
          objTermUnderChange.RowIndex = e.RowIndex
          btnSetOneTerm.Enabled = False 'nothing is changed yet.
        End If
      End If
      dgvTermGridData.ClearSelection()
      dgvTermGridData(0, e.RowIndex).Selected = True
      Exit Sub
    End If

    ' A row-header click only arms Delete. The delete then acts on the current row.
    If e.ColumnIndex < 0 Then
      btnDeleteTerm.Enabled = True
      Exit Sub
    End If
  End Sub

  Private Sub dgvHolidayGridData_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHolidayGridData.CellClick
    '1st click for a row and mark it for delete
    If e.ColumnIndex < 0 Then 'clicked on the entire row via column heading
      btnDeleteHoliday.Enabled = True
      Exit Sub
    End If
    '2nd click for a row in date column, reveals the details to be changed
    If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
      If btnSetOneHoliday.Enabled Then
        If MessageBox.Show("Would you like to discard the unset holiday change?", "Discard Unset Holiday Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
          dgvHolidayGridData.ClearSelection()
          Exit Sub
        End If
      End If

      Dim intIndexNo As Integer = e.RowIndex 'index of selected row

      'Put data for this holiday into text boxes
      txtboxHolidayName.Text = ltHolidayGridData(intIndexNo).Holiday
      ' Every-year rows are dated in year 9000, matching the range set for that list.
      dtpckrHolidayDate.Value = ltHolidayGridData(intIndexNo).GetDate
      'Set up to change an existing holiday saved in objHolidayUnderChange; not ltHolidayGridData
      objHolidayUnderChange = New HolidayUnderChange(ltHolidayGridData(intIndexNo), 2, intIndexNo, False)
      btnSetOneHoliday.Enabled = False
      btnUndoOneHolidayChange.Enabled = True
      btnDeleteHoliday.Enabled = False
      dgvHolidayGridData.ClearSelection()
      dgvHolidayGridData(e.ColumnIndex, intIndexNo).Selected = True
    End If
    '3rd click for a row to unselect it
  End Sub

  Private Sub dgvHolidayGridData_HightLightedRowsMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvHolidayGridData.MouseUp
    ' Multi-row selection enables Delete only on a left-button release with two or more rows
    ' selected. A single row is armed through its header.
    If dgvHolidayGridData.SelectedRows Is Nothing Or dgvHolidayGridData.SelectedRows.Count < 2 Then
      Exit Sub
    End If
    If e.Button = Windows.Forms.MouseButtons.Left Then
      btnDeleteHoliday.Enabled = True
    End If
  End Sub

  Private Sub btnDeleteHoliday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteHoliday.Click
    Dim strPromptMsg As String
    If dgvHolidayGridData.SelectedRows.Count > 0 Then 'Any holiday row selected for deletion

      strPromptMsg = "Are you sure you want to delete the selected holiday?"
      If dgvHolidayGridData.SelectedRows.Count > 1 Then
        strPromptMsg = "Are you sure you want to delete the selected holidays?"
      End If
      If MessageBox.Show(strPromptMsg, "Confirm Deleting Holiday", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        ' Only the most recent deletion batch can be restored. A new delete replaces the list.
        ltDeletedHolidayGridData = New List(Of HolidayGridData)
        ' The selected items are copied first and then removed by reference. Removing by index
        ' while walking SelectedRows would shift the remaining indexes.
        For Each objRow As DataGridViewRow In dgvHolidayGridData.SelectedRows
          ltDeletedHolidayGridData.Add(ltHolidayGridData(objRow.Index))
        Next
        For Each objDeletedHoliday As HolidayGridData In ltDeletedHolidayGridData
          ltHolidayGridData.Remove(objDeletedHoliday)
        Next

        Call RefreshHolidayGridView()
        btnSaveHolidays.Enabled = True
        btnSaveHolidays.Enabled = True
        btnCancelHolidayDeletion.Enabled = True
      End If
    End If
    dgvHolidayGridData.ClearSelection()
    objHolidayUnderChange = New HolidayUnderChange
    btnDeleteHoliday.Enabled = False
    ' Marks holidays unsaved after any delete, even one the user cancelled.
    blnHolidaySaved = False 'to cover the confused state which the UndoOneHolidayChange btn might have left
  End Sub

  Private Sub btnSaveHolidays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveHolidays.Click
    'calls SaveHolidayInfo() to save holiday data from dgvHolidayGridData 
    If Not blnHolidaySaved Then
      If SaveHolidayInfo() Then
        blnHolidaySaved = True
        Call DisableAllHolidayButtons()
        Call dgvHolidayGridData.ClearSelection()
      Else
        mdl_Globals.objMessage.DisplayAndLog("Saving holiday failed.")
        Call DisableAllHolidayButtons()
        Exit Sub
      End If
    End If
  End Sub

  ''' <summary>
  ''' Holidays are matched to saved ones by date only. The same date with the same name is dropped
  ''' as unchanged. The same date with a new name is marked State 2. A date with no match is added
  ''' as a new HolidayInfo with State 1.
  ''' </summary>
  Private Function SaveHolidayInfo() As Boolean
    ' Nothing is saved when no change is marked as unsaved.
    If blnHolidaySaved Then 'a holiday that was already saved which might be the reason why there could be no new holiday added to ltHoliday when SaveHoliday btn was clicked.
      Return True
    End If
    Dim blnSaved As Boolean = False
    Dim blnHasNewHoliday As Boolean = False 'True: new Holiday added; False: existing Holiday modified

    Dim intIndexNo As Integer
    Dim intSaveHolidayIndex As Integer
    Dim strNewHolidayName As String
    Dim dtNewHolidayDate As Date

    Dim dtSaveDate As Date
    Dim strName As String = ""

    If ltHolidayInfoList Is Nothing Then
      ltHolidayInfoList = New List(Of HolidayInfo)
    End If

    If ltHolidayGridData Is Nothing Then
      ltHolidayGridData = New List(Of HolidayGridData)
    End If

    For intIndexNo = 0 To ltHolidayGridData.Count - 1
      dtNewHolidayDate = ltHolidayGridData(intIndexNo).GetDate
      strNewHolidayName = ltHolidayGridData(intIndexNo).Holiday
      'Check to see if holiday exists already, if so update if not, add
      For intSaveHolidayIndex = 0 To ltHolidayInfoList.Count - 1
        dtSaveDate = ltHolidayInfoList(intSaveHolidayIndex).Day

        If dtNewHolidayDate = dtSaveDate Then
          If strNewHolidayName = ltHolidayInfoList(intSaveHolidayIndex).Name Then
            ltHolidayInfoList.Remove(ltHolidayInfoList(intSaveHolidayIndex))
          Else 'only holiday name change
            ltHolidayInfoList(intSaveHolidayIndex).Name = strNewHolidayName
            ltHolidayInfoList(intSaveHolidayIndex).State = gcintUpdate
          End If
          blnHasNewHoliday = True
          Exit For
        End If
      Next
      If Not blnHasNewHoliday Then
        ltHolidayInfoList.Add(New HolidayInfo(-1, strNewHolidayName, dtNewHolidayDate, 1)) 'int Holiday ID  = -1 returns db to MAX +1
      End If
      blnHasNewHoliday = False
    Next

    ' When every row matches what is already stored, nothing is sent to the data store and the
    ' save counts as successful.
    If ltHolidayInfoList.Count < 1 Then Return True

    If objData.SaveHolidays(ltHolidayInfoList) Then
      ltHolidayGridData = GetHolidayGridInSortedDatesList(intCurrentHolidayYear) 'update data
      objHolidayUnderChange = New HolidayUnderChange 'reset the object
      MsgBox("Holidays have been saved.", MsgBoxStyle.OkOnly)
      blnHolidaySaved = True
      blnSaved = True
    Else
      mdl_Globals.objMessage.DisplayAndLog("SaveHolidayInfo(): Saving holidays failed. Please check database connection.")
      ltHolidayInfoList = objData.GetHolidayOfSortedDatesList(intCurrentHolidayYear) 'the stored holidays, for the next save
      blnHolidaySaved = False
      blnSaved = False
    End If

    ' For the every-year list, a successful save is followed by removal of same day-and-month
    ' holidays from this year and next year. Its result becomes the return value.
    If blnSaved AndAlso rdbtnHolidayEveryYear.Checked Then
      blnSaved = ProcessPostSavingEveryYearHolidays()
    End If
    If blnSaved Then btnSaveHolidays.Enabled = False
    Return blnSaved
  End Function

  Private Sub btnCancelHolidayDeletion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelHolidayDeletion.Click
    'This cancels the deletion of holidays from the dgvHoliday grid data. It returns the holidays deleted, into their original position in sorted ascending order to dgvHolidayGridData
    'The deleted holidays are stored in ltDeletedHolidayGridData: a list of type HolidayGridData.

    If ltDeletedHolidayGridData.Count > 0 Then
      Dim blnHasNewHoliday As Boolean = False 'True: new Holiday added; False: existing Holiday modified
      Dim dtInsertDate As Date
      Dim dtCurrentDate As Date
      Dim intIndexNo As Integer
      For intIndexNo = 0 To ltDeletedHolidayGridData.Count - 1
        ' Restored holidays are placed by date order, not at their former index.
        dtInsertDate = ltDeletedHolidayGridData(intIndexNo).GetDate
        Dim intCurrentIndex As Integer
        For intCurrentIndex = 0 To ltHolidayGridData.Count - 1
          dtCurrentDate = ltHolidayGridData(intCurrentIndex).GetDate
          If dtInsertDate < dtCurrentDate Then
            ' ToString("d") followed by CDate strips any time part before the holiday goes back
            ' into the grid list.
            ltHolidayGridData.Insert(intCurrentIndex, New HolidayGridData(ltDeletedHolidayGridData(intIndexNo).Holiday, (CDate(dtInsertDate.ToString("d"))))) 'insert inbetween rows in the gridview 
            blnHasNewHoliday = True
            Exit For
          End If
        Next
        If Not blnHasNewHoliday Then
          ltHolidayGridData.Add(New HolidayGridData(ltDeletedHolidayGridData(intIndexNo).Holiday, (CDate(dtInsertDate.ToString("d"))))) 'insert at end of gridview if date is greatest
        Else
          blnHasNewHoliday = False
        End If
      Next
      Call RefreshHolidayGridView()
    End If
    dgvHolidayGridData.ClearSelection() 'change Index to unselect all holidays
    btnCancelHolidayDeletion.Enabled = False
  End Sub

  Private Sub txtboxHolidayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxHolidayName.TextChanged
    Dim strSource As String = txtboxHolidayName.Text.ToString
    Dim strTemp As String
    ' A name of spaces alone does not enable OK.
    strTemp = strSource.TrimEnd(" "c)
    If txtboxHolidayName.TextLength > 0 And Not String.IsNullOrEmpty(strTemp) Then
      btnSetOneHoliday.Enabled = True
    Else
      btnSetOneHoliday.Enabled = False
    End If
  End Sub

  Private Sub dtpckrHolidayDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpckrHolidayDate.ValueChanged
    If txtboxHolidayName.TextLength > 0 Then btnSetOneHoliday.Enabled = True
  End Sub

  Private Sub SetupHolidayCalendarRange(ByVal intYear As Integer)
    Dim dtCurrentDay As Date = Today
    ' Same ordering as the term pickers: lower MinDate, set MaxDate, then raise MinDate. For the
    ' every-year list the range becomes 1/1/9000 to 31/12/9000.
    dtpckrHolidayDate.MinDate = New DateTime(Today.Year - 2, 1, 1)
    dtpckrHolidayDate.MaxDate = New DateTime(intYear, 12, 31)
    dtpckrHolidayDate.MinDate = New DateTime(intYear, 1, 1)

    If intYear = intThisYear Then
      dtpckrHolidayDate.Value = dtCurrentDay
    Else
      dtpckrHolidayDate.Value = dtpckrHolidayDate.MinDate
    End If
  End Sub

  Private Sub rdbtnHolidayThisYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnHolidayThisYear.Click
    If Not CheckAndProcessSettledHoliday() Then Exit Sub

    Dim intYear As Integer = Today.Year
    intCurrentHolidayYear = intYear
    Call InitialiseHolidayControls(intYear)
  End Sub

  Private Sub rdbtnHolidayNextYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnHolidayNextYear.Click
    If Not CheckAndProcessSettledHoliday() Then Exit Sub

    Dim intYear As Integer = Today.Year + 1
    intCurrentHolidayYear = intYear
    Call InitialiseHolidayControls(intYear)
  End Sub

  Private Sub rdbtnHolidayEveryYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbtnHolidayEveryYear.Click
    If Not CheckAndProcessSettledHoliday() Then Exit Sub

    Dim intYear As Integer = 9000
    intCurrentHolidayYear = intYear
    Call InitialiseHolidayControls(intYear)
  End Sub

  ''' <summary>
  ''' IsSettled is set when a holiday change has been placed in the grid list. If saving fails, the
  ''' radio button for the year shown is checked again so that year stays on screen.
  ''' </summary>
  Private Function CheckAndProcessSettledHoliday() As Boolean
    If objHolidayUnderChange.IsSettled = True Then
      If MessageBox.Show("Would you like to save holiday change?", "Confirm saving holiday changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        If Not SaveHolidayInfo() Then
          If intCurrentHolidayYear = 9000 Then
            rdbtnHolidayEveryYear.Checked = True
          ElseIf intCurrentHolidayYear = intThisYear Then
            rdbtnHolidayThisYear.Checked = True
          Else
            rdbtnHolidayNextYear.Checked = True
          End If
          Return False
        End If
      End If
      objHolidayUnderChange = New HolidayUnderChange 'reset objHolidayUnderChange
    End If
    Return True
  End Function

  Private Function CheckAndProcessUnsavedHoliday() As Boolean
    If Not blnHolidaySaved Then
      If MessageBox.Show("Would you like to save holidays?", "Confirm saving holiday changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        If Not SaveHolidayInfo() Then
          Return False
        End If
      Else
        blnHolidaySaved = False
        objHolidayUnderChange = New HolidayUnderChange 'reset objHolidayUnderChange
      End If
    End If
    Return True
  End Function

  Private Sub cmboxTermNumberList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmboxTermNumberList.KeyPress
    ' Static counter: every rejected key beeps, and every second one also shows the range message.
    ' For example, the 1st bad key only beeps and the 2nd shows the message and resets the count.
    Static intTermMsgCount As Integer
    If Not (IsNumeric(e.KeyChar) Or e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr) Then
      Beep()
      e.Handled = True
      intTermMsgCount += 1
      If intTermMsgCount Mod 2 = 0 Then
        MsgBox("Please use a number between " & gcintMinTermTotal & " and " & gcintMaxTermTotal, MsgBoxStyle.OkOnly)
        intTermMsgCount = 0
      End If
    ElseIf Not String.IsNullOrEmpty(cmboxTermNumberList.Text) And IsNumeric(cmboxTermNumberList.Text) Then
      Call EnableStartEndDatePickers()
      If e.KeyChar = ControlChars.Cr Then 'enter key pressed
        Dim intTermNumber As Integer = CInt(cmboxTermNumberList.Text)
        If ltTermGridData IsNot Nothing Then
          Dim intIndex As Integer
          Dim blnFound As Boolean = False
          For intIndex = 0 To ltTermGridData.Count - 1
            If ltTermGridData(intIndex).Term = intTermNumber Then
              blnFound = True
              dtPickerTermStartDate.Value = CDate(ltTermGridData(intIndex).Starting)
              dtPickerTermEndDate.Value = CDate(ltTermGridData(intIndex).Ending)
              dgvTermGridData.ClearSelection()
              dgvTermGridData(0, intIndex).Selected = True
            End If
          Next
          If Not blnFound Then
            Call dgvTermGridData.ClearSelection()
          End If
        End If
      End If
    End If
  End Sub

  Private Sub cmboxTermNumberList_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboxTermNumberList.TextChanged
    'checks if the text in the cmboxTermNumberList under the term tab on the DB Schools Setup form has changed.
    'The check is to give a default value of 12 to the cmboxTermNumberList

    Dim intTermNumber As Integer
    If String.IsNullOrEmpty(cmboxTermNumberList.Text) Then 'default value is shown
      btnSetOneTerm.Enabled = False 'No need of showing start and end date before term no is selected.
      dtPickerTermStartDate.Enabled = False
      dtPickerTermEndDate.Enabled = False
    ElseIf IsNumeric(cmboxTermNumberList.Text) Then
      intTermNumber = CInt(cmboxTermNumberList.Text)
      If intTermNumber > gcintMaxTermTotal Or intTermNumber < gcintMinTermTotal Then
        MsgBox("Invalid term number. Term number is between 1 and " & 12 & ".", MsgBoxStyle.OkOnly)
        ' An out-of-range number is replaced by 12, the highest allowed term number.
        cmboxTermNumberList.Text = CStr(gcintMaxTermTotal)
        cmboxTermNumberList.Focus()
      Else
        dtPickerTermStartDate.Enabled = True
        dtPickerTermEndDate.Enabled = True
      End If
    End If
  End Sub

  Private Sub cmboxTermNumberList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboxTermNumberList.SelectedIndexChanged
    ' Static flag: the first run with OK enabled gives no prompt. Later runs ask whether to keep
    ' the pending change.
    Static blnIsSelectedIndexChanged As Boolean = True
    If btnSetOneTerm.Enabled Then
      If blnIsSelectedIndexChanged = False Then
        If MessageBox.Show("Would you like to keep change to Term " & objTermUnderChange.UnderChangeTermNo & "?", "Confirm keeping Term Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          If Not SetOneTermChange() Then
            Exit Sub
          End If
        End If
      Else
        blnIsSelectedIndexChanged = False
      End If
    End If

    If String.IsNullOrEmpty(cmboxTermNumberList.Text) Or cmboxTermNumberList.Text = "Select or type." Then
      Call SetTermNameAndDates(0)
      Call DisableStartEndDatePickers()
    Else
      Call SetTermNameAndDates(cmboxTermNumberList.Text)
      Call EnableStartEndDatePickers()
    End If

    btnSetOneTerm.Enabled = False 'triggered by user selecting a different item in the list next to the start date
  End Sub

End Class
