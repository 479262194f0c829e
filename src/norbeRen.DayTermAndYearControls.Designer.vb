Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    Friend WithEvents grpboxDayBellTimetable As System.Windows.Forms.GroupBox
    Friend WithEvents btnDaySave As System.Windows.Forms.Button
    Friend WithEvents btnDayDelete As System.Windows.Forms.Button
    Friend WithEvents btnDayUndo As System.Windows.Forms.Button
    Friend WithEvents pctboxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents MyDataGridViewDay As Global.norbeRen.MyDataGridView.MyDataGridView
    Friend WithEvents BellNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents AutoClosingTimer As System.Windows.Forms.Timer
    Friend WithEvents btnDayRightArrow As System.Windows.Forms.Button
    Friend WithEvents btnDayLeftArrow As System.Windows.Forms.Button
    Friend WithEvents cmboxBellTitle As System.Windows.Forms.ComboBox
    Friend WithEvents dtpBellStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnDayCancel As System.Windows.Forms.Button
    Friend WithEvents pctboxSchedulerCaption As System.Windows.Forms.PictureBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents txtboxDate As System.Windows.Forms.TextBox
    Friend WithEvents txtboxTime As System.Windows.Forms.TextBox
    Friend WithEvents DigitalTimer As System.Windows.Forms.Timer
    Friend WithEvents txtboxDay As System.Windows.Forms.TextBox
    Friend WithEvents lblBellDateName As System.Windows.Forms.Label
    Friend WithEvents lblLicenseStatement As System.Windows.Forms.Label
    Friend WithEvents lblSchoolName As System.Windows.Forms.Label
    Friend WithEvents nudRingSeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents OpenAudioFileDialogbox As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbTabs As System.Windows.Forms.TabControl
    Friend WithEvents tbSemester As System.Windows.Forms.TabPage
    Friend WithEvents lblTerm As System.Windows.Forms.Label
    Friend WithEvents btnTermRightArrow As System.Windows.Forms.Button
    Friend WithEvents btnTermLeftArrow As System.Windows.Forms.Button
    Friend WithEvents txtboxTerm As System.Windows.Forms.TextBox
    Friend WithEvents btnThisOrNextYear As System.Windows.Forms.Button
    Friend WithEvents MyDataGridViewSemester As Global.norbeRen.MyDataGridView.MyDataGridView
    Friend WithEvents tbCalendar As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNextYear As System.Windows.Forms.Button
    Friend WithEvents btnThisYear As System.Windows.Forms.Button
    Friend WithEvents btnThisMonth As System.Windows.Forms.Button
    Friend WithEvents MonthCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents tpYear As System.Windows.Forms.TabPage
    Friend WithEvents grpboxTheSchoolYear As System.Windows.Forms.GroupBox
    Friend WithEvents txtTemplatedTerms As System.Windows.Forms.TextBox
    Friend WithEvents lblTemplatedTermsAppliedDate As System.Windows.Forms.Label
    Friend WithEvents txtTemplateApplied As System.Windows.Forms.TextBox
    Friend WithEvents txtDefinedTerms As System.Windows.Forms.TextBox
    Friend WithEvents grpTemplateOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lstboxYearTemplateList As System.Windows.Forms.ListBox
    Friend WithEvents btnApplyYearTemplate As System.Windows.Forms.Button
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblSelectTemplete As System.Windows.Forms.Label
    Friend WithEvents rdbtnTemplateDay As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnTemplateWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnNextYear As System.Windows.Forms.RadioButton
    Friend WithEvents lblTemplateApplied As System.Windows.Forms.Label
    Friend WithEvents rdbtnThisYear As System.Windows.Forms.RadioButton
    Friend WithEvents lblTermsDefinedInYear As System.Windows.Forms.Label
    Friend WithEvents tbTemplate As System.Windows.Forms.TabPage
    Friend WithEvents rdbtnTerm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnDay As System.Windows.Forms.RadioButton

#End Region


End Class
