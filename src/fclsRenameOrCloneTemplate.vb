' A dialog that either renames a day, week or term template or saves a copy of it under a new
' name. The constructor records the original name, the mode and whether this is a rename. Load
' creates the data source and a TemplateData whose Type is the mode, then fills in the name box.
' Both Save and the Enter key run ProcessSave, which checks the name's length, picks the table and
' settings column for the mode, and refuses a name already in that table. On success it writes
' through SaveTemplate, stores the new name on norbeRen.NewTemplateName and closes with OK.
Imports iBell_Plus_Lib

Public Class fclsRenameOrCloneTemplate

    Dim objData As clsDataSource
    Dim objTemplateData As TemplateData
    Dim objCaller As norbeRen
    Dim strOldName As String
    Dim strNewName As String
    Dim blnIsRename As Boolean
    Dim blnNameChanged As Boolean
    Dim intTemplateMode As Integer
    Dim ltTemplateData As System.Collections.Generic.List(Of String)

    ''' <summary>
    ''' For a copy, the caption becomes Save As. Load applies the same check.
    ''' </summary>
    Public Sub New(ByVal OriginalName As String, ByVal IsRename As Boolean, ByVal intMode As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        intTemplateMode = intMode
        strOldName = OriginalName
        blnIsRename = IsRename
        If blnIsRename = False Then
            Me.Text = "Save As"
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub TemplateRenameOrCopy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objData = New clsDataSource
        objTemplateData = New TemplateData
        objTemplateData.Type = intTemplateMode
        txtboxName.Text = strOldName
        blnNameChanged = False
        If blnIsRename = False Then
            Me.Text = "Save As"
        End If
    End Sub

    Private Sub txtboxName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtboxName.KeyPress
        ' Enter arrives as character code 13. Pressing it with an empty box does nothing.
        If String.IsNullOrEmpty(txtboxName.Text) = False And Asc(e.KeyChar) = 13 Then
            ProcessSave()
        End If
    End Sub

    Private Sub txtboxName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtboxName.TextChanged
        blnNameChanged = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ProcessSave()
    End Sub

    Private Sub ProcessSave()
        strNewName = txtboxName.Text
        ltTemplateData = New List(Of String)
        ' A rename that keeps the same name sets OK and closes. The checks below still run
        ' afterwards.
        If blnIsRename = True And strOldName = strNewName Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        ' Setting the result to None keeps the dialog open so the user can correct the name. Any
        ' name longer than gcintTemplateNameMaxLength is stopped here.
        If strNewName.Length > gcintTemplateNameMaxLength Then
            MsgBox("The name is too long. The maximum length is " & gcintTemplateNameMaxLength & " charachers.")
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        If strNewName.Length < 1 Then
            MsgBox("The name is empty. Please input a name for the template.")
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        Dim strTable As String = ""
        Dim strFieldName As String = ""

        ' Each mode maps to its table and to the column holding the template's contents: bell
        ' settings for days, day IDs for weeks and week IDs for terms. Any other mode leaves both
        ' strings empty.
        Select Case intTemplateMode
            Case TemplateSetting_Mode.Day
                strTable = "TemplateDay"
                strFieldName = "Bell_Settings"
            Case TemplateSetting_Mode.Week
                strTable = "TemplateWeek"
                strFieldName = "Day_IDs"
            Case TemplateSetting_Mode.Term
                strTable = "TemplateTerm"
                strFieldName = "Week_IDs"
        End Select

        Dim DataRow As System.Data.DataRow
        ' If no row has the new name, the name is free. The row with the old name is then fetched
        ' so its contents can be copied into the saved template.
        DataRow = objData.GetRowByFieldValue(strTable, "Name", strNewName)
        If DataRow Is Nothing Then
            DataRow = objData.GetRowByFieldValue(strTable, "Name", strOldName) 'For checking it exist or not
            If DataRow Is Nothing Then 'However, in fact, this should not happen.
                MsgBox("Rename/Save As Error: the template of " & strOldName & " was not found in " & strTable & " data table.")
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
                Exit Sub
            End If

            objTemplateData.Name = strNewName
            objTemplateData.Settings = DataRow.Item(strFieldName)
            ' A rename keeps the existing row's ID when it calls SaveTemplate. A copy uses -1
            ' instead of the source row's ID.
            If blnIsRename = True Then 'rename
                objTemplateData.ID = DataRow.Item("ID")
                objData.SaveTemplate(objTemplateData)
            Else
                'copy
                objTemplateData.ID = -1
                objData.SaveTemplate(objTemplateData)
            End If

            ' The new name is stored on the shared member norbeRen.NewTemplateName.
            norbeRen.NewTemplateName = strNewName
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            ' Reloads this mode's table in the data source after the template has been saved.
            objData.RefreshDataSetTable(strTable)
        Else
            ' A rename onto the template's own name closes with OK without writing anything.
            If blnIsRename = True And strOldName = strNewName Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' Any other clash with an existing name keeps the dialog open with result None so
                ' the user can choose another name.
                MsgBox("The name already exists. Please use a different name.")
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End If
    End Sub


End Class
