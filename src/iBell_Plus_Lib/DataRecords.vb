Namespace Global.iBell_Plus_Lib

    ''' <summary>
    ''' A text paired with a number: clsDataSource keeps one per DataSet table, the table name
    ''' with -1 until the table is loaded, then its index in the DataSet.
    ''' </summary>
    Public Class TextNumber
        Private strText As String
        Private intNumber As Integer

        Public Sub New(ByVal strTableName As String, ByVal intIndex As Integer)
            strText = strTableName
            intNumber = intIndex
        End Sub

        ''' <summary>
        ''' Table name
        ''' </summary>
        Public Property Text() As String
            Get
                Return strText
            End Get
            Set(ByVal value As String)
                strText = value
            End Set
        End Property
        ''' <summary>
        ''' Index of the table in the DataSet, -1 before it is loaded
        ''' </summary>
        Public Property Number() As Integer
            Get
                Return intNumber
            End Get
            Set(ByVal value As Integer)
                intNumber = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' In-memory copy of the single SystemInfo row. ID -1 means no row was read yet, so saving adds
    ''' one; a row read from the database always has ID 1.
    ''' </summary>
    Public Class SystemData
        Private intID As Integer
        Private intBellDeviceType As Integer
        Private intAlarmDeviceType As Integer
        Private strRelayPort As String
        Private blnVerifyingUser As Boolean
        Private blnSetMobileAlarm As Boolean
        Private intDefaultTermYear As Integer
        Private intDefaultTermNo As Integer

        Public Sub New()
            intID = -1
            strRelayPort = ""
        End Sub

        ''' <summary>
        ''' Settings of the stored row, which always has ID 1.
        ''' </summary>
        Public Sub New(ByVal intBellDevice As Integer, ByVal intAlarmDevice As Integer, ByVal strPort As String, _
            ByVal blnVerifyUser As Boolean, ByVal blnMobileAlarm As Boolean)
            intID = 1
            intBellDeviceType = intBellDevice
            intAlarmDeviceType = intAlarmDevice
            strRelayPort = strPort
            blnVerifyingUser = blnVerifyUser
            blnSetMobileAlarm = blnMobileAlarm
        End Sub

        ''' <summary>
        ''' Record ID: 1 for the stored row, -1 for none
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
        ''' <summary>
        ''' 1 Electric Bell, 2 Audio Speaker, 3 Bell and Speaker
        ''' </summary>
        Public Property BellDeviceType() As Integer
            Get
                Return intBellDeviceType
            End Get
            Set(ByVal value As Integer)
                intBellDeviceType = value
            End Set
        End Property
        ''' <summary>
        ''' 1 Electric Bell, 2 Audio Speaker, 3 Bell and Speaker
        ''' </summary>
        Public Property AlarmDeviceType() As Integer
            Get
                Return intAlarmDeviceType
            End Get
            Set(ByVal value As Integer)
                intAlarmDeviceType = value
            End Set
        End Property
        ''' <summary>
        ''' COM port of the USB relay
        ''' </summary>
        Public Property RelayPort() As String
            Get
                Return strRelayPort
            End Get
            Set(ByVal value As String)
                strRelayPort = value
            End Set
        End Property
        ''' <summary>
        ''' True when a user must log in at start
        ''' </summary>
        Public Property VerifyingUser() As Boolean
            Get
                Return blnVerifyingUser
            End Get
            Set(ByVal value As Boolean)
                blnVerifyingUser = value
            End Set
        End Property
        ''' <summary>
        ''' True when alarms can be set off from a mobile
        ''' </summary>
        Public Property SetMobileAlarm() As Boolean
            Get
                Return blnSetMobileAlarm
            End Get
            Set(ByVal value As Boolean)
                blnSetMobileAlarm = value
            End Set
        End Property
        ''' <summary>
        ''' Year of the term shown first; 0 when not set
        ''' </summary>
        Public Property DefaultTermYear() As Integer
            Get
                Return intDefaultTermYear
            End Get
            Set(ByVal value As Integer)
                intDefaultTermYear = value
            End Set
        End Property
        ''' <summary>
        ''' Number of the term shown first; 0 when not set
        ''' </summary>
        Public Property DefaultTermNo() As Integer
            Get
                Return intDefaultTermNo
            End Get
            Set(ByVal value As Integer)
                intDefaultTermNo = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' In-memory copy of the SchoolInfo row. ID -1 is a school not stored yet.
    ''' </summary>
    Public Class SchoolInfo
        Private intID As Integer
        Private strSchoolName As String
        Private strOfficeEmail As String
        Private intMoENo As Integer

        Public Sub New()
            intID = -1
            strSchoolName = ""
            strOfficeEmail = ""
        End Sub

        Public Sub New(ByVal strName As String, ByVal strEmail As String, ByVal intMoE As Integer, ByVal intRecordID As Integer)
            strSchoolName = strName
            strOfficeEmail = strEmail
            intMoENo = intMoE
            intID = intRecordID
        End Sub

        ''' <summary>
        ''' Record ID, -1 when not stored
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
        ''' <summary>
        ''' Name of the school (the licensee)
        ''' </summary>
        Public Property SchoolName() As String
            Get
                Return strSchoolName
            End Get
            Set(ByVal value As String)
                strSchoolName = value
            End Set
        End Property
        ''' <summary>
        ''' E-mail address of the school office
        ''' </summary>
        Public Property OfficeEmail() As String
            Get
                Return strOfficeEmail
            End Get
            Set(ByVal value As String)
                strOfficeEmail = value
            End Set
        End Property
        ''' <summary>
        ''' Ministry of Education number
        ''' </summary>
        Public Property MoENo() As Integer
            Get
                Return intMoENo
            End Get
            Set(ByVal value As Integer)
                intMoENo = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One YearTerms row. Code tells SaveTerms what to do with it: 0 delete, 1 add, 2 update.
    ''' ID -1 is a term not stored yet.
    ''' </summary>
    Public Class TermInfo
        Private intYear As Integer
        Private intTermNo As Integer
        Private dtStartDate As Date
        Private dtEndDate As Date
        Private intCode As Integer
        Private intID As Integer

        Public Sub New()
            intID = -1
        End Sub

        Public Sub New(ByVal intTermYear As Integer, ByVal intTerm As Integer, ByVal dtStart As Date, ByVal dtEnd As Date, _
            ByVal intChangeCode As Integer, ByVal intRecordID As Integer)
            intYear = intTermYear
            intTermNo = intTerm
            dtStartDate = dtStart
            dtEndDate = dtEnd
            intCode = intChangeCode
            intID = intRecordID
        End Sub

        ''' <summary>
        ''' Calendar year of the term
        ''' </summary>
        Public Property Year() As Integer
            Get
                Return intYear
            End Get
            Set(ByVal value As Integer)
                intYear = value
            End Set
        End Property
        ''' <summary>
        ''' Term number, 1 to 12
        ''' </summary>
        Public Property TermNo() As Integer
            Get
                Return intTermNo
            End Get
            Set(ByVal value As Integer)
                intTermNo = value
            End Set
        End Property
        ''' <summary>
        ''' First day of the term
        ''' </summary>
        Public Property StartDate() As Date
            Get
                Return dtStartDate
            End Get
            Set(ByVal value As Date)
                dtStartDate = value
            End Set
        End Property
        ''' <summary>
        ''' Last day of the term
        ''' </summary>
        Public Property EndDate() As Date
            Get
                Return dtEndDate
            End Get
            Set(ByVal value As Date)
                dtEndDate = value
            End Set
        End Property
        ''' <summary>
        ''' 0 delete, 1 add, 2 update
        ''' </summary>
        Public Property Code() As Integer
            Get
                Return intCode
            End Get
            Set(ByVal value As Integer)
                intCode = value
            End Set
        End Property
        ''' <summary>
        ''' Record ID, -1 when not stored
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One InSemesterHoliday row. State tells SaveHolidays what to do with it: 0 delete, 1 add,
    ''' 2 rename. Every-year holidays are dated in year 9000.
    ''' </summary>
    Public Class HolidayInfo
        Private intID As Integer
        Private strName As String
        Private dtDay As Date
        Private intState As Integer

        Public Sub New(ByVal intRecordID As Integer, ByVal strHolidayName As String, ByVal dtHolidayDay As Date, ByVal intChangeState As Integer)
            intID = intRecordID
            strName = strHolidayName
            dtDay = dtHolidayDay
            intState = intChangeState
        End Sub

        ''' <summary>
        ''' Record ID, -1 when not stored
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
        ''' <summary>
        ''' Name of the holiday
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
        ''' Date of the holiday
        ''' </summary>
        Public Property Day() As Date
            Get
                Return dtDay
            End Get
            Set(ByVal value As Date)
                dtDay = value
            End Set
        End Property
        ''' <summary>
        ''' 0 delete, 1 add, 2 rename
        ''' </summary>
        Public Property State() As Integer
            Get
                Return intState
            End Get
            Set(ByVal value As Integer)
                intState = value
            End Set
        End Property
        ''' <summary>
        ''' Holiday_Year of the row: the year of its date, 9000 for every-year holidays.
        ''' </summary>
        Public ReadOnly Property Year() As Integer
            Get
                Return dtDay.Year
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Values for one YearIndex row. Mode picks what clsDataSource.UpdateYearIndex writes:
    ''' 1 defined terms, 2 defined and templated terms, 3 reset all, 4 templated terms, 5 template info.
    ''' </summary>
    Public Class YearIndexData
        Private intYear As Integer
        Private strDefinedTerms As String
        Private strTemplatedTerms As String
        Private strAppliedTemplateName As String
        Private intTemplateType As Integer
        Private intMode As Integer

        Public Sub New()
            strDefinedTerms = ""
            strTemplatedTerms = ""
            strAppliedTemplateName = ""
            intTemplateType = -1
        End Sub

        ''' <summary>
        ''' Calendar year of the row
        ''' </summary>
        Public Property Year() As Integer
            Get
                Return intYear
            End Get
            Set(ByVal value As Integer)
                intYear = value
            End Set
        End Property
        ''' <summary>
        ''' Defined term numbers, each followed by "_"
        ''' </summary>
        Public Property DefinedTerms() As String
            Get
                Return strDefinedTerms
            End Get
            Set(ByVal value As String)
                strDefinedTerms = value
            End Set
        End Property
        ''' <summary>
        ''' Term numbers a template was applied to, each followed by "_"
        ''' </summary>
        Public Property TemplatedTerms() As String
            Get
                Return strTemplatedTerms
            End Get
            Set(ByVal value As String)
                strTemplatedTerms = value
            End Set
        End Property
        ''' <summary>
        ''' Name of the template applied to the year
        ''' </summary>
        Public Property AppliedTemplateName() As String
            Get
                Return strAppliedTemplateName
            End Get
            Set(ByVal value As String)
                strAppliedTemplateName = value
            End Set
        End Property
        ''' <summary>
        ''' -1 none, 1 day, 2 week, 3 term
        ''' </summary>
        Public Property TemplateType() As Integer
            Get
                Return intTemplateType
            End Get
            Set(ByVal value As Integer)
                intTemplateType = value
            End Set
        End Property
        ''' <summary>
        ''' What to write, 1 to 5
        ''' </summary>
        Public Property Mode() As Integer
            Get
                Return intMode
            End Get
            Set(ByVal value As Integer)
                intMode = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Values written into SpecificDayOdd or SpecificDayEven, chosen by the parity of YearNo.
    ''' DayNo2 is the last day of a period, -1 for a single day. BellPointer -1 is no bells, 0 the
    ''' day's own timetable, above 0 the ID of the template day applied.
    ''' </summary>
    Public Class SpecificDayData
        Private intYearNo As Integer
        Private intDayNo1 As Integer
        Private intDayNo2 As Integer
        Private intBellPointer As Integer
        Private strBellSettings As String
        Private blnTemplateApplied As Boolean

        Public Sub New()
            intDayNo2 = -1
            intBellPointer = -1
            strBellSettings = ""
        End Sub

        ''' <summary>
        ''' Calendar year
        ''' </summary>
        Public Property YearNo() As Integer
            Get
                Return intYearNo
            End Get
            Set(ByVal value As Integer)
                intYearNo = value
            End Set
        End Property
        ''' <summary>
        ''' Day of the year, or first day of the period
        ''' </summary>
        Public Property DayNo1() As Integer
            Get
                Return intDayNo1
            End Get
            Set(ByVal value As Integer)
                intDayNo1 = value
            End Set
        End Property
        ''' <summary>
        ''' Last day of the period, -1 for a single day
        ''' </summary>
        Public Property DayNo2() As Integer
            Get
                Return intDayNo2
            End Get
            Set(ByVal value As Integer)
                intDayNo2 = value
            End Set
        End Property
        ''' <summary>
        ''' -1 no bells, 0 own timetable, above 0 template day ID
        ''' </summary>
        Public Property BellPointer() As Integer
            Get
                Return intBellPointer
            End Get
            Set(ByVal value As Integer)
                intBellPointer = value
            End Set
        End Property
        ''' <summary>
        ''' Bells as "Name@Start^Duration|..."
        ''' </summary>
        Public Property BellSettings() As String
            Get
                Return strBellSettings
            End Get
            Set(ByVal value As String)
                strBellSettings = value
            End Set
        End Property
        ''' <summary>
        ''' True when a template supplied the bells
        ''' </summary>
        Public Property TemplateApplied() As Boolean
            Get
                Return blnTemplateApplied
            End Get
            Set(ByVal value As Boolean)
                blnTemplateApplied = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One template row. Type 1 is a template day (Settings are bells "Name@Start^Duration|..."),
    ''' 2 a template week (seven template day IDs "id_..._"), 3 a template term (week IDs "id_..._").
    ''' ID -1 is a template not stored yet.
    ''' </summary>
    Public Class TemplateData
        Private intType As Integer
        Private intID As Integer
        Private strName As String
        Private strSettings As String

        ''' <summary>
        ''' A new template day that is not stored yet.
        ''' </summary>
        Public Sub New()
            intType = TemplateType.Day
            intID = -1
            strName = ""
            strSettings = ""
        End Sub

        Public Sub New(ByVal intTemplateType As Integer, ByVal intRecordID As Integer, ByVal strTemplateName As String, _
            ByVal strTemplateSettings As String, ByVal intState As Integer)
            intType = intTemplateType
            intID = intRecordID
            strName = strTemplateName
            strSettings = strTemplateSettings
        End Sub

        ''' <summary>
        ''' 1 day, 2 week, 3 term
        ''' </summary>
        Public Property Type() As Integer
            Get
                Return intType
            End Get
            Set(ByVal value As Integer)
                intType = value
            End Set
        End Property
        ''' <summary>
        ''' Record ID, -1 when not stored
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
        ''' <summary>
        ''' Template name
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
        ''' Bells, day IDs or week IDs
        ''' </summary>
        Public Property Settings() As String
            Get
                Return strSettings
            End Get
            Set(ByVal value As String)
                strSettings = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' State of the Year tab, where one template is applied to every defined term of a year.
    ''' </summary>
    Public Class TemplateInYear
        Private intCurrentYear As Integer
        Private intTemaplateType As Integer
        Private blnIsTemplateDay As Boolean
        Private intRecordID As Integer
        Private strDefinedTermNumbers As String
        Private strDefinedTermNames As String
        Private blnIsDefined As Boolean
        Private strTemplatedTermNumbers As String
        Private strAppliedTemplateName As String
        Private strSelectedTemplateName As String
        Private blnToApply As Boolean

        Public Sub New()
            intRecordID = -1
            strDefinedTermNumbers = ""
            strDefinedTermNames = ""
            strTemplatedTermNumbers = ""
            strAppliedTemplateName = ""
            strSelectedTemplateName = ""
        End Sub

        ''' <summary>
        ''' Year shown
        ''' </summary>
        Public Property CurrentYear() As Integer
            Get
                Return intCurrentYear
            End Get
            Set(ByVal value As Integer)
                intCurrentYear = value
            End Set
        End Property
        ''' <summary>
        ''' 1 template day, 2 template week
        ''' </summary>
        Public Property TemaplateType() As Integer
            Get
                Return intTemaplateType
            End Get
            Set(ByVal value As Integer)
                intTemaplateType = value
            End Set
        End Property
        ''' <summary>
        ''' True when template days are listed
        ''' </summary>
        Public Property IsTemplateDay() As Boolean
            Get
                Return blnIsTemplateDay
            End Get
            Set(ByVal value As Boolean)
                blnIsTemplateDay = value
            End Set
        End Property
        ''' <summary>
        ''' ID of the YearIndex row
        ''' </summary>
        Public Property RecordID() As Integer
            Get
                Return intRecordID
            End Get
            Set(ByVal value As Integer)
                intRecordID = value
            End Set
        End Property
        ''' <summary>
        ''' Defined term numbers, each followed by "_"
        ''' </summary>
        Public Property DefinedTermNumbers() As String
            Get
                Return strDefinedTermNumbers
            End Get
            Set(ByVal value As String)
                strDefinedTermNumbers = value
            End Set
        End Property
        ''' <summary>
        ''' Defined terms as shown
        ''' </summary>
        Public Property DefinedTermNames() As String
            Get
                Return strDefinedTermNames
            End Get
            Set(ByVal value As String)
                strDefinedTermNames = value
            End Set
        End Property
        ''' <summary>
        ''' True when the year has defined terms
        ''' </summary>
        Public Property IsDefined() As Boolean
            Get
                Return blnIsDefined
            End Get
            Set(ByVal value As Boolean)
                blnIsDefined = value
            End Set
        End Property
        ''' <summary>
        ''' Term numbers a template was applied to, each followed by "_"
        ''' </summary>
        Public Property TemplatedTermNumbers() As String
            Get
                Return strTemplatedTermNumbers
            End Get
            Set(ByVal value As String)
                strTemplatedTermNumbers = value
            End Set
        End Property
        ''' <summary>
        ''' Template applied to the year
        ''' </summary>
        Public Property AppliedTemplateName() As String
            Get
                Return strAppliedTemplateName
            End Get
            Set(ByVal value As String)
                strAppliedTemplateName = value
            End Set
        End Property
        ''' <summary>
        ''' Template chosen to apply
        ''' </summary>
        Public Property SelectedTemplateName() As String
            Get
                Return strSelectedTemplateName
            End Get
            Set(ByVal value As String)
                strSelectedTemplateName = value
            End Set
        End Property
        ''' <summary>
        ''' True when the chosen template is to be applied
        ''' </summary>
        Public Property ToApply() As Boolean
            Get
                Return blnToApply
            End Get
            Set(ByVal value As Boolean)
                blnToApply = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Key and value of one day timetable: a template day by name, or a date. BellRecordID is the
    ''' Bell_Pointer of the date or the ID of the template day, -1 for none.
    ''' </summary>
    Public Class DayBellData
        Private blnIsTemplateDay As Boolean
        Private strBellDayName As String
        Private dtBellDate As Date
        Private intBellRecordID As Integer
        Private strBellSettings As String
        Private blnTemplateApplied As Boolean

        Public Sub New()
            strBellDayName = ""
            intBellRecordID = -1
            strBellSettings = ""
        End Sub

        ''' <summary>
        ''' True for a template day, False for a date
        ''' </summary>
        Public Property IsTemplateDay() As Boolean
            Get
                Return blnIsTemplateDay
            End Get
            Set(ByVal value As Boolean)
                blnIsTemplateDay = value
            End Set
        End Property
        ''' <summary>
        ''' Name of the template day
        ''' </summary>
        Public Property BellDayName() As String
            Get
                Return strBellDayName
            End Get
            Set(ByVal value As String)
                strBellDayName = value
            End Set
        End Property
        ''' <summary>
        ''' Date of the timetable
        ''' </summary>
        Public Property BellDate() As Date
            Get
                Return dtBellDate
            End Get
            Set(ByVal value As Date)
                dtBellDate = value
            End Set
        End Property
        ''' <summary>
        ''' Bell pointer or template day ID, -1 for none
        ''' </summary>
        Public Property BellRecordID() As Integer
            Get
                Return intBellRecordID
            End Get
            Set(ByVal value As Integer)
                intBellRecordID = value
            End Set
        End Property
        ''' <summary>
        ''' Bells as "Name@Start^Duration|..."
        ''' </summary>
        Public Property BellSettings() As String
            Get
                Return strBellSettings
            End Get
            Set(ByVal value As String)
                strBellSettings = value
            End Set
        End Property
        ''' <summary>
        ''' True when a template supplied the bells
        ''' </summary>
        Public Property TemplateApplied() As Boolean
            Get
                Return blnTemplateApplied
            End Get
            Set(ByVal value As Boolean)
                blnTemplateApplied = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One UserAccount row. UserType 1 is a normal user, 2 an alarm user, 3 a super user.
    ''' ID -1 is an account not stored yet.
    ''' </summary>
    Public Class User
        Private intID As Integer
        Private strUsername As String
        Private strPassword As String
        Private intUserType As Integer

        Public Sub New()
            intID = -1
            strUsername = ""
            strPassword = ""
            intUserType = 1
        End Sub

        Public Sub New(ByVal intRecordID As Integer, ByVal strName As String, ByVal strPass As String, ByVal intType As Integer)
            intID = intRecordID
            strUsername = strName
            strPassword = strPass
            intUserType = intType
        End Sub

        ''' <summary>
        ''' Record ID, -1 when not stored
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return intID
            End Get
            Set(ByVal value As Integer)
                intID = value
            End Set
        End Property
        ''' <summary>
        ''' Login name
        ''' </summary>
        Public Property Username() As String
            Get
                Return strUsername
            End Get
            Set(ByVal value As String)
                strUsername = value
            End Set
        End Property
        ''' <summary>
        ''' Password
        ''' </summary>
        Public Property Password() As String
            Get
                Return strPassword
            End Get
            Set(ByVal value As String)
                strPassword = value
            End Set
        End Property
        ''' <summary>
        ''' 1 normal, 2 alarm, 3 super user
        ''' </summary>
        Public Property UserType() As Integer
            Get
                Return intUserType
            End Get
            Set(ByVal value As Integer)
                intUserType = value
            End Set
        End Property
    End Class

End Namespace
