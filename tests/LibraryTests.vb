''' <summary>
''' Rules of the support library that the jobs rest on.
''' </summary>
Public Class LibraryTests

    <Fact>
    Public Sub HolidayRowGivesBackItsDateAndEveryYearRowsFallInYear9000()
        ' GetDate gives back the date the row was made with. For a year-9000 row, Day shows only
        ' day/month, as "25/4", with no year.
        Dim objHoliday As New HolidayGridData("Show Day", New Date(2027, 3, 5))
        Dim objEveryYear As New HolidayGridData("Anzac Day", New Date(9000, 4, 25))

        Assert.Equal(New Date(2027, 3, 5), objHoliday.GetDate())
        Assert.Equal("25/4", objEveryYear.Day)
        Assert.Equal(New Date(9000, 4, 25), objEveryYear.GetDate())
    End Sub

    <Fact>
    Public Sub SavedOrDiscardedTimetableClearsEveryChangeIndicator()
        ' All six flags are set first, so if ResetBlnIndicators misses any one of them, the Or
        ' below is True.
        Dim objDayBell As New DayBellInfo
        objDayBell.IsChanged = True
        objDayBell.IsReady = True
        objDayBell.IsUpdated = True
        objDayBell.IsBackedUp = True
        objDayBell.IsDeleted = True
        objDayBell.SpecialEventApplied = True

        objDayBell.ResetBlnIndicators()

        Assert.False(objDayBell.IsChanged Or objDayBell.IsReady Or objDayBell.IsUpdated Or _
            objDayBell.IsBackedUp Or objDayBell.IsDeleted Or objDayBell.SpecialEventApplied)
    End Sub

    <Fact>
    Public Sub LicenceAcceptsNoActivationKey()
        ' The licence object is built over the temporary folder. ValidateActivationKey with this
        ' machine's serial number returns False.
        Dim objLicence As New LicenseAndActivationInfo(IO.Path.GetTempPath(), True)

        Assert.False(objLicence.ValidateActivationKey(New HardwareInfo().GetSerialNumber(), True))
    End Sub

End Class
