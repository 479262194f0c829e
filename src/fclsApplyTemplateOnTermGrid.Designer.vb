<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsApplyTemplateOnTermGrid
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
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.cmboxName = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtboxTarget = New System.Windows.Forms.TextBox()
        Me.rdbtnDay = New System.Windows.Forms.RadioButton()
        Me.rdbtnWeek = New System.Windows.Forms.RadioButton()
        Me.rdbtnTerm = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(12, 23)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(34, 13)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Type:"
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.Location = New System.Drawing.Point(12, 64)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(38, 13)
        Me.lblTemplate.TabIndex = 2
        Me.lblTemplate.Text = "Name:"
        '
        'cmboxName
        '
        Me.cmboxName.FormattingEnabled = True
        Me.cmboxName.Location = New System.Drawing.Point(53, 61)
        Me.cmboxName.Name = "cmboxName"
        Me.cmboxName.Size = New System.Drawing.Size(202, 21)
        Me.cmboxName.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(77, 139)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(180, 139)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 5
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(12, 103)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 6
        Me.lblTo.Text = "To:"
        '
        'txtboxTarget
        '
        Me.txtboxTarget.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxTarget.Location = New System.Drawing.Point(53, 100)
        Me.txtboxTarget.Name = "txtboxTarget"
        Me.txtboxTarget.ReadOnly = True
        Me.txtboxTarget.Size = New System.Drawing.Size(202, 20)
        Me.txtboxTarget.TabIndex = 7
        '
        'rdbtnDay
        '
        Me.rdbtnDay.AutoSize = True
        Me.rdbtnDay.Location = New System.Drawing.Point(63, 21)
        Me.rdbtnDay.Name = "rdbtnDay"
        Me.rdbtnDay.Size = New System.Drawing.Size(44, 17)
        Me.rdbtnDay.TabIndex = 8
        Me.rdbtnDay.Text = "Day"
        Me.rdbtnDay.UseVisualStyleBackColor = True
        '
        'rdbtnWeek
        '
        Me.rdbtnWeek.AutoSize = True
        Me.rdbtnWeek.Location = New System.Drawing.Point(132, 21)
        Me.rdbtnWeek.Name = "rdbtnWeek"
        Me.rdbtnWeek.Size = New System.Drawing.Size(54, 17)
        Me.rdbtnWeek.TabIndex = 9
        Me.rdbtnWeek.Text = "Week"
        Me.rdbtnWeek.UseVisualStyleBackColor = True
        '
        'rdbtnTerm
        '
        Me.rdbtnTerm.AutoSize = True
        Me.rdbtnTerm.Location = New System.Drawing.Point(206, 21)
        Me.rdbtnTerm.Name = "rdbtnTerm"
        Me.rdbtnTerm.Size = New System.Drawing.Size(49, 17)
        Me.rdbtnTerm.TabIndex = 10
        Me.rdbtnTerm.Text = "Term"
        Me.rdbtnTerm.UseVisualStyleBackColor = True
        '
        'fclsApplyTemplateOnTermGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(270, 177)
        Me.Controls.Add(Me.rdbtnTerm)
        Me.Controls.Add(Me.rdbtnWeek)
        Me.Controls.Add(Me.rdbtnDay)
        Me.Controls.Add(Me.txtboxTarget)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cmboxName)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.lblType)
        Me.Name = "fclsApplyTemplateOnTermGrid"
        Me.Text = "Apply Template in Term"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents cmboxName As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtboxTarget As System.Windows.Forms.TextBox
    Friend WithEvents rdbtnDay As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtnTerm As System.Windows.Forms.RadioButton
End Class
