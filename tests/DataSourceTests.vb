''' <summary>
''' The data jobs through clsDataSource, on a database made from the shipped schema.
''' </summary>
Public Class DataSourceTests

    <Fact>
    Public Sub DayTimetableSavedForADateIsReadBack()
        Using objRoot As New TestRoot
            Dim objData As clsDataSource = objRoot.OpenData()
            Dim dtDay As Date = Today.AddDays(3)
            Dim objDay As New SpecificDayData
            objDay.YearNo = dtDay.Year
            objDay.DayNo1 = dtDay.DayOfYear
            objDay.BellPointer = 0
            objDay.BellSettings = "Start@8:30 AM^5|Lunch@12:30 PM^10|"

            Assert.True(objData.UpdateSpecificDay(objDay))

            Dim objKey As New DayBellData
            objKey.BellDate = dtDay
            Dim objRead As DayBellData = objData.GetDayBellData(objKey)
            Assert.Equal(0, objRead.BellRecordID)
            Assert.Equal("Start@8:30 AM^5|Lunch@12:30 PM^10|", objRead.BellSettings)
            Assert.Empty(objRoot.Messages)
        End Using
    End Sub

End Class
