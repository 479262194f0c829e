''' <summary>
''' Class to hold all alarm information
''' </summary>
Public Class clsAlarmInfo
    Private intID As Integer
    Private strName As String
    Private strRingGapPairs As String
    Private blnIsBellAlarm As Boolean
    Private intRingGapNo As Integer
    Private intLoopNo As Integer

#Region "Construct"
    ''' <summary>
    ''' Constructor with default settings
    ''' </summary>
    Public Sub New()
        ' -1 marks an instance with no assigned ID. AlarmId has no setter, so the ID is fixed once
        ' the object is built.
        intID = -1
        strName = ""
        strRingGapPairs = ""
        blnIsBellAlarm = True
        intRingGapNo = 0
        ' An unfilled alarm starts with zero ring/gap pairs and zero loops.
        intLoopNo = 0
    End Sub

    ''' <summary>
    ''' Constructor to pass all arguments
    ''' </summary>
    ''' <param name="ID">Integer</param>
    ''' <param name="Name">String</param>
    ''' <param name="RingGapPairs">String</param>
    ''' <param name="byvalRingGapNo">Integer</param>
    ''' <param name="LoopNo">Integer</param>
    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal RingGapPairs As String, ByVal byvalRingGapNo As Integer, ByVal LoopNo As Integer)
        intID = ID
        strName = Name
        strRingGapPairs = RingGapPairs
        ' Both constructors start the alarm as a bell, and only the IsBellAlarm setter can change
        ' that.
        blnIsBellAlarm = True
        ' The count is stored as given and is not checked against RingGapPairs, so nothing here
        ' keeps the two in step.
        intRingGapNo = byvalRingGapNo
        intLoopNo = LoopNo
    End Sub
#End Region

#Region "Public properties"
    ''' <summary>
    ''' Read only property to get the current rule set ID
    ''' </summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property AlarmId() As Integer
        Get
            Return intID
        End Get
    End Property

    ''' <summary>
    ''' Read/Write property to hold/set the rule set name
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property AlarmName() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    ''' <summary>
    ''' Read/Write property to hold/set the rule set ring/gap pairs
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property RingGapPairs() As String
        Get
            Return strRingGapPairs
        End Get
        Set(ByVal value As String)
            strRingGapPairs = value
        End Set
    End Property

    ''' <summary>
    ''' Read/Write property to hold/set whether this ruleset is a bell or buzzer
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns>boolean</returns>
    Public Property IsBellAlarm() As Boolean
        Get
            Return blnIsBellAlarm
        End Get
        Set(ByVal value As Boolean)
            blnIsBellAlarm = value
        End Set
    End Property

    ''' <summary>
    ''' Read/Write property to hold/set number of ring/gap pairs
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property RingGapNo() As Integer
        Get
            Return intRingGapNo
        End Get
        Set(ByVal value As Integer)
            intRingGapNo = value
        End Set
    End Property

    ''' <summary>
    ''' Read/Write property to hold/set Number of loops
    ''' </summary>
    ''' <value>integer</value>
    ''' <returns>integer</returns>
    Public Property LoopNo() As Integer
        Get
            Return intLoopNo
        End Get
        Set(ByVal value As Integer)
            intLoopNo = value
        End Set
    End Property
#End Region

End Class
