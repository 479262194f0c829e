<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsSpecialEvent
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.dtpBellStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblBellNum = New System.Windows.Forms.Label()
        Me.nudBellNum = New System.Windows.Forms.NumericUpDown()
        Me.lblRingSec = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.txtboxEndTime = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtboxID = New System.Windows.Forms.TextBox()
        Me.txtboxTitle = New System.Windows.Forms.TextBox()
        Me.nudRingLength = New System.Windows.Forms.NumericUpDown()
        Me.nudIntervalMin = New System.Windows.Forms.NumericUpDown()
        CType(Me.nudBellNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRingLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIntervalMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 22)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(248, 168)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(79, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(162, 168)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(12, 137)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(41, 13)
        Me.lblStart.TabIndex = 14
        Me.lblStart.Text = "Start at"
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(169, 61)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(67, 13)
        Me.lblInterval.TabIndex = 15
        Me.lblInterval.Text = "Interval (min)"
        '
        'dtpBellStartTime
        '
        Me.dtpBellStartTime.Location = New System.Drawing.Point(64, 132)
        Me.dtpBellStartTime.Name = "dtpBellStartTime"
        Me.dtpBellStartTime.Size = New System.Drawing.Size(82, 20)
        Me.dtpBellStartTime.TabIndex = 16
        '
        'lblBellNum
        '
        Me.lblBellNum.AutoSize = True
        Me.lblBellNum.Location = New System.Drawing.Point(12, 94)
        Me.lblBellNum.Name = "lblBellNum"
        Me.lblBellNum.Size = New System.Drawing.Size(44, 13)
        Me.lblBellNum.TabIndex = 18
        Me.lblBellNum.Text = "Bell No."
        '
        'nudBellNum
        '
        Me.nudBellNum.Location = New System.Drawing.Point(67, 92)
        Me.nudBellNum.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudBellNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBellNum.Name = "nudBellNum"
        Me.nudBellNum.Size = New System.Drawing.Size(79, 20)
        Me.nudBellNum.TabIndex = 19
        Me.nudBellNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRingSec
        '
        Me.lblRingSec.AutoSize = True
        Me.lblRingSec.Location = New System.Drawing.Point(169, 94)
        Me.lblRingSec.Name = "lblRingSec"
        Me.lblRingSec.Size = New System.Drawing.Size(55, 13)
        Me.lblRingSec.TabIndex = 20
        Me.lblRingSec.Text = "Ring (sec)"
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(169, 137)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(38, 13)
        Me.lblEnd.TabIndex = 22
        Me.lblEnd.Text = "End at"
        '
        'txtboxEndTime
        '
        Me.txtboxEndTime.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxEndTime.Location = New System.Drawing.Point(248, 132)
        Me.txtboxEndTime.Name = "txtboxEndTime"
        Me.txtboxEndTime.ReadOnly = True
        Me.txtboxEndTime.Size = New System.Drawing.Size(82, 20)
        Me.txtboxEndTime.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Event ID"
        '
        'txtboxID
        '
        Me.txtboxID.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxID.Location = New System.Drawing.Point(67, 58)
        Me.txtboxID.Name = "txtboxID"
        Me.txtboxID.ReadOnly = True
        Me.txtboxID.Size = New System.Drawing.Size(79, 20)
        Me.txtboxID.TabIndex = 25
        '
        'txtboxTitle
        '
        Me.txtboxTitle.Location = New System.Drawing.Point(67, 19)
        Me.txtboxTitle.Name = "txtboxTitle"
        Me.txtboxTitle.Size = New System.Drawing.Size(263, 20)
        Me.txtboxTitle.TabIndex = 1
        '
        'nudRingLength
        '
        Me.nudRingLength.Location = New System.Drawing.Point(248, 92)
        Me.nudRingLength.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudRingLength.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudRingLength.Name = "nudRingLength"
        Me.nudRingLength.Size = New System.Drawing.Size(82, 20)
        Me.nudRingLength.TabIndex = 27
        Me.nudRingLength.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudIntervalMin
        '
        Me.nudIntervalMin.Location = New System.Drawing.Point(248, 59)
        Me.nudIntervalMin.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudIntervalMin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIntervalMin.Name = "nudIntervalMin"
        Me.nudIntervalMin.Size = New System.Drawing.Size(82, 20)
        Me.nudIntervalMin.TabIndex = 28
        Me.nudIntervalMin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'fclsSpecialEvent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(343, 207)
        Me.Controls.Add(Me.nudIntervalMin)
        Me.Controls.Add(Me.nudRingLength)
        Me.Controls.Add(Me.txtboxTitle)
        Me.Controls.Add(Me.txtboxID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtboxEndTime)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblRingSec)
        Me.Controls.Add(Me.nudBellNum)
        Me.Controls.Add(Me.lblBellNum)
        Me.Controls.Add(Me.dtpBellStartTime)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblName)
        Me.Name = "fclsSpecialEvent"
        Me.Text = "Set up a Special Event"
        CType(Me.nudBellNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRingLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIntervalMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents dtpBellStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblBellNum As System.Windows.Forms.Label
    Friend WithEvents nudBellNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRingSec As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents txtboxEndTime As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtboxID As System.Windows.Forms.TextBox
    Friend WithEvents txtboxTitle As System.Windows.Forms.TextBox
    Friend WithEvents nudRingLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIntervalMin As System.Windows.Forms.NumericUpDown
End Class
