''' <summary>
''' The data jobs through clsDataSource, on a database made from the shipped schema.
''' </summary>
Public Class DataSourceTests

    ''' <summary>
    ''' Bell timetable text used throughout: each bell is title@start^ring seconds, closed by "|".
    ''' Here there are two bells, 8:30 with 5 seconds and 12:30 with 10. It is compared character
    ''' for character with what is read back, so any change here changes every expected value that
    ''' uses it.
    ''' </summary>
    Private Const strBells As String = "Start@8:30 AM^5|Lunch@12:30 PM^10|"

    ''' <summary>
    ''' The first Monday of next year's February, a school day in both day tables' years.
    ''' </summary>
    Private Function NextYearMonday() As Date
        ' Starts at 1 February of next year and steps forward one day at a time until it reaches a
        ' Monday. That takes at most six steps, so the result always falls between 1 and 7
        ' February. For example, if 1 February is a Thursday, four steps give Monday 5 February.
        Dim dtDay As New Date(Today.Year + 1, 2, 1)
        Do While dtDay.DayOfWeek <> DayOfWeek.Monday
            dtDay = dtDay.AddDays(1)
        Loop
        Return dtDay
    End Function

    ''' <summary>
    ''' A DayBellData that holds only a date is the key for a dated lookup. The tests read two
    ''' things from the result: BellRecordID, which is -1 for a day given no bells and otherwise the
    ''' record the day points to, and BellSettings.
    ''' </summary>
    Private Function ReadDay(ByVal objData As clsDataSource, ByVal dtDay As Date) As DayBellData
        Dim objKey As New DayBellData
        objKey.BellDate = dtDay
        Return objData.GetDayBellData(objKey)
    End Function

    ''' <summary>
    ''' Saves a template of the given type and then looks it up by name in that type's list to get
    ''' the ID the database assigned. The tests use type 1 for days, 2 for weeks and 3 for terms.
    ''' Find returns the first match, so this relies on names being unique within a type. If no row
    ''' has the name, Find gives Nothing and reading ID throws.
    ''' </summary>
    Private Function SaveTemplate(ByVal objData As clsDataSource, ByVal intType As Integer, ByVal strName As String, ByVal strSettings As String) As Integer
        Dim objTemplate As New TemplateData
        objTemplate.Type = intType
        objTemplate.Name = strName
        objTemplate.Settings = strSettings
        Assert.True(objData.SaveTemplate(objTemplate))
        Return objData.GetTemplateDataList(intType).Find(Function(t) t.Name = strName).ID
    End Function

    ''' <summary>
    ''' Defines term 1 of next year, from the given Monday for two weeks, and returns its info.
    ''' </summary>
    Private Sub DefineTerm(ByVal objData As clsDataSource, ByVal dtStart As Date)
        ' The year has to be in the year index before its terms are saved. Both helpers and tests
        ' that define terms always call AddNewYearInYearIndex first.
        Assert.True(objData.AddNewYearInYearIndex(dtStart.Year))
        Dim ltTerms As New List(Of TermInfo)
        ' The term runs from the given Monday to the Sunday thirteen days later, which is two
        ' school weeks. "1_" lists the defined term numbers, each followed by an underscore. That
        ' same text is read back later as the year's Defined_Terms.
        ltTerms.Add(New TermInfo(dtStart.Year, 1, dtStart, dtStart.AddDays(13), 1, -1))
        Assert.True(objData.SaveTerms(ltTerms, "1_"))
    End Sub

    <Fact>
    Public Sub DayTimetableSavedForADateIsReadBack()
        ' Every test opens its own TestRoot in a Using block, so each one starts on a fresh
        ' database and the root is disposed however the test ends.
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            Dim dtDay As Date = NextYearMonday()
            ' A specific day is keyed by year and day-of-year rather than by date. BellPointer 0
            ' is the record reference that comes back below as BellRecordID 0.
            Dim objDay As New SpecificDayData
            objDay.YearNo = dtDay.Year
            objDay.DayNo1 = dtDay.DayOfYear
            objDay.BellPointer = 0
            objDay.BellSettings = strBells

            Assert.True(objData.UpdateSpecificDay(objDay))

            Dim objRead As DayBellData = ReadDay(objData, dtDay)
            Assert.Equal(0, objRead.BellRecordID)
            Assert.Equal(strBells, objRead.BellSettings)
            ' The following day was never written and reads back -1. This shows the update touched
            ' only the one day it was given.
            Assert.Equal(-1, ReadDay(objData, dtDay.AddDays(1)).BellRecordID)
            ' An empty message list means no error was reported at any step of the test.
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAreSavedListedRenamedAndDeleted()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            ' The day template's ID feeds the week's settings. A week is seven day IDs, Monday
            ' first, each followed by "_", with -1 for a day without bells. So Week A uses
            ' "Normal" on Monday and Tuesday.
            Dim intDayID As Integer = SaveTemplate(objData, 1, "Normal", strBells)
            Dim intWeekID As Integer = SaveTemplate(objData, 2, "Week A", intDayID & "_" & intDayID & "_-1_-1_-1_-1_-1_")
            ' A term template lists week IDs in the same underscore form. "Term A" holds the
            ' single week.
            SaveTemplate(objData, 3, "Term A", intWeekID & "_")

            ' A template day is read by its name with IsTemplateDay set, instead of by a date.
            Dim objDayKey As New DayBellData
            objDayKey.IsTemplateDay = True
            objDayKey.BellDayName = "Normal"
            Assert.Equal(strBells, objData.GetDayBellData(objDayKey).BellSettings)
            ' At this point Week A and Term A are saved but nothing has been applied to any date.
            ' For this state the method reports the day as not in use.
            Assert.False(objData.IsTheTemplateDayInUse("Normal"))
            ' A day is in a week only where its whole ID stands: day 2 is not in "12".
            SaveTemplate(objData, 1, "Late", strBells)
            SaveTemplate(objData, 2, "Week C", "12_-1_-1_-1_-1_-1_-1_")
            ' The first argument is the type of the template being searched for (1, a day).
            ' "Normal" is found through Week A's settings.
            Assert.True(objData.FindTemplateInCompositeTemplate(1, "Normal"))
            Assert.False(objData.FindTemplateInCompositeTemplate(1, "Late"))

            ' Index 0 of the week list is Week A at this point. Saving it with its existing ID and
            ' a new name renames that row rather than adding one, because afterwards the list
            ' still holds exactly two weeks, in this order.
            Dim objRenamed As TemplateData = objData.GetTemplateDataList(2)(0)
            objRenamed.Name = "Week B"
            Assert.True(objData.SaveTemplate(objRenamed))
            Assert.Equal(New List(Of String) From {"Week B", "Week C"}, objData.GetTemplateDataList(2).ConvertAll(Function(t) t.Name))

            ' DeleteTemplate takes the type and the ID. The only term template is removed, which
            ' leaves the type-3 list empty.
            Assert.True(objData.DeleteTemplate(3, objData.GetTemplateDataList(3)(0).ID))
            Assert.Empty(objData.GetTemplateDataList(3))
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAppliedToATermAndToAYearFillItsSchoolDays()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            Dim dtStart As Date = NextYearMonday()
            ' Term 1 of next year is defined first, because applying a template to a term needs
            ' the term's dates.
            DefineTerm(objData, dtStart)
            Dim intDayID As Integer = SaveTemplate(objData, 1, "Normal", strBells)
            Dim intWeekID As Integer = SaveTemplate(objData, 2, "Week A", "-1_" & intDayID & "_" & intDayID & "_" & intDayID & "_" & intDayID & "_-1_-1_")

            ' Applying the day template to term 1 fills only school days. The Monday (day 0) and
            ' the Friday (day 4) get the day's record and bells, while the Saturday (day 5) stays
            ' -1.
            Assert.True(objData.ApplyTempleteInTerm("Normal", 1, dtStart.Year, 1))
            Assert.Equal(intDayID, ReadDay(objData, dtStart).BellRecordID)
            Assert.Equal(strBells, ReadDay(objData, dtStart.AddDays(4)).BellSettings)
            Assert.Equal(-1, ReadDay(objData, dtStart.AddDays(5)).BellRecordID)

            ' Describes a year-wide apply: the year, template type 2 (a week), the defined terms
            ' "1_", the week's name and the flag to apply it. The record ID is the year's own row
            ' in YearIndex, looked up by Year_No.
            Dim objYear As New TemplateInYear
            objYear.CurrentYear = dtStart.Year
            objYear.TemaplateType = 2
            objYear.IsDefined = True
            objYear.DefinedTermNumbers = "1_"
            objYear.SelectedTemplateName = "Week A"
            objYear.ToApply = True
            objYear.RecordID = objData.GetRowByFieldValue("YearIndex", "Year_No", dtStart.Year)("ID")
            Assert.True(objData.ApplyTempleteInYear(objYear))

            ' The week overrides the day template applied before. The Monday now reads -1 from the
            ' week's first slot. Day 8, the Tuesday of the second week, gets the day's ID, because
            ' the week repeats over every week of the term.
            Assert.Equal(-1, ReadDay(objData, dtStart).BellRecordID)
            Assert.Equal(intDayID, ReadDay(objData, dtStart.AddDays(8)).BellRecordID)
            ' YearIndex is reloaded before it is read, so the Template_Name that the year apply
            ' wrote is the value compared.
            objData.RefreshDataSetTable("YearIndex")
            Assert.Equal("Week A", objData.GetRowByFieldValue("YearIndex", "Year_No", dtStart.Year)("Template_Name"))

            ' A term template's blank week leaves its days without bells.
            SaveTemplate(objData, 3, "Term A", "-1_" & intWeekID & "_")
            ' Term A's first week is blank and its second is Week A. Day 1, the Tuesday of week
            ' one, loses its bells. Day 8, the Tuesday of week two, still gets the day's record
            ' through Week A.
            Assert.True(objData.ApplyTempleteInTerm("Term A", 3, dtStart.Year, 1))
            Assert.Equal(-1, ReadDay(objData, dtStart.AddDays(1)).BellRecordID)
            Assert.Equal(intDayID, ReadDay(objData, dtStart.AddDays(8)).BellRecordID)
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TermsAndHolidaysAreSavedAndAHolidayClearsItsDay()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            Dim dtStart As Date = NextYearMonday()
            DefineTerm(objData, dtStart)
            ' Reading the terms back gives the end date that DefineTerm passed, thirteen days
            ' after the start.
            Dim ltTerms As List(Of TermInfo) = objData.GetTermInfoList(dtStart.Year)
            Assert.Equal(dtStart.AddDays(13), ltTerms(0).EndDate)
            ' Defined_Terms in the year's index row holds exactly the "1_" text given to
            ' SaveTerms.
            Assert.Equal("1_", objData.GetRowByFieldValue("YearIndex", "Year_No", dtStart.Year)("Defined_Terms"))

            SaveTemplate(objData, 1, "Normal", strBells)
            ' The day template fills the term first, so the holiday saved next has bells to clear.
            Assert.True(objData.ApplyTempleteInTerm("Normal", 1, dtStart.Year, 1))
            Dim ltHolidays As New List(Of HolidayInfo)
            ' -1 as the ID marks a new holiday. The year-9000 date is the form these tests give to
            ' a holiday that recurs every year, and it is listed under year 9000 below.
            ltHolidays.Add(New HolidayInfo(-1, "Show Day", dtStart.AddDays(2), 1))
            ltHolidays.Add(New HolidayInfo(-1, "Founders Day", New Date(9000, 3, 1), 1))
            ' Saving the holidays clears the bells of the dated one. The Wednesday (day 2) reads
            ' -1, while the Thursday (day 3) keeps its timetable.
            Assert.True(objData.SaveHolidays(ltHolidays))

            ' Holidays are listed per year. The dated one is found under its own year, and the
            ' every-year one under 9000 with its date kept.
            Assert.Equal("Show Day", objData.GetHolidayOfSortedDatesList(dtStart.Year)(0).Name)
            Assert.Equal(New Date(9000, 3, 1), objData.GetHolidayOfSortedDatesList(9000)(0).Day)
            Assert.Equal(-1, ReadDay(objData, dtStart.AddDays(2)).BellRecordID)
            Assert.Equal(strBells, ReadDay(objData, dtStart.AddDays(3)).BellSettings)

            ' RemoveOneHoliday takes the date. After the holiday table is reloaded, the year's
            ' list is Nothing rather than an empty list, because the year has no holidays left.
            Assert.True(objData.RemoveOneHoliday(dtStart.AddDays(2)))
            objData.RefreshDataSetTable("InSemesterHoliday")
            Assert.Null(objData.GetHolidayOfSortedDatesList(dtStart.Year))
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub UserAccountsAreCreatedChangedAndRemoved()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            ' SaveUser takes an action code from mdl_iBell_Globals and a User of ID, name,
            ' password and type. ID -1 goes with the create code. UserAccount is reloaded after
            ' each save before GetUserList is read, so the list shows the change.
            Assert.True(objData.SaveUser(mdl_iBell_Globals.intcstCreateAccount, New User(-1, "office", "bell1", 1)))
            objData.RefreshDataSetTable("UserAccount")
            Dim objUser As User = objData.GetUserList().Find(Function(u) u.Username = "office")

            ' A new User carrying the found ID. The password code and the type code each change
            ' their own field, and both changes show after one reload.
            objUser = New User(objUser.ID, "office", "bell2", 2)
            Assert.True(objData.SaveUser(mdl_iBell_Globals.intcstChangePassword, objUser))
            Assert.True(objData.SaveUser(mdl_iBell_Globals.intcstChangeUserType, objUser))
            objData.RefreshDataSetTable("UserAccount")
            Assert.Equal("bell2", objData.GetUserList().Find(Function(u) u.Username = "office").Password)
            Assert.Equal(2, objData.GetUserList().Find(Function(u) u.Username = "office").UserType)
            ' The combined code changes type and password in one call. Here the type 3 is checked.
            Assert.True(objData.SaveUser(mdl_iBell_Globals.intcstChangeUserTypeAndPassword, New User(objUser.ID, "office", "bell3", 3)))
            objData.RefreshDataSetTable("UserAccount")
            Assert.Equal(3, objData.GetUserList().Find(Function(u) u.Username = "office").UserType)

            Assert.True(objData.RemoveUser(objUser.ID))
            objData.RefreshDataSetTable("UserAccount")
            ' After removal, only the "administrator" account is left, the one a new database
            ' already holds.
            Assert.Equal(New List(Of String) From {"administrator"}, objData.GetUserList().ConvertAll(Function(u) u.Username))
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SystemSettingsAreSavedOverTheOneRow()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            ' The settings live in one SystemInfo row with ID 1. SaveSystemInfo writes over it and
            ' RetrieveSystemData loads it back into SystemData. The row count stays 1, showing the
            ' save updated the row rather than adding one.
            Dim objSettings As SystemData = objData.GetSystemInfoData()
            Assert.Equal(1, objSettings.ID)
            objSettings.BellDeviceType = 3
            objSettings.RelayPort = "COM4"
            objSettings.VerifyingUser = True

            Assert.True(objData.SaveSystemInfo(objSettings))
            Assert.True(objData.RetrieveSystemData())

            Assert.Equal(3, objData.SystemData.BellDeviceType)
            Assert.Equal("COM4", objData.SystemData.RelayPort)
            Assert.True(objData.VerifyingUser())
            Assert.Equal(1, objData.GetDataTable("SystemInfo").Rows.Count)
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AlarmsAreSavedFoundByNameAndTypeAndDeleted()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            ' Alarms are stored per name and kind. True holds a bell pattern of on+off pairs
            ' followed by "#" and a repeat count; False holds an audio file and its count. Both
            ' rows share the name "Fire" without replacing each other.
            Assert.True(objData.SaveEmergencyAlarm("Fire", "10+5|#3", True))
            Assert.True(objData.SaveEmergencyAlarm("Fire", "siren.mp3|#2", False))

            ' The lookup ignores case, so "fire" finds "Fire".
            Dim rowBell As DataRow = objData.GetAlarmRowByNameAndType("fire", True)
            Assert.Equal("10+5|#3", rowBell("Alarm_Pattern"))
            ' The name list for the audio kind holds only Fire, the one name saved with False.
            Assert.Equal(New List(Of String) From {"Fire"}, objData.GetAlarmNameListByType(False))

            ' Deleting by row ID and kind removes only the bell row. The audio row of the same
            ' name stays.
            Assert.True(objData.DeleteAnAlarm(rowBell("ID"), True))
            Assert.Null(objData.GetAlarmRowByNameAndType("Fire", True))
            Assert.NotNull(objData.GetAlarmRowByNameAndType("Fire", False))
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DrillsOfADayAreSavedFoundAndDeleted()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            Dim dtDay As Date = NextYearMonday()
            ' A drill is saved for the date with the True kind. The lookup under False finds
            ' nothing, so each kind is kept separately.
            Assert.True(objData.UpdateDayDrillSettings(dtDay, "|Fire+10:00 AM+All Clear+10:20 AM|", -1, True))

            Dim rowDrill As DataRow = objData.GetDrillRowByDate(dtDay, True)
            Assert.Equal("|Fire+10:00 AM+All Clear+10:20 AM|", rowDrill("Drill_Settings"))
            Assert.Null(objData.GetDrillRowByDate(dtDay, False))

            ' DeleteOneDrill takes the row's ID. After it, the day has no drill row of that kind.
            Assert.True(objData.DeleteOneDrill(rowDrill("ID")))
            Assert.Null(objData.GetDrillRowByDate(dtDay, True))

            ' Listing the drills removes those of past years from the database.
            Assert.True(objData.UpdateDayDrillSettings(dtDay.AddYears(-2), "|Fire+10:00 AM+All Clear+10:20 AM|", -1, True))
            Assert.True(objData.UpdateDayDrillSettings(dtDay, "|Fire+11:00 AM+All Clear+11:20 AM|", -1, True))
            ' Two rows were written, one of them two years back. The list counts one, and after
            ' reloading, the table holds one row, so the old drill is gone from the database and
            ' not just from the list.
            Assert.Equal(1, objData.GetDrillRowList(True).Count)
            objData.RefreshDataSetTable("AlarmDrills")
            Assert.Equal(1, objData.GetDataTable("AlarmDrills").Rows.Count)
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' The drill rules of a day: a period that covers or falls in another drill's, on either side
    ''' of ten o'clock, is refused when added or edited; the last drill deleted leaves no text.
    ''' </summary>
    <Fact>
    Public Sub AnOverlappingDrillIsRefusedAndTheLastDeletedLeavesNoText()
        Using objRoot As New TestRoot
            ' No database is opened here; the TestRoot is used only to record messages. The day's
            ' drill text holds two drills, 9:50 to 10:10 a.m. and 1:00 to 1:15 p.m. Each is
            ' written as alarm@start~all clear@end.
            Dim objDay As New clsDayDrillInfo(1, Today, "|B^Fire@9:50 a.m.~All Clear@10:10 a.m.|B^Fire@1:00 p.m.~All Clear@1:15 p.m.|")

            ' 9:40 to 10:20 covers the whole first drill, so it is refused.
            Assert.False(objDay.Update(4, New clsAlarmDrillPair("Fire", "9:40 a.m.", "All Clear", "10:20 a.m.")))
            ' 10:00 to 10:20 starts inside the first drill, so it is refused as well.
            Assert.False(objDay.Update(4, New clsAlarmDrillPair("Fire", "10:00 a.m.", "All Clear", "10:20 a.m.")))
            objDay.EditedDrillIndex = 1
            ' With the second drill (index 1) marked as edited, moving it to 9:00 to 11:00 would
            ' cover the first drill. The edit is refused, so only the drill being edited is left
            ' out of the check.
            Assert.False(objDay.Update(2, New clsAlarmDrillPair("Fire", "9:00 a.m.", "All Clear", "11:00 a.m.")))
            ' Each refusal reports one message, making three in all. None of the three changed the
            ' list.
            Assert.Equal(3, objRoot.Messages.Count)
            Assert.Equal(2, objDay.DayDrillList.Count)

            ' The text is read while both drills stand, as a save reads it.
            Assert.Contains("9:50 a.m.", objDay.DayDrillsInString)
            ' Deleting index 1 and then index 0 removes both drills. Once the last is gone, the
            ' text is empty rather than holding separators.
            objDay.Delete(1)
            objDay.Delete(0)
            Assert.Equal("", objDay.DayDrillsInString)
        End Using
    End Sub

    <Fact>
    Public Sub ANewYearIsAddedToTheIndexAndItsDayTableInitialised()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            ' A year two ahead of today, distinct from the next year that other tests use.
            Dim intYear As Integer = Today.Year + 2
            Assert.True(objData.AddNewYearInYearIndex(intYear))
            Assert.NotNull(objData.GetRowByFieldValue("YearIndex", "Year_No", intYear))
            ' Template_Name is set directly, so the next step can be seen to clear it.
            objRoot.Execute("UPDATE YearIndex SET Template_Name = 'Normal' WHERE Year_No = " & intYear)

            ' InitialiseSpecificDay empties the year's Template_Name and writes the year into its
            ' day table.
            Assert.True(objData.InitialiseSpecificDay(intYear))

            objData.RefreshDataSetTable("YearIndex")
            Assert.Equal("", objData.GetRowByFieldValue("YearIndex", "Year_No", intYear)("Template_Name").ToString)

            ' Days are kept in two tables split by the parity of the year. An odd year uses
            ' SpecificDayOdd and an even year uses SpecificDayEven.
            Dim strTable As String = If(intYear Mod 2 = 1, "SpecificDayOdd", "SpecificDayEven")
            Assert.Equal(intYear, objData.GetRowByFieldValue(strTable, "Day_No", 1)("Year_No"))
            ' A mid-year day of the freshly set-up year has no bells.
            Assert.Equal(-1, ReadDay(objData, New Date(intYear, 6, 1)).BellRecordID)
        End Using
    End Sub

    <Fact>
    Public Sub ActivationKeyIsStoredInTheSystemRow()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()

            ' The key is stored in I_Code of the single SystemInfo row.
            Assert.True(objData.SaveActivationKeyInDB("ABCD-1234"))

            objData.RefreshDataSetTable("SystemInfo")
            Assert.Equal("ABCD-1234", objData.GetDataTable("SystemInfo").Rows(0)("I_Code"))
        End Using
    End Sub

    <Fact>
    Public Sub MissingDatabaseFolderIsReported()
        Using objRoot As New TestRoot
            ' The Database folder under the root is removed before a clsDataSource is made on that
            ' root path. CheckDatabase then returns False, and its first message names the missing
            ' folder.
            IO.Directory.Delete(IO.Path.Combine(objRoot.Root, "Database"), True)

            Assert.False(New clsDataSource(objRoot.Root).CheckDatabase())
            Assert.Contains("Database folder", objRoot.Messages(0))
        End Using
    End Sub

End Class
