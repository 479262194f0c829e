Partial Class norbeRen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(norbeRen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpboxDayBellTimetable = New System.Windows.Forms.GroupBox()
        Me.lblToday = New System.Windows.Forms.Label()
        Me.nudRingSeconds = New System.Windows.Forms.NumericUpDown()
        Me.lblBellDateName = New System.Windows.Forms.Label()
        Me.txtboxDay = New System.Windows.Forms.TextBox()
        Me.btnDayCancel = New System.Windows.Forms.Button()
        Me.txtboxTime = New System.Windows.Forms.TextBox()
        Me.dtpBellStartTime = New System.Windows.Forms.DateTimePicker()
        Me.txtboxDate = New System.Windows.Forms.TextBox()
        Me.cmboxBellTitle = New System.Windows.Forms.ComboBox()
        Me.btnDayRightArrow = New System.Windows.Forms.Button()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.btnDayLeftArrow = New System.Windows.Forms.Button()
        Me.btnToday = New System.Windows.Forms.Button()
        Me.btnDaySave = New System.Windows.Forms.Button()
        Me.btnDayDelete = New System.Windows.Forms.Button()
        Me.btnDayUndo = New System.Windows.Forms.Button()
        Me.BellNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.AutoClosingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblDate = New System.Windows.Forms.Label()
        Me.DigitalTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pctboxLogo = New System.Windows.Forms.PictureBox()
        Me.pctboxSchedulerCaption = New System.Windows.Forms.PictureBox()
        Me.lblLicenseStatement = New System.Windows.Forms.Label()
        Me.lblSchoolName = New System.Windows.Forms.Label()
        Me.OpenAudioFileDialogbox = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbDrills = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lstboxScheduledDrills = New System.Windows.Forms.ListBox()
        Me.btnViewTheDayDrillDetails = New System.Windows.Forms.Button()
        Me.btnRemoveTheDayDrill = New System.Windows.Forms.Button()
        Me.grpboxSchedulingAlarmDrill = New System.Windows.Forms.GroupBox()
        Me.txtboxDrillDeviceType = New System.Windows.Forms.TextBox()
        Me.lblDrillDeviceType = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnSaveDayDrill = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnCancelEditingDrill = New System.Windows.Forms.Button()
        Me.btnNewDrill = New System.Windows.Forms.Button()
        Me.cmboxAllClearNameForDrill = New System.Windows.Forms.ComboBox()
        Me.dtpDrillStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpDrillEnd = New System.Windows.Forms.DateTimePicker()
        Me.btnEditDrill = New System.Windows.Forms.Button()
        Me.cmboxAlarmNameForDrill = New System.Windows.Forms.ComboBox()
        Me.lstboxDayDrills = New System.Windows.Forms.ListBox()
        Me.btnDeleteDrill = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dtpDrillDate = New System.Windows.Forms.DateTimePicker()
        Me.tbAlarms = New System.Windows.Forms.TabPage()
        Me.grpboxSetUpAlarm = New System.Windows.Forms.GroupBox()
        Me.nudRingPauseSec = New System.Windows.Forms.NumericUpDown()
        Me.lblSegmentNo = New System.Windows.Forms.Label()
        Me.nudSegmentNo = New System.Windows.Forms.NumericUpDown()
        Me.btnSaveAlarmSettings = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCancelEditingAlarm = New System.Windows.Forms.Button()
        Me.txtboxAlarmAndClearName = New System.Windows.Forms.TextBox()
        Me.nudAlarmRepeatNo = New System.Windows.Forms.NumericUpDown()
        Me.btnNewAlarm = New System.Windows.Forms.Button()
        Me.btnSelectAudioFile = New System.Windows.Forms.Button()
        Me.lblRepeatNo = New System.Windows.Forms.Label()
        Me.lblSelectedAudioFile = New System.Windows.Forms.Label()
        Me.txtboxSelectedAudioFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdbtnBellAlarm = New System.Windows.Forms.RadioButton()
        Me.rdbtnAudioAlarm = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblSelectAlarmNameToViewOrEdit = New System.Windows.Forms.Label()
        Me.btnDeleteAlarm = New System.Windows.Forms.Button()
        Me.btnViewAlarmDetails = New System.Windows.Forms.Button()
        Me.lstboxAlarmAndAllClearNames = New System.Windows.Forms.ListBox()
        Me.tbSettings = New System.Windows.Forms.TabPage()
        Me.grpboxSchoolYearSettings = New System.Windows.Forms.GroupBox()
        Me.lblNoteForSchoolYearSettings = New System.Windows.Forms.Label()
        Me.lblSchoolYearSettingsDescription = New System.Windows.Forms.Label()
        Me.btnManageSchoolSettings = New System.Windows.Forms.Button()
        Me.grpboxSystemSettings = New System.Windows.Forms.GroupBox()
        Me.grpboxRelayPortAndAlarmDevice = New System.Windows.Forms.GroupBox()
        Me.txtBoxBellDeviceType = New System.Windows.Forms.TextBox()
        Me.lblBellDevice = New System.Windows.Forms.Label()
        Me.chkboxMobileAlarmControl = New System.Windows.Forms.CheckBox()
        Me.txtboxAlarmDeviceType = New System.Windows.Forms.TextBox()
        Me.txtboxPortName = New System.Windows.Forms.TextBox()
        Me.lblAlarmDevice = New System.Windows.Forms.Label()
        Me.lblRelayPortName = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnManageSystemSettings = New System.Windows.Forms.Button()
        Me.tbTemplate = New System.Windows.Forms.TabPage()
        Me.rdbtnTerm = New System.Windows.Forms.RadioButton()
        Me.rdbtnWeek = New System.Windows.Forms.RadioButton()
        Me.rdbtnDay = New System.Windows.Forms.RadioButton()
        Me.cmboxWeekListOnTermGrid = New System.Windows.Forms.ComboBox()
        Me.cmboxDayListOnWeekGrid = New System.Windows.Forms.ComboBox()
        Me.btnCreateTemplate = New System.Windows.Forms.Button()
        Me.btnTemplateSaveAs = New System.Windows.Forms.Button()
        Me.btnTemplateRenameAs = New System.Windows.Forms.Button()
        Me.btnTemplateSave = New System.Windows.Forms.Button()
        Me.btnTemplateDelete = New System.Windows.Forms.Button()
        Me.btnTemplateChangeCancel = New System.Windows.Forms.Button()
        Me.cmboxTemplateName = New System.Windows.Forms.ComboBox()
        Me.lblTemplateType = New System.Windows.Forms.Label()
        Me.lblTemplateName = New System.Windows.Forms.Label()
        Me.tpYear = New System.Windows.Forms.TabPage()
        Me.grpboxTheSchoolYear = New System.Windows.Forms.GroupBox()
        Me.txtTemplatedTerms = New System.Windows.Forms.TextBox()
        Me.lblTemplatedTermsAppliedDate = New System.Windows.Forms.Label()
        Me.txtTemplateApplied = New System.Windows.Forms.TextBox()
        Me.txtDefinedTerms = New System.Windows.Forms.TextBox()
        Me.grpTemplateOptions = New System.Windows.Forms.GroupBox()
        Me.lblApplyTemplateMessage = New System.Windows.Forms.Label()
        Me.lstboxYearTemplateList = New System.Windows.Forms.ListBox()
        Me.btnApplyYearTemplate = New System.Windows.Forms.Button()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblSelectTemplete = New System.Windows.Forms.Label()
        Me.rdbtnTemplateDay = New System.Windows.Forms.RadioButton()
        Me.rdbtnTemplateWeek = New System.Windows.Forms.RadioButton()
        Me.rdbtnNextYear = New System.Windows.Forms.RadioButton()
        Me.lblTemplateApplied = New System.Windows.Forms.Label()
        Me.rdbtnThisYear = New System.Windows.Forms.RadioButton()
        Me.lblTermsDefinedInYear = New System.Windows.Forms.Label()
        Me.tbCalendar = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnNextYear = New System.Windows.Forms.Button()
        Me.btnThisYear = New System.Windows.Forms.Button()
        Me.btnThisMonth = New System.Windows.Forms.Button()
        Me.MonthCalendar = New System.Windows.Forms.MonthCalendar()
        Me.tbSemester = New System.Windows.Forms.TabPage()
        Me.lblTerm = New System.Windows.Forms.Label()
        Me.btnTermRightArrow = New System.Windows.Forms.Button()
        Me.btnTermLeftArrow = New System.Windows.Forms.Button()
        Me.txtboxTerm = New System.Windows.Forms.TextBox()
        Me.btnThisOrNextYear = New System.Windows.Forms.Button()
        Me.tbTabs = New System.Windows.Forms.TabControl()
        Me.tbHelp = New System.Windows.Forms.TabPage()
        Me.lnklblVisit_drameLioWebsite = New System.Windows.Forms.LinkLabel()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.btnOpenManual = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtboxContact = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbLog = New System.Windows.Forms.TabPage()
        Me.cmboxLogFileList = New System.Windows.Forms.ComboBox()
        Me.rdbtnAlarmLog = New System.Windows.Forms.RadioButton()
        Me.rdbtnControllerLog = New System.Windows.Forms.RadioButton()
        Me.rdbtnSchedulerLog = New System.Windows.Forms.RadioButton()
        Me.lstboxLog = New System.Windows.Forms.ListBox()
        Me.lblLogType = New System.Windows.Forms.Label()
        Me.WelcomeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmrApplyTemplateInYear = New System.Windows.Forms.Timer(Me.components)
        Me.MyDataGridViewDay = New Global.norbeRen.MyDataGridView.MyDataGridView()
        Me.MyDataGridViewSemester = New Global.norbeRen.MyDataGridView.MyDataGridView()
        Me.MyTemplateDayAndTermDataGridView = New Global.norbeRen.MyDataGridView.MyDataGridView()
        Me.MyTemplateWeekDataGridView = New Global.norbeRen.MyTemplateWeekDataGridView.TemplateWeekDataGridView()
        Me.dgvAlarmPattern = New Global.norbeRen.MyDataGridView.MyDataGridView()
        Me.grpboxDayBellTimetable.SuspendLayout()
        CType(Me.nudRingSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctboxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctboxSchedulerCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDrills.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpboxSchedulingAlarmDrill.SuspendLayout()
        Me.tbAlarms.SuspendLayout()
        Me.grpboxSetUpAlarm.SuspendLayout()
        CType(Me.nudRingPauseSec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSegmentNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlarmRepeatNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.tbSettings.SuspendLayout()
        Me.grpboxSchoolYearSettings.SuspendLayout()
        Me.grpboxSystemSettings.SuspendLayout()
        Me.grpboxRelayPortAndAlarmDevice.SuspendLayout()
        Me.tbTemplate.SuspendLayout()
        Me.tpYear.SuspendLayout()
        Me.grpboxTheSchoolYear.SuspendLayout()
        Me.grpTemplateOptions.SuspendLayout()
        Me.tbCalendar.SuspendLayout()
        Me.tbSemester.SuspendLayout()
        Me.tbTabs.SuspendLayout()
        Me.tbHelp.SuspendLayout()
        Me.tbLog.SuspendLayout()
        CType(Me.MyDataGridViewDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyDataGridViewSemester, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyTemplateDayAndTermDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyTemplateWeekDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAlarmPattern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpboxDayBellTimetable
        '
        Me.grpboxDayBellTimetable.Controls.Add(Me.lblToday)
        Me.grpboxDayBellTimetable.Controls.Add(Me.nudRingSeconds)
        Me.grpboxDayBellTimetable.Controls.Add(Me.lblBellDateName)
        Me.grpboxDayBellTimetable.Controls.Add(Me.txtboxDay)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDayCancel)
        Me.grpboxDayBellTimetable.Controls.Add(Me.txtboxTime)
        Me.grpboxDayBellTimetable.Controls.Add(Me.dtpBellStartTime)
        Me.grpboxDayBellTimetable.Controls.Add(Me.txtboxDate)
        Me.grpboxDayBellTimetable.Controls.Add(Me.cmboxBellTitle)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDayRightArrow)
        Me.grpboxDayBellTimetable.Controls.Add(Me.lblTime)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDayLeftArrow)
        Me.grpboxDayBellTimetable.Controls.Add(Me.MyDataGridViewDay)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnToday)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDaySave)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDayDelete)
        Me.grpboxDayBellTimetable.Controls.Add(Me.btnDayUndo)
        Me.grpboxDayBellTimetable.Location = New System.Drawing.Point(469, 69)
        Me.grpboxDayBellTimetable.Name = "grpboxDayBellTimetable"
        Me.grpboxDayBellTimetable.Size = New System.Drawing.Size(351, 446)
        Me.grpboxDayBellTimetable.TabIndex = 2
        Me.grpboxDayBellTimetable.TabStop = False
        Me.grpboxDayBellTimetable.Text = "Day Bell Timetable"
        '
        'lblToday
        '
        Me.lblToday.AutoSize = True
        Me.lblToday.Location = New System.Drawing.Point(202, 27)
        Me.lblToday.Name = "lblToday"
        Me.lblToday.Size = New System.Drawing.Size(40, 13)
        Me.lblToday.TabIndex = 20
        Me.lblToday.Text = "Today:"
        '
        'nudRingSeconds
        '
        Me.nudRingSeconds.Location = New System.Drawing.Point(234, 111)
        Me.nudRingSeconds.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudRingSeconds.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudRingSeconds.Name = "nudRingSeconds"
        Me.nudRingSeconds.Size = New System.Drawing.Size(54, 20)
        Me.nudRingSeconds.TabIndex = 19
        Me.nudRingSeconds.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblBellDateName
        '
        Me.lblBellDateName.AutoSize = True
        Me.lblBellDateName.Location = New System.Drawing.Point(7, 60)
        Me.lblBellDateName.Name = "lblBellDateName"
        Me.lblBellDateName.Size = New System.Drawing.Size(53, 13)
        Me.lblBellDateName.TabIndex = 18
        Me.lblBellDateName.Text = "Bell Date:"
        '
        'txtboxDay
        '
        Me.txtboxDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtboxDay.Location = New System.Drawing.Point(64, 57)
        Me.txtboxDay.Name = "txtboxDay"
        Me.txtboxDay.ReadOnly = True
        Me.txtboxDay.Size = New System.Drawing.Size(165, 20)
        Me.txtboxDay.TabIndex = 16
        '
        'btnDayCancel
        '
        Me.btnDayCancel.Location = New System.Drawing.Point(205, 416)
        Me.btnDayCancel.Name = "btnDayCancel"
        Me.btnDayCancel.Size = New System.Drawing.Size(60, 25)
        Me.btnDayCancel.TabIndex = 15
        Me.btnDayCancel.Text = "Cancel"
        Me.btnDayCancel.UseVisualStyleBackColor = True
        '
        'txtboxTime
        '
        Me.txtboxTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtboxTime.Location = New System.Drawing.Point(90, 24)
        Me.txtboxTime.Name = "txtboxTime"
        Me.txtboxTime.ReadOnly = True
        Me.txtboxTime.Size = New System.Drawing.Size(95, 20)
        Me.txtboxTime.TabIndex = 15
        '
        'dtpBellStartTime
        '
        Me.dtpBellStartTime.Location = New System.Drawing.Point(139, 111)
        Me.dtpBellStartTime.Name = "dtpBellStartTime"
        Me.dtpBellStartTime.Size = New System.Drawing.Size(70, 20)
        Me.dtpBellStartTime.TabIndex = 13
        '
        'txtboxDate
        '
        Me.txtboxDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtboxDate.Location = New System.Drawing.Point(246, 24)
        Me.txtboxDate.Name = "txtboxDate"
        Me.txtboxDate.ReadOnly = True
        Me.txtboxDate.Size = New System.Drawing.Size(92, 20)
        Me.txtboxDate.TabIndex = 16
        '
        'cmboxBellTitle
        '
        Me.cmboxBellTitle.FormattingEnabled = True
        Me.cmboxBellTitle.Items.AddRange(New Object() {"School Start", "Period 1", "Tutor Time", "Period 2", "Interval", "Period 3", "Period 4", "Period 5", "Lunch Time", "Assembly", "End", "Reminder", "Extra Bell", "Period 6", "School End", "Special Event"})
        Me.cmboxBellTitle.Location = New System.Drawing.Point(24, 111)
        Me.cmboxBellTitle.Name = "cmboxBellTitle"
        Me.cmboxBellTitle.Size = New System.Drawing.Size(98, 21)
        Me.cmboxBellTitle.TabIndex = 12
        '
        'btnDayRightArrow
        '
        Me.btnDayRightArrow.Font = New System.Drawing.Font("Marlett", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDayRightArrow.Location = New System.Drawing.Point(257, 57)
        Me.btnDayRightArrow.Name = "btnDayRightArrow"
        Me.btnDayRightArrow.Size = New System.Drawing.Size(21, 21)
        Me.btnDayRightArrow.TabIndex = 11
        Me.btnDayRightArrow.Text = "4"
        Me.btnDayRightArrow.UseVisualStyleBackColor = True
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(7, 27)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(70, 13)
        Me.lblTime.TabIndex = 13
        Me.lblTime.Text = "Current Time:"
        '
        'btnDayLeftArrow
        '
        Me.btnDayLeftArrow.Font = New System.Drawing.Font("Marlett", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDayLeftArrow.Location = New System.Drawing.Point(234, 57)
        Me.btnDayLeftArrow.Name = "btnDayLeftArrow"
        Me.btnDayLeftArrow.Size = New System.Drawing.Size(21, 21)
        Me.btnDayLeftArrow.TabIndex = 10
        Me.btnDayLeftArrow.Text = "3"
        Me.btnDayLeftArrow.UseVisualStyleBackColor = True
        '
        'btnToday
        '
        Me.btnToday.Location = New System.Drawing.Point(293, 57)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(45, 21)
        Me.btnToday.TabIndex = 8
        Me.btnToday.Text = "Today"
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'btnDaySave
        '
        Me.btnDaySave.Location = New System.Drawing.Point(278, 416)
        Me.btnDaySave.Name = "btnDaySave"
        Me.btnDaySave.Size = New System.Drawing.Size(60, 25)
        Me.btnDaySave.TabIndex = 4
        Me.btnDaySave.Text = "Save"
        Me.btnDaySave.UseVisualStyleBackColor = True
        '
        'btnDayDelete
        '
        Me.btnDayDelete.Location = New System.Drawing.Point(100, 416)
        Me.btnDayDelete.Name = "btnDayDelete"
        Me.btnDayDelete.Size = New System.Drawing.Size(60, 25)
        Me.btnDayDelete.TabIndex = 3
        Me.btnDayDelete.Text = "Delete"
        Me.btnDayDelete.UseVisualStyleBackColor = True
        '
        'btnDayUndo
        '
        Me.btnDayUndo.Location = New System.Drawing.Point(24, 416)
        Me.btnDayUndo.Name = "btnDayUndo"
        Me.btnDayUndo.Size = New System.Drawing.Size(60, 25)
        Me.btnDayUndo.TabIndex = 2
        Me.btnDayUndo.Text = "Undo"
        Me.btnDayUndo.UseVisualStyleBackColor = True
        '
        'BellNotifyIcon
        '
        Me.BellNotifyIcon.Text = "Bell Scheduler running"
        Me.BellNotifyIcon.Visible = True
        '
        'AutoClosingTimer
        '
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(719, 44)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(0, 13)
        Me.lblDate.TabIndex = 14
        '
        'DigitalTimer
        '
        '
        'pctboxLogo
        '
        Me.pctboxLogo.Image = CType(resources.GetObject("pctboxLogo.Image"), System.Drawing.Image)
        Me.pctboxLogo.Location = New System.Drawing.Point(25, 16)
        Me.pctboxLogo.Name = "pctboxLogo"
        Me.pctboxLogo.Size = New System.Drawing.Size(81, 36)
        Me.pctboxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctboxLogo.TabIndex = 4
        Me.pctboxLogo.TabStop = False
        '
        'pctboxSchedulerCaption
        '
        Me.pctboxSchedulerCaption.Image = CType(resources.GetObject("pctboxSchedulerCaption.Image"), System.Drawing.Image)
        Me.pctboxSchedulerCaption.Location = New System.Drawing.Point(129, 16)
        Me.pctboxSchedulerCaption.Name = "pctboxSchedulerCaption"
        Me.pctboxSchedulerCaption.Size = New System.Drawing.Size(290, 36)
        Me.pctboxSchedulerCaption.TabIndex = 12
        Me.pctboxSchedulerCaption.TabStop = False
        '
        'lblLicenseStatement
        '
        Me.lblLicenseStatement.AutoSize = True
        Me.lblLicenseStatement.Location = New System.Drawing.Point(476, 16)
        Me.lblLicenseStatement.Name = "lblLicenseStatement"
        Me.lblLicenseStatement.Size = New System.Drawing.Size(68, 13)
        Me.lblLicenseStatement.TabIndex = 17
        Me.lblLicenseStatement.Text = "Licensed to: "
        '
        'lblSchoolName
        '
        Me.lblSchoolName.AutoSize = True
        Me.lblSchoolName.Location = New System.Drawing.Point(476, 39)
        Me.lblSchoolName.Name = "lblSchoolName"
        Me.lblSchoolName.Size = New System.Drawing.Size(71, 13)
        Me.lblSchoolName.TabIndex = 18
        Me.lblSchoolName.Text = "School Name"
        '
        'OpenAudioFileDialogbox
        '
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(40, 223)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(203, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Open Operation Manual"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(27, 85)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(235, 98)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "Sam Sample" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cell Ph: 000 0000000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Email: sam.sample@mail.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Contact:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "drameLio Copyright 2012 Sam Sample"
        '
        'tbDrills
        '
        Me.tbDrills.Controls.Add(Me.GroupBox4)
        Me.tbDrills.Controls.Add(Me.grpboxSchedulingAlarmDrill)
        Me.tbDrills.Location = New System.Drawing.Point(4, 22)
        Me.tbDrills.Name = "tbDrills"
        Me.tbDrills.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDrills.Size = New System.Drawing.Size(434, 421)
        Me.tbDrills.TabIndex = 7
        Me.tbDrills.Text = "Drills"
        Me.tbDrills.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lstboxScheduledDrills)
        Me.GroupBox4.Controls.Add(Me.btnViewTheDayDrillDetails)
        Me.GroupBox4.Controls.Add(Me.btnRemoveTheDayDrill)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 268)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(408, 147)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Scheduled Alarm Drills"
        '
        'lstboxScheduledDrills
        '
        Me.lstboxScheduledDrills.FormattingEnabled = True
        Me.lstboxScheduledDrills.HorizontalScrollbar = True
        Me.lstboxScheduledDrills.Location = New System.Drawing.Point(6, 19)
        Me.lstboxScheduledDrills.Name = "lstboxScheduledDrills"
        Me.lstboxScheduledDrills.Size = New System.Drawing.Size(291, 121)
        Me.lstboxScheduledDrills.TabIndex = 2
        '
        'btnViewTheDayDrillDetails
        '
        Me.btnViewTheDayDrillDetails.Location = New System.Drawing.Point(317, 39)
        Me.btnViewTheDayDrillDetails.Name = "btnViewTheDayDrillDetails"
        Me.btnViewTheDayDrillDetails.Size = New System.Drawing.Size(75, 23)
        Me.btnViewTheDayDrillDetails.TabIndex = 1
        Me.btnViewTheDayDrillDetails.Text = "View Details"
        Me.btnViewTheDayDrillDetails.UseVisualStyleBackColor = True
        '
        'btnRemoveTheDayDrill
        '
        Me.btnRemoveTheDayDrill.Location = New System.Drawing.Point(317, 94)
        Me.btnRemoveTheDayDrill.Name = "btnRemoveTheDayDrill"
        Me.btnRemoveTheDayDrill.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveTheDayDrill.TabIndex = 0
        Me.btnRemoveTheDayDrill.Text = "Remove"
        Me.btnRemoveTheDayDrill.UseVisualStyleBackColor = True
        '
        'grpboxSchedulingAlarmDrill
        '
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.txtboxDrillDeviceType)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.lblDrillDeviceType)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.Label15)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.btnSaveDayDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.Label13)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.btnCancelEditingDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.btnNewDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.cmboxAllClearNameForDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.dtpDrillStart)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.dtpDrillEnd)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.btnEditDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.cmboxAlarmNameForDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.lstboxDayDrills)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.btnDeleteDrill)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.Label14)
        Me.grpboxSchedulingAlarmDrill.Controls.Add(Me.dtpDrillDate)
        Me.grpboxSchedulingAlarmDrill.Location = New System.Drawing.Point(13, 10)
        Me.grpboxSchedulingAlarmDrill.Name = "grpboxSchedulingAlarmDrill"
        Me.grpboxSchedulingAlarmDrill.Size = New System.Drawing.Size(408, 252)
        Me.grpboxSchedulingAlarmDrill.TabIndex = 3
        Me.grpboxSchedulingAlarmDrill.TabStop = False
        Me.grpboxSchedulingAlarmDrill.Text = "Scheduling Alarm Drill"
        '
        'txtboxDrillDeviceType
        '
        Me.txtboxDrillDeviceType.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxDrillDeviceType.Location = New System.Drawing.Point(46, 21)
        Me.txtboxDrillDeviceType.Name = "txtboxDrillDeviceType"
        Me.txtboxDrillDeviceType.ReadOnly = True
        Me.txtboxDrillDeviceType.Size = New System.Drawing.Size(82, 20)
        Me.txtboxDrillDeviceType.TabIndex = 21
        '
        'lblDrillDeviceType
        '
        Me.lblDrillDeviceType.AutoSize = True
        Me.lblDrillDeviceType.Location = New System.Drawing.Point(3, 24)
        Me.lblDrillDeviceType.Name = "lblDrillDeviceType"
        Me.lblDrillDeviceType.Size = New System.Drawing.Size(44, 13)
        Me.lblDrillDeviceType.TabIndex = 20
        Me.lblDrillDeviceType.Text = "Device:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "End:"
        '
        'btnSaveDayDrill
        '
        Me.btnSaveDayDrill.Location = New System.Drawing.Point(233, 110)
        Me.btnSaveDayDrill.Name = "btnSaveDayDrill"
        Me.btnSaveDayDrill.Size = New System.Drawing.Size(67, 23)
        Me.btnSaveDayDrill.TabIndex = 14
        Me.btnSaveDayDrill.Text = "Save"
        Me.btnSaveDayDrill.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Start:"
        '
        'btnCancelEditingDrill
        '
        Me.btnCancelEditingDrill.Location = New System.Drawing.Point(143, 110)
        Me.btnCancelEditingDrill.Name = "btnCancelEditingDrill"
        Me.btnCancelEditingDrill.Size = New System.Drawing.Size(67, 23)
        Me.btnCancelEditingDrill.TabIndex = 18
        Me.btnCancelEditingDrill.Text = "Cancel"
        Me.btnCancelEditingDrill.UseVisualStyleBackColor = True
        '
        'btnNewDrill
        '
        Me.btnNewDrill.Location = New System.Drawing.Point(52, 110)
        Me.btnNewDrill.Name = "btnNewDrill"
        Me.btnNewDrill.Size = New System.Drawing.Size(67, 23)
        Me.btnNewDrill.TabIndex = 17
        Me.btnNewDrill.Text = "New"
        Me.btnNewDrill.UseVisualStyleBackColor = True
        '
        'cmboxAllClearNameForDrill
        '
        Me.cmboxAllClearNameForDrill.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmboxAllClearNameForDrill.FormattingEnabled = True
        Me.cmboxAllClearNameForDrill.Location = New System.Drawing.Point(137, 77)
        Me.cmboxAllClearNameForDrill.Name = "cmboxAllClearNameForDrill"
        Me.cmboxAllClearNameForDrill.Size = New System.Drawing.Size(262, 21)
        Me.cmboxAllClearNameForDrill.TabIndex = 6
        '
        'dtpDrillStart
        '
        Me.dtpDrillStart.Location = New System.Drawing.Point(46, 50)
        Me.dtpDrillStart.Name = "dtpDrillStart"
        Me.dtpDrillStart.Size = New System.Drawing.Size(82, 20)
        Me.dtpDrillStart.TabIndex = 7
        '
        'dtpDrillEnd
        '
        Me.dtpDrillEnd.Location = New System.Drawing.Point(46, 78)
        Me.dtpDrillEnd.Name = "dtpDrillEnd"
        Me.dtpDrillEnd.Size = New System.Drawing.Size(82, 20)
        Me.dtpDrillEnd.TabIndex = 8
        '
        'btnEditDrill
        '
        Me.btnEditDrill.Location = New System.Drawing.Point(317, 160)
        Me.btnEditDrill.Name = "btnEditDrill"
        Me.btnEditDrill.Size = New System.Drawing.Size(75, 23)
        Me.btnEditDrill.TabIndex = 16
        Me.btnEditDrill.Text = "Edit"
        Me.btnEditDrill.UseVisualStyleBackColor = True
        '
        'cmboxAlarmNameForDrill
        '
        Me.cmboxAlarmNameForDrill.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmboxAlarmNameForDrill.FormattingEnabled = True
        Me.cmboxAlarmNameForDrill.Location = New System.Drawing.Point(137, 49)
        Me.cmboxAlarmNameForDrill.Name = "cmboxAlarmNameForDrill"
        Me.cmboxAlarmNameForDrill.Size = New System.Drawing.Size(262, 21)
        Me.cmboxAlarmNameForDrill.TabIndex = 5
        '
        'lstboxDayDrills
        '
        Me.lstboxDayDrills.FormattingEnabled = True
        Me.lstboxDayDrills.HorizontalScrollbar = True
        Me.lstboxDayDrills.Location = New System.Drawing.Point(6, 146)
        Me.lstboxDayDrills.Name = "lstboxDayDrills"
        Me.lstboxDayDrills.Size = New System.Drawing.Size(294, 95)
        Me.lstboxDayDrills.TabIndex = 15
        '
        'btnDeleteDrill
        '
        Me.btnDeleteDrill.Location = New System.Drawing.Point(317, 201)
        Me.btnDeleteDrill.Name = "btnDeleteDrill"
        Me.btnDeleteDrill.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteDrill.TabIndex = 3
        Me.btnDeleteDrill.Text = "Delete"
        Me.btnDeleteDrill.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(134, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Alarm Drill Date:"
        '
        'dtpDrillDate
        '
        Me.dtpDrillDate.Location = New System.Drawing.Point(222, 18)
        Me.dtpDrillDate.Name = "dtpDrillDate"
        Me.dtpDrillDate.Size = New System.Drawing.Size(177, 20)
        Me.dtpDrillDate.TabIndex = 0
        '
        'tbAlarms
        '
        Me.tbAlarms.Controls.Add(Me.grpboxSetUpAlarm)
        Me.tbAlarms.Controls.Add(Me.Label2)
        Me.tbAlarms.Controls.Add(Me.rdbtnBellAlarm)
        Me.tbAlarms.Controls.Add(Me.rdbtnAudioAlarm)
        Me.tbAlarms.Controls.Add(Me.GroupBox2)
        Me.tbAlarms.Location = New System.Drawing.Point(4, 22)
        Me.tbAlarms.Name = "tbAlarms"
        Me.tbAlarms.Padding = New System.Windows.Forms.Padding(3)
        Me.tbAlarms.Size = New System.Drawing.Size(434, 421)
        Me.tbAlarms.TabIndex = 6
        Me.tbAlarms.Text = "Alarms"
        Me.tbAlarms.UseVisualStyleBackColor = True
        '
        'grpboxSetUpAlarm
        '
        Me.grpboxSetUpAlarm.Controls.Add(Me.nudRingPauseSec)
        Me.grpboxSetUpAlarm.Controls.Add(Me.dgvAlarmPattern)
        Me.grpboxSetUpAlarm.Controls.Add(Me.lblSegmentNo)
        Me.grpboxSetUpAlarm.Controls.Add(Me.nudSegmentNo)
        Me.grpboxSetUpAlarm.Controls.Add(Me.btnSaveAlarmSettings)
        Me.grpboxSetUpAlarm.Controls.Add(Me.Label4)
        Me.grpboxSetUpAlarm.Controls.Add(Me.btnCancelEditingAlarm)
        Me.grpboxSetUpAlarm.Controls.Add(Me.txtboxAlarmAndClearName)
        Me.grpboxSetUpAlarm.Controls.Add(Me.nudAlarmRepeatNo)
        Me.grpboxSetUpAlarm.Controls.Add(Me.btnNewAlarm)
        Me.grpboxSetUpAlarm.Controls.Add(Me.btnSelectAudioFile)
        Me.grpboxSetUpAlarm.Controls.Add(Me.lblRepeatNo)
        Me.grpboxSetUpAlarm.Controls.Add(Me.lblSelectedAudioFile)
        Me.grpboxSetUpAlarm.Controls.Add(Me.txtboxSelectedAudioFile)
        Me.grpboxSetUpAlarm.Location = New System.Drawing.Point(23, 33)
        Me.grpboxSetUpAlarm.Name = "grpboxSetUpAlarm"
        Me.grpboxSetUpAlarm.Size = New System.Drawing.Size(382, 205)
        Me.grpboxSetUpAlarm.TabIndex = 19
        Me.grpboxSetUpAlarm.TabStop = False
        Me.grpboxSetUpAlarm.Text = "Alarm and All-Clear Setup"
        '
        'nudRingPauseSec
        '
        Me.nudRingPauseSec.Location = New System.Drawing.Point(50, 99)
        Me.nudRingPauseSec.Maximum = New Decimal(New Integer() {3601, 0, 0, 0})
        Me.nudRingPauseSec.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRingPauseSec.Name = "nudRingPauseSec"
        Me.nudRingPauseSec.Size = New System.Drawing.Size(54, 20)
        Me.nudRingPauseSec.TabIndex = 0
        Me.nudRingPauseSec.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSegmentNo
        '
        Me.lblSegmentNo.AutoSize = True
        Me.lblSegmentNo.Location = New System.Drawing.Point(6, 56)
        Me.lblSegmentNo.Name = "lblSegmentNo"
        Me.lblSegmentNo.Size = New System.Drawing.Size(69, 13)
        Me.lblSegmentNo.TabIndex = 4
        Me.lblSegmentNo.Text = "Segment No."
        '
        'nudSegmentNo
        '
        Me.nudSegmentNo.Location = New System.Drawing.Point(96, 54)
        Me.nudSegmentNo.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSegmentNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSegmentNo.Name = "nudSegmentNo"
        Me.nudSegmentNo.Size = New System.Drawing.Size(89, 20)
        Me.nudSegmentNo.TabIndex = 5
        Me.nudSegmentNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnSaveAlarmSettings
        '
        Me.btnSaveAlarmSettings.Location = New System.Drawing.Point(304, 167)
        Me.btnSaveAlarmSettings.Name = "btnSaveAlarmSettings"
        Me.btnSaveAlarmSettings.Size = New System.Drawing.Size(67, 23)
        Me.btnSaveAlarmSettings.TabIndex = 9
        Me.btnSaveAlarmSettings.Text = "Save"
        Me.btnSaveAlarmSettings.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Name:"
        '
        'btnCancelEditingAlarm
        '
        Me.btnCancelEditingAlarm.Location = New System.Drawing.Point(202, 167)
        Me.btnCancelEditingAlarm.Name = "btnCancelEditingAlarm"
        Me.btnCancelEditingAlarm.Size = New System.Drawing.Size(68, 23)
        Me.btnCancelEditingAlarm.TabIndex = 8
        Me.btnCancelEditingAlarm.Text = "Cancel"
        Me.btnCancelEditingAlarm.UseVisualStyleBackColor = True
        '
        'txtboxAlarmAndClearName
        '
        Me.txtboxAlarmAndClearName.Location = New System.Drawing.Point(50, 22)
        Me.txtboxAlarmAndClearName.Name = "txtboxAlarmAndClearName"
        Me.txtboxAlarmAndClearName.Size = New System.Drawing.Size(252, 20)
        Me.txtboxAlarmAndClearName.TabIndex = 3
        '
        'nudAlarmRepeatNo
        '
        Me.nudAlarmRepeatNo.Location = New System.Drawing.Point(304, 137)
        Me.nudAlarmRepeatNo.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudAlarmRepeatNo.Name = "nudAlarmRepeatNo"
        Me.nudAlarmRepeatNo.Size = New System.Drawing.Size(67, 20)
        Me.nudAlarmRepeatNo.TabIndex = 7
        '
        'btnNewAlarm
        '
        Me.btnNewAlarm.Location = New System.Drawing.Point(319, 20)
        Me.btnNewAlarm.Name = "btnNewAlarm"
        Me.btnNewAlarm.Size = New System.Drawing.Size(52, 23)
        Me.btnNewAlarm.TabIndex = 17
        Me.btnNewAlarm.Text = "New"
        Me.btnNewAlarm.UseVisualStyleBackColor = True
        '
        'btnSelectAudioFile
        '
        Me.btnSelectAudioFile.Location = New System.Drawing.Point(202, 55)
        Me.btnSelectAudioFile.Name = "btnSelectAudioFile"
        Me.btnSelectAudioFile.Size = New System.Drawing.Size(169, 23)
        Me.btnSelectAudioFile.TabIndex = 11
        Me.btnSelectAudioFile.Text = "Select an Alarm Audio File"
        Me.btnSelectAudioFile.UseVisualStyleBackColor = True
        '
        'lblRepeatNo
        '
        Me.lblRepeatNo.AutoSize = True
        Me.lblRepeatNo.Location = New System.Drawing.Point(199, 139)
        Me.lblRepeatNo.Name = "lblRepeatNo"
        Me.lblRepeatNo.Size = New System.Drawing.Size(62, 13)
        Me.lblRepeatNo.TabIndex = 6
        Me.lblRepeatNo.Text = "Repeat No."
        '
        'lblSelectedAudioFile
        '
        Me.lblSelectedAudioFile.AutoSize = True
        Me.lblSelectedAudioFile.Location = New System.Drawing.Point(199, 89)
        Me.lblSelectedAudioFile.Name = "lblSelectedAudioFile"
        Me.lblSelectedAudioFile.Size = New System.Drawing.Size(95, 13)
        Me.lblSelectedAudioFile.TabIndex = 14
        Me.lblSelectedAudioFile.Text = "Seleted Audio File:"
        '
        'txtboxSelectedAudioFile
        '
        Me.txtboxSelectedAudioFile.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxSelectedAudioFile.Location = New System.Drawing.Point(202, 107)
        Me.txtboxSelectedAudioFile.Name = "txtboxSelectedAudioFile"
        Me.txtboxSelectedAudioFile.ReadOnly = True
        Me.txtboxSelectedAudioFile.Size = New System.Drawing.Size(169, 20)
        Me.txtboxSelectedAudioFile.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Alarm Device Type:"
        '
        'rdbtnBellAlarm
        '
        Me.rdbtnBellAlarm.AutoSize = True
        Me.rdbtnBellAlarm.Checked = True
        Me.rdbtnBellAlarm.Location = New System.Drawing.Point(190, 12)
        Me.rdbtnBellAlarm.Name = "rdbtnBellAlarm"
        Me.rdbtnBellAlarm.Size = New System.Drawing.Size(80, 17)
        Me.rdbtnBellAlarm.TabIndex = 0
        Me.rdbtnBellAlarm.TabStop = True
        Me.rdbtnBellAlarm.Text = "Electric Bell"
        Me.rdbtnBellAlarm.UseVisualStyleBackColor = True
        '
        'rdbtnAudioAlarm
        '
        Me.rdbtnAudioAlarm.AutoSize = True
        Me.rdbtnAudioAlarm.Location = New System.Drawing.Point(299, 12)
        Me.rdbtnAudioAlarm.Name = "rdbtnAudioAlarm"
        Me.rdbtnAudioAlarm.Size = New System.Drawing.Size(95, 17)
        Me.rdbtnAudioAlarm.TabIndex = 1
        Me.rdbtnAudioAlarm.Text = "Audio Speaker"
        Me.rdbtnAudioAlarm.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSelectAlarmNameToViewOrEdit)
        Me.GroupBox2.Controls.Add(Me.btnDeleteAlarm)
        Me.GroupBox2.Controls.Add(Me.btnViewAlarmDetails)
        Me.GroupBox2.Controls.Add(Me.lstboxAlarmAndAllClearNames)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(382, 165)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Alarm and All-Clear Name List"
        '
        'lblSelectAlarmNameToViewOrEdit
        '
        Me.lblSelectAlarmNameToViewOrEdit.AutoSize = True
        Me.lblSelectAlarmNameToViewOrEdit.Location = New System.Drawing.Point(10, 23)
        Me.lblSelectAlarmNameToViewOrEdit.Name = "lblSelectAlarmNameToViewOrEdit"
        Me.lblSelectAlarmNameToViewOrEdit.Size = New System.Drawing.Size(280, 13)
        Me.lblSelectAlarmNameToViewOrEdit.TabIndex = 5
        Me.lblSelectAlarmNameToViewOrEdit.Text = "Select a name to view or edit its settings in above section:"
        '
        'btnDeleteAlarm
        '
        Me.btnDeleteAlarm.Location = New System.Drawing.Point(289, 112)
        Me.btnDeleteAlarm.Name = "btnDeleteAlarm"
        Me.btnDeleteAlarm.Size = New System.Drawing.Size(82, 23)
        Me.btnDeleteAlarm.TabIndex = 4
        Me.btnDeleteAlarm.Text = "Delete"
        Me.btnDeleteAlarm.UseVisualStyleBackColor = True
        '
        'btnViewAlarmDetails
        '
        Me.btnViewAlarmDetails.Location = New System.Drawing.Point(289, 62)
        Me.btnViewAlarmDetails.Name = "btnViewAlarmDetails"
        Me.btnViewAlarmDetails.Size = New System.Drawing.Size(82, 23)
        Me.btnViewAlarmDetails.TabIndex = 3
        Me.btnViewAlarmDetails.Text = "View Details"
        Me.btnViewAlarmDetails.UseVisualStyleBackColor = True
        '
        'lstboxAlarmAndAllClearNames
        '
        Me.lstboxAlarmAndAllClearNames.FormattingEnabled = True
        Me.lstboxAlarmAndAllClearNames.HorizontalScrollbar = True
        Me.lstboxAlarmAndAllClearNames.Location = New System.Drawing.Point(13, 45)
        Me.lstboxAlarmAndAllClearNames.Name = "lstboxAlarmAndAllClearNames"
        Me.lstboxAlarmAndAllClearNames.Size = New System.Drawing.Size(258, 108)
        Me.lstboxAlarmAndAllClearNames.TabIndex = 2
        '
        'tbSettings
        '
        Me.tbSettings.Controls.Add(Me.grpboxSchoolYearSettings)
        Me.tbSettings.Controls.Add(Me.grpboxSystemSettings)
        Me.tbSettings.Location = New System.Drawing.Point(4, 22)
        Me.tbSettings.Name = "tbSettings"
        Me.tbSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettings.Size = New System.Drawing.Size(434, 421)
        Me.tbSettings.TabIndex = 4
        Me.tbSettings.Text = "Settings"
        Me.tbSettings.UseVisualStyleBackColor = True
        '
        'grpboxSchoolYearSettings
        '
        Me.grpboxSchoolYearSettings.Controls.Add(Me.lblNoteForSchoolYearSettings)
        Me.grpboxSchoolYearSettings.Controls.Add(Me.lblSchoolYearSettingsDescription)
        Me.grpboxSchoolYearSettings.Controls.Add(Me.btnManageSchoolSettings)
        Me.grpboxSchoolYearSettings.Location = New System.Drawing.Point(21, 26)
        Me.grpboxSchoolYearSettings.Name = "grpboxSchoolYearSettings"
        Me.grpboxSchoolYearSettings.Size = New System.Drawing.Size(395, 68)
        Me.grpboxSchoolYearSettings.TabIndex = 6
        Me.grpboxSchoolYearSettings.TabStop = False
        Me.grpboxSchoolYearSettings.Text = "School Year Settings"
        '
        'lblNoteForSchoolYearSettings
        '
        Me.lblNoteForSchoolYearSettings.AutoSize = True
        Me.lblNoteForSchoolYearSettings.Location = New System.Drawing.Point(18, 31)
        Me.lblNoteForSchoolYearSettings.Name = "lblNoteForSchoolYearSettings"
        Me.lblNoteForSchoolYearSettings.Size = New System.Drawing.Size(162, 13)
        Me.lblNoteForSchoolYearSettings.TabIndex = 19
        Me.lblNoteForSchoolYearSettings.Text = "Edit dates of terms and holidays: "
        '
        'lblSchoolYearSettingsDescription
        '
        Me.lblSchoolYearSettingsDescription.AutoSize = True
        Me.lblSchoolYearSettingsDescription.Location = New System.Drawing.Point(14, 25)
        Me.lblSchoolYearSettingsDescription.Name = "lblSchoolYearSettingsDescription"
        Me.lblSchoolYearSettingsDescription.Size = New System.Drawing.Size(0, 13)
        Me.lblSchoolYearSettingsDescription.TabIndex = 2
        '
        'btnManageSchoolSettings
        '
        Me.btnManageSchoolSettings.ForeColor = System.Drawing.Color.Black
        Me.btnManageSchoolSettings.Location = New System.Drawing.Point(221, 24)
        Me.btnManageSchoolSettings.Name = "btnManageSchoolSettings"
        Me.btnManageSchoolSettings.Size = New System.Drawing.Size(149, 26)
        Me.btnManageSchoolSettings.TabIndex = 1
        Me.btnManageSchoolSettings.Text = "Manage  School Settings"
        Me.btnManageSchoolSettings.UseVisualStyleBackColor = True
        '
        'grpboxSystemSettings
        '
        Me.grpboxSystemSettings.Controls.Add(Me.grpboxRelayPortAndAlarmDevice)
        Me.grpboxSystemSettings.Controls.Add(Me.Label7)
        Me.grpboxSystemSettings.Controls.Add(Me.btnManageSystemSettings)
        Me.grpboxSystemSettings.Location = New System.Drawing.Point(21, 115)
        Me.grpboxSystemSettings.Name = "grpboxSystemSettings"
        Me.grpboxSystemSettings.Size = New System.Drawing.Size(395, 184)
        Me.grpboxSystemSettings.TabIndex = 3
        Me.grpboxSystemSettings.TabStop = False
        Me.grpboxSystemSettings.Text = "System Settings"
        '
        'grpboxRelayPortAndAlarmDevice
        '
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.txtBoxBellDeviceType)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.lblBellDevice)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.chkboxMobileAlarmControl)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.txtboxAlarmDeviceType)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.txtboxPortName)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.lblAlarmDevice)
        Me.grpboxRelayPortAndAlarmDevice.Controls.Add(Me.lblRelayPortName)
        Me.grpboxRelayPortAndAlarmDevice.Location = New System.Drawing.Point(8, 31)
        Me.grpboxRelayPortAndAlarmDevice.Name = "grpboxRelayPortAndAlarmDevice"
        Me.grpboxRelayPortAndAlarmDevice.Size = New System.Drawing.Size(374, 94)
        Me.grpboxRelayPortAndAlarmDevice.TabIndex = 9
        Me.grpboxRelayPortAndAlarmDevice.TabStop = False
        Me.grpboxRelayPortAndAlarmDevice.Text = "Settings of USB Relay, Bell-Alarm Device and Mobile Alarm Control"
        '
        'txtBoxBellDeviceType
        '
        Me.txtBoxBellDeviceType.BackColor = System.Drawing.SystemColors.Info
        Me.txtBoxBellDeviceType.Location = New System.Drawing.Point(80, 59)
        Me.txtBoxBellDeviceType.Name = "txtBoxBellDeviceType"
        Me.txtBoxBellDeviceType.ReadOnly = True
        Me.txtBoxBellDeviceType.Size = New System.Drawing.Size(98, 20)
        Me.txtBoxBellDeviceType.TabIndex = 13
        '
        'lblBellDevice
        '
        Me.lblBellDevice.AutoSize = True
        Me.lblBellDevice.Location = New System.Drawing.Point(10, 62)
        Me.lblBellDevice.Name = "lblBellDevice"
        Me.lblBellDevice.Size = New System.Drawing.Size(64, 13)
        Me.lblBellDevice.TabIndex = 12
        Me.lblBellDevice.Text = "Bell Device:"
        '
        'chkboxMobileAlarmControl
        '
        Me.chkboxMobileAlarmControl.AutoSize = True
        Me.chkboxMobileAlarmControl.Enabled = False
        Me.chkboxMobileAlarmControl.Location = New System.Drawing.Point(197, 61)
        Me.chkboxMobileAlarmControl.Name = "chkboxMobileAlarmControl"
        Me.chkboxMobileAlarmControl.Size = New System.Drawing.Size(122, 17)
        Me.chkboxMobileAlarmControl.TabIndex = 11
        Me.chkboxMobileAlarmControl.Text = "Mobile Alarm Control"
        Me.chkboxMobileAlarmControl.UseVisualStyleBackColor = True
        '
        'txtboxAlarmDeviceType
        '
        Me.txtboxAlarmDeviceType.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxAlarmDeviceType.Location = New System.Drawing.Point(273, 26)
        Me.txtboxAlarmDeviceType.Name = "txtboxAlarmDeviceType"
        Me.txtboxAlarmDeviceType.ReadOnly = True
        Me.txtboxAlarmDeviceType.Size = New System.Drawing.Size(89, 20)
        Me.txtboxAlarmDeviceType.TabIndex = 3
        '
        'txtboxPortName
        '
        Me.txtboxPortName.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxPortName.Location = New System.Drawing.Point(105, 26)
        Me.txtboxPortName.Name = "txtboxPortName"
        Me.txtboxPortName.ReadOnly = True
        Me.txtboxPortName.Size = New System.Drawing.Size(73, 20)
        Me.txtboxPortName.TabIndex = 2
        '
        'lblAlarmDevice
        '
        Me.lblAlarmDevice.AutoSize = True
        Me.lblAlarmDevice.Location = New System.Drawing.Point(194, 29)
        Me.lblAlarmDevice.Name = "lblAlarmDevice"
        Me.lblAlarmDevice.Size = New System.Drawing.Size(73, 13)
        Me.lblAlarmDevice.TabIndex = 1
        Me.lblAlarmDevice.Text = "Alarm Device:"
        '
        'lblRelayPortName
        '
        Me.lblRelayPortName.AutoSize = True
        Me.lblRelayPortName.Location = New System.Drawing.Point(9, 29)
        Me.lblRelayPortName.Name = "lblRelayPortName"
        Me.lblRelayPortName.Size = New System.Drawing.Size(90, 13)
        Me.lblRelayPortName.TabIndex = 0
        Me.lblRelayPortName.Text = "Relay Port Name:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Manage user acount and devices:"
        '
        'btnManageSystemSettings
        '
        Me.btnManageSystemSettings.ForeColor = System.Drawing.Color.Black
        Me.btnManageSystemSettings.Location = New System.Drawing.Point(221, 139)
        Me.btnManageSystemSettings.Name = "btnManageSystemSettings"
        Me.btnManageSystemSettings.Size = New System.Drawing.Size(149, 26)
        Me.btnManageSystemSettings.TabIndex = 6
        Me.btnManageSystemSettings.Text = "Manage System Settings"
        Me.btnManageSystemSettings.UseVisualStyleBackColor = True
        '
        'tbTemplate
        '
        Me.tbTemplate.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tbTemplate.Controls.Add(Me.rdbtnTerm)
        Me.tbTemplate.Controls.Add(Me.rdbtnWeek)
        Me.tbTemplate.Controls.Add(Me.rdbtnDay)
        Me.tbTemplate.Controls.Add(Me.cmboxWeekListOnTermGrid)
        Me.tbTemplate.Controls.Add(Me.cmboxDayListOnWeekGrid)
        Me.tbTemplate.Controls.Add(Me.btnCreateTemplate)
        Me.tbTemplate.Controls.Add(Me.btnTemplateSaveAs)
        Me.tbTemplate.Controls.Add(Me.btnTemplateRenameAs)
        Me.tbTemplate.Controls.Add(Me.btnTemplateSave)
        Me.tbTemplate.Controls.Add(Me.btnTemplateDelete)
        Me.tbTemplate.Controls.Add(Me.btnTemplateChangeCancel)
        Me.tbTemplate.Controls.Add(Me.cmboxTemplateName)
        Me.tbTemplate.Controls.Add(Me.lblTemplateType)
        Me.tbTemplate.Controls.Add(Me.lblTemplateName)
        Me.tbTemplate.Controls.Add(Me.MyTemplateDayAndTermDataGridView)
        Me.tbTemplate.Controls.Add(Me.MyTemplateWeekDataGridView)
        Me.tbTemplate.Location = New System.Drawing.Point(4, 22)
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTemplate.Size = New System.Drawing.Size(434, 421)
        Me.tbTemplate.TabIndex = 2
        Me.tbTemplate.Text = "Template"
        Me.tbTemplate.UseVisualStyleBackColor = True
        '
        'rdbtnTerm
        '
        Me.rdbtnTerm.AutoSize = True
        Me.rdbtnTerm.Location = New System.Drawing.Point(255, 22)
        Me.rdbtnTerm.Name = "rdbtnTerm"
        Me.rdbtnTerm.Size = New System.Drawing.Size(49, 17)
        Me.rdbtnTerm.TabIndex = 23
        Me.rdbtnTerm.TabStop = True
        Me.rdbtnTerm.Text = "Term"
        Me.rdbtnTerm.UseVisualStyleBackColor = True
        '
        'rdbtnWeek
        '
        Me.rdbtnWeek.AutoSize = True
        Me.rdbtnWeek.Location = New System.Drawing.Point(155, 22)
        Me.rdbtnWeek.Name = "rdbtnWeek"
        Me.rdbtnWeek.Size = New System.Drawing.Size(54, 17)
        Me.rdbtnWeek.TabIndex = 22
        Me.rdbtnWeek.TabStop = True
        Me.rdbtnWeek.Text = "Week"
        Me.rdbtnWeek.UseVisualStyleBackColor = True
        '
        'rdbtnDay
        '
        Me.rdbtnDay.AutoSize = True
        Me.rdbtnDay.Location = New System.Drawing.Point(89, 22)
        Me.rdbtnDay.Name = "rdbtnDay"
        Me.rdbtnDay.Size = New System.Drawing.Size(44, 17)
        Me.rdbtnDay.TabIndex = 21
        Me.rdbtnDay.TabStop = True
        Me.rdbtnDay.Text = "Day"
        Me.rdbtnDay.UseVisualStyleBackColor = True
        '
        'cmboxWeekListOnTermGrid
        '
        Me.cmboxWeekListOnTermGrid.FormattingEnabled = True
        Me.cmboxWeekListOnTermGrid.Location = New System.Drawing.Point(46, 194)
        Me.cmboxWeekListOnTermGrid.Name = "cmboxWeekListOnTermGrid"
        Me.cmboxWeekListOnTermGrid.Size = New System.Drawing.Size(130, 21)
        Me.cmboxWeekListOnTermGrid.Sorted = True
        Me.cmboxWeekListOnTermGrid.TabIndex = 20
        '
        'cmboxDayListOnWeekGrid
        '
        Me.cmboxDayListOnWeekGrid.FormattingEnabled = True
        Me.cmboxDayListOnWeekGrid.Location = New System.Drawing.Point(46, 157)
        Me.cmboxDayListOnWeekGrid.Name = "cmboxDayListOnWeekGrid"
        Me.cmboxDayListOnWeekGrid.Size = New System.Drawing.Size(238, 21)
        Me.cmboxDayListOnWeekGrid.Sorted = True
        Me.cmboxDayListOnWeekGrid.TabIndex = 19
        '
        'btnCreateTemplate
        '
        Me.btnCreateTemplate.Location = New System.Drawing.Point(322, 57)
        Me.btnCreateTemplate.Name = "btnCreateTemplate"
        Me.btnCreateTemplate.Size = New System.Drawing.Size(85, 23)
        Me.btnCreateTemplate.TabIndex = 18
        Me.btnCreateTemplate.Text = "Create"
        Me.btnCreateTemplate.UseVisualStyleBackColor = True
        '
        'btnTemplateSaveAs
        '
        Me.btnTemplateSaveAs.Location = New System.Drawing.Point(210, 95)
        Me.btnTemplateSaveAs.Name = "btnTemplateSaveAs"
        Me.btnTemplateSaveAs.Size = New System.Drawing.Size(74, 23)
        Me.btnTemplateSaveAs.TabIndex = 17
        Me.btnTemplateSaveAs.Text = "Save As"
        Me.btnTemplateSaveAs.UseVisualStyleBackColor = True
        '
        'btnTemplateRenameAs
        '
        Me.btnTemplateRenameAs.Location = New System.Drawing.Point(66, 95)
        Me.btnTemplateRenameAs.Name = "btnTemplateRenameAs"
        Me.btnTemplateRenameAs.Size = New System.Drawing.Size(82, 23)
        Me.btnTemplateRenameAs.TabIndex = 16
        Me.btnTemplateRenameAs.Text = "Rename As"
        Me.btnTemplateRenameAs.UseVisualStyleBackColor = True
        '
        'btnTemplateSave
        '
        Me.btnTemplateSave.Location = New System.Drawing.Point(301, 381)
        Me.btnTemplateSave.Name = "btnTemplateSave"
        Me.btnTemplateSave.Size = New System.Drawing.Size(85, 25)
        Me.btnTemplateSave.TabIndex = 4
        Me.btnTemplateSave.Text = "Save"
        Me.btnTemplateSave.UseVisualStyleBackColor = True
        '
        'btnTemplateDelete
        '
        Me.btnTemplateDelete.Location = New System.Drawing.Point(322, 95)
        Me.btnTemplateDelete.Name = "btnTemplateDelete"
        Me.btnTemplateDelete.Size = New System.Drawing.Size(85, 25)
        Me.btnTemplateDelete.TabIndex = 3
        Me.btnTemplateDelete.Text = "Delete"
        Me.btnTemplateDelete.UseVisualStyleBackColor = True
        '
        'btnTemplateChangeCancel
        '
        Me.btnTemplateChangeCancel.Location = New System.Drawing.Point(175, 381)
        Me.btnTemplateChangeCancel.Name = "btnTemplateChangeCancel"
        Me.btnTemplateChangeCancel.Size = New System.Drawing.Size(74, 25)
        Me.btnTemplateChangeCancel.TabIndex = 2
        Me.btnTemplateChangeCancel.Text = "Cancel"
        Me.btnTemplateChangeCancel.UseVisualStyleBackColor = True
        '
        'cmboxTemplateName
        '
        Me.cmboxTemplateName.FormattingEnabled = True
        Me.cmboxTemplateName.Location = New System.Drawing.Point(66, 59)
        Me.cmboxTemplateName.Name = "cmboxTemplateName"
        Me.cmboxTemplateName.Size = New System.Drawing.Size(238, 21)
        Me.cmboxTemplateName.TabIndex = 13
        '
        'lblTemplateType
        '
        Me.lblTemplateType.AutoSize = True
        Me.lblTemplateType.Location = New System.Drawing.Point(16, 24)
        Me.lblTemplateType.Name = "lblTemplateType"
        Me.lblTemplateType.Size = New System.Drawing.Size(34, 13)
        Me.lblTemplateType.TabIndex = 12
        Me.lblTemplateType.Text = "Type:"
        '
        'lblTemplateName
        '
        Me.lblTemplateName.AutoSize = True
        Me.lblTemplateName.Location = New System.Drawing.Point(16, 63)
        Me.lblTemplateName.Name = "lblTemplateName"
        Me.lblTemplateName.Size = New System.Drawing.Size(38, 13)
        Me.lblTemplateName.TabIndex = 0
        Me.lblTemplateName.Text = "Name:"
        '
        'tpYear
        '
        Me.tpYear.Controls.Add(Me.grpboxTheSchoolYear)
        Me.tpYear.Location = New System.Drawing.Point(4, 22)
        Me.tpYear.Name = "tpYear"
        Me.tpYear.Size = New System.Drawing.Size(434, 421)
        Me.tpYear.TabIndex = 3
        Me.tpYear.Text = " Year"
        Me.tpYear.UseVisualStyleBackColor = True
        '
        'grpboxTheSchoolYear
        '
        Me.grpboxTheSchoolYear.Controls.Add(Me.txtTemplatedTerms)
        Me.grpboxTheSchoolYear.Controls.Add(Me.lblTemplatedTermsAppliedDate)
        Me.grpboxTheSchoolYear.Controls.Add(Me.txtTemplateApplied)
        Me.grpboxTheSchoolYear.Controls.Add(Me.txtDefinedTerms)
        Me.grpboxTheSchoolYear.Controls.Add(Me.grpTemplateOptions)
        Me.grpboxTheSchoolYear.Controls.Add(Me.rdbtnNextYear)
        Me.grpboxTheSchoolYear.Controls.Add(Me.lblTemplateApplied)
        Me.grpboxTheSchoolYear.Controls.Add(Me.rdbtnThisYear)
        Me.grpboxTheSchoolYear.Controls.Add(Me.lblTermsDefinedInYear)
        Me.grpboxTheSchoolYear.Location = New System.Drawing.Point(9, 5)
        Me.grpboxTheSchoolYear.Name = "grpboxTheSchoolYear"
        Me.grpboxTheSchoolYear.Size = New System.Drawing.Size(412, 401)
        Me.grpboxTheSchoolYear.TabIndex = 0
        Me.grpboxTheSchoolYear.TabStop = False
        Me.grpboxTheSchoolYear.Text = "Applying Template for a School Year "
        '
        'txtTemplatedTerms
        '
        Me.txtTemplatedTerms.BackColor = System.Drawing.SystemColors.Info
        Me.txtTemplatedTerms.Location = New System.Drawing.Point(13, 142)
        Me.txtTemplatedTerms.Name = "txtTemplatedTerms"
        Me.txtTemplatedTerms.ReadOnly = True
        Me.txtTemplatedTerms.Size = New System.Drawing.Size(381, 20)
        Me.txtTemplatedTerms.TabIndex = 19
        '
        'lblTemplatedTermsAppliedDate
        '
        Me.lblTemplatedTermsAppliedDate.AutoSize = True
        Me.lblTemplatedTermsAppliedDate.Location = New System.Drawing.Point(10, 119)
        Me.lblTemplatedTermsAppliedDate.Name = "lblTemplatedTermsAppliedDate"
        Me.lblTemplatedTermsAppliedDate.Size = New System.Drawing.Size(161, 13)
        Me.lblTemplatedTermsAppliedDate.TabIndex = 18
        Me.lblTemplatedTermsAppliedDate.Text = "Terms with the Template Applied"
        '
        'txtTemplateApplied
        '
        Me.txtTemplateApplied.BackColor = System.Drawing.SystemColors.Info
        Me.txtTemplateApplied.Location = New System.Drawing.Point(108, 85)
        Me.txtTemplateApplied.Name = "txtTemplateApplied"
        Me.txtTemplateApplied.ReadOnly = True
        Me.txtTemplateApplied.Size = New System.Drawing.Size(286, 20)
        Me.txtTemplateApplied.TabIndex = 17
        '
        'txtDefinedTerms
        '
        Me.txtDefinedTerms.BackColor = System.Drawing.SystemColors.Info
        Me.txtDefinedTerms.Location = New System.Drawing.Point(13, 49)
        Me.txtDefinedTerms.Name = "txtDefinedTerms"
        Me.txtDefinedTerms.ReadOnly = True
        Me.txtDefinedTerms.Size = New System.Drawing.Size(381, 20)
        Me.txtDefinedTerms.TabIndex = 16
        '
        'grpTemplateOptions
        '
        Me.grpTemplateOptions.Controls.Add(Me.lblApplyTemplateMessage)
        Me.grpTemplateOptions.Controls.Add(Me.lstboxYearTemplateList)
        Me.grpTemplateOptions.Controls.Add(Me.btnApplyYearTemplate)
        Me.grpTemplateOptions.Controls.Add(Me.lblType)
        Me.grpTemplateOptions.Controls.Add(Me.lblSelectTemplete)
        Me.grpTemplateOptions.Controls.Add(Me.rdbtnTemplateDay)
        Me.grpTemplateOptions.Controls.Add(Me.rdbtnTemplateWeek)
        Me.grpTemplateOptions.Location = New System.Drawing.Point(12, 177)
        Me.grpTemplateOptions.Name = "grpTemplateOptions"
        Me.grpTemplateOptions.Size = New System.Drawing.Size(382, 213)
        Me.grpTemplateOptions.TabIndex = 15
        Me.grpTemplateOptions.TabStop = False
        Me.grpTemplateOptions.Text = "Template Options"
        '
        'lblApplyTemplateMessage
        '
        Me.lblApplyTemplateMessage.AutoSize = True
        Me.lblApplyTemplateMessage.Location = New System.Drawing.Point(303, 138)
        Me.lblApplyTemplateMessage.Name = "lblApplyTemplateMessage"
        Me.lblApplyTemplateMessage.Size = New System.Drawing.Size(56, 13)
        Me.lblApplyTemplateMessage.TabIndex = 0
        Me.lblApplyTemplateMessage.Text = "Applying..."
        '
        'lstboxYearTemplateList
        '
        Me.lstboxYearTemplateList.BackColor = System.Drawing.SystemColors.Info
        Me.lstboxYearTemplateList.FormattingEnabled = True
        Me.lstboxYearTemplateList.Location = New System.Drawing.Point(15, 77)
        Me.lstboxYearTemplateList.Name = "lstboxYearTemplateList"
        Me.lstboxYearTemplateList.Size = New System.Drawing.Size(270, 121)
        Me.lstboxYearTemplateList.TabIndex = 15
        '
        'btnApplyYearTemplate
        '
        Me.btnApplyYearTemplate.Location = New System.Drawing.Point(296, 98)
        Me.btnApplyYearTemplate.Name = "btnApplyYearTemplate"
        Me.btnApplyYearTemplate.Size = New System.Drawing.Size(72, 25)
        Me.btnApplyYearTemplate.TabIndex = 6
        Me.btnApplyYearTemplate.Text = "Apply"
        Me.btnApplyYearTemplate.UseVisualStyleBackColor = True
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(16, 25)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(81, 13)
        Me.lblType.TabIndex = 14
        Me.lblType.Text = "Template Type:"
        '
        'lblSelectTemplete
        '
        Me.lblSelectTemplete.AutoSize = True
        Me.lblSelectTemplete.Location = New System.Drawing.Point(13, 52)
        Me.lblSelectTemplete.Name = "lblSelectTemplete"
        Me.lblSelectTemplete.Size = New System.Drawing.Size(263, 13)
        Me.lblSelectTemplete.TabIndex = 0
        Me.lblSelectTemplete.Text = "Select a template in the list to apply to the school year:"
        '
        'rdbtnTemplateDay
        '
        Me.rdbtnTemplateDay.AutoSize = True
        Me.rdbtnTemplateDay.Checked = True
        Me.rdbtnTemplateDay.Location = New System.Drawing.Point(118, 23)
        Me.rdbtnTemplateDay.Name = "rdbtnTemplateDay"
        Me.rdbtnTemplateDay.Size = New System.Drawing.Size(44, 17)
        Me.rdbtnTemplateDay.TabIndex = 7
        Me.rdbtnTemplateDay.TabStop = True
        Me.rdbtnTemplateDay.Text = "Day"
        Me.rdbtnTemplateDay.UseVisualStyleBackColor = True
        '
        'rdbtnTemplateWeek
        '
        Me.rdbtnTemplateWeek.AutoSize = True
        Me.rdbtnTemplateWeek.Location = New System.Drawing.Point(183, 23)
        Me.rdbtnTemplateWeek.Name = "rdbtnTemplateWeek"
        Me.rdbtnTemplateWeek.Size = New System.Drawing.Size(54, 17)
        Me.rdbtnTemplateWeek.TabIndex = 8
        Me.rdbtnTemplateWeek.Text = "Week"
        Me.rdbtnTemplateWeek.UseVisualStyleBackColor = True
        '
        'rdbtnNextYear
        '
        Me.rdbtnNextYear.AutoSize = True
        Me.rdbtnNextYear.Location = New System.Drawing.Point(276, 24)
        Me.rdbtnNextYear.Name = "rdbtnNextYear"
        Me.rdbtnNextYear.Size = New System.Drawing.Size(72, 17)
        Me.rdbtnNextYear.TabIndex = 11
        Me.rdbtnNextYear.Text = "Next Year"
        Me.rdbtnNextYear.UseVisualStyleBackColor = True
        '
        'lblTemplateApplied
        '
        Me.lblTemplateApplied.AutoSize = True
        Me.lblTemplateApplied.Location = New System.Drawing.Point(10, 87)
        Me.lblTemplateApplied.Name = "lblTemplateApplied"
        Me.lblTemplateApplied.Size = New System.Drawing.Size(92, 13)
        Me.lblTemplateApplied.TabIndex = 12
        Me.lblTemplateApplied.Text = "Applied Template:"
        '
        'rdbtnThisYear
        '
        Me.rdbtnThisYear.AutoSize = True
        Me.rdbtnThisYear.Checked = True
        Me.rdbtnThisYear.Location = New System.Drawing.Point(185, 24)
        Me.rdbtnThisYear.Name = "rdbtnThisYear"
        Me.rdbtnThisYear.Size = New System.Drawing.Size(70, 17)
        Me.rdbtnThisYear.TabIndex = 10
        Me.rdbtnThisYear.TabStop = True
        Me.rdbtnThisYear.Text = "This Year"
        Me.rdbtnThisYear.UseVisualStyleBackColor = True
        '
        'lblTermsDefinedInYear
        '
        Me.lblTermsDefinedInYear.AutoSize = True
        Me.lblTermsDefinedInYear.Location = New System.Drawing.Point(10, 26)
        Me.lblTermsDefinedInYear.Name = "lblTermsDefinedInYear"
        Me.lblTermsDefinedInYear.Size = New System.Drawing.Size(169, 13)
        Me.lblTermsDefinedInYear.TabIndex = 1
        Me.lblTermsDefinedInYear.Text = "Terms Defined in the School Year:"
        '
        'tbCalendar
        '
        Me.tbCalendar.BackColor = System.Drawing.Color.White
        Me.tbCalendar.Controls.Add(Me.Label3)
        Me.tbCalendar.Controls.Add(Me.btnNextYear)
        Me.tbCalendar.Controls.Add(Me.btnThisYear)
        Me.tbCalendar.Controls.Add(Me.btnThisMonth)
        Me.tbCalendar.Controls.Add(Me.MonthCalendar)
        Me.tbCalendar.Location = New System.Drawing.Point(4, 22)
        Me.tbCalendar.Name = "tbCalendar"
        Me.tbCalendar.Padding = New System.Windows.Forms.Padding(3)
        Me.tbCalendar.Size = New System.Drawing.Size(434, 421)
        Me.tbCalendar.TabIndex = 1
        Me.tbCalendar.Text = "Calendar"
        Me.tbCalendar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(354, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Select a date to view or set up bell timetable in Day Bell Timetable section"
        '
        'btnNextYear
        '
        Me.btnNextYear.Location = New System.Drawing.Point(278, 287)
        Me.btnNextYear.Name = "btnNextYear"
        Me.btnNextYear.Size = New System.Drawing.Size(75, 25)
        Me.btnNextYear.TabIndex = 3
        Me.btnNextYear.Text = "Next Year"
        Me.btnNextYear.UseVisualStyleBackColor = True
        '
        'btnThisYear
        '
        Me.btnThisYear.Location = New System.Drawing.Point(193, 287)
        Me.btnThisYear.Name = "btnThisYear"
        Me.btnThisYear.Size = New System.Drawing.Size(75, 25)
        Me.btnThisYear.TabIndex = 2
        Me.btnThisYear.Text = "This Year"
        Me.btnThisYear.UseVisualStyleBackColor = True
        '
        'btnThisMonth
        '
        Me.btnThisMonth.Location = New System.Drawing.Point(104, 287)
        Me.btnThisMonth.Name = "btnThisMonth"
        Me.btnThisMonth.Size = New System.Drawing.Size(80, 25)
        Me.btnThisMonth.TabIndex = 1
        Me.btnThisMonth.Text = "This Month"
        Me.btnThisMonth.UseVisualStyleBackColor = True
        '
        'MonthCalendar
        '
        Me.MonthCalendar.Font = New System.Drawing.Font("Arial Narrow", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar.Location = New System.Drawing.Point(104, 39)
        Me.MonthCalendar.MaximumSize = New System.Drawing.Size(600, 650)
        Me.MonthCalendar.MaxSelectionCount = 1
        Me.MonthCalendar.MinimumSize = New System.Drawing.Size(200, 163)
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.ShowWeekNumbers = True
        Me.MonthCalendar.TabIndex = 0
        '
        'tbSemester
        '
        Me.tbSemester.BackColor = System.Drawing.Color.Transparent
        Me.tbSemester.Controls.Add(Me.lblTerm)
        Me.tbSemester.Controls.Add(Me.btnTermRightArrow)
        Me.tbSemester.Controls.Add(Me.btnTermLeftArrow)
        Me.tbSemester.Controls.Add(Me.txtboxTerm)
        Me.tbSemester.Controls.Add(Me.btnThisOrNextYear)
        Me.tbSemester.Controls.Add(Me.MyDataGridViewSemester)
        Me.tbSemester.Location = New System.Drawing.Point(4, 22)
        Me.tbSemester.Name = "tbSemester"
        Me.tbSemester.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSemester.Size = New System.Drawing.Size(434, 421)
        Me.tbSemester.TabIndex = 0
        Me.tbSemester.Text = "Term"
        Me.tbSemester.UseVisualStyleBackColor = True
        '
        'lblTerm
        '
        Me.lblTerm.AutoSize = True
        Me.lblTerm.Location = New System.Drawing.Point(17, 21)
        Me.lblTerm.Name = "lblTerm"
        Me.lblTerm.Size = New System.Drawing.Size(34, 13)
        Me.lblTerm.TabIndex = 17
        Me.lblTerm.Text = "Term:"
        '
        'btnTermRightArrow
        '
        Me.btnTermRightArrow.Font = New System.Drawing.Font("Marlett", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnTermRightArrow.Location = New System.Drawing.Point(280, 15)
        Me.btnTermRightArrow.Name = "btnTermRightArrow"
        Me.btnTermRightArrow.Size = New System.Drawing.Size(25, 23)
        Me.btnTermRightArrow.TabIndex = 8
        Me.btnTermRightArrow.Text = "4"
        Me.btnTermRightArrow.UseVisualStyleBackColor = True
        '
        'btnTermLeftArrow
        '
        Me.btnTermLeftArrow.Font = New System.Drawing.Font("Marlett", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnTermLeftArrow.Location = New System.Drawing.Point(252, 15)
        Me.btnTermLeftArrow.Name = "btnTermLeftArrow"
        Me.btnTermLeftArrow.Size = New System.Drawing.Size(25, 23)
        Me.btnTermLeftArrow.TabIndex = 7
        Me.btnTermLeftArrow.Text = "3"
        Me.btnTermLeftArrow.UseVisualStyleBackColor = True
        '
        'txtboxTerm
        '
        Me.txtboxTerm.BackColor = System.Drawing.SystemColors.Window
        Me.txtboxTerm.Location = New System.Drawing.Point(57, 18)
        Me.txtboxTerm.Name = "txtboxTerm"
        Me.txtboxTerm.ReadOnly = True
        Me.txtboxTerm.Size = New System.Drawing.Size(181, 20)
        Me.txtboxTerm.TabIndex = 7
        Me.txtboxTerm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnThisOrNextYear
        '
        Me.btnThisOrNextYear.Location = New System.Drawing.Point(329, 16)
        Me.btnThisOrNextYear.Name = "btnThisOrNextYear"
        Me.btnThisOrNextYear.Size = New System.Drawing.Size(87, 22)
        Me.btnThisOrNextYear.TabIndex = 4
        Me.btnThisOrNextYear.Text = "Next Year >"
        Me.btnThisOrNextYear.UseVisualStyleBackColor = True
        '
        'tbTabs
        '
        Me.tbTabs.Controls.Add(Me.tbSemester)
        Me.tbTabs.Controls.Add(Me.tbCalendar)
        Me.tbTabs.Controls.Add(Me.tpYear)
        Me.tbTabs.Controls.Add(Me.tbTemplate)
        Me.tbTabs.Controls.Add(Me.tbSettings)
        Me.tbTabs.Controls.Add(Me.tbAlarms)
        Me.tbTabs.Controls.Add(Me.tbDrills)
        Me.tbTabs.Controls.Add(Me.tbHelp)
        Me.tbTabs.Controls.Add(Me.tbLog)
        Me.tbTabs.Location = New System.Drawing.Point(12, 69)
        Me.tbTabs.Name = "tbTabs"
        Me.tbTabs.SelectedIndex = 0
        Me.tbTabs.Size = New System.Drawing.Size(442, 447)
        Me.tbTabs.TabIndex = 0
        '
        'tbHelp
        '
        Me.tbHelp.Controls.Add(Me.lnklblVisit_drameLioWebsite)
        Me.tbHelp.Controls.Add(Me.lblVersion)
        Me.tbHelp.Controls.Add(Me.btnOpenManual)
        Me.tbHelp.Controls.Add(Me.Label12)
        Me.tbHelp.Controls.Add(Me.txtboxContact)
        Me.tbHelp.Controls.Add(Me.Label11)
        Me.tbHelp.Location = New System.Drawing.Point(4, 22)
        Me.tbHelp.Name = "tbHelp"
        Me.tbHelp.Padding = New System.Windows.Forms.Padding(3)
        Me.tbHelp.Size = New System.Drawing.Size(434, 421)
        Me.tbHelp.TabIndex = 8
        Me.tbHelp.Text = "Help"
        Me.tbHelp.UseVisualStyleBackColor = True
        '
        'lnklblVisit_drameLioWebsite
        '
        Me.lnklblVisit_drameLioWebsite.AutoSize = True
        Me.lnklblVisit_drameLioWebsite.Location = New System.Drawing.Point(91, 255)
        Me.lnklblVisit_drameLioWebsite.Name = "lnklblVisit_drameLioWebsite"
        Me.lnklblVisit_drameLioWebsite.Size = New System.Drawing.Size(87, 13)
        Me.lnklblVisit_drameLioWebsite.TabIndex = 8
        Me.lnklblVisit_drameLioWebsite.TabStop = True
        Me.lnklblVisit_drameLioWebsite.Text = "Visit drameLio website"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(91, 76)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(48, 13)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "Version: "
        '
        'btnOpenManual
        '
        Me.btnOpenManual.Location = New System.Drawing.Point(113, 293)
        Me.btnOpenManual.Name = "btnOpenManual"
        Me.btnOpenManual.Size = New System.Drawing.Size(192, 27)
        Me.btnOpenManual.TabIndex = 6
        Me.btnOpenManual.Text = "Open User Manual"
        Me.btnOpenManual.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(91, 111)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Contact:"
        '
        'txtboxContact
        '
        Me.txtboxContact.Location = New System.Drawing.Point(94, 144)
        Me.txtboxContact.Multiline = True
        Me.txtboxContact.Name = "txtboxContact"
        Me.txtboxContact.Size = New System.Drawing.Size(235, 94)
        Me.txtboxContact.TabIndex = 4
        Me.txtboxContact.Text = "info@schoolbells.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "support@schoolbells.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "www.schoolbells.example"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(91, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "drameLio Copyright 2012" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tbLog
        '
        Me.tbLog.Controls.Add(Me.cmboxLogFileList)
        Me.tbLog.Controls.Add(Me.rdbtnAlarmLog)
        Me.tbLog.Controls.Add(Me.rdbtnControllerLog)
        Me.tbLog.Controls.Add(Me.rdbtnSchedulerLog)
        Me.tbLog.Controls.Add(Me.lstboxLog)
        Me.tbLog.Controls.Add(Me.lblLogType)
        Me.tbLog.Location = New System.Drawing.Point(4, 22)
        Me.tbLog.Name = "tbLog"
        Me.tbLog.Padding = New System.Windows.Forms.Padding(3)
        Me.tbLog.Size = New System.Drawing.Size(434, 421)
        Me.tbLog.TabIndex = 9
        Me.tbLog.Text = "Log"
        Me.tbLog.UseVisualStyleBackColor = True
        '
        'cmboxLogFileList
        '
        Me.cmboxLogFileList.FormattingEnabled = True
        Me.cmboxLogFileList.Location = New System.Drawing.Point(20, 53)
        Me.cmboxLogFileList.Name = "cmboxLogFileList"
        Me.cmboxLogFileList.Size = New System.Drawing.Size(387, 21)
        Me.cmboxLogFileList.TabIndex = 5
        '
        'rdbtnAlarmLog
        '
        Me.rdbtnAlarmLog.AutoSize = True
        Me.rdbtnAlarmLog.Location = New System.Drawing.Point(344, 20)
        Me.rdbtnAlarmLog.Name = "rdbtnAlarmLog"
        Me.rdbtnAlarmLog.Size = New System.Drawing.Size(72, 17)
        Me.rdbtnAlarmLog.TabIndex = 4
        Me.rdbtnAlarmLog.Text = "Alarm Log"
        Me.rdbtnAlarmLog.UseVisualStyleBackColor = True
        '
        'rdbtnControllerLog
        '
        Me.rdbtnControllerLog.AutoSize = True
        Me.rdbtnControllerLog.Location = New System.Drawing.Point(223, 20)
        Me.rdbtnControllerLog.Name = "rdbtnControllerLog"
        Me.rdbtnControllerLog.Size = New System.Drawing.Size(90, 17)
        Me.rdbtnControllerLog.TabIndex = 3
        Me.rdbtnControllerLog.Text = "Controller Log"
        Me.rdbtnControllerLog.UseVisualStyleBackColor = True
        '
        'rdbtnSchedulerLog
        '
        Me.rdbtnSchedulerLog.AutoSize = True
        Me.rdbtnSchedulerLog.Checked = True
        Me.rdbtnSchedulerLog.Location = New System.Drawing.Point(104, 20)
        Me.rdbtnSchedulerLog.Name = "rdbtnSchedulerLog"
        Me.rdbtnSchedulerLog.Size = New System.Drawing.Size(94, 17)
        Me.rdbtnSchedulerLog.TabIndex = 2
        Me.rdbtnSchedulerLog.TabStop = True
        Me.rdbtnSchedulerLog.Text = "Scheduler Log"
        Me.rdbtnSchedulerLog.UseVisualStyleBackColor = True
        '
        'lstboxLog
        '
        Me.lstboxLog.FormattingEnabled = True
        Me.lstboxLog.Location = New System.Drawing.Point(6, 89)
        Me.lstboxLog.Name = "lstboxLog"
        Me.lstboxLog.Size = New System.Drawing.Size(422, 316)
        Me.lstboxLog.TabIndex = 1
        '
        'lblLogType
        '
        Me.lblLogType.AutoSize = True
        Me.lblLogType.Location = New System.Drawing.Point(17, 22)
        Me.lblLogType.Name = "lblLogType"
        Me.lblLogType.Size = New System.Drawing.Size(74, 13)
        Me.lblLogType.TabIndex = 0
        Me.lblLogType.Text = "Log File Type:"
        '
        'tmrApplyTemplateInYear
        '
        Me.tmrApplyTemplateInYear.Interval = 2
        '
        'MyDataGridViewDay
        '
        Me.MyDataGridViewDay.BackgroundColor = System.Drawing.SystemColors.MenuBar
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyDataGridViewDay.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.MyDataGridViewDay.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MyDataGridViewDay.DefaultCellStyle = DataGridViewCellStyle2
        Me.MyDataGridViewDay.Location = New System.Drawing.Point(5, 85)
        Me.MyDataGridViewDay.Name = "MyDataGridViewDay"
        Me.MyDataGridViewDay.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyDataGridViewDay.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.MyDataGridViewDay.RowTemplate.Height = 23
        Me.MyDataGridViewDay.Size = New System.Drawing.Size(340, 322)
        Me.MyDataGridViewDay.TabIndex = 9
        '
        'MyDataGridViewSemester
        '
        Me.MyDataGridViewSemester.BackgroundColor = System.Drawing.SystemColors.MenuBar
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyDataGridViewSemester.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.MyDataGridViewSemester.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MyDataGridViewSemester.DefaultCellStyle = DataGridViewCellStyle5
        Me.MyDataGridViewSemester.Location = New System.Drawing.Point(6, 52)
        Me.MyDataGridViewSemester.Name = "MyDataGridViewSemester"
        Me.MyDataGridViewSemester.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyDataGridViewSemester.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.MyDataGridViewSemester.RowTemplate.Height = 23
        Me.MyDataGridViewSemester.Size = New System.Drawing.Size(422, 363)
        Me.MyDataGridViewSemester.TabIndex = 6
        '
        'MyTemplateDayAndTermDataGridView
        '
        Me.MyTemplateDayAndTermDataGridView.BackgroundColor = System.Drawing.SystemColors.MenuBar
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyTemplateDayAndTermDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.MyTemplateDayAndTermDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MyTemplateDayAndTermDataGridView.DefaultCellStyle = DataGridViewCellStyle8
        Me.MyTemplateDayAndTermDataGridView.Location = New System.Drawing.Point(19, 132)
        Me.MyTemplateDayAndTermDataGridView.Name = "MyTemplateDayAndTermDataGridView"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyTemplateDayAndTermDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.MyTemplateDayAndTermDataGridView.RowTemplate.Height = 23
        Me.MyTemplateDayAndTermDataGridView.Size = New System.Drawing.Size(394, 236)
        Me.MyTemplateDayAndTermDataGridView.TabIndex = 15
        '
        'MyTemplateWeekDataGridView
        '
        Me.MyTemplateWeekDataGridView.BackgroundColor = System.Drawing.SystemColors.MenuBar
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyTemplateWeekDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.MyTemplateWeekDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MyTemplateWeekDataGridView.DefaultCellStyle = DataGridViewCellStyle11
        Me.MyTemplateWeekDataGridView.Location = New System.Drawing.Point(16, 132)
        Me.MyTemplateWeekDataGridView.Name = "MyTemplateWeekDataGridView"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyTemplateWeekDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.MyTemplateWeekDataGridView.RowTemplate.Height = 23
        Me.MyTemplateWeekDataGridView.Size = New System.Drawing.Size(391, 200)
        Me.MyTemplateWeekDataGridView.TabIndex = 9
        '
        'dgvAlarmPattern
        '
        Me.dgvAlarmPattern.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlarmPattern.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvAlarmPattern.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAlarmPattern.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvAlarmPattern.Location = New System.Drawing.Point(9, 85)
        Me.dgvAlarmPattern.Name = "dgvAlarmPattern"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAlarmPattern.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvAlarmPattern.Size = New System.Drawing.Size(176, 105)
        Me.dgvAlarmPattern.TabIndex = 15
        '
        'norbeRen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 535)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.pctboxLogo)
        Me.Controls.Add(Me.lblSchoolName)
        Me.Controls.Add(Me.grpboxDayBellTimetable)
        Me.Controls.Add(Me.pctboxSchedulerCaption)
        Me.Controls.Add(Me.tbTabs)
        Me.Controls.Add(Me.lblLicenseStatement)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(1500, 0)
        Me.MaximizeBox = False
        Me.Name = "norbeRen"
        Me.Text = "drameLio - Scheduler Plus"
        Me.grpboxDayBellTimetable.ResumeLayout(False)
        Me.grpboxDayBellTimetable.PerformLayout()
        CType(Me.nudRingSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctboxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctboxSchedulerCaption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDrills.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.grpboxSchedulingAlarmDrill.ResumeLayout(False)
        Me.grpboxSchedulingAlarmDrill.PerformLayout()
        Me.tbAlarms.ResumeLayout(False)
        Me.tbAlarms.PerformLayout()
        Me.grpboxSetUpAlarm.ResumeLayout(False)
        Me.grpboxSetUpAlarm.PerformLayout()
        CType(Me.nudRingPauseSec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSegmentNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlarmRepeatNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tbSettings.ResumeLayout(False)
        Me.grpboxSchoolYearSettings.ResumeLayout(False)
        Me.grpboxSchoolYearSettings.PerformLayout()
        Me.grpboxSystemSettings.ResumeLayout(False)
        Me.grpboxSystemSettings.PerformLayout()
        Me.grpboxRelayPortAndAlarmDevice.ResumeLayout(False)
        Me.grpboxRelayPortAndAlarmDevice.PerformLayout()
        Me.tbTemplate.ResumeLayout(False)
        Me.tbTemplate.PerformLayout()
        Me.tpYear.ResumeLayout(False)
        Me.grpboxTheSchoolYear.ResumeLayout(False)
        Me.grpboxTheSchoolYear.PerformLayout()
        Me.grpTemplateOptions.ResumeLayout(False)
        Me.grpTemplateOptions.PerformLayout()
        Me.tbCalendar.ResumeLayout(False)
        Me.tbCalendar.PerformLayout()
        Me.tbSemester.ResumeLayout(False)
        Me.tbSemester.PerformLayout()
        Me.tbTabs.ResumeLayout(False)
        Me.tbHelp.ResumeLayout(False)
        Me.tbHelp.PerformLayout()
        Me.tbLog.ResumeLayout(False)
        Me.tbLog.PerformLayout()
        CType(Me.MyDataGridViewDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyDataGridViewSemester, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyTemplateDayAndTermDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyTemplateWeekDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAlarmPattern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
