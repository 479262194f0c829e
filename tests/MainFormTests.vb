<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main form from its own start-up (its Load), on a database in the program's folder, and the
''' jobs started from it.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Find with True searches nested controls as well. Index 0 takes the first match and throws
    ''' when nothing matches, so a renamed control fails the test here.
    ''' </summary>
    Private Function ControlText(ByVal frmMain As Form, ByVal strName As String) As String
        Return frmMain.Controls.Find(strName, True)(0).Text
    End Function

    ''' <summary>
    ''' The main form started on a database whose licensee the test records itself.
    ''' </summary>
    Private Function StartLicensed(ByVal objRoot As TestRoot) As Form
        ' The database is opened first so the SchoolInfo table exists. The school row inserted
        ' next is what the form's Load reads as its licensee; without it the form closes, as the
        ' first test shows.
        objRoot.OpenData()
        objRoot.Execute("INSERT INTO SchoolInfo (School_Name, Office_Email, MOE_No) VALUES ('Kowhai School', 'office@kowhai.school.nz', 1234)")
        Dim frmMain As New norbeRen
        ' Show runs the form's Load. DoEvents then lets the messages queued during start-up run
        ' before the test reads any control.
        frmMain.Show()
        Application.DoEvents()
        Return frmMain
    End Function

    ''' <summary>
    ''' DirectCast throws if the control found is of another type, so a wrong type fails at once.
    ''' </summary>
    Private Function FindControl(Of T As Control)(ByVal ctlParent As Control, ByVal strName As String) As T
        Return DirectCast(ctlParent.Controls.Find(strName, True)(0), T)
    End Function

    Private Sub ClickButton(ByVal ctlParent As Control, ByVal strName As String)
        FindControl(Of Button)(ctlParent, strName).PerformClick()
    End Sub

    ''' <summary>
    ''' Logs in to the system settings dialog with the first password of a new install, the name
    ''' typed with capitals.
    ''' </summary>
    Private Sub LogInAsAdministrator(ByVal frmSettings As Form)
        frmSettings.Controls.Find("txtboxUsername", True)(0).Text = "Administrator"
        frmSettings.Controls.Find("txtboxPassword", True)(0).Text = "changeme"
        ClickButton(frmSettings, "btnLogin")
    End Sub

    ''' <summary>
    ''' Saves the template day "Normal", or another name given, with the given bells.
    ''' </summary>
    Private Sub SaveTemplateDayNormal(ByVal strBells As String, Optional ByVal strName As String = "Normal")
        ' Type is left at TemplateData's default. The tests find the saved row in the type-1 list,
        ' so the default saves it as a template day. A new clsDataSource is made for each save, so
        ' it works on the database as it stands.
        Dim objTemplate As New TemplateData
        objTemplate.Name = strName
        objTemplate.Settings = strBells
        Assert.True(New clsDataSource().SaveTemplate(objTemplate))
    End Sub

    ''' <summary>
    ''' Clicks a button on one of the main form's tabs, as a user would after choosing the tab.
    ''' </summary>
    Private Sub ClickOnTab(ByVal frmMain As Form, ByVal strTab As String, ByVal strButton As String)
        ' The tab is selected before the click, so whatever the form does when that tab is chosen
        ' has run before the button's handler.
        FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find(strTab, True)(0)
        DirectCast(frmMain.Controls.Find(strButton, True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub WithoutALicenseeTheProgramClosesWithTheLicenceMessage()
        Using objRoot As New TestRoot(True)
            Dim frmMain As New norbeRen
            frmMain.Show()
            Application.DoEvents()

            Assert.Contains("License Statement is invalid. The application is closing.", objRoot.Messages)
            Assert.True(frmMain.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub WithALicenseeItOpensOnTodaysTimetableWithTheTabsFilled()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)

            Assert.Empty(objRoot.Messages)
            Assert.Equal("Licensed to: Kowhai School", ControlText(frmMain, "lblLicenseStatement"))
            Assert.Equal(Today.ToString("D"), ControlText(frmMain, "txtboxDay"))
            Assert.Equal(Today.Year & " school year is undefined.", ControlText(frmMain, "txtboxTerm"))
            Assert.Equal("Year " & Today.Year, ControlText(frmMain, "rdbtnThisYear"))
            Assert.Equal("Electric Bell", ControlText(frmMain, "txtBoxBellDeviceType"))
            Assert.Equal(3, FindControl(Of ListBox)(frmMain, "lstboxAlarmAndAllClearNames").Items.Count)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The system settings job: the notice to the bell controller finds no controller window,
    ''' shows the warning, and the save completes.
    ''' </summary>
    <Fact>
    Public Sub ASavedDeviceTypeWarnsThatTheControllerIsAbsentAndIsShown()
        Using objRoot As New TestRoot(True)
            objRoot.DialogSteps(AddressOf LogInAsAdministrator,
                                Sub(frmSettings) FindControl(Of RadioButton)(frmSettings, "rdbtnAudioSpeaker").PerformClick(),
                                Sub(frmSettings) ClickButton(frmSettings, "btnSave"))
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSystemSettings")

            Assert.Contains("The iBell - Controller Plus window name was not found." & vbCrLf & "Please ensure iBell Controller program is running.", objRoot.Messages)
            Assert.Equal("Changes have been saved.", objRoot.Messages(objRoot.Messages.Count - 1))
            Assert.Equal("Audio Speaker", ControlText(frmMain, "txtBoxBellDeviceType"))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Raises an event of a control through its protected On method, as the user's action does.
    ''' </summary>
    Private Sub RaiseControlEvent(ByVal ctlTarget As Control, ByVal strOnMethod As String, ByVal objArgs As EventArgs)
        ' NonPublic and Instance flags are needed because the OnX methods are protected. A
        ' misspelt name gives Nothing from GetMethod, and the Invoke then throws.
        ctlTarget.GetType().GetMethod(strOnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(ctlTarget, New Object() {objArgs})
    End Sub

    ''' <summary>
    ''' Makes a cell of a grid current and raises its cell click, as a mouse click on it does.
    ''' </summary>
    Private Sub ClickCell(ByVal grdGrid As DataGridView, ByVal intColumn As Integer, ByVal intRow As Integer)
        ' The current cell is set first, so a handler that reads CurrentCell sees the clicked
        ' cell.
        grdGrid.CurrentCell = grdGrid(intColumn, intRow)
        RaiseControlEvent(grdGrid, "OnCellClick", New DataGridViewCellEventArgs(intColumn, intRow))
    End Sub

    ''' <summary>
    ''' Releases the right mouse button over a grid's top-left corner.
    ''' </summary>
    Private Sub RightClickCorner(ByVal grdGrid As DataGridView)
        ' Right button, one click, at point (2, 2). That point lies in the grid's top-left corner,
        ' where the row and column headers meet.
        RaiseControlEvent(grdGrid, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
    End Sub

    ''' <summary>
    ''' Clicks a row's header: the row selected, as the press does, then the button released over it.
    ''' </summary>
    Private Sub ClickRowHeader(ByVal grdGrid As DataGridView, ByVal intRow As Integer, Optional ByVal intButton As MouseButtons = MouseButtons.Left)
        ' Selected is set without clearing the rest, so a row already selected stays selected, as
        ' with a Shift+click.
        grdGrid.Rows(intRow).Selected = True
        ' Column -1 gives the row header's rectangle. The release is placed 5 pixels inside it, so
        ' a hit test there finds the header of this row.
        Dim rctHeader As Drawing.Rectangle = grdGrid.GetCellDisplayRectangle(-1, intRow, False)
        RaiseControlEvent(grdGrid, "OnMouseUp", New MouseEventArgs(intButton, 1, rctHeader.X + 5, rctHeader.Y + 5, 0))
    End Sub

    ''' <summary>
    ''' Creates a template of the given type on the Template tab: the name typed, then Enter.
    ''' </summary>
    Private Sub CreateTemplate(ByVal frmMain As Form, ByVal strType As String, ByVal strName As String)
        FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbTemplate", True)(0)
        FindControl(Of RadioButton)(frmMain, strType).Checked = True
        Dim cmbName As ComboBox = FindControl(Of ComboBox)(frmMain, "cmboxTemplateName")
        cmbName.Text = strName
        ' ChrW(Keys.Enter) is character 13, the KeyChar that an Enter press gives. The name typed
        ' in the box is taken as a new template of the type checked just before.
        RaiseControlEvent(cmbName, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
    End Sub

    ''' <summary>
    ''' Saves the template day "Normal" and the template week "Week A" of it on Monday; gives the
    ''' week's ID.
    ''' </summary>
    Private Function SaveTemplateWeekA() As Integer
        ' Saves "Normal" first, then a week with that day's ID on Monday and -1 on the other six
        ' days. The returned ID is index 0 of the week list, so this assumes Week A is the only
        ' week.
        Dim objData As New clsDataSource
        SaveTemplateDayNormal("Start@8:30 a.m.^5|")
        Dim objWeek As New TemplateData
        objWeek.Type = TemplateType.Week
        objWeek.Name = "Week A"
        objWeek.Settings = objData.GetTemplateDataList(1)(0).ID & "_-1_-1_-1_-1_-1_-1_"
        Assert.True(objData.SaveTemplate(objWeek))
        Return objData.GetTemplateDataList(2)(0).ID
    End Function

    ''' <summary>
    ''' Shows the template days on the Template tab, read afresh, and selects the first.
    ''' </summary>
    Private Sub SelectFirstTemplateDay(ByVal frmMain As Form)
        ' Week is checked before Day because setting Checked on a button that is already checked
        ' raises no change. Switching away and back makes the Day button's change run, so the list
        ' is read again and holds templates saved since start.
        FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbTemplate", True)(0)
        FindControl(Of RadioButton)(frmMain, "rdbtnWeek").Checked = True
        FindControl(Of RadioButton)(frmMain, "rdbtnDay").Checked = True
        ClickCell(FindControl(Of DataGridView)(frmMain, "MyTemplateDayAndTermDataGridView"), 0, 0)
    End Sub

    ''' <summary>
    ''' Records term 1 of a year, 30 days from its first day, as the school settings do.
    ''' </summary>
    Private Sub SaveTerm1(ByVal dtStart As Date)
        ' Same form of term as in DataSourceTests, but 30 days long, saved through a fresh
        ' clsDataSource.
        Dim ltTerms As New List(Of TermInfo) From {New TermInfo(dtStart.Year, 1, dtStart, dtStart.AddDays(30), 1, -1)}
        Assert.True(New clsDataSource().SaveTerms(ltTerms, "1_"))
    End Sub

    ''' <summary>
    ''' The day timetable job: a bell added to today's timetable is saved, after the warning that
    ''' the bell controller is absent.
    ''' </summary>
    <Fact>
    Public Sub ABellAddedToTodaysTimetableIsSavedAfterTheControllerWarning()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            ' Columns 0 to 2 of the day grid are edited through cmboxBellTitle, dtpBellStartTime
            ' and nudRingSeconds in turn. Each cell is clicked before its control is set, and the
            ' click on the next cell follows.
            Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)

            ClickCell(grdDay, 0, 0)
            frmMain.Controls.Find("cmboxBellTitle", True)(0).Text = "Assembly"
            ClickCell(grdDay, 1, 0)
            ' Today plus 23 hours is 11 p.m. today. The expected text below formats it with "h:mm
            ' tt", so the AM/PM marker follows the running culture rather than being written out.
            FindControl(Of DateTimePicker)(frmMain, "dtpBellStartTime").Value = Today.AddHours(23)
            ClickCell(grdDay, 2, 0)
            FindControl(Of NumericUpDown)(frmMain, "nudRingSeconds").Value = 6
            ClickCell(grdDay, 3, 0)
            ClickButton(frmMain, "btnDaySave")

            ' The save first tries to notify the bell controller window. With no such window, it
            ' warns and then still writes the day, giving the second message.
            Assert.Equal("The iBell - Controller Plus window was not found." & vbCrLf & "Please ensure the iBell Controller program is running.", objRoot.Messages(0))
            Assert.Equal("The bell timetable on " & Today.ToString("d") & " is saved in database.", objRoot.Messages(1))
            Dim objKey As New DayBellData
            objKey.BellDate = Today
            ' The stored bell is title@time^seconds, with the six ring seconds set above.
            Assert.Equal("Assembly@" & Today.AddHours(23).ToString("h:mm tt") & "^6|", New clsDataSource().GetDayBellData(objKey).BellSettings)

            ' A save that fails leaves the change to be saved again.
            Dim strDayTable As String = If(Today.Year Mod 2 = 1, "SpecificDayOdd", "SpecificDayEven")
            AddBell(frmMain, 1, "Home Time", Today.AddHours(23.5))
            ' Renaming this year's day table makes the save's write fail. The table is renamed
            ' back straight after, and the Save button still enabled shows the change is kept to
            ' be saved again.
            objRoot.Execute("ALTER TABLE " & strDayTable & " RENAME TO HeldDays")
            ClickButton(frmMain, "btnDaySave")
            objRoot.Execute("ALTER TABLE HeldDays RENAME TO " & strDayTable)
            Assert.True(FindControl(Of Button)(frmMain, "btnDaySave").Enabled)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The main form started on today's timetable of three saved bells.
    ''' </summary>
    Private Function StartOnThreeBells(ByVal objRoot As TestRoot) As Form
        ' Today's three bells are written before the form starts, so its Load shows them.
        Dim objDay As New SpecificDayData
        objDay.YearNo = Today.Year
        objDay.DayNo1 = Today.DayOfYear
        objDay.BellPointer = 0
        objDay.BellSettings = "School Start@8:30 a.m.^5|Period 1@9:05 a.m.^5|Lunch@12:30 p.m.^5|"
        Assert.True(objRoot.OpenData().UpdateSpecificDay(objDay))
        Return StartLicensed(objRoot)
    End Function

    ''' <summary>
    ''' A fresh clsDataSource reads the database as it stands after the form's save.
    ''' </summary>
    Private Function TodaysBells() As String
        Dim objKey As New DayBellData
        objKey.BellDate = Today
        Return New clsDataSource().GetDayBellData(objKey).BellSettings
    End Function

    <Fact>
    Public Sub ABellDeletedFromItsRowHeaderIsSavedAndAnUnsavedDeletionIsAskedAbout()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartOnThreeBells(objRoot)
            Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)
            ' Yes answers each question asked, including the delete confirmation and the save
            ' question.
            objRoot.Answer = DialogResult.Yes

            ' Row 1 is the second bell, "Period 1". The question names it as row 2, counting from
            ' one.
            ClickRowHeader(grdDay, 1)
            ClickButton(frmMain, "btnDayDelete")
            ClickButton(frmMain, "btnDaySave")

            Assert.Equal("Are you sure you want to delete the bell settings in row 2?", objRoot.Messages(0))
            Assert.Contains("The bell timetable on " & Today.ToString("d") & " is saved in database.", objRoot.Messages)
            Assert.Equal("School Start@8:30 a.m.^5|Lunch@12:30 p.m.^5|", TodaysBells())

            ' Row 0 is now "School Start". It is deleted without Save, and moving to a
            ' neighbouring day asks whether to save. The Yes answer saves, leaving only Lunch. On
            ' the first day of the year, the right arrow is used instead.
            ClickRowHeader(grdDay, 0)
            ClickButton(frmMain, "btnDayDelete")
            ClickButton(frmMain, If(Today.DayOfYear > 1, "btnDayLeftArrow", "btnDayRightArrow"))
            Assert.Contains("Would you like to save data on " & Today.ToString("d") & "?", objRoot.Messages)
            Assert.Equal("Lunch@12:30 p.m.^5|", TodaysBells())
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TwoRowsChosenByTheirRowHeadersAreBothDeleted()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartOnThreeBells(objRoot)
            Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)
            objRoot.Answer = DialogResult.Yes

            ClickRowHeader(grdDay, 0)
            ' Shift+click on the second row's header: the press keeps the first row selected.
            ClickRowHeader(grdDay, 1)
            ClickButton(frmMain, "btnDayDelete")
            ClickButton(frmMain, "btnDaySave")

            Assert.Equal("Are you sure you want to delete the 2 rows of bell settings?", objRoot.Messages(0))
            Assert.Equal("Lunch@12:30 p.m.^5|", TodaysBells())
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RowsRestoredByUndoAreSavedWithTheNextBell()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartOnThreeBells(objRoot)
            Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)
            objRoot.Answer = DialogResult.Yes

            ' Row 0 selected directly and row 1 by its header gives two rows to delete. Undo
            ' brings both back before the new bell is added on row 3.
            grdDay.Rows(0).Selected = True
            ClickRowHeader(grdDay, 1)
            ClickButton(frmMain, "btnDayDelete")
            ClickButton(frmMain, "btnDayUndo")
            AddBell(frmMain, 3, "Extra Bell", Today.AddHours(11).AddMinutes(55))
            ClickButton(frmMain, "btnDaySave")

            ' The new bell was added on the last row at 11:55 a.m., but it is saved between Period
            ' 1 and Lunch, so the saved text is ordered by start time.
            Assert.Equal("School Start@8:30 a.m.^5|Period 1@9:05 a.m.^5|Extra Bell@11:55 a.m.^5|Lunch@12:30 p.m.^5|", TodaysBells())
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The special event job: three bells ten minutes apart join today's timetable as "#1" rows.
    ''' </summary>
    <Fact>
    Public Sub ASpecialEventAddsItsBellsToTodaysTimetable()
        Using objRoot As New TestRoot(True)
            ' Today plus 22 hours is 10 p.m., so the three bells fall at 10:00, 10:10 and 10:20
            ' p.m.
            Dim dtStart As Date = Today.AddHours(22)
            ' The first step fills the special event dialog and the second clicks OK.
            objRoot.DialogSteps(Sub(frmEvent)
                                    frmEvent.Controls.Find("txtboxTitle", True)(0).Text = "Exam"
                                    FindControl(Of DateTimePicker)(frmEvent, "dtpBellStartTime").Value = dtStart
                                    FindControl(Of NumericUpDown)(frmEvent, "nudBellNum").Value = 3
                                    FindControl(Of NumericUpDown)(frmEvent, "nudIntervalMin").Value = 10
                                End Sub,
                                Sub(frmEvent) ClickButton(frmEvent, "btnOK"))
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickCell(frmMain.Controls.Find("MyDataGridViewDay", True)(0), 0, 0)
            ' Typing "Special Event" as row 0's title is what opens the event dialog. No button is
            ' clicked.
            frmMain.Controls.Find("cmboxBellTitle", True)(0).Text = "Special Event"

            Assert.Contains("Special Bell Settings has been saved in database", objRoot.Messages)
            Dim objKey As New DayBellData
            objKey.BellDate = Today
            Dim strBells As String = New clsDataSource().GetDayBellData(objKey).BellSettings
            Assert.StartsWith("#1-1 Exam@" & dtStart.ToString("h:mm tt") & "^", strBells)
            ' Splitting on "|" gives four parts: the three bells and the empty text after the
            ' closing "|".
            Assert.Equal(4, Split(strBells, "|").Length)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The Year tab job: a template day applied to next year reaches the school days of its term.
    ''' </summary>
    <Fact>
    Public Sub ATemplateAppliedOnTheYearTabFillsTheYearsTerms()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim objData As New clsDataSource
            ' 1 February of next year, not moved to a Monday. The term saved from it runs 30 days.
            Dim dtStart As New Date(Today.Year + 1, 2, 1)
            SaveTerm1(dtStart)
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tpYear", True)(0)
            FindControl(Of RadioButton)(frmMain, "rdbtnNextYear").PerformClick()
            Dim lstTemplates As ListBox = frmMain.Controls.Find("lstboxYearTemplateList", True)(0)
            lstTemplates.SelectedItem = "Normal"
            ' Setting SelectedItem raises no Click, so the click is raised by hand, as a mouse
            ' click on the chosen name does.
            RaiseControlEvent(lstTemplates, "OnClick", EventArgs.Empty)
            ClickButton(frmMain, "btnApplyYearTemplate")
            ' The apply shows "Applying..." while it runs. The loop pumps messages for up to ten
            ' seconds until the label changes, so the form's own updates can run.
            Dim dtWait As Date = Now.AddSeconds(10)
            Do While ControlText(frmMain, "lblApplyTemplateMessage") = "Applying..." And Now < dtWait
                Application.DoEvents()
            Loop

            Assert.Equal("Applied", ControlText(frmMain, "lblApplyTemplateMessage"))
            Assert.Equal("Normal", ControlText(frmMain, "txtTemplateApplied"))
            Dim objKey As New DayBellData
            objKey.BellDate = dtStart.AddDays(1)
            Assert.Equal("Start@8:30 a.m.^5|", objData.GetDayBellData(objKey).BellSettings)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Replacing today's timetable with a template day, from a right click on the grid's corner.
    ''' </summary>
    <Fact>
    Public Sub ATemplateDayAppliedToTodayReplacesItsTimetable()
        Using objRoot As New TestRoot(True)
            ' The handler answers the apply dialog that the corner right-click opens, picking
            ' "Normal" and OK.
            objRoot.DialogHandler = Sub(frmApply)
                                        FindControl(Of ComboBox)(frmApply, "cmboxNameList").SelectedItem = "Normal"
                                        ClickButton(frmApply, "btnOK")
                                    End Sub
            Dim frmMain As Form = StartLicensed(objRoot)
            ' The template is saved after start, with an 11:30 p.m. bell. After the apply, row 0
            ' of today's grid shows its title.
            SaveTemplateDayNormal("Start@11:30 p.m.^5|")
            Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)

            RightClickCorner(grdDay)

            Assert.Contains("Template Daily Bell Timetable has been applied to database.", objRoot.Messages)
            Assert.Equal("Start", grdDay(0, 0).Value)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The template week job: a week made on the Template tab from a saved template day is saved.
    ''' </summary>
    <Fact>
    Public Sub ATemplateWeekMadeOnTheTemplateTabIsSaved()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")
            Dim intDayID As Integer = objData.GetTemplateDataList(1)(0).ID
            ' Yes answers the question the save may ask.
            objRoot.Answer = DialogResult.Yes

            CreateTemplate(frmMain, "rdbtnWeek", "Week A")
            ' Monday and Tuesday each set by picking the same day in turn.
            For intDay As Integer = 0 To 1
                ' Row 0 of the week grid is Monday and row 1 is Tuesday. The saved settings put
                ' the day's ID in the first two slots.
                ClickCell(frmMain.Controls.Find("MyTemplateWeekDataGridView", True)(0), 0, intDay)
                FindControl(Of ComboBox)(frmMain, "cmboxDayListOnWeekGrid").SelectedItem = "Normal"
            Next
            ClickButton(frmMain, "btnTemplateSave")

            Dim objWeek As TemplateData = objData.GetTemplateDataList(2).Find(Function(t) t.Name = "Week A")
            Assert.Equal(intDayID & "_" & intDayID & "_-1_-1_-1_-1_-1_", objWeek.Settings)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The alarm job: the Fire alarm's bell pattern is set on the Alarms tab and saved.
    ''' </summary>
    <Fact>
    Public Sub AnAlarmPatternSetOnTheAlarmsTabIsSaved()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim grdPattern As DataGridView = frmMain.Controls.Find("dgvAlarmPattern", True)(0)

            FindControl(Of ListBox)(frmMain, "lstboxAlarmAndAllClearNames").SelectedItem = "Fire"
            ClickOnTab(frmMain, "tbAlarms", "btnViewAlarmDetails")
            ' The two cell clicks on the pattern grid's first row leave the values the grid
            ' offers, and those are what the save writes.
            ClickCell(grdPattern, 0, 0)
            ClickCell(grdPattern, 1, 0)
            ClickButton(frmMain, "btnSaveAlarmSettings")

            Assert.Contains("Saving done.", objRoot.Messages)
            Assert.Equal("2+1|#0", New clsDataSource().GetAlarmRowByNameAndType("Fire", True)("Alarm_Pattern"))
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AViewedAlarmKeepsItsPairsAndFewerPairsAreSaved()
        Using objRoot As New TestRoot(True)
            ' The saved alarm has two on+off pairs and four repeats. Viewing it must show both
            ' pairs.
            Assert.True(objRoot.OpenData().SaveEmergencyAlarm("Evacuate", "5+2|3+1|#4", True))
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim grdPattern As DataGridView = frmMain.Controls.Find("dgvAlarmPattern", True)(0)

            FindControl(Of ListBox)(frmMain, "lstboxAlarmAndAllClearNames").SelectedItem = "Evacuate"
            ClickOnTab(frmMain, "tbAlarms", "btnViewAlarmDetails")
            ' Only the repeat count changes, so the saved pattern keeps both pairs and ends in
            ' "#5".
            FindControl(Of NumericUpDown)(frmMain, "nudAlarmRepeatNo").Value = 5
            ClickButton(frmMain, "btnSaveAlarmSettings")
            Assert.Equal("5+2|3+1|#5", New clsDataSource().GetAlarmRowByNameAndType("Evacuate", True)("Alarm_Pattern"))

            ' With the second pair's cell current, the pair count lowered to one.
            ClickCell(grdPattern, 0, 1)
            ' Lowering the pair count to one drops the second pair from the grid and from the
            ' saved pattern.
            FindControl(Of NumericUpDown)(frmMain, "nudSegmentNo").Value = 1
            ClickButton(frmMain, "btnSaveAlarmSettings")
            Assert.Equal(1, grdPattern.RowCount)
            Assert.Equal("5+2|#5", New clsDataSource().GetAlarmRowByNameAndType("Evacuate", True)("Alarm_Pattern"))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' An audio file picked in the Musics folder is taken, and the audio alarm made with it under a
    ''' bell alarm's name is saved, changed and deleted as its own.
    ''' </summary>
    <Fact>
    Public Sub AnAudioFilePickedInTheMusicsFolderIsTaken()
        Using objRoot As New TestRoot(True)
            ' An empty siren.mp3 is made in the Musics folder under the root, because the file
            ' dialog takes only a name that exists there.
            IO.Directory.CreateDirectory(IO.Path.Combine(objRoot.Root, "Musics"))
            IO.File.WriteAllText(IO.Path.Combine(objRoot.Root, "Musics", "siren.mp3"), "")
            objRoot.DialogHandler = Sub(frmOpen)
                                        ' The file dialog's name box is its one empty combo box.
                                        Dim ltControls As New List(Of Control) From {frmOpen}
                                        Dim intNext As Integer = 0
                                        ' A breadth-first walk: each control's children are
                                        ' appended to the list as the index reaches it, so the
                                        ' loop ends once every nested control has been visited.
                                        Do While intNext < ltControls.Count
                                            ltControls.AddRange(ltControls(intNext).Controls.Cast(Of Control))
                                            intNext += 1
                                        Loop
                                        ' The type check is exact, so controls derived from
                                        ' ComboBox are skipped.
                                        ltControls.First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = "siren.mp3"
                                        ltControls.OfType(Of Button).First(Function(c) c.Text = "Open").PerformClick()
                                    End Sub
            Assert.True(objRoot.OpenData().SaveEmergencyAlarm("Evacuate", "5+2|#4", True))
            ' The alarm device type is set in the database before the form starts, so its Load
            ' reads it.
            objRoot.Execute("UPDATE SystemInfo SET Alarm_Device_Type = 3")
            Dim frmMain As Form = StartLicensed(objRoot)

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbAlarms", True)(0)
            FindControl(Of RadioButton)(frmMain, "rdbtnAudioAlarm").Checked = True
            ClickButton(frmMain, "btnNewAlarm")
            ' Opens the file dialog that the handler above fills and confirms.
            ClickButton(frmMain, "btnSelectAudioFile")

            Assert.Equal("siren.mp3", ControlText(frmMain, "txtboxSelectedAudioFile"))
            ' Saved under a bell alarm's name, then changed and saved again, it stays its own alarm.
            frmMain.Controls.Find("txtboxAlarmAndClearName", True)(0).Text = "Evacuate"
            ClickButton(frmMain, "btnSaveAlarmSettings")
            ' The repeat count changed after the first save makes a second save of the same audio
            ' alarm, which is written as "siren.mp3|#4".
            FindControl(Of NumericUpDown)(frmMain, "nudAlarmRepeatNo").Value = 4
            ClickButton(frmMain, "btnSaveAlarmSettings")
            Dim objData As New clsDataSource
            Assert.Equal("siren.mp3|#4", objData.GetAlarmRowByNameAndType("Evacuate", False)("Alarm_Pattern"))
            Assert.Equal("5+2|#4", objData.GetAlarmRowByNameAndType("Evacuate", True)("Alarm_Pattern"))
            ' Deleted, it is the audio alarm of that name that goes.
            objRoot.Answer = DialogResult.Yes
            FindControl(Of ListBox)(frmMain, "lstboxAlarmAndAllClearNames").SelectedItem = "Evacuate"
            ClickButton(frmMain, "btnDeleteAlarm")
            ' A new clsDataSource reads the rows as the form's delete left them.
            objData = New clsDataSource
            Assert.Null(objData.GetAlarmRowByNameAndType("Evacuate", False))
            Assert.NotNull(objData.GetAlarmRowByNameAndType("Evacuate", True))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The Term tab job: a template day applied to weeks chosen by their row headers, then to the
    ''' whole term from the term grid's corner.
    ''' </summary>
    <Fact>
    Public Sub ATemplateDayAppliedOnTheTermGridFillsTheChosenWeeksThenTheTerm()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            ' The term starts on a Monday, so each week row holds one of its Mondays.
            Dim dtStart As New Date(Today.Year + 1, 2, 1)
            ' Moves to the first Monday on or after 1 February. DayOfWeek counts Sunday as 0, so a
            ' Monday gives (8-1) Mod 7 = 0 days, a Sunday gives 1, and a Tuesday gives 6.
            dtStart = dtStart.AddDays((8 - dtStart.DayOfWeek) Mod 7)
            SaveTerm1(dtStart)
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")
            ' The handler answers both apply dialogs in this test: the day kind, "Normal", then
            ' Apply.
            objRoot.DialogHandler = Sub(frmApply)
                                        FindControl(Of RadioButton)(frmApply, "rdbtnDay").PerformClick()
                                        FindControl(Of ComboBox)(frmApply, "cmboxName").SelectedItem = "Normal"
                                        ClickButton(frmApply, "btnApply")
                                    End Sub

            ' The button brings up next year's term on the Term tab, where term 1 was saved.
            ClickOnTab(frmMain, "tbSemester", "btnThisOrNextYear")
            Dim grdTerm As DataGridView = FindControl(Of DataGridView)(frmMain, "MyDataGridViewSemester")
            ' Week 2 clicked, week 3 Shift+clicked, then a right click on a chosen week.
            ClickRowHeader(grdTerm, 1)
            ClickRowHeader(grdTerm, 2)
            ClickRowHeader(grdTerm, 2, MouseButtons.Right)
            Dim objKey As New DayBellData
            For Each intDay As Integer In New Integer() {0, 7, 14, 21}
                objKey.BellDate = dtStart.AddDays(intDay)
                ' Only the Mondays of weeks 2 and 3 (days 7 and 14) get bells. Weeks 1 and 4 read
                ' empty settings.
                Assert.Equal(If(intDay = 7 Or intDay = 14, "Start@8:30 a.m.^5|", ""), objData.GetDayBellData(objKey).BellSettings)
            Next

            ' The corner right-click applies to the whole term. Day 29, the Tuesday of week 5, is
            ' inside the 30-day term and gets the bells.
            RightClickCorner(grdTerm)

            Assert.Contains("The template has been applied to this term.", objRoot.Messages)
            objKey.BellDate = dtStart.AddDays(29)
            Assert.Equal("Start@8:30 a.m.^5|", objData.GetDayBellData(objKey).BellSettings)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The template term job: a term made on the Template tab from a saved template week, with a
    ''' blank week inserted before it, is saved.
    ''' </summary>
    <Fact>
    Public Sub ATemplateTermMadeOnTheTemplateTabIsSaved()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            ' Week A is saved through the data source. Its ID is what the term's settings must
            ' hold after the form's save.
            Dim intWeekID As Integer = SaveTemplateWeekA()
            objRoot.Answer = DialogResult.Yes

            CreateTemplate(frmMain, "rdbtnTerm", "Term A")
            ClickCell(frmMain.Controls.Find("MyTemplateDayAndTermDataGridView", True)(0), 0, 0)
            ' Row 0 of the new term gets Week A. The first save then reports once.
            FindControl(Of ComboBox)(frmMain, "cmboxWeekListOnTermGrid").SelectedItem = "Week A"
            ClickButton(frmMain, "btnTemplateSave")
            ' Selecting "Term A" again shows its saved week in the grid.
            FindControl(Of ComboBox)(frmMain, "cmboxTemplateName").SelectedItem = "Term A"
            Dim grdTerm As DataGridView = frmMain.Controls.Find("MyTemplateDayAndTermDataGridView", True)(0)
            ' A saved week removed from its row header's menu comes back on Cancel.
            objRoot.DialogSteps(Sub(frmRemove) ClickButton(frmRemove, "btnRemoveRow"),
                                Sub(frmInsert) ClickButton(frmInsert, "btnInsertRow"))
            ClickRowHeader(grdTerm, 0, MouseButtons.Right)
            ' Cancel discards the removal, so the saved week is back in row 0.
            ClickButton(frmMain, "btnTemplateChangeCancel")
            Assert.Equal("Week A", grdTerm(0, 0).Value)
            ' A week inserted before the first and left unfilled is saved blank after the question.
            ClickRowHeader(grdTerm, 0, MouseButtons.Right)
            ' Saving with the inserted row blank asks about the blank week, and the Yes answer
            ' given earlier lets it save as -1 before Week A's ID.
            ClickButton(frmMain, "btnTemplateSave")

            Assert.Equal(New List(Of String) From {"Template Settings has been saved in database.", "Row 1 is empty. Are you sure you want to leave the whole week blank?", "Template Settings has been saved in database."}, objRoot.Messages)
            Assert.Equal("-1_" & intWeekID & "_", objData.GetTemplateDataList(3).Find(Function(t) t.Name = "Term A").Settings)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ATemplateTermPickedAgainAfterItsNameBoxIsClickedShowsItsWeeks()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim objTerm As New TemplateData
            objTerm.Type = TemplateType.Term
            objTerm.Name = "Term T"
            ' The term holds one week: Week A's ID followed by "_".
            objTerm.Settings = SaveTemplateWeekA() & "_"
            Assert.True(objData.SaveTemplate(objTerm))
            Dim grdTerm As DataGridView = frmMain.Controls.Find("MyTemplateDayAndTermDataGridView", True)(0)
            Dim cmbName As ComboBox = FindControl(Of ComboBox)(frmMain, "cmboxTemplateName")

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbTemplate", True)(0)
            FindControl(Of RadioButton)(frmMain, "rdbtnTerm").Checked = True
            cmbName.SelectedItem = "Term T"
            ' A term of one week shows it, then a blank row.
            Assert.Equal(New Object() {"Week A", ""}, grdTerm.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value).ToArray())
            ' A week picked, then cancelled, is gone.
            ClickCell(grdTerm, 0, 1)
            FindControl(Of ComboBox)(frmMain, "cmboxWeekListOnTermGrid").SelectedItem = "Week A"
            ClickButton(frmMain, "btnTemplateChangeCancel")
            Assert.Equal(New Object() {"Week A", ""}, grdTerm.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value).ToArray())
            ClickCell(grdTerm, 0, 1)
            FindControl(Of ComboBox)(frmMain, "cmboxWeekListOnTermGrid").SelectedItem = "Week A"
            ' Week A is picked into the blank row and saved, so the term now holds two weeks.
            ClickButton(frmMain, "btnTemplateSave")
            ' The save leaves the box on its prompt; the term is picked, its box clicked, then picked again.
            cmbName.SelectedItem = "Term T"
            RaiseControlEvent(cmbName, "OnClick", EventArgs.Empty)
            ' Picking the term, clicking its box, then picking the same term again must still load
            ' it, leaving three rows: two weeks and the blank row.
            cmbName.SelectedItem = "Term T"

            Assert.Equal("Term T", cmbName.Text)
            Assert.Equal(New Object() {"Week A", "Week A", ""}, grdTerm.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value).ToArray())
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Adds a bell on the given row of the day panel: its title, start time, then OK.
    ''' </summary>
    Private Sub AddBell(ByVal frmMain As Form, ByVal intRow As Integer, ByVal strTitle As String, ByVal dtStart As Date)
        ' Column 2 is clicked without setting the seconds, so the bell keeps the default, saved as
        ' "^5".
        Dim grdDay As DataGridView = frmMain.Controls.Find("MyDataGridViewDay", True)(0)
        ClickCell(grdDay, 0, intRow)
        frmMain.Controls.Find("cmboxBellTitle", True)(0).Text = strTitle
        ClickCell(grdDay, 1, intRow)
        FindControl(Of DateTimePicker)(frmMain, "dtpBellStartTime").Value = dtStart
        ClickCell(grdDay, 2, intRow)
        ClickCell(grdDay, 3, intRow)
    End Sub

    <Fact>
    Public Sub ANewTemplateDaySavedTwiceIsOneRowAndATemplateOpensByItsWholeName()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)

            CreateTemplate(frmMain, "rdbtnDay", "Normal Day")
            AddBell(frmMain, 0, "Start", Today.AddHours(8.5))
            ' The first save of the new template day creates its row; the second save, after Lunch
            ' is added, updates that same row. One row holding both bells remains.
            ClickButton(frmMain, "btnDaySave")
            AddBell(frmMain, 1, "Lunch", Today.AddHours(12.5))
            ClickButton(frmMain, "btnDaySave")
            Assert.Equal(New List(Of String) From {"Start@8:30 a.m.^5|Lunch@12:30 p.m.^5|"}, objData.GetTemplateDataList(1).ConvertAll(Function(t) t.Settings))

            ' "Normal" is saved alongside "Normal Day". Its name is the first part of the other's
            ' name.
            SaveTemplateDayNormal("Late@10:00 a.m.^5|")
            SelectFirstTemplateDay(frmMain)
            ClickCell(FindControl(Of DataGridView)(frmMain, "MyTemplateDayAndTermDataGridView"), 1, 0)
            ' Opening the first template row shows "Normal" with its "Late" bell, not the bells of
            ' "Normal Day".
            Assert.Equal("Normal", ControlText(frmMain, "txtboxDay"))
            Assert.Equal("Late", FindControl(Of DataGridView)(frmMain, "MyDataGridViewDay")(0, 0).Value)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The rename job: a template day renamed on the Template tab keeps its timetable.
    ''' </summary>
    <Fact>
    Public Sub ATemplateDayRenamedOnTheTemplateTabKeepsItsTimetable()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")
            SaveTemplateDayNormal("Start@9:30 a.m.^5|", "Other")
            ' The handler gets the rename dialog. The first name is refused and the dialog stays
            ' open, so the second name is typed into the same dialog.
            objRoot.DialogHandler = Sub(frmRename)
                                        ' A name taken by another template is refused, and the dialog stays open.
                                        frmRename.Controls.Find("txtboxName", True)(0).Text = "Other"
                                        ClickButton(frmRename, "btnSave")
                                        frmRename.Controls.Find("txtboxName", True)(0).Text = "Regular"
                                        ClickButton(frmRename, "btnSave")
                                    End Sub

            SelectFirstTemplateDay(frmMain)
            ClickButton(frmMain, "btnTemplateRenameAs")

            Assert.Equal("The name already exists. Please use a different name.", objRoot.Messages(0))
            Assert.Contains("Rename As Regular - done.", objRoot.Messages)
            ' The renamed day keeps the 8:30 timetable it had as "Normal".
            Assert.Equal("Start@8:30 a.m.^5|", objData.GetTemplateDataList(1).Find(Function(t) t.Name = "Regular").Settings)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The delete job: a template day deleted on the Template tab is gone from the database.
    ''' </summary>
    <Fact>
    Public Sub ATemplateDayDeletedOnTheTemplateTabIsGone()
        Using objRoot As New TestRoot(True)
            Dim objData As New clsDataSource
            Dim frmMain As Form = StartLicensed(objRoot)
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")
            ' Yes answers the delete question.
            objRoot.Answer = DialogResult.Yes

            SelectFirstTemplateDay(frmMain)
            ClickButton(frmMain, "btnTemplateDelete")

            Assert.Empty(objData.GetTemplateDataList(1))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The drill jobs: a drill of next year, between two saved alarms, is scheduled, then deleted.
    ''' </summary>
    <Fact>
    Public Sub ADrillSavedOnTheDrillsTabIsScheduled()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim objData As New clsDataSource
            ' A bell alarm named Fire and another named All Clear are saved, so the drill's two
            ' name boxes can offer them.
            Assert.True(objData.SaveEmergencyAlarm("Fire", "2+1|#1", True))
            Assert.True(objData.SaveEmergencyAlarm("All Clear", "2+1|#0", True))
            ' 3 March of next year, so the drills are on a future day.
            Dim dtDay As New Date(Today.Year + 1, 3, 3)

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbDrills", True)(0)
            ' 10:00 to 10:15 and 1:00 to 1:15 p.m. The two do not overlap, so both save.
            SaveDrill(frmMain, dtDay.AddHours(10), dtDay.AddHours(10.25))
            SaveDrill(frmMain, dtDay.AddHours(13), dtDay.AddHours(13.25))
            ' The first drill edited keeps its alarm names and takes its new end.
            FindControl(Of ListBox)(frmMain, "lstboxDayDrills").SelectedIndex = 0
            ClickButton(frmMain, "btnEditDrill")
            ' The first drill's end moves to 10:30, which still does not reach the second drill.
            FindControl(Of DateTimePicker)(frmMain, "dtpDrillEnd").Value = dtDay.AddHours(10.5)
            ClickButton(frmMain, "btnSaveDayDrill")

            ' Each of the three saves reports once: two new drills and one edit.
            Assert.Equal(New List(Of String) From {"Saving done.", "Saving done.", "Saving done."}, objRoot.Messages)
            Assert.Equal("|B^Fire@10:00 a.m.~All Clear@10:30 a.m.|B^Fire@1:00 p.m.~All Clear@1:15 p.m.|", objData.GetDrillRowByDate(dtDay, True)("Drill_Settings"))

            ' Deleting one drill keeps the other on its day; deleting the last removes the day's entry.
            objRoot.Answer = DialogResult.Yes
            FindControl(Of ListBox)(frmMain, "lstboxDayDrills").SelectedIndex = 0
            ClickButton(frmMain, "btnDeleteDrill")
            objData.RefreshDataSetTable("AlarmDrills")
            Assert.Equal("|B^Fire@1:00 p.m.~All Clear@1:15 p.m.|", objData.GetDrillRowByDate(dtDay, True)("Drill_Settings"))
            ' Today has no drill row, so the deletion touched only the drill's own date.
            Assert.Null(objData.GetDrillRowByDate(Today, True))
            FindControl(Of ListBox)(frmMain, "lstboxDayDrills").SelectedIndex = 0
            ClickButton(frmMain, "btnDeleteDrill")
            objData.RefreshDataSetTable("AlarmDrills")
            ' With the last drill deleted, the day has no drill row at all.
            Assert.Null(objData.GetDrillRowByDate(dtDay, True))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Saves a new drill of the Fire alarm and the All Clear on the Drills tab.
    ''' </summary>
    Private Sub SaveDrill(ByVal frmMain As Form, ByVal dtStart As Date, ByVal dtEnd As Date)
        ClickButton(frmMain, "btnNewDrill")
        ' The drill's date comes from its own picker. The start and end pickers supply the times.
        FindControl(Of DateTimePicker)(frmMain, "dtpDrillDate").Value = dtStart.Date
        FindControl(Of DateTimePicker)(frmMain, "dtpDrillStart").Value = dtStart
        FindControl(Of DateTimePicker)(frmMain, "dtpDrillEnd").Value = dtEnd
        FindControl(Of ComboBox)(frmMain, "cmboxAlarmNameForDrill").SelectedItem = "Fire"
        FindControl(Of ComboBox)(frmMain, "cmboxAllClearNameForDrill").SelectedItem = "All Clear"
        ClickButton(frmMain, "btnSaveDayDrill")
    End Sub

    <Fact>
    Public Sub TheSchoolSettingsOpenOnThisYearAndCloseWithNothingToSave()
        Using objRoot As New TestRoot(True)
            ' The labels are copied while the dialog is open, because it is gone by the time of
            ' the asserts. Cancel closes it with nothing to save, and no message is shown.
            Dim strTermYear As String = ""
            Dim strHolidayYear As String = ""
            objRoot.DialogHandler = Sub(frmSchool)
                                        strTermYear = frmSchool.Controls.Find("lblSchoolYear", True)(0).Text
                                        strHolidayYear = frmSchool.Controls.Find("lblHoidayYear", True)(0).Text
                                        frmSchool.DialogResult = DialogResult.Cancel
                                    End Sub
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Assert.Equal("in Year " & Today.Year, strTermYear)
            Assert.Equal("in Year " & Today.Year, strHolidayYear)
            Assert.Empty(objRoot.Messages)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ATermSetForNextYearInTheSchoolSettingsIsSavedAndShownOnTheTermTab()
        Using objRoot As New TestRoot(True)
            Dim dtStart As New Date(Today.Year + 1, 2, 1)
            objRoot.DialogSteps(Sub(frmSchool) FindControl(Of RadioButton)(frmSchool, "rdbtnNextSchoolYear").PerformClick(),
                                Sub(frmSchool)
                                    ' Index 1 of the term number list gives term 1, as the Term
                                    ' tab's "Term 1" text shows later.
                                    FindControl(Of ComboBox)(frmSchool, "cmboxTermNumberList").SelectedIndex = 1
                                    FindControl(Of DateTimePicker)(frmSchool, "dtPickerTermStartDate").Value = dtStart
                                    FindControl(Of DateTimePicker)(frmSchool, "dtPickerTermEndDate").Value = dtStart.AddDays(60)
                                End Sub,
                                Sub(frmSchool) ClickButton(frmSchool, "btnSetOneTerm"),
                                Sub(frmSchool) ClickButton(frmSchool, "btnSaveTerms"))
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Dim ltTerms As List(Of TermInfo) = New clsDataSource().GetTermInfoList(dtStart.Year)
            Assert.Equal(dtStart, ltTerms(0).StartDate)
            Assert.Equal(dtStart.AddDays(60), ltTerms(0).EndDate)
            Assert.Contains("Term settings are saved.", objRoot.Messages)
            ClickOnTab(frmMain, "tbSemester", "btnThisOrNextYear")
            Assert.Equal("Term 1 in " & dtStart.Year, ControlText(frmMain, "txtboxTerm"))
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ATermDeletedFromItsRowHeaderInTheSchoolSettingsIsSaved()
        Using objRoot As New TestRoot(True)
            ' Two terms of this year are saved after the form starts but before the school
            ' settings open, so the dialog shows both.
            Dim dtStart As New Date(Today.Year, 2, 1)
            objRoot.Answer = DialogResult.Yes
            objRoot.DialogSteps(Sub(frmSchool)
                                    ' Row 1 is term 2. The Yes answer confirms its deletion, and
                                    ' the save leaves only term 1.
                                    ClickRowHeader(FindControl(Of DataGridView)(frmSchool, "dgvTermGridData"), 1)
                                    ClickButton(frmSchool, "btnDeleteTerm")
                                    ClickButton(frmSchool, "btnSaveTerms")
                                End Sub)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim ltTerms As New List(Of TermInfo) From {New TermInfo(dtStart.Year, 1, dtStart, dtStart.AddDays(30), 1, -1),
                                                       New TermInfo(dtStart.Year, 2, dtStart.AddDays(60), dtStart.AddDays(90), 1, -1)}
            Assert.True(New clsDataSource().SaveTerms(ltTerms, "1_2_"))

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Assert.Contains("Are you sure you want to delete the Term 2 ?", objRoot.Messages)
            Assert.Equal(1, New clsDataSource().GetTermInfoList(dtStart.Year).Count)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AHolidaySetForNextYearInTheSchoolSettingsIsSaved()
        Using objRoot As New TestRoot(True)
            Dim dtHoliday As New Date(Today.Year + 1, 3, 1)
            ' The first step switches the holiday view to next year. The second fills in one
            ' holiday and sets it, and the third saves.
            objRoot.DialogSteps(Sub(frmSchool) FindControl(Of RadioButton)(frmSchool, "rdbtnHolidayNextYear").PerformClick(),
                                Sub(frmSchool)
                                    frmSchool.Controls.Find("txtboxHolidayName", True)(0).Text = "Show Day"
                                    FindControl(Of DateTimePicker)(frmSchool, "dtpckrHolidayDate").Value = dtHoliday
                                    ClickButton(frmSchool, "btnSetOneHoliday")
                                End Sub,
                                Sub(frmSchool) ClickButton(frmSchool, "btnSaveHolidays"))
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Dim ltHolidays As List(Of HolidayInfo) = New clsDataSource().GetHolidayOfSortedDatesList(dtHoliday.Year)
            Assert.Equal("Show Day", ltHolidays(0).Name)
            Assert.Equal(dtHoliday, ltHolidays(0).Day)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Saves that fail are reported, and saved again each term and every-year holiday is written
    ''' once.
    ''' </summary>
    <Fact>
    Public Sub TermsAndHolidaysSavedAgainAfterAFailedSaveAreWrittenOnce()
        Using objRoot As New TestRoot(True)
            Dim dtStart As New Date(Today.Year + 1, 2, 1)
            objRoot.Answer = DialogResult.Yes
            objRoot.DialogSteps(Sub(frmSchool) FindControl(Of RadioButton)(frmSchool, "rdbtnNextSchoolYear").PerformClick(),
                                Sub(frmSchool)
                                    ' Index 2 gives term 2. Term 1 is already saved, and the
                                    ' expected numbers after the saves are 1 and 2.
                                    FindControl(Of ComboBox)(frmSchool, "cmboxTermNumberList").SelectedIndex = 2
                                    FindControl(Of DateTimePicker)(frmSchool, "dtPickerTermStartDate").Value = dtStart.AddDays(60)
                                    FindControl(Of DateTimePicker)(frmSchool, "dtPickerTermEndDate").Value = dtStart.AddDays(90)
                                    ClickButton(frmSchool, "btnSetOneTerm")
                                    FindControl(Of RadioButton)(frmSchool, "rdbtnHolidayEveryYear").PerformClick()
                                End Sub,
                                Sub(frmSchool)
                                    frmSchool.Controls.Find("txtboxHolidayName", True)(0).Text = "Boxing Day"
                                    FindControl(Of DateTimePicker)(frmSchool, "dtpckrHolidayDate").Value = New Date(9000, 12, 26)
                                    ClickButton(frmSchool, "btnSetOneHoliday")
                                    ' Both tables are renamed away, so the next term save and
                                    ' holiday save fail and report. They are renamed back before
                                    ' terms are saved again.
                                    objRoot.Execute("ALTER TABLE YearTerms RENAME TO HeldTerms")
                                    objRoot.Execute("ALTER TABLE InSemesterHoliday RENAME TO HeldHolidays")
                                    ClickButton(frmSchool, "btnSaveTerms")
                                    ClickButton(frmSchool, "btnSaveHolidays")
                                    objRoot.Execute("ALTER TABLE HeldTerms RENAME TO YearTerms")
                                    objRoot.Execute("ALTER TABLE HeldHolidays RENAME TO InSemesterHoliday")
                                    ClickButton(frmSchool, "btnSaveTerms")
                                End Sub)
            Dim frmMain As Form = StartLicensed(objRoot)
            ' Term 1 and the every-year Christmas are saved before the dialog opens, so the saves
            ' made in it must not write them a second time.
            SaveTerm1(dtStart)
            Assert.True(New clsDataSource().SaveHolidays(New List(Of HolidayInfo) From {New HolidayInfo(-1, "Christmas", New Date(9000, 12, 25), 1)}))

            ' The holidays are saved again on closing.
            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Assert.Contains("Error: Saving term settings failed.", objRoot.Messages)
            Assert.Contains("Saving holiday failed.", objRoot.Messages)
            Dim objData As New clsDataSource
            Assert.Equal(New Integer() {1, 2}, objData.GetTermInfoList(dtStart.Year).Select(Function(t) t.TermNo).ToArray())
            ' Each holiday appears once, in date order: Christmas on the 25th, then Boxing Day on
            ' the 26th.
            Assert.Equal(New String() {"Christmas", "Boxing Day"}, objData.GetHolidayOfSortedDatesList(9000).Select(Function(h) h.Name).ToArray())
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A holiday on an every-year holiday's date is set only if the user says so, and one left
    ''' unsaved is asked about once of each kind on closing.
    ''' </summary>
    <Fact>
    Public Sub AHolidayOnAnEveryYearDateIsRefusedOnNoAndAnUnsavedOneIsAskedAboutOnClosing()
        Using objRoot As New TestRoot(True)
            Dim intHolidaysSet As Integer = 0
            ' No answers every question in this test.
            objRoot.Answer = DialogResult.No
            objRoot.DialogSteps(Sub(frmSchool) FindControl(Of RadioButton)(frmSchool, "rdbtnHolidayNextYear").PerformClick(),
                                Sub(frmSchool)
                                    frmSchool.Controls.Find("txtboxHolidayName", True)(0).Text = "Show Day"
                                    ' 1 March of next year has the same day and month as the
                                    ' every-year Founders Day. The question is asked, and the No
                                    ' answer keeps the holiday from being set.
                                    FindControl(Of DateTimePicker)(frmSchool, "dtpckrHolidayDate").Value = New Date(Today.Year + 1, 3, 1)
                                    ClickButton(frmSchool, "btnSetOneHoliday")
                                    frmSchool.Controls.Find("txtboxHolidayName", True)(0).Text = "Show Day"
                                    FindControl(Of DateTimePicker)(frmSchool, "dtpckrHolidayDate").Value = New Date(Today.Year + 1, 3, 2)
                                    ClickButton(frmSchool, "btnSetOneHoliday")
                                    ' Only the 2 March holiday was set, so the grid holds one row.
                                    intHolidaysSet = FindControl(Of DataGridView)(frmSchool, "dgvHolidayGridData").RowCount
                                End Sub)
            Dim frmMain As Form = StartLicensed(objRoot)
            Assert.True(New clsDataSource().SaveHolidays(New List(Of HolidayInfo) From {New HolidayInfo(-1, "Founders Day", New Date(9000, 3, 1), 1)}))

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Assert.Equal(New List(Of String) From {"A holiday named Founders Day already exits on the same date in every year. Are you sure you want to save it anyway?",
                                                   "Would you like to save holiday change?", "Would you like to save holidays?"}, objRoot.Messages)
            Assert.Equal(1, intHolidaysSet)
            ' Both closing questions are answered No, so next year has no holidays in the
            ' database.
            Assert.Null(New clsDataSource().GetHolidayOfSortedDatesList(Today.Year + 1))
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EveryYearHolidaysDeletedThenRestoredAreSavedAsEveryYear()
        Using objRoot As New TestRoot(True)
            objRoot.Answer = DialogResult.Yes
            ' The every-year view shows the two holidays saved below. Both rows are deleted, the
            ' deletion is cancelled, and they are saved again.
            objRoot.DialogSteps(Sub(frmSchool) FindControl(Of RadioButton)(frmSchool, "rdbtnHolidayEveryYear").PerformClick(),
                                Sub(frmSchool)
                                    Dim grdHolidays As DataGridView = FindControl(Of DataGridView)(frmSchool, "dgvHolidayGridData")
                                    grdHolidays.Rows(0).Selected = True
                                    ClickRowHeader(grdHolidays, 1)
                                    ClickButton(frmSchool, "btnDeleteHoliday")
                                    ClickButton(frmSchool, "btnCancelHolidayDeletion")
                                    ClickButton(frmSchool, "btnSaveHolidays")
                                End Sub)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim ltHolidays As New List(Of HolidayInfo) From {New HolidayInfo(-1, "Christmas", New Date(9000, 12, 25), 1),
                                                             New HolidayInfo(-1, "Boxing Day", New Date(9000, 12, 26), 1)}
            Assert.True(New clsDataSource().SaveHolidays(ltHolidays))

            ClickOnTab(frmMain, "tbSettings", "btnManageSchoolSettings")

            Dim objData As New clsDataSource
            Assert.Equal(2, objData.GetHolidayOfSortedDatesList(9000).Count)
            ' They stay every-year holidays under 9000. None is written under this year.
            Assert.Null(objData.GetHolidayOfSortedDatesList(Today.Year))
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheCalendarMovesToNextYearAndBackToThisMonth()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            Dim calMonth As MonthCalendar = frmMain.Controls.Find("MonthCalendar", True)(0)

            ClickOnTab(frmMain, "tbCalendar", "btnNextYear")
            ' Next year sets the calendar's range to that year's first and last days.
            Assert.Equal(New Date(Today.Year + 1, 1, 1), calMonth.MinDate)
            Assert.Equal(New Date(Today.Year + 1, 12, 31), calMonth.MaxDate)

            ClickOnTab(frmMain, "tbCalendar", "btnThisMonth")
            ' This month brings the selection back to today.
            Assert.Equal(Today, calMonth.SelectionStart)
            Assert.Empty(objRoot.Messages)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EnteringTheYearTabListsTheTemplateDaysSavedSinceStart()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)
            ' Saved after the form started. Entering the Year tab lists it first, then "No School
            ' Bell Day", which this test never saved.
            SaveTemplateDayNormal("Start@8:30 a.m.^5|")

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tpYear", True)(0)

            Dim lstTemplates As ListBox = frmMain.Controls.Find("lstboxYearTemplateList", True)(0)
            Assert.Equal(New Object() {"Normal", "No School Bell Day"}, lstTemplates.Items.Cast(Of Object)().ToArray())
            ' A click on the list with nothing chosen does nothing.
            lstTemplates.ClearSelected()
            RaiseControlEvent(lstTemplates, "OnClick", EventArgs.Empty)
            ' With nothing selected, a click leaves the apply button disabled.
            Assert.False(FindControl(Of Button)(frmMain, "btnApplyYearTemplate").Enabled)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheLogTabShowsTheSchedulerLogOfThisSession()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartLicensed(objRoot)

            FindControl(Of TabControl)(frmMain, "tbTabs").SelectedTab = frmMain.Controls.Find("tbLog", True)(0)
            FindControl(Of ComboBox)(frmMain, "cmboxLogFileList").SelectedIndex = 0

            Dim lstLog As ListBox = frmMain.Controls.Find("lstboxLog", True)(0)
            ' Index 0 is the log of this session; one of its lines reports the tables loaded at
            ' start.
            Assert.Contains(lstLog.Items.Cast(Of String)(), Function(strLine) strLine.StartsWith("BuildDataSource(): 13 tables were loaded"))

            ' An empty alarm log says so.
            Dim strAlarmLogs As String = IO.Path.Combine(objRoot.Root, "Log Files", "Alarm Log")
            IO.Directory.CreateDirectory(strAlarmLogs)
            IO.File.WriteAllText(IO.Path.Combine(strAlarmLogs, "empty.log"), "")
            ' Clicking the alarm log option lists the files in the Alarm Log folder under the
            ' root, so the empty file made just before is listed.
            FindControl(Of RadioButton)(frmMain, "rdbtnAlarmLog").PerformClick()
            Assert.Equal("empty.log", FindControl(Of ComboBox)(frmMain, "cmboxLogFileList").Items(0))
            FindControl(Of ComboBox)(frmMain, "cmboxLogFileList").SelectedIndex = 0
            Assert.Equal(New Object() {"The log file is empty."}, lstLog.Items.Cast(Of Object)().ToArray())
            ' A log file gone since the list was made is reported.
            IO.File.WriteAllText(IO.Path.Combine(strAlarmLogs, "gone.log"), "")
            FindControl(Of RadioButton)(frmMain, "rdbtnAlarmLog").PerformClick()
            ' The file is listed and then deleted before it is picked. Opening it fails, and the
            ' failure is reported as a message.
            IO.File.Delete(IO.Path.Combine(strAlarmLogs, "gone.log"))
            Dim cmbLogs As ComboBox = FindControl(Of ComboBox)(frmMain, "cmboxLogFileList")
            cmbLogs.SelectedIndex = cmbLogs.Items.IndexOf("gone.log")
            Assert.Contains(objRoot.Messages, Function(strText) strText.StartsWith("* OpenLogFile() Exception Error: "))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The Help tab: the version shows, and the manual and the website go to the desktop's opener,
    ''' here a stand-in first on PATH that records what it is given.
    ''' </summary>
    <Fact>
    Public Sub TheHelpTabShowsTheVersionAndOpensTheManualAndTheWebsite()
        Using objRoot As New TestRoot(True)
            ' A uniquely named temporary folder, so runs do not share the record file.
            Dim strOpener As String = IO.Path.Combine(IO.Path.GetTempPath(), "norbeRen-opener-" & Guid.NewGuid().ToString("N"))
            Dim strOpened As String = IO.Path.Combine(strOpener, "opened")
            IO.Directory.CreateDirectory(strOpener)
            ' A shell script named xdg-open appends its first argument, one per line, to the
            ' "opened" file.
            IO.File.WriteAllText(IO.Path.Combine(strOpener, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & strOpened & "'" & vbLf)
            Process.Start("chmod", "+x " & IO.Path.Combine(strOpener, "xdg-open")).WaitForExit()
            Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
            ' The folder goes first on PATH, with ":" as the separator, so this xdg-open is found
            ' before any other.
            Environment.SetEnvironmentVariable("PATH", strOpener & ":" & strPath)
            Dim frmMain As Form = StartLicensed(objRoot)

            Assert.Equal("Version: iBell Plus v2.0", ControlText(frmMain, "lblVersion"))
            ClickOnTab(frmMain, "tbHelp", "btnOpenManual")
            RaiseControlEvent(FindControl(Of LinkLabel)(frmMain, "lnklblVisit_drameLioWebsite"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            ' The opener runs as its own process, so the test waits up to ten seconds for two
            ' lines before restoring PATH.
            Dim dtWait As Date = Now.AddSeconds(10)
            Do While (Not IO.File.Exists(strOpened) OrElse IO.File.ReadAllLines(strOpened).Length < 2) And Now < dtWait
                Threading.Thread.Sleep(100)
            Loop
            Environment.SetEnvironmentVariable("PATH", strPath)

            Assert.Empty(objRoot.Messages)
            ' The manual's path under the root comes first, then the website address from the
            ' link.
            Assert.Equal(New String() {objRoot.Root & "/Setup and User Manual/drameLio Plus User Manual.pdf", "http://www.alarm-systems.example"},
                         IO.File.ReadAllLines(strOpened))
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The user account job: the administrator creates an alarm user in the system settings.
    ''' </summary>
    <Fact>
    Public Sub TheAdministratorCreatesAUserAccountInTheSystemSettings()
        Using objRoot As New TestRoot(True)
            ' Starts True, so the assert fails if the last dialog step never runs.
            Dim blnOwnAccountRemovable As Boolean = True
            objRoot.DialogSteps(AddressOf LogInAsAdministrator,
                                Sub(frmSettings) ClickButton(frmSettings, "btnCreateAccount"),
                                Sub(frmAccount)
                                    frmAccount.Controls.Find("txtboxUsername", True)(0).Text = "office"
                                    FindControl(Of RadioButton)(frmAccount, "rdbtnAlarmUser").Checked = True
                                    frmAccount.Controls.Find("txtboxPassword", True)(0).Text = "Bell1"
                                    frmAccount.Controls.Find("txtboxRetypedPassword", True)(0).Text = "Bell1"
                                    ClickButton(frmAccount, "btnSave")
                                End Sub,
                                Sub(frmSettings)
                                    ' The account logged in with cannot be removed, whatever the case its name was typed in.
                                    Dim lstUsers As ListBox = FindControl(Of ListBox)(frmSettings, "lstboxUsers")
                                    ' The list shows the logged-in account with a "**" prefix. The
                                    ' test selects it and raises a click, as picking it does.
                                    lstUsers.SelectedItem = "** administrator"
                                    RaiseControlEvent(lstUsers, "OnClick", EventArgs.Empty)
                                    blnOwnAccountRemovable = FindControl(Of Button)(frmSettings, "btnRemoveAccount").Enabled
                                End Sub)
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSystemSettings")

            Assert.False(blnOwnAccountRemovable)
            Assert.Contains("User account for office was saved.", objRoot.Messages)
            Dim objUser As User = New clsDataSource().GetUserList().Find(Function(u) u.Username = "office")
            ' An alarm user is saved as type 2, with the password exactly as typed.
            Assert.Equal(2, objUser.UserType)
            Assert.Equal("Bell1", objUser.Password)
            frmMain.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The main form started with a login required, answered as the administrator with the given
    ''' password.
    ''' </summary>
    Private Function StartWithLogin(ByVal objRoot As TestRoot, ByVal strPassword As String) As Form
        objRoot.OpenData()
        ' Verifying_User set to 1 makes the form ask for a login at start. The handler answers
        ' that login as the administrator.
        objRoot.Execute("UPDATE SystemInfo SET Verifying_User = 1")
        objRoot.DialogHandler = Sub(frmLogin)
                                    frmLogin.Controls.Find("txtboxUsername", True)(0).Text = "administrator"
                                    frmLogin.Controls.Find("txtboxPassword", True)(0).Text = strPassword
                                    ClickButton(frmLogin, "btnLogin")
                                End Sub
        Return StartLicensed(objRoot)
    End Function

    <Fact>
    Public Sub APasswordWithCapitalsLogsInAtStartTypedAsItWasSet()
        Using objRoot As New TestRoot(True)
            objRoot.OpenData()
            ' A password with capitals is set directly. Typing it in the same case logs in, so no
            ' message is shown and the form stays open.
            objRoot.Execute("UPDATE UserAccount SET Pass_word = 'Bell2027' WHERE User_Name = 'administrator'")
            Dim frmMain As Form = StartWithLogin(objRoot, "Bell2027")

            Assert.Empty(objRoot.Messages)
            Assert.False(frmMain.IsDisposed)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ANewRelayPortPickedInTheSystemSettingsIsSaved()
        Using objRoot As New TestRoot(True)
            ' The first serial port name on the machine. The test throws here if the machine has
            ' none.
            Dim strPort As String = IO.Ports.SerialPort.GetPortNames()(0)
            objRoot.DialogSteps(AddressOf LogInAsAdministrator,
                                Sub(frmSettings) FindControl(Of CheckBox)(frmSettings, "chkboxChangePort").Checked = True,
                                Sub(frmSettings) FindControl(Of ComboBox)(frmSettings, "cmboxComPortList").SelectedItem = strPort,
                                Sub(frmSettings) ClickButton(frmSettings, "btnSave"))
            Dim frmMain As Form = StartLicensed(objRoot)

            ClickOnTab(frmMain, "tbSettings", "btnManageSystemSettings")

            ' Changing the port first shows a notice about configuring the port. The chosen port
            ' is then saved as RelayPort.
            Assert.Equal("Please make sure that the USB Serial Port in Device Manager on the computer is configured accordingly." & vbCrLf & "Otherwise the bell would not work.", objRoot.Messages(0))
            Assert.Equal(strPort, New clsDataSource().GetSystemInfoData().RelayPort)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheLoginRefusesAWrongPasswordAndTheProgramCloses()
        Using objRoot As New TestRoot(True)
            Dim frmMain As Form = StartWithLogin(objRoot, "wrong")

            ' A wrong password is refused, and the refused login closes the program, disposing the
            ' form.
            Assert.Equal("Invalid username or password.", objRoot.Messages(0))
            Assert.Contains("The user was not verified. The application is closing.", objRoot.Messages)
            Assert.True(frmMain.IsDisposed)
        End Using
    End Sub

End Class
