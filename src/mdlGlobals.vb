' Gathers the shared constants of the scheduler and controller programs: database table, column,
' parameter and stored-procedure names, status, mode and comparison codes, size limits,
' user-facing texts, time strings and window-message numbers. It also holds one shared message
' object and two helpers that smooth over differences between Microsoft's .NET runtime and Mono.
' Members declared Const are written into each caller as literal values, so a changed value
' reaches only code rebuilt against this module. After the module come the My.Resources and
' My.Settings wrappers. One creates its resource manager on first use, and the other hands out one
' synchronized settings object whose first access hooks a save-on-shutdown handler.
Option Explicit On
Option Strict On

''' <summary>
''' Public module members can be used without the module name, which is why every constant carries a
''' gc (global constant) prefix to keep it apart from local names.
''' </summary>
Public Module mdl_Globals

#Region " Data Elements "

    ''' <summary>
    ''' Scheduler common global constant
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Const gcstrVersion As String = "iBell Plus v2.0"

    ''' <summary>
    ''' Scheduler licence global constants
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Const gcstrDatabaseName As String = "BellScheduler"
    Public Const gcintSchedulerLicencedCode As Integer = 1591954
    ''' <summary>
    ''' A trial length is bounded to the range 10 to 150 days; these two bounds are inclusive limits
    ''' by name only, and the checks that use them sit outside this module.
    ''' </summary>
    Public Const gcintMaxDaysOfTrial As Integer = 150
    Public Const gcintMinDaysOfTrial As Integer = 10

    ''' <summary>
    ''' Bell Scheduler log file pathname for Bell Scheduler and Bell Controller
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Const gcstrBellSchedulerLogFile As String = "C:\BellSchedulerLog"

    ''' <summary>
    ''' Controller cross-form communication constant
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Const gcstrBellControllerPathName As String = "C:\Documents and Settings\Administrator\My Documents\Bell Operator Project\Bell Operator\Bell Operator\bin\Release\Bell Operator.exe"

    ''' <summary>
    ''' Report name constants
    ''' </summary>
    ''' <remarks></remarks>
    Public Const gcstrcrOddCommonYearBellSettingsReport As String = "crOddCommonYearBellSettingsReport.rpt"
    ''' <summary>
    ''' Together with the odd common-year report name above, these cover all four combinations of
    ''' year-number parity (odd or even) and year length (common or leap), one report file for each.
    ''' </summary>
    Public Const gcstrcrEvenCommonYearBellSettingsReport As String = "crEvenCommonYearBellSettingsReport.rpt"
    Public Const gcstrcrOddLeapYearBellSettingsReport As String = "crOddLeapYearBellSettingsReport.rpt"
    Public Const gcstrcrEvenLeapYearBellSettingsReport As String = "crEvenLeapYearBellSettingsReport.rpt"

    '***********************************************************************************************
    '***********************************************************************************************
    '*                                                                                             *
    '*                            Database constants - Bell Scheduler                              *
    '*                                                                                             *
    '***********************************************************************************************
    '***********************************************************************************************

#Region "Database General"

    ''' <summary>
    ''' Caption text for database error messages.
    ''' </summary>
    Public Const gcstrDbError As String = "Bell Scheduler DB Error"

#End Region

#Region "Table Names"

    ''' <summary>
    ''' Table names must match the database exactly, because they are joined into query text or
    ''' passed as names rather than checked here.
    ''' </summary>
    Public Const gcstrSchoolInfoTblName As String = "SchoolInfo"
    Public Const gcstrSystemInfoTblName As String = "SystemInfo"
    Public Const gcstrYearIndexTblName As String = "YearIndex"
    Public Const gcstrYearTermsTblName As String = "YearTerms"
    Public Const gcstrInSemesterHolidayTblName As String = "InSemesterHoliday"
    Public Const gcstrTemplateDayTblName As String = "TemplateDay"
    Public Const gcstrTemplateWeekTblName As String = "TemplateWeek"
    Public Const gcstrTemplateTermTblName As String = "TemplateTerm"
    ''' <summary>
    ''' Specific-day rows are split across two tables by the parity of the year number, matching the
    ''' separate Odd and Even stored-procedure sets below.
    ''' </summary>
    Public Const gcstrSpecificDayOddTblName As String = "SpecificDayOdd"
    Public Const gcstrSpecificDayEvenTblName As String = "SpecificDayEven"

#End Region

#Region "Field Name"

    'Table SchoolInfo
    'SystemInfo
    'YearIndex
    Public Const gcstrYearNo As String = "Year_No"                                              ' in YearIndex Table field
    ''' <summary>
    ''' Column names are matched against the database schema, so a rename here needs the same rename
    ''' in the database.
    ''' </summary>
    Public Const gcstrDefinedTerms As String = "Defined_Terms"
    Public Const gcstrTemplatedTerms As String = "Templated_Terms"
    Public Const gcstrTemplateName As String = "Template_Name"                                  ' in YearIndex Table field
    Public Const gcstrTemplateType As String = "Template_Type"                                  ' in YearIndex Table field
    'YearTerms
    Public Const gcstrTermNo As String = "Term_No"
    ''' <summary>
    ''' YearTerms columns: each term row carries its date range, the date it was last changed and a
    ''' validity flag.
    ''' </summary>
    Public Const gcstrStartDate As String = "Start_Date"
    Public Const gcstrEndDate As String = "End_Date"
    Public Const gcstrUpdateDate As String = "Update_Date"
    Public Const gcstrValidity As String = "Validity"
    'IinSemesterHoliday
    Public Const gcstrHolidayName As String = "Holiday_Name"
    ''' <summary>
    ''' Holiday rows carry a year column so that the holidays of an old year can be removed together
    ''' by spDeleteOldYearHolidays.
    ''' </summary>
    Public Const gcstrHolidayDate As String = "Holiday_Date"
    Public Const gcstrHolidayYear As String = "Holiday_Year"
    'TemplateDay, Template Week & Template Term
    Public Const gcstrName As String = "Name"                                                   ' (SchoolYear rName, in Template tables, is different)
    Public Const gcstrBelldate As String = "Bell_Date"
    Public Const gcstrBellSettings As String = "Bell_Settings"
    ''' <summary>
    ''' Day and week ID lists are stored as single strings, whose length limit appears under
    ''' Template Term Week ID's Length below.
    ''' </summary>
    Public Const gcstrDayIDs As String = "Day_IDs"                                              ' Template Term table field
    Public Const gcstrWeekIDs As String = "Week_IDs"                                            ' Template Term table field
    'Specific Day - Odd Year (odd year mean year No 1, 3, 5,....etc.
    Public Const gcstrInID As String = "inID"
    Public Const gcstrInName As String = "inName"
    Public Const gcstrInDate As String = "inDate"

    Public Const gcstrInYearNo As String = "inYearNo"                                          ' in YearIndex Table field parameter
    Public Const gcstrInTermNo As String = "inTermNo"
    Public Const gcstrInSettings As String = "inSettings"
    Public Const gcstrInUpdateDate As String = "inUpdateDate"
    Public Const gcstrInValidity As String = "inValidity"
    Public Const gcstrInBellSettings As String = "inBellSettings"
    Public Const gcstrInDayNo As String = "inDayNo"
    ''' <summary>
    ''' The pointer column holds one of the Bell Pointer values defined further down: -1 before any
    ''' settings are chosen, 0 for an individual day, and 1 to 3 for a template.
    ''' </summary>
    Public Const gcstrBellPointer As String = "Bell_Pointer"                                    ' TemplateDay, Template Week, Template Term & SpecificDayTables
    Public Const gcstrInBellPointer As String = "inBellPointer"
    ''' <summary>
    ''' Settings_Adopted and its parameter inSettingsAdopted go together, like every other column
    ''' and parameter pair in this region.
    ''' </summary>
    Public Const gcstrSettingsAdopted As String = "Settings_Adopted"
    Public Const gcstrInSettingsAdopted As String = "inSettingsAdopted"

#End Region

#Region "Procedures"

    'SpecificDayOdd
    Public Const gcspInitialiseSpecificDayOdd As String = "spInitialiseSpecificDayOdd"
    ''' <summary>
    ''' Each of these ten SpecificDayOdd procedure names has an Even twin below that differs only in
    ''' the suffix, so the two sets line up one for one by year parity.
    ''' </summary>
    Public Const gcspUpdateSpecificDayOdd As String = "spUpdateSpecificDayOdd"
    Public Const gcspUpdatePeriodSpecificDayOdd As String = "spUpdatePeriodSpecificDayOdd"
    Public Const gcspAddSpecificDayOdd As String = "spAddSpecificDayOdd"
    Public Const gcspDeleteRowSpecificDayOdd As String = "spDeleteRowSpecificDayOdd"
    Public Const gcspDeleteAllSpecificDayOdd As String = "spDeleteAllSpecificDayOdd"
    Public Const gcspGetBellStringInSpecificDayOdd As String = "spGetBellStringInSpecificDayOdd"
    Public Const gcspGetRowInSpecificDayOdd As String = "spGetRowInSpecificDayOdd"
    Public Const gcspUpdateSettingsAdoptedInSpecificDayOdd As String = "spUpdateSettingsAdoptedInSpecificDayOdd"
    Public Const gcspUpdateTimetableInSpecificDayOdd As String = "spUpdateTimetableInSpecificDayOdd"
    'SpecificDayEven
    Public Const gcspInitialiseSpecificDayEven As String = "spInitialiseSpecificDayEven"
    Public Const gcspUpdateSpecificDayEven As String = "spUpdateSpecificDayEven"
    Public Const gcspUpdatePeriodSpecificDayEven As String = "spUpdatePeriodSpecificDayEven"
    Public Const gcspAddSpecificDayEven As String = "spAddSpecificDayEven"
    Public Const gcspDeleteRowSpecificDayEven As String = "spDeleteRowSpecificDayEven"
    Public Const gcspDeleteAllSpecificDayEven As String = "spDeleteAllSpecificDayEven"
    ''' <summary>
    ''' Reads the stored bell string of an even year; its length is bounded by the day bell string
    ''' limits defined below.
    ''' </summary>
    Public Const gcspGetBellStringInSpecificDayEven As String = "spGetBellStringInSpecificDayEven"
    Public Const gcspGetRowInSpecificDayEven As String = "spGetRowInSpecificDayEven"
    Public Const gcspUpdateSettingsAdoptedInSpecificDayEven As String = "spUpdateSettingsAdoptedInSpecificDayEven"
    Public Const gcspUpdateTimetableInSpecificDayEven As String = "spUpdateTimetableInSpecificDayEven"
    'TemplateDay
    Public Const gcspAddTemplateDay As String = "spAddTemplateDay"
    ''' <summary>
    ''' Every template table (day, week, term) has the same Add, Update and Delete-record trio of
    ''' procedures.
    ''' </summary>
    Public Const gcspUpdateTemplateDay As String = "spUpdateTemplateDay"
    Public Const gcspDeleteTemplateDayRecord As String = "spDeleteTemplateDayRecord"
    'TemplateWeek
    Public Const gcspAddTemplateWeek As String = "spAddTemplateWeek"
    Public Const gcspUpdateTemplateWeek As String = "spUpdateTemplateWeek"
    Public Const gcspDeleteTemplateWeekRecord As String = "spDeleteTemplateWeekRecord"
    'TemplateTerm
    Public Const gcspAddTemplateTerm As String = "spAddTemplateTerm"
    Public Const gcspUpdateTemplateTerm As String = "spUpdateTemplateTerm"
    Public Const gcspDeleteTemplateTermRecord As String = "spDeleteTemplateTermRecord"
    ''' <summary>
    ''' These two YearIndex procedures are grouped with TemplateTerm because they record or read
    ''' which template a year has applied.
    ''' </summary>
    Public Const gcspUpdateTemplateAppliedInYearIndex As String = "spUpdateTemplateAppliedInYearIndex"
    Public Const gcspGetYearTemplateAppliedAndTerms As String = "spGetYearTemplateAppliedAndTerms"
    'Table SchoolInfo
    Public Const gcspAddSchoolInfo As String = "spAddSchoolInfo"
    Public Const gcspUpdateSchoolInfo As String = "spUpdateSchoolInfo"
    'Table SystemInfo
    Public Const gcspAddSystemInfo As String = "spAddSystemInfo"
    Public Const gcspUpdateSystemInfo As String = "spUpdateSystemInfo"
    'Table YearIndex
    'Table YearTerms
    Public Const gcspAddYearTerm As String = "spAddYearTerm"
    Public Const gcspUpdateYearTerm As String = "spUpdateYearTerm"
    Public Const gcspDeleteOneYearTerm As String = "spDeleteOneYearTerm"
    Public Const gcspDeleteOneYear As String = "spDeleteOneYear"                                ' delete terms in YearTerms but not delete record in YearIndex
    ''' <summary>
    ''' Odd and even year terms are updated and reset by separate procedures, following the same
    ''' parity split as the SpecificDay tables.
    ''' </summary>
    Public Const gcspUpdateOddYearTerm As String = "spUpdateOddYearTerm"
    Public Const gcspUpdateEvenYearTerm As String = "spUpdateEvenYearTerm"
    Public Const gcspResetOddYearTermValidities As String = "spResetOddYearTermValidities"
    Public Const gcspResetEvenYearTermValidities As String = "spResetEvenYearTermValidities"
    ''' <summary>
    ''' The One-Term variants reset a single term's validity, while the plural variants above reset
    ''' all terms of the year.
    ''' </summary>
    Public Const gcspResetOddYearOneTermValidity As String = "spResetOddYearOneTermValidity"
    Public Const gcspResetEvenYearOneTermValidity As String = "spResetEvenYearOneTermValidity"
    'Table iInSemesterHoliday
    Public Const gcspAddOneHoliday As String = "spAddOneHoliday"
    Public Const gcspRenameOneHoliday As String = "spRenameOneHoliday"
    Public Const gcspDeleteOneHoliday As String = "spDeleteOneHoliday"
    Public Const gcspDeleteOneHolidayByDate As String = "spDeleteOneHolidayByDate"
    ''' <summary>
    ''' Holidays are removed by name, by date or, for a past year, all together.
    ''' </summary>
    Public Const gcspDeleteOldYearHolidays As String = "spDeleteOldYearHolidays"
    'Table SchoolTerm
    Public Const gcspAddOneYearInYearIndex As String = "spAddOneYearInYearIndex"
    ''' <summary>
    ''' The YearIndex update procedures differ only in which columns they write: defined terms,
    ''' templated terms, both, or the template information.
    ''' </summary>
    Public Const gcspUpdateYearIndex As String = "spUpdateYearIndex"
    Public Const gcspUpdateDefinedAndTemplatedTermsInYearIndex As String = "spUpdateDefinedAndTemplatedTermsInYearIndex"
    Public Const gcspUpdateDefinedTermsInYearIndex As String = "spUpdateDefinedTermsInYearIndex"
    Public Const gcspUpdateTemplatedTermsInYearIndex As String = "spUpdateTemplatedTermsInYearIndex"
    Public Const gcspGetYearNoInYearIndex As String = "spGetYearNoInYearIndex"
    Public Const gcspUpdateTemplateInfoInYearIndex As String = "spUpdateTemplateInfoInYearIndex"
    Public Const gcspGetOddYearRow As String = "spGetOddYearRow"
    Public Const gcspGetEvenYearRow As String = "spGetEvenYearRow"
    ''' <summary>
    ''' Reads the Settings_Adopted and Bell_Pointer values of a year, one procedure for each year
    ''' parity.
    ''' </summary>
    Public Const gcspGetOddYearBellAdoptedAndPointer As String = "spGetOddYearBellAdoptedAndPointer"
    Public Const gcspGetEvenYearBellAdoptedAndPointer As String = "spGetEvenYearBellAdoptedAndPointer"
    'SystemInfo table
    'SchoolInfo table
    'UserAccount table
    Public Const gcspAddUserAccount As String = "spAddUserAccount"
    ''' <summary>
    ''' User-account procedures; the number of accounts is capped by gcintMaxUserAccounts further
    ''' down.
    ''' </summary>
    Public Const gcspChangePassword As String = "spChangePassword"
    Public Const gcspDeleteOneUserAccount As String = "spDeleteOneUserAccount"

#End Region

    '***********************************************************************************************
    '*                                                                                             *
    '*                            Scheduler-specific Constants                                     *
    '*                                                                                             *
    '***********************************************************************************************

    Public Const gcstrCmYear As String = "Common Year"
    Public Const gcstrLpYear As String = "Leap Year"
    ''' <summary>
    ''' Navigation labels with the arrow on the side of the direction they move: back to this year,
    ''' forward to the next.
    ''' </summary>
    Public Const gcstrThisYearText As String = "< This Year"
    Public Const gcstrNextYearText As String = "Next Year >"
    ''' <summary>
    ''' Status texts, one for each school-year status code (undefined, partially defined, defined)
    ''' in the School Year Statues region.
    ''' </summary>
    Public Const gcstrYearDefinedMsg As String = "The year is defined"
    Public Const gcstrYearUndefinedMsg As String = "The year is not defined"
    Public Const gcstrYearIncompleteMsg As String = "The year is incomplete"
    Public Const gcstrSchoolYearText As String = "school year"
    ''' <summary>
    ''' These begin with a space so they can follow a year or name directly, e.g. "Year 2" &amp;
    ''' gcstrIsUndefined gives "Year 2 is undefined."
    ''' </summary>
    Public Const gcstrSchoolYearUndefined As String = " school year is undefined."
    Public Const gcstrSchoolYearPartiallyDefined As String = " school year is partially defined."
    Public Const gcstrIsUndefined As String = " is undefined."
    Public Const gcstrSelectOrTypeTermNo As String = "Select or type."
    Public Const gcstrEveryYear As String = "every year"


    '***********************************************************************************************
    '***********************************************************************************************
    '*                                                                                             *
    '*                         Scheduler's & Controller's constants                                *
    '*                                                                                             *
    '***********************************************************************************************
    '***********************************************************************************************

#Region " Form Results Constants "

    ''' <summary>
    ''' Form result constants for data-searching
    ''' </summary>
    ''' <remarks></remarks>
    Public Const gcintFirst As Integer = 1
    ''' <summary>
    ''' Search directions are numbered 1 to 4, so 0 is free to mean that no search was requested.
    ''' </summary>
    Public Const gcintNext As Integer = 2
    Public Const gcintPrevious As Integer = 3
    Public Const gcintAll As Integer = 4

#End Region

#Region " School Year Statues "

    ''' <summary>
    ''' Year status codes rise with how much of the year is defined: 0 none, 1 some terms, 2 all.
    ''' </summary>
    Public Const gcintYearUndefined As Integer = 0
    Public Const gcintYearPartiallyDefined As Integer = 1
    Public Const gcintYearDefined As Integer = 2

#End Region

#Region " Integer & Long Constant for data validation "

    '***********************************************************************************************
    '*                Integer & Long Constant for data validation                                  *
    '***********************************************************************************************

    'Integer constants
    Public Const gcintZero As Integer = 0
    ''' <summary>
    ''' gcstrMinusOne is the text form of gcintNegativeOne, for places where the value travels as a
    ''' string.
    ''' </summary>
    Public Const gcintOne As Integer = 1
    Public Const gcintNegativeOne As Integer = -1
    Public Const gcstrMinusOne As String = "-1"

    'Integer values check
    Public Const gcintNil As Integer = 0
    ''' <summary>
    ''' The Integer and Long "null" markers are both -1 while "nil" is 0, so a value checked against
    ''' gcintNull cannot also hold -1 as real data.
    ''' </summary>
    Public Const gcintNull As Integer = -1

    'Long Integer value Check
    Public Const gclngNull As Long = -1

#End Region

#Region "Compare Result"

    ''' <summary>
    ''' Equal is 0 and the four ordering results are 1 to 4, so every comparison outcome has its own
    ''' code.
    ''' </summary>
    Public Const gcintEqual As Integer = gcintNil
    Public Const gcintLessThan As Integer = 1
    Public Const gcintNotLessThan As Integer = 2
    Public Const gcintGreaterThan As Integer = 3
    Public Const gcintNotGreaterThan As Integer = 4

#End Region

#Region "Bell Pointer Index Values"

    ''' <summary>
    ''' Written as 0 - gcintOne, which gives -1, the same value as gcintNull and gcintInitialMode.
    ''' </summary>
    Public Const gcintBellPointerInitialValue As Integer = 0 - gcintOne         ' -1
    ''' <summary>
    ''' 0 marks a day with its own settings, the same value as gcintSpecificDayMode, so a stored
    ''' pointer can be compared directly with a mode constant.
    ''' </summary>
    Public Const gcintBellPointerIndividualDayValue As Integer = gcintNil       ' 0 
    'Template Day: 1; Template Week: 2; Template Term: 3; SpecicDay: 0

#End Region

#Region "School Year's Bell Template & Year Term Mode"

    '***********************************************************************************************
    '*                 Defines school year mode, bell templates modes                              *
    '***********************************************************************************************

    Public Const gcintTemplateDayMode As Integer = gcintOne             '1
    ''' <summary>
    ''' The template modes 1, 2 and 3 match the Bell_Pointer values for template day, week and term.
    ''' </summary>
    Public Const gcintTemplateWeekMode As Integer = 2
    Public Const gcintTemplateTermMode As Integer = 3
    Public Const gcintSpecificDayMode As Integer = gcintNil             '0
    ''' <summary>
    ''' -1, the same as gcintBellPointerInitialValue, marks a year whose mode has not been chosen.
    ''' </summary>
    Public Const gcintInitialMode As Integer = gcintNegativeOne

#End Region

#Region "Maximum Day & Term Bell String Length"

    '***********************************************************************************************
    '*                            Maximum Day & Term Bell String Length                            *
    '***********************************************************************************************

    Public Const gcintMaxDayBellStringLength As Integer = 15000

#End Region

#Region "Maximum and Minimum and Default School Terms"

    ''' <summary>
    ''' Terms per year run from 1 to 12, and the default of 4 lies inside that range.
    ''' </summary>
    Public Const gcintMinTermTotal As Integer = 1
    Public Const gcintMaxTermTotal As Integer = 12
    Public Const gcintDefaultTermTotal As Integer = 4
    ''' <summary>
    ''' This 5000-character limit on a day's settings string sits alongside the 15000-character
    ''' limit on the day bell string above.
    ''' </summary>
    Public Const gcintDayBellSettingsStringMaxLength As Integer = 5000

#End Region

#Region "Bell Title Length"

    ''' <summary>
    ''' Bell titles are capped at 25 characters.
    ''' </summary>
    Public Const gcintBellTitleMaxLength As Integer = 25

#End Region

#Region "Template Term Week ID's Length"

    'TemplateTerm Day_IDs & Week_IDs string length = gcintMaxTermTotal * 10 + gcintMaxTermTotal = 130 + 30 = 160
    Public Const gcintTemplateNameMaxLength As Integer = 30
    ''' <summary>
    ''' Template names may have up to 30 characters, and a template term's Day_IDs or Week_IDs
    ''' string up to 160.
    ''' </summary>
    Public Const gcintTemplateTermWeekIDsLength As Integer = 160

#End Region

#Region "Bell & Ring Total's Maximum"

    '***********************************************************************************************
    '*                 Maximum bells per day & ring total per bell                                 *
    '***********************************************************************************************

    Public Const gcintMaxBellsPerDay As Integer = 300
    ''' <summary>
    ''' A bell rings at least once, so the smallest allowed count of repeated bells is 1.
    ''' </summary>
    Public Const gcintMinNumOfMultiBells As Integer = gcintOne

#End Region

#Region "Day-based maximum data value"

    '***********************************************************************************************
    '*                            iBell Controller maximum-related timer events                    *
    '***********************************************************************************************

    Public Const gcint1440Minutes As Integer = 24 * 60      ' 1440 - Minutes per day
    ''' <summary>
    ''' A bell rings for 5 seconds unless another length is given.
    ''' </summary>
    Public Const gcintDefaultRingSeconds As Integer = 5     ' 5 seconds - default, but the function is for system usage
    Public Const gcint59Seconds As Integer = 59
    ''' <summary>
    ''' 58 and 59 seconds serve as end-of-minute boundaries; 59 is the last second of a minute.
    ''' </summary>
    Public Const gcint58Seconds As Integer = 58
    ''' <summary>
    ''' 30 × 60 gives 1800 seconds in half an hour, and 60 × 60 gives 3600 in an hour.
    ''' </summary>
    Public Const gcint1800SecondsInHalfHour As Integer = 30 * 60    ' half hour = 30 minutes = 30 x 60 seconds = 1800 seconds
    Public Const gcint3600SecondsInOneHour As Integer = 60 * 60     ' default, not used
    Public Const gcintTotalHoursPerDay As Integer = 24
    ''' <summary>
    ''' 24 × 60 gives 1440, the same value as gcint1440Minutes.
    ''' </summary>
    Public Const gcintTotalMinutesPerDay As Integer = gcintTotalHoursPerDay * 60

#End Region

#Region "DataTableRow Status"

    ''' <summary>
    ''' Data table row status
    ''' </summary>
    ''' <remarks></remarks>
    Public Const gcintUntouchedData As Integer = 0
    ''' <summary>
    ''' Row states run from 0 for untouched through 1 new, 2 updated and 3 deleted to 4 restored.
    ''' </summary>
    Public Const gcintNewData As Integer = 1
    Public Const gcintUpdatedData As Integer = 2
    Public Const gcintDeletedData As Integer = 3
    Public Const gcintRestoredData As Integer = 4

    ''' <summary>
    ''' New (1) and Update (2) have the same numbers as gcintNewData and gcintUpdatedData, and
    ''' NoChange (0) matches gcintUntouchedData; -1 marks a value not yet set.
    ''' </summary>
    Public Const gcintNew As Integer = 1
    Public Const gcintUpdate As Integer = 2
    Public Const gcintNoChange As Integer = 0
    Public Const gcintInitialised As Integer = -1

    ''' <summary>
    ''' Codes 1 to 5 pick which kind of YearIndex change is pending. They share numbers with the
    ''' row-status codes above, so the two sets must not be compared with each other.
    ''' </summary>
    Public Const gcintUpdateDefinedTerms As Integer = 1
    Public Const gcintUpdateDefinedAndTemplatedTerms As Integer = 2
    Public Const gcintDeleteTermsAndTemplate As Integer = 3
    Public Const gcintUpdateTermplatedTerms As Integer = 4
    Public Const gcintUpdateTemplateInfo As Integer = 5

#End Region

#Region "Template Mode Constants "

    'School Term Mode
    Public Const gcstrTemplateDay As String = "Template Day"
    ''' <summary>
    ''' Display names of the three template types, in the same order as modes 1, 2 and 3.
    ''' </summary>
    Public Const gcstrTemplateWeek As String = "Template Week"
    Public Const gcstrTemplateTerm As String = "Template Term"

    'Input Message Constants
    Public Const gcstrSelectATemplateTypeText As String = "Select a template type."
    Public Const gcstrInputTemplateName As String = "Input a template name."
    Public Const gcstrInputTemplateNameOrSelectFromGridView As String = "Input a template name or select from grid list."
    Public Const gcstrInputOrSelectTemplateName As String = "Input or select a template name."
    Public Const gcstrSelectTemplateDayName As String = "Select a template day name."
    Public Const gcstrSelectTemplateWeekName As String = "Select a template week name."
    ''' <summary>
    ''' Dialog texts; the Confirm text names the same special day as gcstrNoSchoolBellDay.
    ''' </summary>
    Public Const gcstrConfirmNoSchoolBellDay As String = "Confirm No School Bell Day"
    Public Const gcstrRenameAs As String = "Rename As"
    Public Const gcstrSaveAs As String = "Save As"
    Public Const gcstrCreate As String = "Create"
    Public Const gcstrShowSettings As String = "Show Settings"

#End Region

#Region "Text Strings in Bell Label Texts"

    '***********************************************************************************************
    '*                        Text Strings in Bell Label Texts                                     *
    '***********************************************************************************************

    Public Const gcstrTermsDefinedInYear As String = "Terms Defined in Year "
    ''' <summary>
    ''' A template day given exactly this name is treated as bell-free: TemplateDayWeekGridData
    ''' shows an empty timetable cell for it.
    ''' </summary>
    Public Const gcstrNoSchoolBellDay As String = "No School Bell Day"
    Public Const gcstrDayBellSpecialEvent As String = "Special Event"
    ''' <summary>
    ''' The trailing space lets a number follow directly, e.g. gcstrTerm_ &amp; 3 gives "Term 3".
    ''' </summary>
    Public Const gcstrTerm_ As String = "Term "
    ''' <summary>
    ''' The trailing space lets a procedure name follow, e.g. gcEXECUTE_ &amp; gcspAddTemplateDay
    ''' gives "EXECUTE spAddTemplateDay".
    ''' </summary>
    Public Const gcEXECUTE_ As String = "EXECUTE "

#End Region

#Region " Windows Messages Constants "

    '***********************************************************************************************
    '*                        Windows Messages Constants                                           *
    '***********************************************************************************************

    Public Const WM_COPYDATA As Integer = 74

    'Controller
    Public Const gcstrZero As String = "0"                       ' for Controller only
    Public Const gcstrInstructor1 As String = "11"

#End Region

#Region " Message Screen "

    ''' <summary>
    ''' Status texts come in pairs for the device, the database and the instant ring, one text for
    ''' each state.
    ''' </summary>
    Public Const gcstrMsgDeviceNotConnected As String = "Bell device is not connected."
    Public Const gcstrMsgDeviceConnected As String = "Bell device is connected."
    Public Const gcstrMsgDatabaseNotConnected As String = "Database is not connected."
    Public Const gcstrMsgDatabaseConnected As String = "Database is connected."
    Public Const gcstrMsgOperationStandby As String = "Operation is standby."
    Public Const gcstrMsgOperationPaused As String = "Operation has been paused."
    Public Const gcstrMsgBellUpdated As String = "Bell Settings has been updated."
    Public Const gcstrMsgInstantRingingStarted As String = "Instant bell is ringing."
    Public Const gcstrMsgInstantRingingStopped As String = "Instant bell was stopped."
    Public Const gcstrMsgProgramWorking As String = "iBell Controller program is working."
    Public Const gcstrMsgProgramTerminating As String = "iBell Controller program is terminating."
    Public Const gcstrMsgProgramDoneAsInstructed As String = "iBell Controller program has performed the instruction."
#End Region

#Region " Windows API "

    '***********************************************************************************************
    '*                             Windows API Constants - Easy USB device                         *
    '***********************************************************************************************

    Public Const WM_USER As Integer = &H400
    ''' <summary>
    ''' Private window messages start at WM_USER (&amp;H400, 1024) so they cannot collide with
    ''' system messages; these two are 1124 and 1125.
    ''' </summary>
    Public Const WM_EASYUSB_INT As Integer = WM_USER + 100
    Public Const WM_EASYUSB_DEVICE_DETECT As Integer = WM_USER + 101
    ''' <summary>
    ''' Arrival and plug-in share the value 3, and removal and plug-out share 0, so either name of a
    ''' pair matches the same event code.
    ''' </summary>
    Public Const EasyUSB_DEVICE_ARRIVAL As Integer = 3
    Public Const USB_Relay_Plug_In As Integer = 3
    Public Const EasyUSB_DEVICE_REMOVE As Integer = 0
    Public Const USB_Relay_Plug_Out As Integer = 0

#End Region

#Region " Login Constants "

    '***********************************************************************************************
    '*                            Login Constants                                                  *
    '***********************************************************************************************

    Public Const gcstrAdministrator As String = "administrator"
    ''' <summary>
    ''' The administrator account gets 3 login attempts and other accounts get 5.
    ''' </summary>
    Public Const gcintMaxAdminLoginAttempts As Integer = 3
    Public Const gcintMaxLoginAttempts As Integer = 5

    Public Const gcintMaxUserAccounts As Integer = 10

#End Region

#Region " Time Constants "

    ''' <summary>
    ''' Each time string begins with a space so it can be appended to a date's text to form a full
    ''' date and time, e.g. a date followed by gcstrDayLastSec gives that day's last second.
    ''' </summary>
    Public Const gcstr1stNoticeTime As String = " 11:58:00 PM"
    Public Const gcstrDayFirstSec As String = " 12:00:00 AM"
    Public Const gcstrDayLastSec As String = " 11:59:59 PM"
    Public Const gcstrDayFirstMin As String = " 12:00:00 AM"
    Public Const gcstrDayLastMin As String = " 11:59:00 PM"
    ''' <summary>
    ''' Times of day written in the same 12-hour AM/PM form as the strings above.
    ''' </summary>
    Public Const gcstr8am As String = " 08:00:00 AM"
    Public Const gcstr4pm As String = " 04:00:00 PM"
    Public Const gcstr5pm As String = " 05:00:00 PM"

    ''' <summary>
    ''' 60000 ms is one minute, and 120 × 1000 = 120000 ms is two minutes, the same span as the
    ''' 11:58 PM first notice before midnight and the two-minute notice below.
    ''' </summary>
    Public Const gclng60KMiliSeconds As Long = 60000
    Public Const gclng120KMiliSeconds As Long = 120 * 1000

#End Region

#Region " Update Notices "

    ''' <summary>
    ''' Closing notices are given at two minutes, at one minute and at the moment of closing.
    ''' </summary>
    Public Const gcstr1MinNotice As String = "The Bell Scheduler program will close in 1 minute for data update. Please save your work right now."
    Public Const gcstr2MinNotice As String = "The Bell Scheduler program will close in 2 minutes for data update. Please save your work now."
    Public Const gcstrInstantCloseNotice As String = "The Bell Scheduler program is closing for data update."

#End Region

    '***********************************************************************************************
    '***********************************************************************************************
    '*                                                                                             *
    '*                            Alarm Constants                                                  *
    '*                                                                                             *
    '***********************************************************************************************
    '***********************************************************************************************

#Region "Interger Constants"

    Public Const gcint5 As Integer = 5
    Public Const gcint60 As Integer = 60
    Public Const gcint1K As Integer = 1000
    ''' <summary>
    ''' Derived values: 2 × 1000 = 2000, 5 × 1000 = 5000, and 60 × 1000 = 60000, which equals
    ''' gclng60KMiliSeconds but as an Integer.
    ''' </summary>
    Public Const gcint2K As Integer = 2 * gcint1K
    Public Const gcint5K As Integer = 5 * gcint1K
    Public Const gcint3K6 As Integer = 3600
    Public Const gcint60K As Integer = gcint60 * gcint1K

#End Region

#Region "Alarm Ring & Gap Lengths in seconds"

    ''' <summary>
    ''' The defaults of a 2-second ring and a 1-second gap both lie well inside the maximums below.
    ''' </summary>
    Public Const gcintDefaultAlarmRingSec As Integer = 2        ' 2 seconds
    Public Const gcintDefaultAlarmGapSec As Integer = 1         ' 1 second
    ''' <summary>
    ''' The ring maximum is 3600 seconds, one hour.
    ''' </summary>
    Public Const gcintMaxAlarmRingSec As Integer = gcint3K6   ' 1 hour, could be more than one hour --> b Adjust for future Ring length change
    ''' <summary>
    ''' The gap maximum is 5 × 60 = 300 seconds, five minutes.
    ''' </summary>
    Public Const gcintMaxAlarmGapSec As Integer = gcint5 * gcint60    ' 5 minutes -- > b Adjust for future Gap length change
    ''' <summary>
    ''' An alarm can repeat its ring and gap sequence up to 199 times.
    ''' </summary>
    Public Const gcintMaxAlarmLoopNo As Integer = 199

#End Region

#Region "Allowed Maximum Ring-Gap Pair Values"

    ''' <summary>
    ''' An alarm pattern holds at most 9 ring and gap pairs.
    ''' </summary>
    Public Const gcintMaxRingGapPairNo As Integer = 9

#End Region

#Region "Grid List Form View Constants"

    ''' <summary>
    ''' Each form mode is one more than the one before, giving Initial 0, View 1, Edit 2, Delete 3,
    ''' Add 4, ReadOnly 5 and NewDrill 6.
    ''' </summary>
    Public Const gcintInitial As Integer = gcintNil      ' 0
    Public Const gcintView As Integer = gcintOne         ' 1
    Public Const gcintEdit As Integer = gcintView + gcintOne        ' 2
    Public Const gcintDelete As Integer = gcintEdit + gcintOne      ' 3
    Public Const gcintAdd As Integer = gcintDelete + gcintOne       ' 4
    Public Const gcintReadOnly As Integer = gcintAdd + gcintOne     ' 5
    Public Const gcintNewDrill As Integer = gcintReadOnly + gcintOne    ' 6

#End Region

#Region "Alarm Sound Switch Constants"

    ''' <summary>
    ''' A single letter records whether an alarm sounds the bell or plays loaded audio.
    ''' </summary>
    Public Const gcstrBellType As String = "B"                      ' Sound switch indicator for Bell alarm
    Public Const gcstrAudioType As String = "A"                     ' Sound switch indicator for Audio loaded alarm

#End Region

#Region " String Constants "

    ''' <summary>
    ''' Prompt and status texts for the alarm and all-clear lists.
    ''' </summary>
    Public Const gcstrSelectAnAlarmName As String = "Select an alarm name"
    Public Const gcstrAlarmListIsEmpty As String = "Alarm list is empty"
    Public Const gcstrSelectAnAllClearName As String = "Select an all-clear name"
    Public Const gcstrAlarmIsNotAvailable As String = "Alarm is not available"
    ''' <summary>
    ''' User-level markers are all three characters long, so a name prefixed with any of them starts
    ''' at the same column.
    ''' </summary>
    Public Const strcstNormalUser As String = "   "
    Public Const strcstAlarmUser As String = "*  "
    Public Const strcstSuperUser As String = "** "

#End Region

#Region " Class- TemplateDayWeekGridData and Others"

    ''' <summary>
    ''' A single instance shared by every user of the module; it is created when the module's fields
    ''' are first initialized.
    ''' </summary>
    Public objMessage As New clsSchedulerMessage

#End Region

#Region " Common Functions "

    ''' <summary>
    ''' Windows clears a combo box's selection when its text is set to one not in its list; Mono
    ''' keeps it, and a pick of that item then raises no SelectedIndexChanged. Under Mono the
    ''' selection is put on the item matching the text, or on none, without raising the event.
    ''' </summary>
    Public Sub FollowComboText(ByVal cmbBox As System.Windows.Forms.ComboBox)
        ' Mono.Runtime exists only under Mono, so on Microsoft's runtime the lookup returns
        ' Nothing and the Windows behaviour is left alone.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' The private selected_index field is written instead of SelectedIndex because the
        ' property setter would raise SelectedIndexChanged. FindStringExact returns -1 when no
        ' item matches the text exactly, e.g. "Term 5" among "Term 1" to "Term 4", which leaves
        ' nothing selected.
        GetType(System.Windows.Forms.ComboBox).GetField("selected_index", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(cmbBox, cmbBox.FindStringExact(cmbBox.Text))
    End Sub

    ''' <summary>
    ''' Opens a document or a web address with the program the desktop has for it. Mono does not
    ''' hand them to the desktop's opener, so there xdg-open is given them, with the platform's
    ''' separators.
    ''' </summary>
    Public Sub OpenWithDesktop(ByVal strTarget As String)
        If Type.GetType("Mono.Runtime") Is Nothing Then
            ' On the Microsoft runtime Process.Start shell-executes a file or URL with its
            ' registered program.
            Process.Start(strTarget)
        Else
            ' Backslashes become the platform separator (a slash on Linux), and the whole target
            ' is wrapped in quotes so a path with spaces reaches xdg-open as one argument, e.g.
            ' docs\my help.pdf is passed as "docs/my help.pdf".
            Process.Start("xdg-open", """" & strTarget.Replace("\"c, IO.Path.DirectorySeparatorChar) & """")
        End If
    End Sub

#End Region

#End Region

End Module

Namespace My.Resources
    
    ''' <summary>
    ''' HideModuleName lets callers write My.Resources.Name without the module name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Cached after the first read of ResourceManager; Nothing until then.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Stays Nothing until Culture is set.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Only the first access builds the manager; later calls return the cached one.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name "norbeRen.Resources" must match the embedded resource in this
                    ' assembly, or lookups fail with a missing-resource error when a resource is
                    ' read.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("norbeRen.Resources", GetType(Resources).Assembly)
                    ' The manager is built in a local first and then stored, so the field never
                    ' holds a half-built object.
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace

Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "12.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' Synchronized wraps the settings object so that access to it is serialized; this one
        ''' wrapped object is shared through Default.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    ''' <summary>
    ''' Becomes True once the Shutdown handler is attached, so it is attached only once.
    ''' </summary>
    Private Shared addedHandler As Boolean

    ''' <summary>
    ''' The lock object that guards addedHandler.
    ''' </summary>
    Private Shared addedHandlerLockObject As New Object

    ''' <summary>
    ''' Runs at application shutdown and saves the settings only when the project's save-on-exit
    ''' option is on.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        ''' <summary>
        ''' Settings are saved on shutdown only in Windows Forms projects; in other project types
        ''' Default just returns the shared instance.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               ' Double-checked locking: the outer test skips the lock once the handler is
               ' attached, and the inner test stops two threads that both passed the outer test
               ' from attaching it twice, which would save twice at shutdown.
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                ' Every caller receives the same synchronized instance.
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        ''' <summary>
        ''' My.Settings is shorthand for MySettings.Default, so the first use of My.Settings also
        ''' attaches the save-on-shutdown handler.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.norbeRen.My.MySettings
            Get
                Return Global.norbeRen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
