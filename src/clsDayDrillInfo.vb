' Holds one day's alarm drill schedule as a list of clsAlarmDrillPair objects ordered by start
' time, which can be converted to and from a "|pair|pair|" text. The DataRow and (Id, date, text)
' constructors load a stored record by parsing that text through ExtractDrillPairs. The
' parameterless and date constructors start with an empty list for editing. Callers set
' EditedDrillIndex before an edit, then call Update to check a pair against the other pairs' times
' and place it, or Delete to drop one. Both keep intDrillNum equal to the list size, and
' DayDrillsInString turns the list back into text for saving.
Option Strict Off
Option Explicit On

Public Class clsDayDrillInfo
    Private intID As Integer
    Private dtDate As Date
    ''' <summary>
    ''' Serialized drill text. The DayDrillsInString getter overwrites it whenever the list has
    ''' pairs.
    ''' </summary>
    Private strDayDillsInString As String
    Private ltDrills As List(Of clsAlarmDrillPair)
    ''' <summary>
    ''' The row that Update replaces in edit mode, with -1 meaning none. If it is still -1 at edit
    ''' time, indexing the list throws and Update reports the exception and returns False.
    ''' </summary>
    Private intEditedDrillIndex As Integer
    ''' <summary>
    ''' Cached pair count. Update's check loop and GetTheDrillPair's bound read it, so each method
    ''' here that changes ltDrills resets it to ltDrills.Count.
    ''' </summary>
    Private intDrillNum As Integer
    Private intMode As Integer
    'Header mode is to create a drill date header, which operates on an empty alarm drill string.
    'Init use the constructor to set the header mode and the ID to 0 
    'this mode create the list object and assign the array for the alarms and alarm assignment
    Public Sub New()
        '0 header info only mode. Database record mode. No operation on list box
        '1 List box operation mode (default mode)
        intMode = 1
        dtDate = Today
        intID = 0
        strDayDillsInString = ""
        ltDrills = New List(Of clsAlarmDrillPair)
        intEditedDrillIndex = -1
        intDrillNum = 0
    End Sub

    Public Sub New(ByVal dt As Date)
        intMode = 1
        dtDate = dt
        intID = 0
        strDayDillsInString = ""
        ltDrills = New List(Of clsAlarmDrillPair)
        intEditedDrillIndex = -1
        intDrillNum = 0
    End Sub

    Public Sub New(ByVal rwDayDrillRow As DataRow)
        ltDrills = New List(Of clsAlarmDrillPair)
        ' Or evaluates both sides. On this early exit intMode, intID and intEditedDrillIndex stay
        ' 0, dtDate keeps its default and the text stays Nothing, unlike in the other
        ' constructors.
        If (rwDayDrillRow Is Nothing) Or IsDBNull(rwDayDrillRow) Then
            MsgBox("clsDayDrillInfo New() Error: The day alarm drill data row is nothing or null.")
            Exit Sub
        End If

        'Create record mode. This class mdo is to load the data from the database into the class variables.
        'Do not use the default parameterless constructior.
        intMode = 0
        intEditedDrillIndex = -1
        intDrillNum = 0
        Try
            intID = rwDayDrillRow("ID")
            dtDate = rwDayDrillRow("Drill_Date")
            ' With Option Strict Off the column values convert implicitly. A DBNull or
            ' unconvertible value throws, the Catch reports it, and the fields after that point
            ' stay unset.
            strDayDillsInString = rwDayDrillRow("Drill_Settings")
            ' ExtractDrillPairs sets intDrillNum itself and also returns it, so this assignment
            ' stores the same count again.
            intDrillNum = ExtractDrillPairs(rwDayDrillRow("Drill_Settings"))
        Catch ex As Exception
            MsgBox("clsDayDrillInfo New() Exception: " & ex.Message)
        End Try

    End Sub


    Public Sub New(ByVal Id As Integer, ByVal dt As Date, ByVal strDrills As String)
        intMode = 0 'Record mode. Do noe change to other mode because it is only parameterized constructor
        intID = Id
        dtDate = dt
        intDrillNum = 0

        'If there is no drill just create the empty list for the drill info and exit.
        'If there are drills then extract the drills and the associated data into the properties.
        ltDrills = New List(Of clsAlarmDrillPair)
        intEditedDrillIndex = -1
        ' The text is not kept in strDayDillsInString here. DayDrillsInString rebuilds it from the
        ' parsed list when pairs exist.
        If Not String.IsNullOrEmpty(strDrills) Then
            intDrillNum = ExtractDrillPairs(strDrills)
        End If

    End Sub

    Public Property ID() As Integer
        Get
            ID = intID
        End Get
        Set(ByVal value As Integer)
            intID = value
        End Set
    End Property

    Public Property DrillDate() As Date
        Get
            DrillDate = dtDate
        End Get
        Set(ByVal value As Date)
            dtDate = value
        End Set
    End Property

    ''' <summary>
    ''' The text is rebuilt as "|pair|pair|" only while the list has pairs, which is the same format
    ''' ExtractDrillPairs reads. With an empty list the last stored text is returned, which Delete
    ''' empties when it removes the last pair.
    ''' </summary>
    Public Property DayDrillsInString() As String
        Get
            Try
                ' Example: two pairs P1 and P2 give "|P1|P2|", whose empty first and last Split
                ' parts are the ones ExtractDrillPairs skips.
                If ltDrills.Count > 0 Then
                    strDayDillsInString = "|"

                    Dim i As Integer

                    For i = 0 To (ltDrills.Count - 1)
                        strDayDillsInString = strDayDillsInString & ltDrills(i).DrillPairInString & "|"
                    Next
                End If
            Catch ex As Exception
                MsgBox("cleDayDrillInfo::DayDrillsInString() Exception: " & ex.Message)
            End Try

            DayDrillsInString = strDayDillsInString
        End Get
        Set(ByVal value As String)
            ' A value set here is returned only while the list is empty, because once pairs exist
            ' the getter replaces it with the rebuilt text.
            strDayDillsInString = value
        End Set
    End Property

    Public Function GetTheDrillPair(ByVal intIndex As Integer) As clsAlarmDrillPair
        Dim DrillPair As New clsAlarmDrillPair

        Try
            ' An empty list, an index past the last row or a negative index each yield a new blank
            ' pair instead of throwing, and only the last two show a message. Example: with 3
            ' pairs, index 3 fails the first check and index -1 fails the second.
            If ltDrills.Count > 0 Then
                'add the index check to avoid crash 21-04-2015
                If intIndex > ltDrills.Count - 1 Then
                    MsgBox("clsDayDrillInfo::GetTheDrillPair() Error: the DrillPair Index of " & intIndex & " is out of range of " & ltDrills.Count - 1)
                    Return DrillPair
                End If
                If intIndex >= 0 And intIndex <= intDrillNum Then
                    DrillPair = ltDrills.Item(intIndex)
                Else
                    MsgBox("GetTheDrillPair() Error: invalid index.")
                End If
            End If
        Catch ex As Exception
            MsgBox("GetTheDrillPair() Exception: " & ex.Message)
        End Try

        Return DrillPair
    End Function

    Private Function GetTheDrillPairInString(ByVal intIndex As Integer) As String
        ' There is no bounds check, so an index outside 0 to Count-1 throws from the List indexer
        ' to the caller.
        Return ltDrills(intIndex).DrillPairInString
    End Function

    'This function extract the ad bell pairs into the alarm class object and bell distribution byte list by the current selected grid index.
    'It return the drill count i to signal if the pair exist (distNum >0) or not (distNum = 0)
    Private Function ExtractDrillPairs(ByVal strDrills As String) As Integer
        intDrillNum = 0
        Try
            ' Parsing always starts from a new list, so any pairs held before are discarded, even
            ' when the text is empty.
            ltDrills = New List(Of clsAlarmDrillPair)
            If String.IsNullOrEmpty(strDrills) Then
                Return (intDrillNum)
            End If

            Const separator As String = "|"

            ' Example: "|X^08:00@A1~08:10@B1|" splits into "", the pair and "", so the loop runs
            ' only for index 1. The tag X is not "B", so blnIsBell is False, and the constructor
            ' receives 08:00, A1, 08:10 and B1 in that order.
            Dim strAlarmDrill() As String = Split(strDrills, separator)
            Dim blnIsBell As Boolean
            Dim i As Integer

            ' A part that lacks ^, ~ or @ gives an array that is too short, so indexing it throws.
            ' The Catch then ends without a Return, so the function yields 0 while ltDrills keeps
            ' the pairs added before the bad one.
            For i = 1 To strAlarmDrill.Length - 2
                Dim strAlarmDrillPart() As String = Split(strAlarmDrill(i), "^")
                If strAlarmDrillPart(0) = "B" Then
                    blnIsBell = True
                Else
                    blnIsBell = False
                End If
                Dim strAlarmDrillTime() As String = Split(strAlarmDrillPart(1), "~")
                Dim strStartTime_AlarmName() As String = Split(strAlarmDrillTime(0), "@")
                Dim strClearTime_BellName() As String = Split(strAlarmDrillTime(1), "@")
                ltDrills.Add(New clsAlarmDrillPair(strStartTime_AlarmName(0), strStartTime_AlarmName(1), _
                                          strClearTime_BellName(0), strClearTime_BellName(1), blnIsBell))
            Next
            Dim ltDates As New List(Of Date)
            Dim ltTempDrill As New List(Of clsAlarmDrillPair)
            Dim startTimeDate As Date
            Dim j, k, lastK, lastJ As Integer

            lastJ = ltDrills.Count - 1
            For Each objPair As clsAlarmDrillPair In ltDrills
                ltDates.Add(objPair.StartTime)
            Next

            ' The sorted dates are walked in order, and for each one the first remaining pair with
            ' that start time moves to ltTempDrill. This empties ltDrills and refills it in
            ' ascending order, and pairs with equal start times keep their relative order.
            ltDates.Sort()
            lastK = ltDrills.Count - 1
            For k = 0 To ltDates.Count - 1
                For j = 0 To lastK
                    startTimeDate = ltDrills(j).StartTime
                    If startTimeDate = ltDates(k) Then
                        ltTempDrill.Add(ltDrills(j))
                        ltDrills.Remove(ltDrills(j))
                        ' lastK shrinks with each removal, so the inner loop of the next date
                        ' never indexes past the shortened list.
                        lastK -= 1
                        Exit For
                    End If
                Next
            Next
            For Each objPair As clsAlarmDrillPair In ltTempDrill
                ltDrills.Add(objPair)
            Next

            ltTempDrill = Nothing

            intDrillNum = ltDrills.Count
            Return (intDrillNum)
        Catch ex As Exception
            MsgBox("ExtractDrillPairs() Exception: " & ex.Message)
        End Try
    End Function

    Public Property Mode() As Integer
        Get
            Mode = intMode
        End Get
        Set(ByVal value As Integer)
            intMode = value
        End Set
    End Property

    Public ReadOnly Property DrillNum() As Integer
        Get
            DrillNum = intDrillNum
        End Get
    End Property

    Public ReadOnly Property DayDrillList() As List(Of clsAlarmDrillPair)
        Get
            DayDrillList = ltDrills
        End Get
    End Property

    Public Property EditedDrillIndex() As Integer
        Get
            EditedDrillIndex = intEditedDrillIndex
        End Get
        Set(ByVal value As Integer)
            intEditedDrillIndex = value
        End Set
    End Property

    ''' <summary>
    ''' intMode 2 replaces the pair at EditedDrillIndex, 4 inserts a new pair in time order, and 6
    ''' adds the first pair to an empty list. It returns False after a message when a time equals or
    ''' falls inside another pair's period, or when the period covers another pair.
    ''' </summary>
    Public Function Update(ByVal intMode As Integer, ByVal objDrill As clsAlarmDrillPair) As Boolean
        ' The intMode parameter shadows the field of the same name, so the Mode property plays no
        ' part in this method.
        Try

            Dim i As Integer

            i = ltDrills.Count - 1

            ' This runs in every mode. A stale index above the last row blocks an add as well as
            ' an edit, while the default -1 passes.
            If intEditedDrillIndex > ltDrills.Count - 1 Then
                MsgBox("clsDayDrillInfo::Update() Error: the EditedIndex of " & intEditedDrillIndex & " is out of range of " & ltDrills.Count - 1)
                Return (False)
            End If

            If ltDrills.Count > 0 Then
                For i = 0 To intDrillNum - 1
                    ' Edit checks skip the row being edited, so the new times may overlap that
                    ' row's old ones. Example: against 08:00–08:10, a new 08:05–08:20 fails the
                    ' start-within test and 07:50–08:20 fails the covers test, while touching ends
                    ' are caught by the equality tests.
                    If intMode = gcintEdit And i <> intEditedDrillIndex Then
                        If objDrill.StartTime = ltDrills(i).StartTime Then
                            MsgBox("The start time is the same as the start time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.StartTime = ltDrills(i).ClearTime Then
                            MsgBox("The start time is the same as the clear time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If CDate(objDrill.StartTime) > CDate(ltDrills(i).StartTime) And CDate(objDrill.StartTime) < CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The start time is within the period of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.ClearTime = ltDrills(i).StartTime Then
                            MsgBox("The clear time is the same as the start time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.ClearTime = ltDrills(i).ClearTime Then
                            MsgBox("The clear time is the same as the clear time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If CDate(objDrill.ClearTime) > CDate(ltDrills(i).StartTime) And CDate(objDrill.ClearTime) < CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The clear time is within the period of the drill in row " & i + 1 & " in the drill list")
                            Return (False)
                        End If
                        If CDate(objDrill.StartTime) < CDate(ltDrills(i).StartTime) And CDate(objDrill.ClearTime) > CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The period covers the drill in row " & i + 1 & " in the drill list")
                            Return (False)
                        End If
                    End If
                    ' Add runs the same checks against each row, then looks for a slot once row i
                    ' has passed them. The slot is only right if the list is already sorted and
                    ' free of overlaps.
                    If intMode = gcintAdd Then
                        If objDrill.StartTime = ltDrills(i).StartTime Then
                            MsgBox("The start time is the same as the start time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.StartTime = ltDrills(i).ClearTime Then
                            MsgBox("The start time is the same as the clear time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If CDate(objDrill.StartTime) > CDate(ltDrills(i).StartTime) And CDate(objDrill.StartTime) < CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The start time is within the period of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.ClearTime = ltDrills(i).StartTime Then
                            MsgBox("The clear time is the same as the start time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If objDrill.ClearTime = ltDrills(i).ClearTime Then
                            MsgBox("The clear time is the same as the clear time of the drill in row " & i + 1 & " in the list box." & vbCrLf & "Pleasea change the time.")
                            Return (False)
                        End If
                        If CDate(objDrill.ClearTime) > CDate(ltDrills(i).StartTime) And CDate(objDrill.ClearTime) < CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The clear time is within the period of the drill in row " & i + 1 & " in the drill list")
                            Return (False)
                        End If
                        If CDate(objDrill.StartTime) < CDate(ltDrills(i).StartTime) And CDate(objDrill.ClearTime) > CDate(ltDrills(i).ClearTime) Then
                            MsgBox("The period covers the drill in row " & i + 1 & " in the drill list")
                            Return (False)
                        End If
                        Dim dtm1 As Date
                        Dim dtm2 As Date

                        dtm1 = objDrill.ClearTime
                        dtm2 = ltDrills.Item(0).StartTime

                        If dtm1 < dtm2 Then
                            ltDrills.Insert(0, objDrill)
                            Exit For
                        End If

                        dtm1 = objDrill.StartTime
                        dtm2 = ltDrills.Item(i).ClearTime

                        ' Example: with rows 08:00–08:10 and 09:00–09:10 and a new 08:30–08:40, at
                        ' i = 0 the start 08:30 is after 08:10 and the clear 08:40 is before
                        ' 09:00, so the pair is inserted at index 1. Each insert ends the loop, so
                        ' the loop bound from intDrillNum never meets the longer list.
                        If dtm1 > dtm2 Then
                            If i = intDrillNum - 1 Then
                                ltDrills.Add(objDrill)
                                Exit For
                            ElseIf i < intDrillNum - 1 Then
                                dtm1 = objDrill.ClearTime
                                dtm2 = ltDrills.Item(i + 1).StartTime

                                If dtm1 < dtm2 Then
                                    ltDrills.Insert(i + 1, objDrill)
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next

                ' Replacement happens only after every check has passed. Only a changed start time
                ' triggers re-sorting, since the order is by start, so a change to the clear time
                ' alone keeps the row in place.
                If intMode = gcintEdit Then
                    Dim TimeChanged As Boolean = False
                    If objDrill.StartTime <> ltDrills(intEditedDrillIndex).StartTime Then
                        TimeChanged = True
                    End If

                    ltDrills.Remove(ltDrills(intEditedDrillIndex))
                    ltDrills.Insert(intEditedDrillIndex, objDrill)
                    If TimeChanged Then
                        ' Declared as Object, so add, sort, count and item are bound at run time,
                        ' which Option Strict Off allows. The re-sort moves pairs through ltTemp
                        ' the same way ExtractDrillPairs does.
                        Dim ltStartTime As Object = New List(Of Date)
                        Dim ltTemp As New List(Of clsAlarmDrillPair)
                        For Each objDrillPair As clsAlarmDrillPair In ltDrills
                            ltStartTime.add(objDrillPair.StartTime)
                        Next
                        ltStartTime.sort()
                        Dim i1 As Integer
                        Dim i2 As Integer
                        For i1 = 0 To ltStartTime.count - 1
                            For i2 = 0 To ltDrills.count - 1
                                If ltDrills(i2).StartTime = ltStartTime.item(i1) Then
                                    ltTemp.Add(ltDrills(i2))
                                    ltDrills.Remove(ltDrills(i2))
                                    Exit For
                                End If
                            Next
                        Next
                        For i2 = 0 To ltTemp.count - 1
                            ltDrills.Add(ltTemp(i2))
                        Next
                    End If
                End If

            Else
                ' An empty list accepts only the new-drill mode, and an add or edit on it is
                ' reported as an invalid mode.
                If intMode = gcintNewDrill Then
                    ltDrills.Add(objDrill)
                Else
                    MsgBox("Update() Error: invalid mode.")
                    Return (False)
                End If
            End If

        Catch ex As Exception
            MsgBox("Update() Exception: " & ex.Message)
            Return (False)
        End Try
        ' Every validation failure returns before the list is changed, so the count is recomputed
        ' only here, after a success.
        intDrillNum = ltDrills.count
        Return (True)
    End Function

    ''' <summary>
    ''' There is no bounds check or Try, so an index outside the list throws to the caller.
    ''' </summary>
    Public Function Delete(ByVal intIndex As Integer) As Boolean
        ltDrills.Remove(ltDrills(intIndex))
        intDrillNum = ltDrills.Count
        ' Clearing the text is needed because the DayDrillsInString getter rebuilds it only for a
        ' non-empty list and would otherwise return the removed pairs.
        If intDrillNum = 0 Then strDayDillsInString = ""
        Return (True)
    End Function

End Class
