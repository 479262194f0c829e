' Lets the user choose a day template and apply it to one calendar date, which is passed in as
' text. The constructor stores the date string and creates the data source. Load fills the combo
' box with day-mode template names and appends the date to the label. OK builds a SpecificDayData
' record from the chosen template and writes it back, and reports the outcome to the caller
' through DialogResult.
Imports iBell_Plus_Lib

Public Class fclsApplyTemplateDay
    Private objData As clsDataSource
    Private strTargetDate As String

    Public Sub New(ByVal TargetDate As String)

        InitializeComponent()

        strTargetDate = TargetDate

        '============ New Data clsDataSource object is created
        objData = New clsDataSource()

    End Sub

    Private Sub fclsApplyTemplateDaySettings_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' An empty date leaves nothing to apply, so the user is told, the error is traced and the
        ' form is asked to close.
        If String.IsNullOrEmpty(strTargetDate) Then
            MsgBox("ApplyTemplateDaySettings() Error: Target date is invalid.")
            Trace.WriteLine("ApplyTemplateDaySettings() Error: Target date is invalid.")
            Trace.Flush()
            Me.Close()
        End If

        cmboxNameList.DataSource = objData.GetTemplateNameList(gcintTemplateDayMode)
        ' Appends rather than assigns, so the designer's label text acts as a prefix to the date.
        lblApplyTo.Text &= strTargetDate
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim strTargetName As String = If(cmboxNameList.SelectedItem Is Nothing, "", cmboxNameList.SelectedItem.ToString())
        Dim objDayData As SpecificDayData
        Dim rowTemplateDay As DataRow
        Dim dayData As DayBellData
        Dim date1 As Date

        If String.IsNullOrEmpty(strTargetName) Then
            objMessage.DisplayAndLog("fclsApplyTemplateDaySettings Error: Template Day Name is empty.")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        Else
            objDayData = New SpecificDayData()
            dayData = New DayBellData()

            dayData.BellDayName = strTargetName
            dayData.TemplateApplied = True

            date1 = CDate(strTargetDate)
            dayData.BellDate = date1

            ' The reserved name "No School Bell Day" needs no table row: a pointer of -1 and empty
            ' settings mark a date with no bells.
            If strTargetName = "No School Bell Day" Then
                objDayData.BellPointer = -1
                dayData.BellSettings = ""

            Else
                ' Any other name is looked up in TemplateDay by Name, and a missing row aborts
                ' without saving anything.
                rowTemplateDay = objData.GetTempleteRow("TemplateDay", "Name", strTargetName)

                If rowTemplateDay Is Nothing Then
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Exit Sub

                Else
                    objDayData.BellPointer = 0
                    dayData.BellSettings = rowTemplateDay("Bell_Settings")

                End If

            End If

            ' The record is keyed by day of year and year. For example, 2024-03-01 gives DayNo1 61
            ' (31 + 29 + 1, since 2024 is a leap year) and YearNo 2024.
            objDayData.DayNo1 = dayData.BellDate.DayOfYear
            objDayData.YearNo = dayData.BellDate.Year
            objDayData.BellSettings = dayData.BellSettings

            ' DialogResult is OK only when the update reports success, and the calling form reads
            ' it to decide what to do next.
            If objData.UpdateSpecificDay(objDayData) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End If

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
