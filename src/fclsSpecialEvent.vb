''' <summary>
''' A dialog for adding or editing a special bell event in one day's bell list. An event is either
''' one bell or several bells spaced a fixed number of minutes apart, each ringing for a set number
''' of seconds. The constructor receives the shared grid list, the row, a fullness flag, the title
''' ID, the start time and the day record. Load then computes how many bells may be added, and the
''' value-change handlers keep the end-time box up to date through CalculateEndtime. On OK,
''' btnOK_Click checks the fields and calls ValidateAndSetSpecialSettings, which checks the new
''' times against neighbouring rows and calls PlaceSpecialSettingsInBellList to edit the list and
''' rebuild objDayBellData.BellSettings; the day is then saved through clsDataSource as a template
''' or a specific day.
''' </summary>
Public Class fclsSpecialEvent
    'Special event can be divided into two settings. 
    'One is a single bell, which is the same as normal bell setting.
    'The other one is a multi-bell, which is preceded by a single bell, usually a bell ringing for a few seconds as the intro bell.
    'This form is used for special bell settings and is similar to the dialog window for normal bell setting, frmBellData.
    'Some description is as follows when to distinguish it from the setting form for normal bells.
    Private ltDayBellGridData As List(Of iBell_Plus_Lib.DayGridData)
    ''' <summary>
    ''' Row being edited, or the row at which new bells go; stays -1 until the parameterised
    ''' constructor copies RowNo.
    ''' </summary>
    Private intRowIndex As Integer = -1
    Private objData As New clsDataSource

    ''' <summary>
    ''' Shown with a leading "#" in txtboxID, and that text becomes the prefix of every multi-bell
    ''' row name.
    ''' </summary>
    Private intBellTitleID As Integer = Nothing
    ''' <summary>
    ''' Set to 0 by the constructor and recomputed in Load; nudBellNum_ValueChanged clamps the bell
    ''' count to it.
    ''' </summary>
    Private intMaxNumOfBells As Integer = Nothing
    Private strStartTime As String = ""

    ''' <summary>
    ''' Changes how the last row of ltDayBellGridData is treated by Load's bell cap and by the
    ''' fixed-start checks in ValidateAndSetSpecialSettings.
    ''' </summary>
    Private blnDayBellIsFull As Boolean = True 'the day bell includes 300 bells
    ''' <summary>
    ''' Guards the ValueChanged handlers so that setting control values during construction does not
    ''' run CalculateEndtime; only the parameterised constructor sets it True.
    ''' </summary>
    Private blnIsInitialised As Boolean = False
    ''' <summary>
    ''' When True, the start comes from strStartTime, the picker is disabled, and the existing row
    ''' at intRowIndex becomes the first bell instead of a new row being inserted.
    ''' </summary>
    Private blnStartTimeUnchangable As Boolean = True

    ''' <summary>
    ''' Set True only after a successful OK; Closing reads it to skip the discard prompt.
    ''' </summary>
    Private blnOK As Boolean = False
    Private blnInvalidID As Boolean = False
    ''' <summary>
    ''' True while nudBellNum is above 1; btnOK_Click then requires an interval and an end time, and
    ''' nudRingLength_ValueChanged caps the ring length.
    ''' </summary>
    Private blnIsMultiBells As Boolean = False
    Private blnInvalidMaxBells As Boolean = False
    ''' <summary>
    ''' Written by CalculateEndtime and checked by btnOK_Click, so the OK path sees the result of
    ''' the last recalculation.
    ''' </summary>
    Private blnEndTimebeyondTheDay As Boolean
    ''' <summary>
    ''' Replaced by the constructor's BellData; PlaceSpecialSettingsInBellList writes BellSettings
    ''' onto it and btnOK_Click saves it.
    ''' </summary>
    Private objDayBellData As New iBell_Plus_Lib.DayBellData
    Private dtDayFirstSec As Date = " 12:00:00 AM"
    Private dtDayLastSec As Date = " 11:59:59 PM"
    Private dtDayLastMin As Date = " 11:59:00 PM"
    ''' <summary>
    ''' Starts at one bell; blnIsInitialised stays False here, so the ValueChanged handlers return
    ''' at once.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        nudBellNum.Value = 1
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first so the picker and numeric controls exist before their
    ''' Enabled flags are set below.
    ''' </summary>
    Public Sub New(ByVal BellData As iBell_Plus_Lib.DayBellData, _
                   ByVal objSpecialBellParameters As iBell_Plus_Lib.SpecialBellParameters)
        InitializeComponent()
        ltDayBellGridData = objSpecialBellParameters.BellList
        intRowIndex = objSpecialBellParameters.RowNo
        blnDayBellIsFull = objSpecialBellParameters.ListIsFull
        intBellTitleID = objSpecialBellParameters.TitleID

        ' Because this is 0, the check on the line below always disables the interval box at
        ' construction; Load sets the real cap later.
        intMaxNumOfBells = 0
        strStartTime = objSpecialBellParameters.StartTime 'EX: "12:00 AM"
        blnStartTimeUnchangable = objSpecialBellParameters.TimeUnchangable
        If blnStartTimeUnchangable Then
            dtpBellStartTime.Enabled = False
        Else
            dtpBellStartTime.Enabled = True
        End If
        If intMaxNumOfBells < 2 Then nudIntervalMin.Enabled = False
        ' Set only after the controls are configured, so ValueChanged events raised from here on
        ' recalculate the end time.
        blnIsInitialised = True
        objDayBellData = BellData
    End Sub

    Private Sub fclsSpecialEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnInvalidID = False
        blnInvalidMaxBells = False
        nudIntervalMin.Visible = False
        ' The row being set counts toward the cap, hence the +1. For example, with a cap of 10 and
        ' 8 rows in the list, up to 3 bells are allowed.
        intMaxNumOfBells = gcintMaxBellsPerDay - ltDayBellGridData.Count + 1
        ' One more bell is allowed when the list is not full and the edited row is not its last
        ' row.
        If Not blnDayBellIsFull And intRowIndex + 1 < ltDayBellGridData.Count Then intMaxNumOfBells += 1
        txtboxID.Text = "#" & intBellTitleID
        blnOK = False
        blnEndTimebeyondTheDay = False
        ' The up/down, time-only "h:mm tt" picker matches the format used for grid Start strings
        ' and for txtboxEndTime.
        dtpBellStartTime.ShowUpDown = True
        dtpBellStartTime.Format = DateTimePickerFormat.Custom
        dtpBellStartTime.CustomFormat = "h:mm tt" 'An inbuilt format code: "t"
        ' A fixed start is shown by parsing strStartTime through the picker's Text, so btnOK_Click
        ' can later read it back from dtpBellStartTime.Text.
        If blnStartTimeUnchangable Then dtpBellStartTime.Text = strStartTime
    End Sub

    ''' <summary>
    ''' Exposed as String over an Integer field, relying on VB's implicit conversion in both
    ''' directions.
    ''' </summary>
    Public Property BellTitleID() As String
        Get
            Return intBellTitleID
        End Get
        Set(ByVal value As String)
            intBellTitleID = value
        End Set
    End Property

    Public Property MaxNumOfBells() As Integer
        Get
            Return intMaxNumOfBells
        End Get
        Set(ByVal value As Integer)
            intMaxNumOfBells = value
        End Set
    End Property

    Private Sub txtboxTitle_KeyPress(ByVal sender As System.Object, _
                                            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                        Handles txtboxTitle.KeyPress

        ' Static locals keep their counts across key presses, so a warning box appears only on
        ' every second rejected key rather than on each one.
        Static WarnID As Integer = 0
        Static WarnTitle As Integer

        ' @, ^ and | separate fields and rows in the settings string built by
        ' PlaceSpecialSettingsInBellList, and # prefixes the ID, so a title containing them would
        ' corrupt that string.
        If e.KeyChar = "#" Or e.KeyChar = "@" Or e.KeyChar = "^" Or e.KeyChar = "|" Then
            Beep()
            WarnID += 1
            If WarnID > 1 Then
                MsgBox("The symbols, #, @, ^, and | are reserved for the system. Please use other symbols.")
                WarnID = 0
            End If

            e.Handled = True
        End If

        ' Backspace still passes at full length so the user can shorten the title; every other key
        ' is dropped.
        If txtboxTitle.Text.Length >= gcintBellTitleMaxLength AndAlso Asc(e.KeyChar) <> Keys.Back Then 'when the length reaches the max
            Beep()
            e.Handled = True
            WarnTitle += 1
            If WarnTitle Mod 2 = 0 Then
                MsgBox("The loop session title is too long. The max number of characters is " & gcintBellTitleMaxLength & ".")
                WarnTitle = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pasted text does not raise KeyPress, so this handler catches an over-long title by other
    ''' means and marks it in light blue.
    ''' </summary>
    Private Sub txtboxTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtboxTitle.TextChanged
        'This is an assistant to control the length of loop session titles but it will be covered by txtboxTitle_KeyPress event
        If txtboxTitle.Text.Length > gcintBellTitleMaxLength Then
            MsgBox("The title length exceeds the limit " & gcintBellTitleMaxLength & ". Please reduce it.")
            txtboxTitle.BackColor = Drawing.Color.LightBlue
        Else
            txtboxTitle.BackColor = Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' End time is the first bell's start plus interval × (bells − 1). For example, a 9:00 AM start
    ''' with a 10-minute interval and 4 bells gives 30 minutes, so 9:30 AM. Nothing changes when the
    ''' count is 0 or less.
    ''' </summary>
    Private Sub CalculateEndtime()
        If nudBellNum.Value > 0 And Not String.IsNullOrEmpty(nudIntervalMin.Value) And _
            Not String.IsNullOrEmpty(dtpBellStartTime.Value) Then

            If nudBellNum.Value > 1 Then 'Bell number >= 2

                Dim dtDay As Date
                ' Only the hour and minute of the chosen start are used in the overflow test; the
                ' formatted result below shows only the time.
                If blnStartTimeUnchangable Then
                    dtDay = strStartTime
                Else
                    dtDay = dtpBellStartTime.Value
                End If
                Dim intHr As Integer = dtDay.Hour
                Dim intMin As Integer = dtDay.Minute
                Dim intInterval As Integer = nudIntervalMin.Value
                ' Holds minutes, since the interval is in minutes: 10 × (4 − 1) = 30.
                Dim intDeltaSec As Integer = intInterval * (nudBellNum.Value - 1)
                Dim intNextHr As Integer

                ' Minutes since midnight. For example, 11:40 PM is 1420, and adding 30 gives 1450,
                ' which is compared against the day's total.
                Dim intTotalMinutes As Integer = intHr * 60 + intMin + intDeltaSec
                If intTotalMinutes >= gcintTotalMinutesPerDay Then 'overlap the end of a day
                    MsgBox("The end time of the bells is beyond the time of the day. The bells cannot be set.")
                    blnEndTimebeyondTheDay = True
                    txtboxEndTime.Text = ""
                Else
                    ' Splits the minutes for the TimeSpan; for example, 90 becomes 1 hour and 30
                    ' minutes.
                    Dim intNextMin As Integer = intDeltaSec Mod 60
                    intNextHr = Fix(intDeltaSec / 60)
                    Dim spn As New TimeSpan(0, intNextHr, intNextMin, 0)
                    dtDay = dtDay.Add(spn)
                    txtboxEndTime.Text = dtDay.ToString("h:mm tt")
                    blnEndTimebeyondTheDay = False
                End If
            Else 'bell number == 1
                ' A single bell has no end time; btnOK_Click then stores an empty EndTime.
                txtboxEndTime.Text = ""
            End If
        End If
    End Sub

    Private Sub nudBellNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                    Handles nudBellNum.KeyPress

        ' Only digits, Backspace and Enter get through; any other key is swallowed and the text is
        ' cleared.
        If Not Char.IsNumber(e.KeyChar) AndAlso Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Enter Then
            Beep()
            e.Handled = True
            nudBellNum.Text = ""
        End If
    End Sub

    Private Sub nudBellNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles nudBellNum.ValueChanged
        'When nudBellNum.Text is changed manually, perhaps the value is invalid.
        If Not blnIsInitialised Then Exit Sub
        Dim intVal As Integer = nudBellNum.Value
        If nudBellNum.Value > 1 Then
            ' Assigning Value raises ValueChanged again, and that second pass sees a value within
            ' the cap.
            If intVal > intMaxNumOfBells Then
                Beep()
                MsgBox("The number of bells reaches its maximum " & intMaxNumOfBells & ". No more bell can be set.")
                nudBellNum.Value = intMaxNumOfBells
            End If
            blnIsMultiBells = True
            nudBellNum.Enabled = True
            ' The interval box is shown only while more than one bell is chosen.
            nudIntervalMin.Visible = True
        Else
            blnIsMultiBells = False
            nudIntervalMin.Visible = False
        End If
        ' Runs on every accepted count so txtboxEndTime and blnEndTimebeyondTheDay follow the
        ' current inputs.
        CalculateEndtime()
    End Sub

    Private Sub nudBellNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBellNum.TextChanged
        'When nudBellNum.Value is changed, perhaps by clicking up/down arrow, the value is likely to be valid. 

        If nudBellNum.Value > 1 Then
            ' An interval only matters when at least two bells are set.
            nudIntervalMin.Enabled = True
        Else
            nudIntervalMin.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Disables the interval box when fewer than two bells are set, and passes only digits,
    ''' Backspace and Enter.
    ''' </summary>
    Private Sub nudIntervalMin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If nudBellNum.Value < 2 Then
            Beep()
            nudIntervalMin.Enabled = False
        End If
        If Not Char.IsNumber(e.KeyChar) AndAlso Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Enter Then
            Beep()
            e.Handled = True
            nudIntervalMin.Value = ""
        End If
    End Sub

    Private Sub dtpBellStartTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                Handles dtpBellStartTime.ValueChanged
        ' Ignores picker changes made before construction finishes, then recomputes the end time
        ' for the new start.
        If Not blnIsInitialised Then Exit Sub
        CalculateEndtime()
    End Sub

    Private Sub nudRingLength_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Passes only digits, Backspace and Enter, and resets the ring length to 2 on any other key.
    ''' </summary>
    Private Sub nudRingLength_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsNumber(e.KeyChar) AndAlso Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Enter Then
            Beep()
            e.Handled = True
            nudRingLength.Value = 2
        End If
    End Sub

    ''' <summary>
    ''' Checks the title, bell count and ring length in that order and shows a message at the first
    ''' failure. Multi-bell input must also pass the interval, gap and end-time checks. The row
    ''' placement is then validated and the day is saved before the dialog returns OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objBellData As New iBell_Plus_Lib.SpecialBellData
        Dim blnSuccessfulRun As Boolean = False
        Dim intSec As Integer
        Dim dblMaxSec As Double

        If String.IsNullOrEmpty(txtboxTitle.Text) Then
            MsgBox("Title is empty. Please input a title.")
            blnSuccessfulRun = False
        ElseIf txtboxTitle.Text.Length > gcintBellTitleMaxLength Then
            MsgBox("The title exceeds the maximum length of " & gcintBellTitleMaxLength & ". Please reduce it.")
            txtboxTitle.BackColor = Drawing.Color.LightBlue
            blnSuccessfulRun = False
        ElseIf String.IsNullOrEmpty(nudBellNum.Text) Then
            MsgBox("Bell No is empty. Please input a number.")
            blnSuccessfulRun = False
        ElseIf String.IsNullOrEmpty(nudRingLength.Text) Then
            MsgBox("Ring is empty. Please input the number of seconds.")
            blnSuccessfulRun = False
        Else
            ' Multi-bell events need an interval, a ring length that fits inside it, and an end
            ' time within the day.
            If blnIsMultiBells Then
                If String.IsNullOrEmpty(nudIntervalMin.Text) Then
                    MsgBox("Interval is empty. Please input the number of minutes.")
                    Exit Sub
                Else
                    ' Leaves at least a 2-second gap before the next bell; for example, a 1-minute
                    ' interval allows at most 58 seconds.
                    If nudRingLength.Value > nudIntervalMin.Value * 60 - 2 Then
                        MsgBox("The bell ringing length must be at least 2 seconds less than the interval. Please reset either of them.")
                        Exit Sub
                    Else
                        objBellData.Interval = nudIntervalMin.Value
                    End If
                End If

                ' Relies on the flag from the last CalculateEndtime, not on a fresh calculation.
                If blnEndTimebeyondTheDay Then
                    MsgBox("The end time of the bells is beyond the time of the day. The bells cannot be set.")
                    txtboxEndTime.Text = ""
                    blnSuccessfulRun = False
                    Exit Sub
                Else
                    If String.IsNullOrEmpty(txtboxEndTime.Text) Then
                        MsgBox("End is empty.")
                        Exit Sub
                    Else
                        objBellData.EndTime = txtboxEndTime.Text
                    End If
                End If

            Else
                objBellData.EndTime = ""
            End If

            intSec = nudRingLength.Value
            ' The limit is 3600 seconds, shown to the user as 60 minutes.
            If intSec > 3600 Then
                dblMaxSec = 60
                MsgBox("The maximum bell ringing length exceeds the limit of " & 3600 & _
                " seconds, that is " & dblMaxSec & " minutes. Please reduce it.")
                blnSuccessfulRun = False
                Exit Sub
            Else
                objBellData.Sec = nudRingLength.Value
                blnSuccessfulRun = True
            End If

            objBellData.StartTimeUnchangable = blnStartTimeUnchangable
            ' Read from the picker text in "h:mm tt" form; for a fixed start this is strStartTime
            ' as set in Load.
            objBellData.StartTime = dtpBellStartTime.Text
            blnSuccessfulRun = True
        End If

        If blnSuccessfulRun Then
            objBellData.Title = txtboxTitle.Text
            ' The ID is the "#n" text from txtboxID, so row names become, for example, "#5-1
            ' Title".
            objBellData.ID = txtboxID.Text
            objBellData.BellNum = nudBellNum.Value
            'Since the Start time in the bell list is coming from the stored data, it should be in the form of "HH mm tt"
            If ValidateAndSetSpecialSettings(objBellData) Then
                objData = New clsDataSource
                ' A template day is saved by record ID and name; a specific day is keyed by day of
                ' year and year, with its bell pointer reset to 0.
                If objDayBellData.IsTemplateDay Then 'the bell data is a template day
                    Dim objTemplateData As New iBell_Plus_Lib.TemplateData
                    objTemplateData.ID = objDayBellData.BellRecordID
                    objTemplateData.Name = objDayBellData.BellDayName
                    objTemplateData.Settings = objDayBellData.BellSettings
                    If Not objData.SaveTemplate(objTemplateData) Then
                        mdl_Globals.objMessage.DisplayAndLog("Saving change to the template day failed.")
                    End If
                Else 'the bell data is a specific day
                    Dim objSpecificDayData As New iBell_Plus_Lib.SpecificDayData
                    objSpecificDayData.DayNo1 = objDayBellData.BellDate.DayOfYear
                    objSpecificDayData.YearNo = objDayBellData.BellDate.Year
                    objSpecificDayData.BellPointer = 0
                    objSpecificDayData.BellSettings = objDayBellData.BellSettings
                    If Not objData.UpdateSpecificDay(objSpecificDayData) Then
                        mdl_Globals.objMessage.DisplayAndLog("Saving change to the specific day failed.")
                    End If
                End If

                ' blnOK is set before DialogResult so that Closing does not ask to discard.
                blnOK = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' DialogResult None keeps the form open for corrections.
                Me.DialogResult = Windows.Forms.DialogResult.None
                blnOK = False
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Checks the new bells against existing rows and, when they fit, places them via
    ''' PlaceSpecialSettingsInBellList. It returns False only after a conflict message; every other
    ''' path places the bells and returns True.
    ''' </summary>
    Private Function ValidateAndSetSpecialSettings(ByVal objBellData As iBell_Plus_Lib.SpecialBellData) As Boolean
        Dim blnIsSuccessful As Boolean = False
        Dim dtEndBellEnd As New Date
        Dim dtEndTime As New Date
        Dim dtStart As Date
        Dim dtEnd As Date

        ' With fewer than two rows there is no neighbour to collide with.
        If ltDayBellGridData.Count < 2 Then
            PlaceSpecialSettingsInBellList(intRowIndex, objBellData)
            blnIsSuccessful = True
        Else
            'ltDayBellGridData.Count >=2
            Dim DeltaSec As Integer = objBellData.Sec Mod 60
            Dim intTotalMinutes As Integer = Fix(objBellData.Sec / 60)
            Dim intH As Integer = Fix(intTotalMinutes / 60)
            Dim spnLength As New TimeSpan(0, intH, intTotalMinutes Mod 60, DeltaSec)
            dtStart = objBellData.StartTime
            dtEnd = dtStart
            ' dtEnd is when the first (or only) bell stops ringing.
            dtEnd = dtEnd.Add(spnLength)

            If objBellData.BellNum > 1 Then
                ' dtEndBellEnd is when the last bell stops ringing, that is, the last bell's start
                ' plus the ring length.
                dtEndTime = objBellData.EndTime
                dtEndBellEnd = dtEndTime
                dtEndBellEnd = dtEndBellEnd.Add(spnLength) 'the end of the end bell
            End If

            ' With a fixed start, only the row directly after intRowIndex is checked.
            If objBellData.StartTimeUnchangable Then
                Dim intNextRow As Integer = intRowIndex + 1
                ' In a full list, the bells are placed here only when the edited row is the last
                ' one.
                If blnDayBellIsFull Then 'get 300 bells
                    If intNextRow >= ltDayBellGridData.Count Then
                        PlaceSpecialSettingsInBellList(intRowIndex, objBellData)
                        blnIsSuccessful = True
                    End If
                ElseIf intNextRow >= ltDayBellGridData.Count - 1 Then
                    PlaceSpecialSettingsInBellList(intRowIndex, objBellData)
                    blnIsSuccessful = True
                Else
                    Dim dtNextStart As Date = ltDayBellGridData(intNextRow).Start

                    If objBellData.BellNum > 1 Then
                        ' The last bell must start before the next row and stop before it. For
                        ' example, with the next row at 9:30 and the last bell at 9:20 ringing 30
                        ' s, it ends at 9:20:30, which fits.
                        If dtEndTime <= dtNextStart Then
                            'When the Nth bell time (as the 1st) in the next row is equal to dtEndTime
                            If dtEndTime = dtNextStart Then
                                MsgBox("The time of the last bell is  the same as the bell in row " & _
                                        intNextRow + 1 & ". The bells cannot be set.")
                                Return False
                            End If

                            If dtEndBellEnd >= dtNextStart Then
                                'the ringing of the last bell covers the bell in the next row
                                MsgBox("The last bell ringing length covers the bell in row " & _
                                            intNextRow + 1 & ". The bells cannot be set.")
                                Return False
                            End If
                        Else
                            MsgBox("There is no enough interval before the bell in row " & _
                                        intNextRow + 1 & " for the bells. The bells cannot be set.")
                            Return False
                        End If
                    Else
                        ' A single bell fits only if its ringing ends strictly before the next row
                        ' starts.
                        If dtEnd >= dtNextStart Then
                            'the end of the first bell duration is the start of another later bell
                            MsgBox("The first bell ringing length covers the bell in row " & _
                                        intNextRow + 1 & ". The bell cannot be set.")
                            Return False

                        Else
                            PlaceSpecialSettingsInBellList(intRowIndex, objBellData)
                            blnIsSuccessful = True
                        End If

                    End If
                End If

            Else 'the start time of the setting is changable
                'the start time is unchangable when add a bell after an existing bell, or vice versa
                For i As Integer = 0 To ltDayBellGridData.Count - 2
                    ' Scans every row except the edited row and the list's last entry, and inserts
                    ' at the first row whose start is later than the new start.
                    If i <> intRowIndex Then
                        Dim dtBellStart As Date = ltDayBellGridData(i).Start

                        If dtStart <= dtBellStart Then
                            'the 1st bell is behind or the same as another bell 
                            If dtStart = dtBellStart Then
                                MsgBox("The Start time of the bells is the same as in row " & _
                                i + 1 & ". The bell cannot be set.")
                                Return False
                            ElseIf dtEnd >= dtBellStart Then
                                'the end of the first or solo bell duration is the start of another later bell
                                MsgBox("The bell ringing length covers the bell in row " & _
                                        i + 1 & ". The bell cannot be set.")
                                Return False
                            Else 'dtEnd < dtBellStart
                                If objBellData.BellNum > 1 Then 'multi-bell setting
                                    If dtEndTime <= dtBellStart Then
                                        ' Compares the EndTime string directly with the row's
                                        ' Start value.
                                        If objBellData.EndTime = ltDayBellGridData(i).Start Then
                                            'the end time is the same as a later bell time of a special setting
                                            MsgBox("The end time of the bells is the same as in row " & _
                                                   i + 1 & ". The bell cannot be set.")
                                            Return False
                                        End If
                                    Else 'the interval between the end time and the time in row i is not enough
                                        MsgBox("The interval before the time in row " & i + 1 & _
                                               " is not enough for the multi-bell settings. The bells cannot be set.")
                                        blnIsSuccessful = False
                                        Return False
                                    End If

                                    If dtEndBellEnd >= dtBellStart Then
                                        'the end of the end bell overlaps later bell time of a special setting
                                        MsgBox("The ringing length of the end bell covers the bell in row " & _
                                                i + 1 & ". The bells cannot be set.")
                                        Return False
                                    End If
                                End If
                                'When the settings are valid to insert
                                PlaceSpecialSettingsInBellList(i, objBellData)
                                blnIsSuccessful = True
                                Exit For

                            End If
                        End If
                    End If 'If i <> intRowIndex Then
                    If blnIsSuccessful Then Exit For
                Next i
            End If
        End If

        ' Reached when nothing was placed and no conflict was found, for example when no later row
        ' exists or a fixed start on a full list has a following row; the bells then go at
        ' intRowIndex.
        If Not blnIsSuccessful Then 'Add a new special event after the last special bell
            PlaceSpecialSettingsInBellList(intRowIndex, objBellData)
            blnIsSuccessful = True
        End If

        ' Once the list reaches the per-day cap, its last entry is removed and the list is marked
        ' full; the function still returns True.
        If ltDayBellGridData.Count >= gcintMaxBellsPerDay Then
            MsgBox("The number of bells has reached the maximum of " & gcintMaxBellsPerDay & " bells per day. No more bells can be set.")
            blnDayBellIsFull = True
            ltDayBellGridData.Remove(ltDayBellGridData(ltDayBellGridData.Count - 1))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the event into ltDayBellGridData and then rebuilds objDayBellData.BellSettings from
    ''' the whole list. Multi-bell rows are named "ID-k Title", for example "#5-2 Assembly".
    ''' </summary>
    Private Sub PlaceSpecialSettingsInBellList(ByVal paramRowNo As Integer, _
                                               ByVal objBellData As iBell_Plus_Lib.SpecialBellData)
        Dim i As Integer
        Dim objGridData As iBell_Plus_Lib.DayGridData
        Dim strID As String = objBellData.ID & "-"
        Dim strBellSettings As String
        Dim strTitle As String = objBellData.Title
        Dim intHr, intMin As Integer
        Dim j, li As Integer

        If objBellData.BellNum > 1 Then  'Multi-bell special event
            ' Converts the interval minutes to a TimeSpan; for example, 75 becomes 1 h 15 min.
            intHr = Fix(objBellData.Interval / 60)
            intMin = objBellData.Interval Mod 60
            Dim spnInterval As New TimeSpan(0, intHr, intMin, 0)

            ' With a fixed start, the row at intRowIndex becomes bell 1 and keeps its start. Bells
            ' 2..n are inserted after it, so paramRowNo is not used here.
            If objBellData.StartTimeUnchangable Then
                ltDayBellGridData(intRowIndex).Name = strID & "1 " & strTitle
                ltDayBellGridData(intRowIndex).Duration = objBellData.Sec
                For j = 1 To objBellData.BellNum - 1
                    objGridData = New iBell_Plus_Lib.DayGridData
                    ' The start is advanced before formatting, so bell j+1 starts j intervals
                    ' after bell 1.
                    objBellData.StartTime = objBellData.StartTime.Add(spnInterval)
                    objGridData.Name = strID & (j + 1) & " " & strTitle
                    objGridData.Start = objBellData.StartTime.ToString("h:mm tt")
                    objGridData.Duration = objBellData.Sec
                    ltDayBellGridData.Insert(intRowIndex + j, objGridData)
                Next j

            Else
                ' With a changeable start, all n bells are new rows inserted from paramRowNo, and
                ' the start is advanced after each one.
                For j = 0 To objBellData.BellNum - 1
                    objGridData = New iBell_Plus_Lib.DayGridData
                    objGridData.Name = strID & (j + 1) & " " & strTitle
                    objGridData.Start = objBellData.StartTime.ToString("h:mm tt")
                    objGridData.Duration = objBellData.Sec
                    ltDayBellGridData.Insert(paramRowNo + j, objGridData)
                    objBellData.StartTime = objBellData.StartTime.Add(spnInterval)
                Next j
            End If

        Else 'single bell setting
            ' A single fixed-start bell only renames the existing row and sets its duration;
            ' otherwise one new row is inserted.
            If objBellData.StartTimeUnchangable Then
                ltDayBellGridData(intRowIndex).Name = strTitle
                ltDayBellGridData(intRowIndex).Duration = objBellData.Sec
            Else
                objGridData = New iBell_Plus_Lib.DayGridData
                objGridData.Name = strTitle
                objGridData.Start = objBellData.StartTime.ToString("h:mm tt")
                objGridData.Duration = objBellData.Sec
                ltDayBellGridData.Insert(paramRowNo, objGridData)
            End If
        End If

        strBellSettings = ""

        ' A trailing entry that is Nothing or has an empty name is left out of the settings
        ' string.
        li = ltDayBellGridData.Count - 1
        If ltDayBellGridData(li) Is Nothing Or String.IsNullOrEmpty(ltDayBellGridData(li).Name) Then
            li -= 1
        End If

        For i = 0 To li
            objGridData = ltDayBellGridData(i)
            ' Each row is written as Name@Start^Duration|, for example "Lunch@12:30 PM^5|".
            strBellSettings = strBellSettings & objGridData.Name & "@" & objGridData.Start & "^" & objGridData.Duration & "|"
        Next i

        ' btnOK_Click saves this string through clsDataSource after the function returns.
        objDayBellData.BellSettings = strBellSettings
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the modal form, and Closing then shows its discard prompt
        ' because blnOK is still False.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub SetSpecialEvent_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                                        Handles Me.Closing
        ' Unless OK succeeded, the user is asked whether to discard, and DialogResult is set from
        ' the answer.
        If Not blnInvalidID And Not blnInvalidMaxBells Then
            If Not blnOK Then

                If MessageBox.Show("Do you want to discard the settings?", "Special Bell Settings", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If

            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub nudRingLength_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRingLength.ValueChanged

        If blnIsMultiBells Then
            ' Caps the ring length at 2 seconds less than the interval; for example, a 5-minute
            ' interval allows 298 seconds.
            Dim intMinutes As Integer = (nudIntervalMin.Value * 60) - 2
            If nudRingLength.Value > intMinutes Then
                MsgBox("The maximum of the bell ringing length is " & intMinutes & ", " & _
                       "that is 2 seconds less than the interval among bells.")
                nudRingLength.Value = intMinutes
            End If
        End If
    End Sub
End Class
