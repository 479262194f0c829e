Partial Public Class norbeRen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rejected key presses in the alarm name box; the message shows on every second one.
    ''' </summary>
    Private intDuplicateKeyPress As Integer = 0
    Private intTooLongKeyPress As Integer = 0

    ''' <summary>
    ''' Brings the calendar back to this year with today's month shown.
    ''' </summary>
    Private Sub DisplayThisMonth()
        SetupMonthCalendarSelectionRange(Today.Year)
    End Sub

    ''' <summary>
    ''' Limits the calendar to the given year and shows today, or the year's first month when the
    ''' year is not this one.
    ''' </summary>
    Private Sub SetupMonthCalendarSelectionRange(ByVal intYear As Integer)
        ' The lower limit is cleared first, so the new upper limit can never fall below it.
        MonthCalendar.MinDate = DateTimePicker.MinimumDateTime
        MonthCalendar.MaxDate = New Date(intYear, 12, 31)
        MonthCalendar.MinDate = New Date(intYear, 1, 1)
        If intYear = Today.Year Then
            MonthCalendar.SetDate(Today)
        Else
            MonthCalendar.SetDate(MonthCalendar.MinDate)
        End If
    End Sub

End Class
