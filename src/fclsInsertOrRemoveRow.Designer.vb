<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fclsInsertOrRemoveRow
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnInsertRow = New System.Windows.Forms.Button
        Me.lblMessageRow = New System.Windows.Forms.Label
        Me.btnRemoveRow = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(21, 54)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnInsertRow
        '
        Me.btnInsertRow.Location = New System.Drawing.Point(113, 54)
        Me.btnInsertRow.Name = "btnInsertRow"
        Me.btnInsertRow.Size = New System.Drawing.Size(69, 23)
        Me.btnInsertRow.TabIndex = 5
        Me.btnInsertRow.Text = "Insert"
        Me.btnInsertRow.UseVisualStyleBackColor = True
        '
        'lblMessageRow
        '
        Me.lblMessageRow.AutoSize = True
        Me.lblMessageRow.Location = New System.Drawing.Point(19, 22)
        Me.lblMessageRow.Name = "lblMessageRow"
        Me.lblMessageRow.Size = New System.Drawing.Size(206, 13)
        Me.lblMessageRow.TabIndex = 6
        Me.lblMessageRow.Text = "Insert a week or remove the week on row "
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(199, 53)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(76, 25)
        Me.btnRemoveRow.TabIndex = 7
        Me.btnRemoveRow.Text = "Remove"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'fclsInsertOrRemoveRow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 95)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.lblMessageRow)
        Me.Controls.Add(Me.btnInsertRow)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "fclsInsertOrRemoveRow"
        Me.Text = "Insert or Remove a Week Row"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnInsertRow As System.Windows.Forms.Button
    Friend WithEvents lblMessageRow As System.Windows.Forms.Label
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
End Class
