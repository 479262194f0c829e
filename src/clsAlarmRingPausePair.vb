''' <summary>
''' Class to keep info of Ring Pauses pairs
''' </summary>
Public Class clsAlarmRingPausePair
    ''' <summary>
    ''' Durations are held as text with no numeric check, so callers must parse them and handle
    ''' empty or non-numeric values.
    ''' </summary>
    Private strRingSec As String
    Private strPauseSec As String

#Region "Constructors"
    ''' <summary>
    ''' Constructor with all options to default
    ''' </summary>
    Public Sub New()
        ' The defaults are empty strings, not zero, so an unfilled pair reads as blank.
        strRingSec = ""
        strPauseSec = ""
    End Sub

    ''' <summary>
    ''' Constructor to assign the settings as coming in
    ''' </summary>
    ''' <param name="strRing">String</param>
    ''' <param name="strPause">String</param>
    Public Sub New(ByVal strRing As String, ByVal strPause As String)
        strRingSec = strRing
        strPauseSec = strPause
    End Sub
#End Region


#Region "Public Properties"
    ''' <summary>
    ''' Read/Write property to hold/set Ring Section
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Ring() As String
        Get
            Return strRingSec
        End Get
        Set(ByVal value As String)
            strRingSec = value
        End Set
    End Property
    ''' <summary>
    ''' Read/Write property to hold antimate Pause Section
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Pause() As String
        Get
            Return strPauseSec
        End Get
        Set(ByVal value As String)
            strPauseSec = value
        End Set
    End Property
#End Region
End Class
