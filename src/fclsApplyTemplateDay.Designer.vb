<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsApplyTemplateDay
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
        Me.lblApplyTo = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmboxNameList = New System.Windows.Forms.ComboBox()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblApplyTo
        '
        Me.lblApplyTo.AutoSize = True
        Me.lblApplyTo.Location = New System.Drawing.Point(12, 85)
        Me.lblApplyTo.Name = "lblApplyTo"
        Me.lblApplyTo.Size = New System.Drawing.Size(51, 13)
        Me.lblApplyTo.TabIndex = 2
        Me.lblApplyTo.Text = "Apply to: "
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(91, 118)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(205, 118)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cmboxNameList
        '
        Me.cmboxNameList.FormattingEnabled = True
        Me.cmboxNameList.Location = New System.Drawing.Point(15, 47)
        Me.cmboxNameList.Name = "cmboxNameList"
        Me.cmboxNameList.Size = New System.Drawing.Size(265, 21)
        Me.cmboxNameList.TabIndex = 8
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.Location = New System.Drawing.Point(12, 19)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(154, 13)
        Me.lblSelect.TabIndex = 9
        Me.lblSelect.Text = "Please select a template name:"
        '
        'fclsApplyTemplateDaySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 153)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.cmboxNameList)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblApplyTo)
        Me.Name = "fclsApplyTemplateDaySettings"
        Me.Text = "Apply Template Day Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblApplyTo As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmboxNameList As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelect As System.Windows.Forms.Label
End Class
