Namespace Global.iBell_Plus_Lib

    ''' <summary>
    ''' One row of the day bell grid, bound with generated columns 0 to 3: title, start time,
    ''' ring seconds and the "OK" mark of an edited row. A new row is the blank entry row.
    ''' </summary>
    Public Class DayGridData
        Private strName As String
        Private strStart As String
        Private strDuration As String
        Private strConfirm As String

        Public Sub New()
            strName = ""
            strStart = ""
            strDuration = ""
            strConfirm = ""
        End Sub

        ''' <summary>
        ''' Bell title; special events are named "#n-k title"
        ''' </summary>
        Public Property Name() As String
            Get
                Return strName
            End Get
            Set(ByVal value As String)
                strName = value
            End Set
        End Property
        ''' <summary>
        ''' Start time as text, "h:mm tt"
        ''' </summary>
        Public Property Start() As String
            Get
                Return strStart
            End Get
            Set(ByVal value As String)
                strStart = value
            End Set
        End Property
        ''' <summary>
        ''' Ring seconds as text
        ''' </summary>
        Public Property Duration() As String
            Get
                Return strDuration
            End Get
            Set(ByVal value As String)
                strDuration = value
            End Set
        End Property
        ''' <summary>
        ''' "OK" when the edited row is ready
        ''' </summary>
        Public Property Confirm() As String
            Get
                Return strConfirm
            End Get
            Set(ByVal value As String)
                strConfirm = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One week row of the term grid, bound with generated columns 0 to 6: the "dd/MM" date of each
    ''' day from Monday to Sunday, "" outside the term.
    ''' </summary>
    Public Class WeekGridData
        Private strMon As String
        Private strTue As String
        Private strWed As String
        Private strThu As String
        Private strFri As String
        Private strSat As String
        Private strSun As String

        Public Sub New(ByVal strMonday As String, ByVal strTuesday As String, ByVal strWednesday As String, ByVal strThursday As String, _
            ByVal strFriday As String, ByVal strSaturday As String, ByVal strSunday As String)
            strMon = strMonday
            strTue = strTuesday
            strWed = strWednesday
            strThu = strThursday
            strFri = strFriday
            strSat = strSaturday
            strSun = strSunday
        End Sub

        ''' <summary>
        ''' Monday date
        ''' </summary>
        Public Property Mon() As String
            Get
                Return strMon
            End Get
            Set(ByVal value As String)
                strMon = value
            End Set
        End Property
        ''' <summary>
        ''' Tuesday date
        ''' </summary>
        Public Property Tue() As String
            Get
                Return strTue
            End Get
            Set(ByVal value As String)
                strTue = value
            End Set
        End Property
        ''' <summary>
        ''' Wednesday date
        ''' </summary>
        Public Property Wed() As String
            Get
                Return strWed
            End Get
            Set(ByVal value As String)
                strWed = value
            End Set
        End Property
        ''' <summary>
        ''' Thursday date
        ''' </summary>
        Public Property Thu() As String
            Get
                Return strThu
            End Get
            Set(ByVal value As String)
                strThu = value
            End Set
        End Property
        ''' <summary>
        ''' Friday date
        ''' </summary>
        Public Property Fri() As String
            Get
                Return strFri
            End Get
            Set(ByVal value As String)
                strFri = value
            End Set
        End Property
        ''' <summary>
        ''' Saturday date
        ''' </summary>
        Public Property Sat() As String
            Get
                Return strSat
            End Get
            Set(ByVal value As String)
                strSat = value
            End Set
        End Property
        ''' <summary>
        ''' Sunday date
        ''' </summary>
        Public Property Sun() As String
            Get
                Return strSun
            End Get
            Set(ByVal value As String)
                strSun = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row of the template term grid, bound with generated columns 0 to 7: the template week
    ''' then the template day of each day from Monday to Sunday.
    ''' </summary>
    Public Class TemplateTermGridData
        Private strWeek As String
        Private strMon As String
        Private strTue As String
        Private strWed As String
        Private strThu As String
        Private strFri As String
        Private strSat As String
        Private strSun As String

        ''' <summary>
        ''' A blank week row.
        ''' </summary>
        Public Sub New()
            strWeek = ""
            strMon = ""
            strTue = ""
            strWed = ""
            strThu = ""
            strFri = ""
            strSat = ""
            strSun = ""
        End Sub

        ''' <summary>
        ''' Template week name
        ''' </summary>
        Public Property Week() As String
            Get
                Return strWeek
            End Get
            Set(ByVal value As String)
                strWeek = value
            End Set
        End Property
        ''' <summary>
        ''' Monday template day name
        ''' </summary>
        Public Property Mon() As String
            Get
                Return strMon
            End Get
            Set(ByVal value As String)
                strMon = value
            End Set
        End Property
        ''' <summary>
        ''' Tuesday template day name
        ''' </summary>
        Public Property Tue() As String
            Get
                Return strTue
            End Get
            Set(ByVal value As String)
                strTue = value
            End Set
        End Property
        ''' <summary>
        ''' Wednesday template day name
        ''' </summary>
        Public Property Wed() As String
            Get
                Return strWed
            End Get
            Set(ByVal value As String)
                strWed = value
            End Set
        End Property
        ''' <summary>
        ''' Thursday template day name
        ''' </summary>
        Public Property Thu() As String
            Get
                Return strThu
            End Get
            Set(ByVal value As String)
                strThu = value
            End Set
        End Property
        ''' <summary>
        ''' Friday template day name
        ''' </summary>
        Public Property Fri() As String
            Get
                Return strFri
            End Get
            Set(ByVal value As String)
                strFri = value
            End Set
        End Property
        ''' <summary>
        ''' Saturday template day name
        ''' </summary>
        Public Property Sat() As String
            Get
                Return strSat
            End Get
            Set(ByVal value As String)
                strSat = value
            End Set
        End Property
        ''' <summary>
        ''' Sunday template day name
        ''' </summary>
        Public Property Sun() As String
            Get
                Return strSun
            End Get
            Set(ByVal value As String)
                strSun = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row of the term grid, bound with generated columns 0 to 2.
    ''' </summary>
    Public Class TermGridData
        Private intTerm As Integer
        Private dtStarting As Date
        Private dtEnding As Date

        Public Sub New()
        End Sub

        Public Sub New(ByVal intTermNo As Integer, ByVal dtStart As Date, ByVal dtEnd As Date)
            intTerm = intTermNo
            dtStarting = dtStart
            dtEnding = dtEnd
        End Sub

        ''' <summary>
        ''' Term number
        ''' </summary>
        Public Property Term() As Integer
            Get
                Return intTerm
            End Get
            Set(ByVal value As Integer)
                intTerm = value
            End Set
        End Property
        ''' <summary>
        ''' First day of the term
        ''' </summary>
        Public Property Starting() As Date
            Get
                Return dtStarting
            End Get
            Set(ByVal value As Date)
                dtStarting = value
            End Set
        End Property
        ''' <summary>
        ''' Last day of the term
        ''' </summary>
        Public Property Ending() As Date
            Get
                Return dtEnding
            End Get
            Set(ByVal value As Date)
                dtEnding = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Undo record of a deleted list item: the item and the index it had.
    ''' </summary>
    Public Class IndexObjectBackup
        Private intIndex As Integer
        Private objData As Object

        Public Sub New()
            intIndex = -1
        End Sub

        Public Sub New(ByVal intListIndex As Integer, ByVal objItem As Object, ByVal strText As String)
            intIndex = intListIndex
            objData = objItem
        End Sub

        ''' <summary>
        ''' Index the item had in its list
        ''' </summary>
        Public Property Index() As Integer
            Get
                Return intIndex
            End Get
            Set(ByVal value As Integer)
                intIndex = value
            End Set
        End Property
        ''' <summary>
        ''' The item
        ''' </summary>
        Public Property Data() As Object
            Get
                Return objData
            End Get
            Set(ByVal value As Object)
                objData = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Cell positions in the day bell grid: the current cell, the row before it and the row whose
    ''' edit is not processed yet.
    ''' </summary>
    Public Class GridCellCoordinate
        Private intCurrentRowNumber As Integer
        Private intCurrentColumnNumber As Integer
        Private intPreviousRowNumber As Integer
        Private intRowNumberInChange As Integer

        ''' <summary>
        ''' Row of the current cell
        ''' </summary>
        Public Property CurrentRowNumber() As Integer
            Get
                Return intCurrentRowNumber
            End Get
            Set(ByVal value As Integer)
                intCurrentRowNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Column of the current cell
        ''' </summary>
        Public Property CurrentColumnNumber() As Integer
            Get
                Return intCurrentColumnNumber
            End Get
            Set(ByVal value As Integer)
                intCurrentColumnNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Row of the cell before
        ''' </summary>
        Public Property PreviousRowNumber() As Integer
            Get
                Return intPreviousRowNumber
            End Get
            Set(ByVal value As Integer)
                intPreviousRowNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Row under change
        ''' </summary>
        Public Property RowNumberInChange() As Integer
            Get
                Return intRowNumberInChange
            End Get
            Set(ByVal value As Integer)
                intRowNumberInChange = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row of the holiday grid, bound with generated columns 0 and 1. Day is the date as
    ''' "d/M/yyyy", or as "d/M" for an every-year holiday (year 9000).
    ''' </summary>
    Public Class HolidayGridData
        Private strHoliday As String
        Private strDay As String

        Public Sub New(ByVal strHolidayName As String, ByVal dtDate As Date)
            strHoliday = strHolidayName
            strDay = dtDate.Day & "/" & dtDate.Month
            If dtDate.Year <> 9000 Then strDay = strDay & "/" & dtDate.Year
        End Sub

        ''' <summary>
        ''' Name of the holiday
        ''' </summary>
        Public Property Holiday() As String
            Get
                Return strHoliday
            End Get
            Set(ByVal value As String)
                strHoliday = value
            End Set
        End Property
        ''' <summary>
        ''' Date as "d/M/yyyy", or "d/M" in every year
        ''' </summary>
        Public Property Day() As String
            Get
                Return strDay
            End Get
            Set(ByVal value As String)
                strDay = value
            End Set
        End Property
        ''' <summary>
        ''' The date of Day; an every-year holiday is dated in year 9000. A function, not a property,
        ''' so that it makes no grid column.
        ''' </summary>
        Public Function GetDate() As Date
            Dim strParts() As String = Split(strDay, "/")
            If strParts.Length < 3 Then
                Return New Date(9000, CInt(strParts(1)), CInt(strParts(0)))
            End If
            Return New Date(CInt(strParts(2)), CInt(strParts(1)), CInt(strParts(0)))
        End Function
    End Class

End Namespace
