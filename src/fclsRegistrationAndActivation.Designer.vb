<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsRegistrationAndActivation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtboxSerialNumber = New System.Windows.Forms.TextBox
        Me.btnGoOnline = New System.Windows.Forms.Button
        Me.lblNoteKey = New System.Windows.Forms.Label
        Me.txtboxActivationKey = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtboxTestActKey = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblResult = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(426, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please copy the Serial Number in the text box to register online to get an Activa" & _
            "ction Key."
        '
        'txtboxSerialNumber
        '
        Me.txtboxSerialNumber.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxSerialNumber.Location = New System.Drawing.Point(15, 45)
        Me.txtboxSerialNumber.Name = "txtboxSerialNumber"
        Me.txtboxSerialNumber.ReadOnly = True
        Me.txtboxSerialNumber.Size = New System.Drawing.Size(345, 20)
        Me.txtboxSerialNumber.TabIndex = 1
        '
        'btnGoOnline
        '
        Me.btnGoOnline.Location = New System.Drawing.Point(375, 43)
        Me.btnGoOnline.Name = "btnGoOnline"
        Me.btnGoOnline.Size = New System.Drawing.Size(76, 23)
        Me.btnGoOnline.TabIndex = 2
        Me.btnGoOnline.Text = "Go Online"
        Me.btnGoOnline.UseVisualStyleBackColor = True
        '
        'lblNoteKey
        '
        Me.lblNoteKey.AutoSize = True
        Me.lblNoteKey.Location = New System.Drawing.Point(12, 87)
        Me.lblNoteKey.Name = "lblNoteKey"
        Me.lblNoteKey.Size = New System.Drawing.Size(408, 13)
        Me.lblNoteKey.TabIndex = 3
        Me.lblNoteKey.Text = "Please input the Activation Key into the text box below by copy-past and then sav" & _
            "e it."
        '
        'txtboxActivationKey
        '
        Me.txtboxActivationKey.Location = New System.Drawing.Point(15, 112)
        Me.txtboxActivationKey.Multiline = True
        Me.txtboxActivationKey.Name = "txtboxActivationKey"
        Me.txtboxActivationKey.Size = New System.Drawing.Size(345, 45)
        Me.txtboxActivationKey.TabIndex = 4
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(375, 122)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(76, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtboxTestActKey
        '
        Me.txtboxTestActKey.BackColor = System.Drawing.SystemColors.Info
        Me.txtboxTestActKey.Location = New System.Drawing.Point(61, 179)
        Me.txtboxTestActKey.Multiline = True
        Me.txtboxTestActKey.Name = "txtboxTestActKey"
        Me.txtboxTestActKey.ReadOnly = True
        Me.txtboxTestActKey.Size = New System.Drawing.Size(299, 44)
        Me.txtboxTestActKey.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(375, 187)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Location = New System.Drawing.Point(12, 192)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(43, 13)
        Me.lblResult.TabIndex = 8
        Me.lblResult.Text = "Result: "
        '
        'fclsRegistrationAndActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 238)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtboxTestActKey)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtboxActivationKey)
        Me.Controls.Add(Me.lblNoteKey)
        Me.Controls.Add(Me.btnGoOnline)
        Me.Controls.Add(Me.txtboxSerialNumber)
        Me.Controls.Add(Me.Label1)
        Me.Name = "fclsRegistrationAndActivation"
        Me.Text = "Registration and Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtboxSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnGoOnline As System.Windows.Forms.Button
    Friend WithEvents lblNoteKey As System.Windows.Forms.Label
    Friend WithEvents txtboxActivationKey As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtboxTestActKey As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
End Class
