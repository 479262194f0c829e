<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsSetupSchoolTermsAndHolidays
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.rdbtnNextSchoolYear = New System.Windows.Forms.RadioButton
    Me.rdbtnThisSchoolYear = New System.Windows.Forms.RadioButton
    Me.btnUndoTermDeletion = New System.Windows.Forms.Button
    Me.grpboxSemesterSettings = New System.Windows.Forms.GroupBox
    Me.btnCancelTermChanges = New System.Windows.Forms.Button
    Me.lblSchoolYear = New System.Windows.Forms.Label
    Me.dgvTermGridData = New Global.norbeRen.MyDataGridView.MyDataGridView
    Me.btnDeleteTerm = New System.Windows.Forms.Button
    Me.btnSaveTerms = New System.Windows.Forms.Button
    Me.btnSetOneTerm = New System.Windows.Forms.Button
    Me.dtPickerTermEndDate = New System.Windows.Forms.DateTimePicker
    Me.dtPickerTermStartDate = New System.Windows.Forms.DateTimePicker
    Me.lblEndDate = New System.Windows.Forms.Label
    Me.lblTermStartDate = New System.Windows.Forms.Label
    Me.cmboxTermNumberList = New System.Windows.Forms.ComboBox
    Me.lblTermNumber = New System.Windows.Forms.Label
    Me.grpboxInSemesterHolidaySettings = New System.Windows.Forms.GroupBox
    Me.rdbtnHolidayEveryYear = New System.Windows.Forms.RadioButton
    Me.rdbtnHolidayNextYear = New System.Windows.Forms.RadioButton
    Me.rdbtnHolidayThisYear = New System.Windows.Forms.RadioButton
    Me.lblHoidayYear = New System.Windows.Forms.Label
    Me.dgvHolidayGridData = New Global.norbeRen.MyDataGridView.MyDataGridView
    Me.txtboxHolidayName = New System.Windows.Forms.TextBox
    Me.btnCancelHolidayDeletion = New System.Windows.Forms.Button
    Me.lblHolidayDate = New System.Windows.Forms.Label
    Me.dtpckrHolidayDate = New System.Windows.Forms.DateTimePicker
    Me.btnSaveHolidays = New System.Windows.Forms.Button
    Me.btnDeleteHoliday = New System.Windows.Forms.Button
    Me.btnUndoOneHolidayChange = New System.Windows.Forms.Button
    Me.btnSetOneHoliday = New System.Windows.Forms.Button
    Me.lblHolidayName = New System.Windows.Forms.Label
    Me.grpboxSemesterSettings.SuspendLayout()
    CType(Me.dgvTermGridData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpboxInSemesterHolidaySettings.SuspendLayout()
    CType(Me.dgvHolidayGridData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'rdbtnNextSchoolYear
    '
    Me.rdbtnNextSchoolYear.AutoSize = True
    Me.rdbtnNextSchoolYear.Location = New System.Drawing.Point(188, 31)
    Me.rdbtnNextSchoolYear.Name = "rdbtnNextSchoolYear"
    Me.rdbtnNextSchoolYear.Size = New System.Drawing.Size(108, 17)
    Me.rdbtnNextSchoolYear.TabIndex = 1
    Me.rdbtnNextSchoolYear.TabStop = True
    Me.rdbtnNextSchoolYear.Text = "Next School Year"
    Me.rdbtnNextSchoolYear.UseVisualStyleBackColor = True
    '
    'rdbtnThisSchoolYear
    '
    Me.rdbtnThisSchoolYear.AutoSize = True
    Me.rdbtnThisSchoolYear.Checked = True
    Me.rdbtnThisSchoolYear.Location = New System.Drawing.Point(13, 31)
    Me.rdbtnThisSchoolYear.Name = "rdbtnThisSchoolYear"
    Me.rdbtnThisSchoolYear.Size = New System.Drawing.Size(106, 17)
    Me.rdbtnThisSchoolYear.TabIndex = 0
    Me.rdbtnThisSchoolYear.TabStop = True
    Me.rdbtnThisSchoolYear.Text = "This School Year"
    Me.rdbtnThisSchoolYear.UseVisualStyleBackColor = True
    '
    'btnUndoTermDeletion
    '
    Me.btnUndoTermDeletion.Location = New System.Drawing.Point(91, 345)
    Me.btnUndoTermDeletion.Name = "btnUndoTermDeletion"
    Me.btnUndoTermDeletion.Size = New System.Drawing.Size(56, 23)
    Me.btnUndoTermDeletion.TabIndex = 2
    Me.btnUndoTermDeletion.Text = "Undo"
    Me.btnUndoTermDeletion.UseVisualStyleBackColor = True
    '
    'grpboxSemesterSettings
    '
    Me.grpboxSemesterSettings.Controls.Add(Me.btnCancelTermChanges)
    Me.grpboxSemesterSettings.Controls.Add(Me.lblSchoolYear)
    Me.grpboxSemesterSettings.Controls.Add(Me.dgvTermGridData)
    Me.grpboxSemesterSettings.Controls.Add(Me.btnDeleteTerm)
    Me.grpboxSemesterSettings.Controls.Add(Me.rdbtnThisSchoolYear)
    Me.grpboxSemesterSettings.Controls.Add(Me.rdbtnNextSchoolYear)
    Me.grpboxSemesterSettings.Controls.Add(Me.btnSaveTerms)
    Me.grpboxSemesterSettings.Controls.Add(Me.btnSetOneTerm)
    Me.grpboxSemesterSettings.Controls.Add(Me.dtPickerTermEndDate)
    Me.grpboxSemesterSettings.Controls.Add(Me.btnUndoTermDeletion)
    Me.grpboxSemesterSettings.Controls.Add(Me.dtPickerTermStartDate)
    Me.grpboxSemesterSettings.Controls.Add(Me.lblEndDate)
    Me.grpboxSemesterSettings.Controls.Add(Me.lblTermStartDate)
    Me.grpboxSemesterSettings.Controls.Add(Me.cmboxTermNumberList)
    Me.grpboxSemesterSettings.Controls.Add(Me.lblTermNumber)
    Me.grpboxSemesterSettings.Location = New System.Drawing.Point(15, 12)
    Me.grpboxSemesterSettings.Name = "grpboxSemesterSettings"
    Me.grpboxSemesterSettings.Size = New System.Drawing.Size(324, 385)
    Me.grpboxSemesterSettings.TabIndex = 6
    Me.grpboxSemesterSettings.TabStop = False
    Me.grpboxSemesterSettings.Text = "Term Settings"
    '
    'btnCancelTermChanges
    '
    Me.btnCancelTermChanges.Location = New System.Drawing.Point(167, 345)
    Me.btnCancelTermChanges.Name = "btnCancelTermChanges"
    Me.btnCancelTermChanges.Size = New System.Drawing.Size(62, 22)
    Me.btnCancelTermChanges.TabIndex = 18
    Me.btnCancelTermChanges.Text = "Cancel"
    Me.btnCancelTermChanges.UseVisualStyleBackColor = True
    '
    'lblSchoolYear
    '
    Me.lblSchoolYear.AutoSize = True
    Me.lblSchoolYear.Location = New System.Drawing.Point(230, 68)
    Me.lblSchoolYear.Name = "lblSchoolYear"
    Me.lblSchoolYear.Size = New System.Drawing.Size(76, 13)
    Me.lblSchoolYear.TabIndex = 17
    Me.lblSchoolYear.Text = "in School Year"
    '
    'dgvTermGridData
    '
    Me.dgvTermGridData.BackgroundColor = System.Drawing.SystemColors.MenuBar
    Me.dgvTermGridData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvTermGridData.Location = New System.Drawing.Point(13, 189)
    Me.dgvTermGridData.Name = "dgvTermGridData"
    Me.dgvTermGridData.ReadOnly = True
    Me.dgvTermGridData.RowTemplate.Height = 23
    Me.dgvTermGridData.Size = New System.Drawing.Size(295, 134)
    Me.dgvTermGridData.TabIndex = 16
    '
    'btnDeleteTerm
    '
    Me.btnDeleteTerm.Location = New System.Drawing.Point(13, 345)
    Me.btnDeleteTerm.Name = "btnDeleteTerm"
    Me.btnDeleteTerm.Size = New System.Drawing.Size(57, 23)
    Me.btnDeleteTerm.TabIndex = 15
    Me.btnDeleteTerm.Text = "Delete"
    Me.btnDeleteTerm.UseVisualStyleBackColor = True
    '
    'btnSaveTerms
    '
    Me.btnSaveTerms.Location = New System.Drawing.Point(246, 345)
    Me.btnSaveTerms.Name = "btnSaveTerms"
    Me.btnSaveTerms.Size = New System.Drawing.Size(62, 23)
    Me.btnSaveTerms.TabIndex = 10
    Me.btnSaveTerms.Text = "Save"
    Me.btnSaveTerms.UseVisualStyleBackColor = True
    '
    'btnSetOneTerm
    '
    Me.btnSetOneTerm.Location = New System.Drawing.Point(232, 143)
    Me.btnSetOneTerm.Name = "btnSetOneTerm"
    Me.btnSetOneTerm.Size = New System.Drawing.Size(75, 23)
    Me.btnSetOneTerm.TabIndex = 12
    Me.btnSetOneTerm.Text = "OK"
    Me.btnSetOneTerm.UseVisualStyleBackColor = True
    '
    'dtPickerTermEndDate
    '
    Me.dtPickerTermEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtPickerTermEndDate.Location = New System.Drawing.Point(91, 141)
    Me.dtPickerTermEndDate.Name = "dtPickerTermEndDate"
    Me.dtPickerTermEndDate.Size = New System.Drawing.Size(120, 20)
    Me.dtPickerTermEndDate.TabIndex = 11
    '
    'dtPickerTermStartDate
    '
    Me.dtPickerTermStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtPickerTermStartDate.Location = New System.Drawing.Point(91, 104)
    Me.dtPickerTermStartDate.Name = "dtPickerTermStartDate"
    Me.dtPickerTermStartDate.Size = New System.Drawing.Size(120, 20)
    Me.dtPickerTermStartDate.TabIndex = 10
    '
    'lblEndDate
    '
    Me.lblEndDate.AutoSize = True
    Me.lblEndDate.Location = New System.Drawing.Point(11, 147)
    Me.lblEndDate.Name = "lblEndDate"
    Me.lblEndDate.Size = New System.Drawing.Size(55, 13)
    Me.lblEndDate.TabIndex = 9
    Me.lblEndDate.Text = "End Date:"
    '
    'lblTermStartDate
    '
    Me.lblTermStartDate.AutoSize = True
    Me.lblTermStartDate.Location = New System.Drawing.Point(11, 111)
    Me.lblTermStartDate.Name = "lblTermStartDate"
    Me.lblTermStartDate.Size = New System.Drawing.Size(58, 13)
    Me.lblTermStartDate.TabIndex = 8
    Me.lblTermStartDate.Text = "Start Date:"
    '
    'cmboxTermNumberList
    '
    Me.cmboxTermNumberList.BackColor = System.Drawing.SystemColors.Window
    Me.cmboxTermNumberList.FormattingEnabled = True
    Me.cmboxTermNumberList.Location = New System.Drawing.Point(91, 65)
    Me.cmboxTermNumberList.Name = "cmboxTermNumberList"
    Me.cmboxTermNumberList.Size = New System.Drawing.Size(120, 21)
    Me.cmboxTermNumberList.TabIndex = 7
    '
    'lblTermNumber
    '
    Me.lblTermNumber.AutoSize = True
    Me.lblTermNumber.Location = New System.Drawing.Point(11, 68)
    Me.lblTermNumber.Name = "lblTermNumber"
    Me.lblTermNumber.Size = New System.Drawing.Size(74, 13)
    Me.lblTermNumber.TabIndex = 2
    Me.lblTermNumber.Text = "Term Number:"
    '
    'grpboxInSemesterHolidaySettings
    '
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.rdbtnHolidayEveryYear)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.rdbtnHolidayNextYear)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.rdbtnHolidayThisYear)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.lblHoidayYear)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.dgvHolidayGridData)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.txtboxHolidayName)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.btnCancelHolidayDeletion)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.lblHolidayDate)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.dtpckrHolidayDate)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.btnSaveHolidays)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.btnDeleteHoliday)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.btnUndoOneHolidayChange)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.btnSetOneHoliday)
    Me.grpboxInSemesterHolidaySettings.Controls.Add(Me.lblHolidayName)
    Me.grpboxInSemesterHolidaySettings.Location = New System.Drawing.Point(355, 12)
    Me.grpboxInSemesterHolidaySettings.Name = "grpboxInSemesterHolidaySettings"
    Me.grpboxInSemesterHolidaySettings.Size = New System.Drawing.Size(336, 385)
    Me.grpboxInSemesterHolidaySettings.TabIndex = 8
    Me.grpboxInSemesterHolidaySettings.TabStop = False
    Me.grpboxInSemesterHolidaySettings.Text = "In-Term Holiday Settings"
    '
    'rdbtnHolidayEveryYear
    '
    Me.rdbtnHolidayEveryYear.AutoSize = True
    Me.rdbtnHolidayEveryYear.Location = New System.Drawing.Point(241, 31)
    Me.rdbtnHolidayEveryYear.Name = "rdbtnHolidayEveryYear"
    Me.rdbtnHolidayEveryYear.Size = New System.Drawing.Size(77, 17)
    Me.rdbtnHolidayEveryYear.TabIndex = 32
    Me.rdbtnHolidayEveryYear.Text = "Every Year"
    Me.rdbtnHolidayEveryYear.UseVisualStyleBackColor = True
    '
    'rdbtnHolidayNextYear
    '
    Me.rdbtnHolidayNextYear.AutoSize = True
    Me.rdbtnHolidayNextYear.Location = New System.Drawing.Point(132, 31)
    Me.rdbtnHolidayNextYear.Name = "rdbtnHolidayNextYear"
    Me.rdbtnHolidayNextYear.Size = New System.Drawing.Size(72, 17)
    Me.rdbtnHolidayNextYear.TabIndex = 31
    Me.rdbtnHolidayNextYear.Text = "Next Year"
    Me.rdbtnHolidayNextYear.UseVisualStyleBackColor = True
    '
    'rdbtnHolidayThisYear
    '
    Me.rdbtnHolidayThisYear.AutoSize = True
    Me.rdbtnHolidayThisYear.Checked = True
    Me.rdbtnHolidayThisYear.Location = New System.Drawing.Point(13, 31)
    Me.rdbtnHolidayThisYear.Name = "rdbtnHolidayThisYear"
    Me.rdbtnHolidayThisYear.Size = New System.Drawing.Size(70, 17)
    Me.rdbtnHolidayThisYear.TabIndex = 30
    Me.rdbtnHolidayThisYear.TabStop = True
    Me.rdbtnHolidayThisYear.Text = "This Year"
    Me.rdbtnHolidayThisYear.UseVisualStyleBackColor = True
    '
    'lblHoidayYear
    '
    Me.lblHoidayYear.AutoSize = True
    Me.lblHoidayYear.Location = New System.Drawing.Point(249, 68)
    Me.lblHoidayYear.Name = "lblHoidayYear"
    Me.lblHoidayYear.Size = New System.Drawing.Size(38, 13)
    Me.lblHoidayYear.TabIndex = 29
    Me.lblHoidayYear.Text = "in year"
    '
    'dgvHolidayGridData
    '
    Me.dgvHolidayGridData.BackgroundColor = System.Drawing.SystemColors.MenuBar
    Me.dgvHolidayGridData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvHolidayGridData.Location = New System.Drawing.Point(13, 189)
    Me.dgvHolidayGridData.Name = "dgvHolidayGridData"
    Me.dgvHolidayGridData.RowTemplate.Height = 23
    Me.dgvHolidayGridData.Size = New System.Drawing.Size(311, 134)
    Me.dgvHolidayGridData.TabIndex = 28
    '
    'txtboxHolidayName
    '
    Me.txtboxHolidayName.Location = New System.Drawing.Point(105, 65)
    Me.txtboxHolidayName.Name = "txtboxHolidayName"
    Me.txtboxHolidayName.Size = New System.Drawing.Size(138, 20)
    Me.txtboxHolidayName.TabIndex = 27
    '
    'btnCancelHolidayDeletion
    '
    Me.btnCancelHolidayDeletion.Location = New System.Drawing.Point(148, 345)
    Me.btnCancelHolidayDeletion.Name = "btnCancelHolidayDeletion"
    Me.btnCancelHolidayDeletion.Size = New System.Drawing.Size(75, 23)
    Me.btnCancelHolidayDeletion.TabIndex = 26
    Me.btnCancelHolidayDeletion.Text = "Cancel"
    Me.btnCancelHolidayDeletion.UseVisualStyleBackColor = True
    '
    'lblHolidayDate
    '
    Me.lblHolidayDate.AutoSize = True
    Me.lblHolidayDate.Location = New System.Drawing.Point(12, 106)
    Me.lblHolidayDate.Name = "lblHolidayDate"
    Me.lblHolidayDate.Size = New System.Drawing.Size(71, 13)
    Me.lblHolidayDate.TabIndex = 25
    Me.lblHolidayDate.Text = "Holiday Date:"
    '
    'dtpckrHolidayDate
    '
    Me.dtpckrHolidayDate.Location = New System.Drawing.Point(105, 104)
    Me.dtpckrHolidayDate.Name = "dtpckrHolidayDate"
    Me.dtpckrHolidayDate.Size = New System.Drawing.Size(216, 20)
    Me.dtpckrHolidayDate.TabIndex = 24
    '
    'btnSaveHolidays
    '
    Me.btnSaveHolidays.Location = New System.Drawing.Point(249, 345)
    Me.btnSaveHolidays.Name = "btnSaveHolidays"
    Me.btnSaveHolidays.Size = New System.Drawing.Size(75, 23)
    Me.btnSaveHolidays.TabIndex = 20
    Me.btnSaveHolidays.Text = "Save"
    Me.btnSaveHolidays.UseVisualStyleBackColor = True
    '
    'btnDeleteHoliday
    '
    Me.btnDeleteHoliday.Location = New System.Drawing.Point(41, 345)
    Me.btnDeleteHoliday.Name = "btnDeleteHoliday"
    Me.btnDeleteHoliday.Size = New System.Drawing.Size(75, 23)
    Me.btnDeleteHoliday.TabIndex = 19
    Me.btnDeleteHoliday.Text = "Delete"
    Me.btnDeleteHoliday.UseVisualStyleBackColor = True
    '
    'btnUndoOneHolidayChange
    '
    Me.btnUndoOneHolidayChange.Location = New System.Drawing.Point(148, 143)
    Me.btnUndoOneHolidayChange.Name = "btnUndoOneHolidayChange"
    Me.btnUndoOneHolidayChange.Size = New System.Drawing.Size(75, 23)
    Me.btnUndoOneHolidayChange.TabIndex = 16
    Me.btnUndoOneHolidayChange.Text = "Undo"
    Me.btnUndoOneHolidayChange.UseVisualStyleBackColor = True
    '
    'btnSetOneHoliday
    '
    Me.btnSetOneHoliday.Location = New System.Drawing.Point(249, 143)
    Me.btnSetOneHoliday.Name = "btnSetOneHoliday"
    Me.btnSetOneHoliday.Size = New System.Drawing.Size(75, 23)
    Me.btnSetOneHoliday.TabIndex = 15
    Me.btnSetOneHoliday.Text = "OK"
    Me.btnSetOneHoliday.UseVisualStyleBackColor = True
    '
    'lblHolidayName
    '
    Me.lblHolidayName.AutoSize = True
    Me.lblHolidayName.Location = New System.Drawing.Point(10, 68)
    Me.lblHolidayName.Name = "lblHolidayName"
    Me.lblHolidayName.Size = New System.Drawing.Size(79, 13)
    Me.lblHolidayName.TabIndex = 1
    Me.lblHolidayName.Text = "Holiday Name: "
    '
    'fclsSetupSchoolTermsAndHolidays
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(707, 412)
    Me.Controls.Add(Me.grpboxInSemesterHolidaySettings)
    Me.Controls.Add(Me.grpboxSemesterSettings)
    Me.Name = "fclsSetupSchoolTermsAndHolidays"
    Me.Text = "Set up School Terms & Holidays"
    Me.grpboxSemesterSettings.ResumeLayout(False)
    Me.grpboxSemesterSettings.PerformLayout()
    CType(Me.dgvTermGridData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpboxInSemesterHolidaySettings.ResumeLayout(False)
    Me.grpboxInSemesterHolidaySettings.PerformLayout()
    CType(Me.dgvHolidayGridData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents btnUndoTermDeletion As System.Windows.Forms.Button
  Friend WithEvents grpboxSemesterSettings As System.Windows.Forms.GroupBox
  Friend WithEvents lblTermNumber As System.Windows.Forms.Label
  Friend WithEvents rdbtnNextSchoolYear As System.Windows.Forms.RadioButton
  Friend WithEvents rdbtnThisSchoolYear As System.Windows.Forms.RadioButton
  Friend WithEvents grpboxInSemesterHolidaySettings As System.Windows.Forms.GroupBox
  Friend WithEvents dtPickerTermEndDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents dtPickerTermStartDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents lblEndDate As System.Windows.Forms.Label
  Friend WithEvents lblTermStartDate As System.Windows.Forms.Label
  Friend WithEvents cmboxTermNumberList As System.Windows.Forms.ComboBox
  Friend WithEvents lblHolidayName As System.Windows.Forms.Label
  Friend WithEvents btnUndoOneHolidayChange As System.Windows.Forms.Button
  Friend WithEvents btnSetOneHoliday As System.Windows.Forms.Button
  Friend WithEvents btnSetOneTerm As System.Windows.Forms.Button
  Friend WithEvents btnSaveTerms As System.Windows.Forms.Button
  Friend WithEvents btnSaveHolidays As System.Windows.Forms.Button
  Friend WithEvents btnDeleteHoliday As System.Windows.Forms.Button
  Friend WithEvents lblHolidayDate As System.Windows.Forms.Label
  Friend WithEvents dtpckrHolidayDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents btnCancelHolidayDeletion As System.Windows.Forms.Button
  Friend WithEvents txtboxHolidayName As System.Windows.Forms.TextBox
  Friend WithEvents dgvHolidayGridData As Global.norbeRen.MyDataGridView.MyDataGridView
  Friend WithEvents btnDeleteTerm As System.Windows.Forms.Button
  Friend WithEvents dgvTermGridData As Global.norbeRen.MyDataGridView.MyDataGridView
  Friend WithEvents lblHoidayYear As System.Windows.Forms.Label
  Friend WithEvents lblSchoolYear As System.Windows.Forms.Label
  Friend WithEvents rdbtnHolidayThisYear As System.Windows.Forms.RadioButton
  Friend WithEvents rdbtnHolidayEveryYear As System.Windows.Forms.RadioButton
  Friend WithEvents rdbtnHolidayNextYear As System.Windows.Forms.RadioButton
  Friend WithEvents btnCancelTermChanges As System.Windows.Forms.Button
End Class
