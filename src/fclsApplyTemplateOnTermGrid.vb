''' <summary>
''' Applies a day, week or term template either to a whole term or to a start-to-end date range. The
''' constructor records the target, year, term and range. Load hides the term option when the target
''' is not a term, and it disables the name box and both buttons until a template type is picked.
''' Each radio click loads and sorts the names for its mode and stores that mode. Apply then passes
''' the chosen name and mode to ApplyTempleteInTerm and maps the result to DialogResult.
''' </summary>
Public Class fclsApplyTemplateOnTermGrid

    Private objData As New clsDataSource()
    Private ltNames As List(Of String)
    Private strTargetName As String
    Private intRowCount As Integer
    ''' <summary>
    ''' Set from IsTerm and tested as true or false in Load and Apply to choose between term and
    ''' range handling.
    ''' </summary>
    Private blnIsTerm As Integer
    Private intYear As Integer
    Private intTerm As Integer
    Private dtStart As Date
    Private dtEnd As Date
    Private ltTemplateTypes As List(Of String)
    Private strSelectedTemplate As String
    ''' <summary>
    ''' Stays -1 until a radio button picks a mode, and Apply passes the value unchanged.
    ''' </summary>
    Private intSelectedTemplateMode As Integer

    ''' <summary>
    ''' StartDate and EndDate are only used when IsTerm is False. When IsTerm is True, Apply passes
    ''' Term and Nothing for both dates.
    ''' </summary>
    Public Sub New(ByVal Target As String, ByVal IsTerm As Boolean, ByVal Year As Integer, ByVal Term As Integer, Optional StartDate As Date = Nothing, Optional EndDate As Date = Nothing)

        InitializeComponent()

        strTargetName = Target
        blnIsTerm = IsTerm
        intYear = Year
        intTerm = Term
        dtStart = StartDate
        dtEnd = EndDate
        ltTemplateTypes = New List(Of String)
        intSelectedTemplateMode = -1
    End Sub


    Private Sub fclsApplyTemplateOnTermGrid_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Term templates are offered only when the target is a term.
        If Not blnIsTerm Then
            rdbtnTerm.Visible = False
        End If

        strSelectedTemplate = ""
        intSelectedTemplateMode = -1
        txtboxTarget.Text = strTargetName
        ' Nothing can be applied before a template type is chosen, because the mode is still -1 at
        ' this point.
        cmboxName.Enabled = False
        btnCancel.Enabled = False
        btnApply.Enabled = False

    End Sub

    Private Sub cmboxName_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboxName.SelectedIndexChanged
        btnCancel.Enabled = True
        btnApply.Enabled = True
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        If blnIsTerm Then

            ' A term target sends the term number and no dates.
            If objData.ApplyTempleteInTerm(cmboxName.Text, intSelectedTemplateMode, intYear, intTerm, Nothing, Nothing) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        Else
            ' A range target sends -1 as the term, together with the stored start and end dates.
            If objData.ApplyTempleteInTerm(cmboxName.Text, intSelectedTemplateMode, intYear, -1, dtStart, dtEnd) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each radio handler follows the same steps: it clears the text, records the mode, binds the
    ''' sorted names, and enables the buttons only if at least one name exists.
    ''' </summary>
    Private Sub rdbtnDay_Click(sender As System.Object, e As System.EventArgs) Handles rdbtnDay.Click
        cmboxName.Text = ""
        ltNames = New List(Of String)
        intSelectedTemplateMode = gcintTemplateDayMode
        ltNames = objData.GetTemplateNameList(gcintTemplateDayMode)
        ltNames.Sort()
        cmboxName.DataSource = ltNames
        cmboxName.Enabled = True
        If ltNames.Count > 0 Then
            btnCancel.Enabled = True
            btnApply.Enabled = True

        Else
            btnCancel.Enabled = False
            btnApply.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' These are the same steps as the day handler, applied to week-mode templates.
    ''' </summary>
    Private Sub rdbtnWeek_Click(sender As System.Object, e As System.EventArgs) Handles rdbtnWeek.Click
        cmboxName.Text = ""
        ltNames = New List(Of String)
        intSelectedTemplateMode = gcintTemplateWeekMode
        ltNames = objData.GetTemplateNameList(gcintTemplateWeekMode)
        ltNames.Sort()
        cmboxName.DataSource = ltNames
        cmboxName.Enabled = True
        If ltNames.Count > 0 Then
            btnCancel.Enabled = True
            btnApply.Enabled = True

        Else
            btnCancel.Enabled = False
            btnApply.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' These are the same steps as the day handler, applied to term-mode templates.
    ''' </summary>
    Private Sub rdbtnTerm_Click(sender As System.Object, e As System.EventArgs) Handles rdbtnTerm.Click
        cmboxName.Text = ""
        ltNames = New List(Of String)
        intSelectedTemplateMode = gcintTemplateTermMode
        ltNames = objData.GetTemplateNameList(gcintTemplateTermMode)
        ltNames.Sort()
        cmboxName.DataSource = ltNames
        cmboxName.Enabled = True
        If ltNames.Count > 0 Then
            btnCancel.Enabled = True
            btnApply.Enabled = True

        Else
            btnCancel.Enabled = False
            btnApply.Enabled = False

        End If
    End Sub


End Class
