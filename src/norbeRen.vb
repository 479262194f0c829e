Imports System.Xml.Serialization
Imports System.Threading
Imports System.Globalization
Imports iBell_Plus_Lib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmboxAllClearNameForDrill As System.Windows.Forms.ComboBox
    Friend WithEvents dtpDrillEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnEditDrill As System.Windows.Forms.Button
    Friend WithEvents lstboxDayDrills As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteDrill As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpDrillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstboxScheduledDrills As System.Windows.Forms.ListBox
    Friend WithEvents btnViewTheDayDrillDetails As System.Windows.Forms.Button
    Friend WithEvents btnRemoveTheDayDrill As System.Windows.Forms.Button
    Friend WithEvents btnCancelEditingDrill As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblApplyTemplateMessage As System.Windows.Forms.Label
    Friend WithEvents lblToday As System.Windows.Forms.Label
    Friend WithEvents lblSelectAlarmNameToViewOrEdit As System.Windows.Forms.Label
    Friend WithEvents grpboxSetUpAlarm As System.Windows.Forms.GroupBox
    Friend WithEvents grpboxRelayPortAndAlarmDevice As System.Windows.Forms.GroupBox
    Friend WithEvents lblAlarmDevice As System.Windows.Forms.Label
    Friend WithEvents lblRelayPortName As System.Windows.Forms.Label
    Friend WithEvents txtboxAlarmDeviceType As System.Windows.Forms.TextBox
    Friend WithEvents txtboxPortName As System.Windows.Forms.TextBox
    Friend WithEvents chkboxMobileAlarmControl As System.Windows.Forms.CheckBox
    Friend WithEvents tbLog As System.Windows.Forms.TabPage
    Friend WithEvents rdbtnAlarmLog As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnControllerLog As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnSchedulerLog As System.Windows.Forms.RadioButton
    Friend WithEvents lstboxLog As System.Windows.Forms.ListBox
    Friend WithEvents lblLogType As System.Windows.Forms.Label
    Friend WithEvents cmboxLogFileList As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtBoxBellDeviceType As System.Windows.Forms.TextBox
    Friend WithEvents lblBellDevice As System.Windows.Forms.Label
    Friend WithEvents txtboxDrillDeviceType As System.Windows.Forms.TextBox
    Friend WithEvents lblDrillDeviceType As System.Windows.Forms.Label
    Friend WithEvents lnklblVisit_drameLioWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents WelcomeTimer As System.Windows.Forms.Timer
    Friend WithEvents tmrApplyTemplateInYear As System.Windows.Forms.Timer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents lnklbl_drameLioURL As System.Windows.Forms.LinkLabel

    Friend WithEvents MessageText As System.Windows.Forms.TextBox
    Friend WithEvents Send As System.Windows.Forms.Button

    ''' <summary>
    ''' Auto binds to the Unicode or ANSI entry point for the platform, which also fixes how strings
    ''' inside CopyData are marshaled. CopyData is passed ByRef so the window receives a pointer to
    ''' the structure. SendMessage does not return until the target window has handled the message.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" _
        (ByVal hWnd As IntPtr, _
        ByVal Msg As Int32, _
        ByVal wParam As IntPtr, _
        ByRef lParam As CopyData) _
    As Boolean

    ''' <summary>
    ''' FindWindow returns IntPtr.Zero when no window matches, and Nothing for either argument
    ''' matches any class or title. The class name is marshalled as a plain string, so that Nothing
    ''' passes as a null pointer on every runtime.
    ''' </summary>
    Private Declare Auto Function FindWindow Lib "user32" _
        (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpClassName As String, _
         ByVal lpWindowName As String) _
        As IntPtr

    ' Miscellaneous
    Private objfclsRegistrationAndActivation As fclsRegistrationAndActivation
    ''' <summary>
    ''' A Font holds a GDI handle and is IDisposable.
    ''' </summary>
    Private fntLicenseStatement As Font
    ''' <summary>
    ''' Boolean fields start as False and Integer fields as 0, so every flag and counter here starts
    ''' unset.
    ''' </summary>
    Private blnFirstTimeRun As Boolean
    Private str_drameLioRoot As String
    Private ResourceFilePathPrefix As String
    Private strAudioFileFolderPath As String
    Private blnIsLicensed As Boolean
    Private blnDatabaseAvailable As Boolean
    ''' <summary>
    ''' Shared, so every instance of this form uses one data source, and replacing it affects all of
    ''' them.
    ''' </summary>
    Private Shared objData As clsDataSource
    Private objLogin As fclsLoginSchedulerPlus
    Private blnTerminateBeforeOpen As Boolean
    Private objSetupSystem As fclsSetupSystem
    Private objfclsSetupSchoolTermsAndHolidays As fclsSetupSchoolTermsAndHolidays
    Private objSpecialEvent As fclsSpecialEvent

    'Current year variable
    Private ltYearTermInfoList As List(Of TermInfo)

    Private intThisYear As Integer
    Private intNextYear As Integer
    ''' <summary>
    ''' Being Shared, it can be assigned before any instance exists and keeps its value across
    ''' instances.
    ''' </summary>
    Private Shared intCurrentYear As Integer ' Set the current year initially before the form is loaded
    Private blnCurrentYearIsDefined As Boolean

    Private blnCurrentTermIsDefined As Boolean
    ''' <summary>
    ''' Each NewYearDay and LastDay pair marks the first and last day of the matching year: this
    ''' year, next year, and the current one.
    ''' </summary>
    Private dtThisNewYearDay As Date
    Private dtThisYearLastDay As Date
    Private dtNextNewYearDay As Date
    Private dtNextYearLastDay As Date
    Private dtCurrentNewYearDay As Date
    Private dtCurrentYearLastDay As Date

    'Current day variable
    Private dtBellDateForSaving As Date

    'Variables for this and next year
    Private intThisYearSelectedTermNo As Integer
    ''' <summary>
    ''' The selected term number is held per year, so this year and next year each keep their own.
    ''' </summary>
    Private intNextYearSelectedTermNo As Integer
    Private intDefaultTermNo As Integer ' Set the default term No to start the display after the click the term tab
    Private intDefaultTermYear As Integer
    ''' <summary>
    ''' The term total is kept separately for this year, next year and the current year.
    ''' </summary>
    Private intThisYearTermTotal As Integer
    Private intNextYearTermTotal As Integer

    Private intCurrentYearTermTotal As Integer
    Private objTermInfo As TermInfo
    Private rwcolHightlightedTermRows As DataGridViewSelectedRowCollection

    'Variable to hold the term month calendar current term no. Can access this variable from other form
    Private Shared intCurrentTermNo As Integer
    Private dtCurrentTermStartDate As Date
    Private dtCurrentTermEndDate As Date

    'Variable to hold the changed table name
    Private Shared strChangedTableName As String

    'For day grid data ring gap group counting for a group data
    Private intIndexOfTermYearList As Integer

    'Variables to store the display location for Day Bell time table
    Private lctnDayBellOffset As Point

    'Variables to store the display location for Week and Term grid

    Private lctnWeekOffset As Point
    Private lctnTermOffset As Point

    'Variables to store the display location for Ring Gap Set Grid with a valid DayBellID

    Private lctnRingGapSetOffset As Point

    'Template variables

    Private ltTemplateDataList As List(Of TemplateData)
    ''' <summary>
    ''' The day and week lists sit beside the full template list above and are not merged into it.
    ''' </summary>
    Private ltTemplateDayDataList As List(Of TemplateData)
    Private ltTemplateWeekDataList As List(Of TemplateData)
    Private objTemplateData As TemplateData
    Private objTemplateDataState As TemplateDataState
    Private ltTemplateTypeList As List(Of String)
    Private objTemplateWeekGridRowNo As GridCellCoordinate
    Private objTemplateTermGridRowNo As GridCellCoordinate
    Private ltTemplateWeekDays As List(Of TemplateDayWeekGridData)
    Private ltTemplateTermWeeks As List(Of TemplateTermGridData)
    Private ltTemplateNameList As List(Of String)
    Private strDeletedWeekName As String
    ''' <summary>
    ''' Deleted weeks are gathered in this list together with the name held just above.
    ''' </summary>
    Private ltDeletedWeeks As New List(Of IndexObjectBackup)

    Private strSemesterSelected As String
    Private blnTemplateNameClicked As Boolean

    'Alarm declaration

    Private rwAlarmDataRow As DataRow
    Private rwDrillDataRow As DataRow
    Private ltDrillRows As List(Of DataRow)
    Private ltAlarm_AllClear_Names As List(Of String)
    Private intBellDeviceType As Integer
    Private intAlarmDeviceType As Integer
    Private objEmergencyAlarmInfo As clsAlarmInfo
    Private ltAlarmRingGapPairs As List(Of clsAlarmRingPausePair)

    Private blnIsBellAlarmDrillMode As Boolean

    Private intCurrentAlarmState As Integer
    Private intCurrentDayDrillState As Integer

    ''' <summary>
    ''' The two status texts for mobile alarm control, one for the unset state and one for the set
    ''' state.
    ''' </summary>
    Const strNoMobileAlarmControl As String = "No mibile alarm control."
    Const strMobileAlarmControlIsSet As String = "Mibile alarm control is set."
    Private objEditedAlarm As AlarmUnderEditing
    Private objDayDrillInfo As clsDayDrillInfo
    Private ltScheduledDrills As List(Of String)

    'Day Bell declaration
    Private objTemplateInYear As TemplateInYear
    Private objDayBell As DayBellInfo
    Private ltBellStartTime As List(Of Date)
    ''' <summary>
    ''' List(Of Date) is a reference type, so the backup must be a separate list instance; if both
    ''' fields point at the same list, every edit also changes the backup.
    ''' </summary>
    Private ltBellStartTimeBackup As List(Of Date)
    Private blnStartTimeClicked As Boolean

    Private blnSpecialSettingsApplied As Boolean
    'this variable should be set to true when a new day is added to the grid control. Then any creation and edit action should be taken
    Private blnNewRowAdded As Boolean
    ''' <summary>
    ''' An Integer counter that starts at 0 when the form is created.
    ''' </summary>
    Private intClosingCount As Integer
    Private lctnInputControlOffset As Point
    Private ltLogFiles As List(Of String)
    Private intCurrentInstruction As Integer
    Private strMessage As String

End Class
