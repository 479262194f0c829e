''' <summary>
''' Class for one alarm pair Drill Pair
''' </summary>
Public Class clsAlarmDrillPair
    ''' <summary>
    ''' Once this holds text it is returned as it stands and is never rebuilt from the separate
    ''' fields.
    ''' </summary>
    Private strDrillPairInString As String
    Private blnIsBellDrill As Boolean
    Private strTypeName As String
    Private strAlarmName As String
    Private strStart As String
    Private strClearName As String
    Private strEnd As String
#Region "Construct"
    ''' <summary>
    ''' Constructor with all default otions
    ''' </summary>
    Public Sub New()
        ' The type name is left unset here, so a packed form built from this instance has no type
        ' letter and starts with the caret.
        strDrillPairInString = ""
        blnIsBellDrill = True
        strAlarmName = ""
        strStart = ""
        strClearName = ""
        strEnd = ""
    End Sub
    ''' <summary>
    ''' Constructor to assign the settings as coming in
    ''' </summary>
    ''' <param name="AlarmName">Alarm Name</param>
    ''' <param name="StartTime">Start time for the alarm</param>
    ''' <param name="ClearName">Clear Shake name</param>
    ''' <param name="ClearTime">Clear shake time</param>
    ''' <param name="blnIsBell">Defines if this is a bell or an alarm</param>
    Public Sub New(ByVal AlarmName As String, ByVal StartTime As String, ByVal ClearName As String, ByVal ClearTime As String, Optional ByVal blnIsBell As Boolean = True)
        blnIsBellDrill = blnIsBell
        ' Only this letter, not the flag, goes into the packed form.
        If blnIsBellDrill = True Then strTypeName = "B" Else strTypeName = "A"
        strAlarmName = AlarmName
        strStart = StartTime
        strClearName = ClearName    'clear name
        strEnd = ClearTime
    End Sub
    ''' <summary>
    ''' Constructor to pass all settings in one string
    ''' </summary>
    ''' <param name="strDrillString">string drill sstring</param>
    Public Sub New(ByVal strDrillString As String)
        ' The text is kept as given and not split, so the name and time fields stay empty.
        strDrillPairInString = strDrillString
        blnIsBellDrill = True
        strAlarmName = ""
        strStart = ""
        strClearName = ""
        strEnd = ""
    End Sub
#End Region

#Region "public properties"
    ''' <summary>
    ''' Read/Write property to hold the whole DrillPair in onestring only
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>String type representation</returns>
    Public Property DrillPairInString() As String
        Get
            ' The packed form is built only when no text is held and is then kept, so field
            ' changes after the first read do not show. Example: a bell "Fire" at "09:00" with
            ' clear "AllClear" at "09:05" gives "B^Fire@09:00~AllClear@09:05".
            If String.IsNullOrEmpty(strDrillPairInString) = True Then strDrillPairInString = strTypeName & "^" & strAlarmName & "@" & strStart & "~" & strClearName & "@" & strEnd
            Return strDrillPairInString
        End Get
        Set(ByVal value As String)
            strDrillPairInString = value
        End Set
    End Property
    ''' <summary>
    ''' Read/Write property to hold if the drill is a bell drill or alarm drill
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns>boolean</returns>
    Public Property IsBellDrill() As Boolean
        Get
            Return blnIsBellDrill
        End Get
        Set(ByVal value As Boolean)
            ' TypeName is not updated here, and the packed form is built from TypeName, so the two
            ' can disagree.
            blnIsBellDrill = value
        End Set
    End Property
    ''' <summary>
    ''' Read/Write property to hold the type name of alarm drill
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property TypeName() As String
        Get
            Return strTypeName
        End Get
        Set(ByVal value As String)
            strTypeName = value
            ' Only an exact "B" marks a bell; "A", "b" or any other value makes it an alarm drill.
            If strTypeName = "B" Then blnIsBellDrill = True Else blnIsBellDrill = False
        End Set
    End Property
    ''' <summary>
    ''' Read/Write property to hold the alarm Name
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public Property AlarmName() As String
        Get
            Return strAlarmName
        End Get
        Set(ByVal value As String)
            strAlarmName = value
        End Set
    End Property
    ''' <summary>
    ''' Read/write property to hold the start time
    ''' </summary>
    ''' <value>string (time)</value>
    ''' <returns>string</returns>
    Public Property StartTime() As String
        Get
            Return strStart
        End Get
        Set(ByVal value As String)
            strStart = value
        End Set
    End Property
    ''' <summary>
    ''' Read/write property to hold the Clear name
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public Property ClearName() As String
        Get
            Return strClearName
        End Get
        Set(ByVal value As String)
            strClearName = value
        End Set
    End Property
    ''' <summary>
    ''' Read/write propety to hold the clear time
    ''' </summary>
    ''' <value>string (time)</value>
    ''' <returns>string</returns>
    Public Property ClearTime() As String
        Get
            Return strEnd
        End Get
        Set(ByVal value As String)
            strEnd = value
        End Set
    End Property
#End Region
End Class
