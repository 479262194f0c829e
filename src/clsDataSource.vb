Imports System.Data.OleDb
Imports System.Math
Imports iBell_Plus_Lib

''' <summary>
''' Wraps the scheduler's .accdb or .mdb database. BuildDataSource loads each table into one Shared
''' DataSet, and the lookup methods then scan that DataSet in memory. The save and delete methods
''' run saved queries with EXECUTE through OLE DB and then reload the changed table with
''' RefreshDataSetTable. The connection string, DataSet and cached settings are Shared, so every
''' instance sees the same data. An instance made with the parameterless constructor therefore works
''' only after another instance has set the root path and built the data source.
''' </summary>
Public Class clsDataSource
    ''' <summary>
    ''' Root folder given to the path constructor. CheckDatabase appends "\Database" to it to find
    ''' the database file.
    ''' </summary>
    Private Shared str_iBellRootPath As String
    ''' <summary>
    ''' Empty until CheckDatabase finds a database file. Every OleDbConnection in the class is built
    ''' from this string, so CheckDatabase must succeed before any read or write by any instance.
    ''' BuildDataSource and RetrieveSystemData both call it.
    ''' </summary>
    Private Shared str_iBellDB_ConnectionString As String
    ''' <summary>
    ''' Table names in the order BuildDataSource loads them. Each entry's Number starts at -1 and is
    ''' set to the entry's position once that table has been filled.
    ''' </summary>
    Private Shared ltTableNameIndex As List(Of TextNumber)
    ''' <summary>
    ''' In-memory copy of every loaded table, shared by all instances. Lookups read it without
    ''' touching the database. Each write method replaces the affected table through
    ''' RefreshDataSetTable so that the copy stays in step with the file.
    ''' </summary>
    Private Shared dsDataSet As DataSet
    Private intRecordCount As Integer = 0
    Private lngCurrentRecordNo As Long = 0
    Private strFieldName As String
    Private strFieldValue As String
    Private blnNewRecord As Boolean = False
    Private intDataState As Integer
    Private objBellScheduler As New norbeRen
    Private blnThisYrTimetableDone As Boolean = False
    Private blnNextYrTimetableDone As Boolean = False
    ''' <summary>
    ''' Cached school settings. GetSchoolInfoData rebuilds this object, and GetSchoolInfo returns it
    ''' as it stands.
    ''' </summary>
    Private Shared objSchoolInfoData As SchoolInfo
    ''' <summary>
    ''' Cached system settings. RetrieveSystemData fills it by querying the database, and
    ''' GetSystemInfoData rebuilds it from the DataSet, so its content depends on which of the two
    ''' ran last.
    ''' </summary>
    Private Shared objSystemInfoData As SystemData
    ''' <summary>
    ''' Backing field for DayBellParameters. It is Shared, so a value set through one instance is
    ''' read by all of them.
    ''' </summary>
    Private Shared objSpecialBellParameters As SpecialBellParameters
    Private Shared intThisYearNoInYearIndex As Integer = 0, intNextYearNoInYearIndex As Integer = 0
    Private Shared blnDatabaseConnected As Boolean = False
    ''' <summary>
    ''' Set when SaveTerms or UpdateYearIndex writes term data. TermIsChanged returns the value and
    ''' clears it.
    ''' </summary>
    Private Shared blnTermHasChanged As Boolean = False
    ''' <summary>
    ''' Set by SaveHolidays once every entry has been written and the table reloaded.
    ''' HolidayIsChanged returns the value and clears it.
    ''' </summary>
    Private Shared blnHolidayHasChanged As Boolean = False
    ''' <summary>
    ''' Set whenever a holiday write or holiday application touches today's date.
    ''' TodaysTimetableIsChanged returns the value and clears it.
    ''' </summary>
    Private Shared blnUpdateTodayTimetable As Boolean = False

    ''' <summary>
    ''' Leaves the Shared state untouched. The new instance uses whatever root path, connection
    ''' string and DataSet an earlier instance set up.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Replaces the Shared root path and blanks the connection string. CheckDatabase must therefore
    ''' run again before any database access from any instance; BuildDataSource does this.
    ''' </summary>
    Public Sub New(ByVal strRootPath As String)
        str_iBellRootPath = strRootPath
        str_iBellDB_ConnectionString = ""

    End Sub
    ''' <summary>
    ''' Picks the database file under the root path's Database folder and builds the Shared
    ''' connection string from it. The .accdb file is preferred over the .mdb file when both exist.
    ''' Returns False and logs when the folder or both files are missing, or when an exception
    ''' occurs. In those cases the connection string keeps its earlier value.
    ''' </summary>
    Public Function CheckDatabase() As Boolean
        Dim blnOK As Boolean = False
        ' Connect to iBell database if it is not connected.
        Try
            Dim strSourcePath As String = ""

            'Set Database ConnectionString.
            strSourcePath = str_iBellRootPath & "\Database"

            ' A missing folder is reported separately from a missing file, so the log shows which
            ' one is absent.
            If Not System.IO.Directory.Exists(strSourcePath) Then
                objMessage.DisplayAndLog("CheckDatabase() Error: Database folder " & strSourcePath & " was not found.")
                Return blnOK
            End If

            'Check the database is in standard location or not.
            Dim strDatabase As String = str_iBellRootPath & "\Database\iBellPlusDB.accdb"
            Dim strDatabase_mdb As String = str_iBellRootPath & "\Database\iBellPlusDB.mdb"
            ' The .accdb file is opened with the ACE OLE DB provider. The .mdb file falls back to
            ' the Jet provider.
            If System.IO.File.Exists(strDatabase) Then
                ' for Access 2010 Database
                str_iBellDB_ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strDatabase & _
                    ";Persist Security Info=False"
                blnOK = True
            ElseIf System.IO.File.Exists(strDatabase_mdb) Then

                str_iBellDB_ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabase_mdb & ";"
                blnOK = True
            Else
                objMessage.DisplayAndLog("CheckDatabase() Error: iBell Database was not found in " & strSourcePath & " folder.")
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("CheckDatabase() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Reloads one table from the database into the Shared DataSet. The table must already be in
    ''' the DataSet: Remove throws when it is not, and the catch then logs and leaves the table
    ''' unloaded. Removing first lets Fill build the table afresh. Without it, Fill would add to the
    ''' old rows, so rows deleted in the database would linger in memory.
    ''' </summary>
    Public Sub RefreshDataSetTable(ByVal strTblName As String)
        Dim oleDbDA As OleDbDataAdapter
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        ' The table name is joined straight into the SQL text, so it must be a plain table name
        ' such as the fixed names this class passes in.
        Dim strSelect As String = "SELECT * FROM " & strTblName & ";"

        oleDbDA = New OleDbDataAdapter(strSelect, dbConnection)

        Try
            dsDataSet.Tables.Remove(strTblName)

            dbConnection.Open()
            ' Fill recreates the table under the same name, so lookups by name find the fresh
            ' copy. DataTable references taken before this call still point at the old, detached
            ' table.
            oleDbDA.Fill(dsDataSet, strTblName)
            dbConnection.Close()
        Catch ex As Exception
            objMessage.DisplayAndLog("* RefreshDataSetTable() Exception: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the cached object as it stands. It is Nothing until RetrieveSystemData or
    ''' GetSystemInfoData has run.
    ''' </summary>
    Public ReadOnly Property SystemData() As SystemData
        Get
            Return objSystemInfoData
        End Get
    End Property
    ''' <summary>
    ''' Empty until CheckDatabase has succeeded.
    ''' </summary>
    Public ReadOnly Property DbConnectionString() As String
        Get
            Return str_iBellDB_ConnectionString
        End Get

    End Property
    'Get SystemData values from database.
    Public Function RetrieveSystemData() As Boolean
        ' Runs the spGetSystemInfo saved query for record ID 1 and copies the first returned row
        ' into a new Shared SystemData. Null Default_Term_Year and Default_Term become 0; other
        ' null columns leave the new object's defaults. Returns True only when a row came back. No
        ' row, or an exception, gives False, and the Shared object has already been replaced by a
        ' fresh one by then.
        Dim blnOK As Boolean = False

        If Not CheckDatabase() Then
            Return blnOK
        End If

        ' Replaced before the query runs, so a failed read leaves an empty SystemData rather than
        ' the previous values.
        objSystemInfoData = New SystemData

        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd As OleDbCommand
        Dim strSql As String
        Dim dbParameter As OleDbParameter
        Dim dbFieldValue As Object
        Dim dbReader As OleDbDataReader

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand

        'Preparing for SQL command.
        dbSqlCmd.Connection = dbConnection
        ' "EXECUTE name" runs a saved query stored in the database. Its parameters are bound by
        ' position, not by ParameterName, so each Add in this class must follow the saved query's
        ' parameter order.
        strSql = "EXECUTE spGetSystemInfo"
        dbSqlCmd.CommandText = strSql

        'Prepare parameters for SQL command.
        dbParameter = New OleDbParameter
        ' The settings are always read from the record whose ID is 1.
        dbFieldValue = 1
        With dbParameter
            .ParameterName = "inID"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = dbFieldValue
        End With

        dbSqlCmd.Parameters.Add(dbParameter)

        Try
            dbConnection.Open()
            dbReader = dbSqlCmd.ExecuteReader()

            ' Only the first row is read; any further rows are ignored.
            If dbReader.HasRows And dbReader.FieldCount > 0 Then
                dbReader.Read()
                If Not IsDBNull(dbReader.Item("Bell_Device_Type")) Then
                    objSystemInfoData.BellDeviceType = dbReader.Item("Bell_Device_Type")
                End If
                If Not IsDBNull(dbReader.Item("Alarm_Device_Type")) Then
                    objSystemInfoData.AlarmDeviceType = dbReader.Item("Alarm_Device_Type")
                End If
                If Not IsDBNull(dbReader.Item("Relay_Port")) Then
                    objSystemInfoData.RelayPort = dbReader.Item("Relay_Port")
                End If
                If Not IsDBNull(dbReader.Item("Verifying_User")) Then
                    objSystemInfoData.VerifyingUser = dbReader.Item("Verifying_User")
                End If
                If Not IsDBNull(dbReader.Item("Set_Mobile_Alarm")) Then
                    objSystemInfoData.SetMobileAlarm = dbReader.Item("Set_Mobile_Alarm")
                End If

                ' A null default year or term gives 0 rather than leaving whatever the new object
                ' held.
                If Not IsDBNull(dbReader.Item("Default_Term_Year")) Then
                    objSystemInfoData.DefaultTermYear = dbReader.Item("Default_Term_Year")
                Else
                    objSystemInfoData.DefaultTermYear = 0
                End If
                If Not IsDBNull(dbReader.Item("Default_Term")) Then
                    objSystemInfoData.DefaultTermNo = dbReader.Item("Default_Term")
                Else
                    objSystemInfoData.DefaultTermNo = 0
                End If

                blnOK = True
            End If

            dbReader.Close()
            dbConnection.Close()

        Catch ex As Exception
            objMessage.DisplayAndLog("RetrieveSystemData() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Reads the cached SystemData directly. It throws a NullReferenceException if called before
    ''' RetrieveSystemData or GetSystemInfoData has filled the cache.
    ''' </summary>
    Public Function VerifyingUser() As Boolean
        Return objSystemInfoData.VerifyingUser
    End Function
    ''' <summary>
    ''' Builds the Shared DataSet from scratch: finds the database, fills one DataTable per name in
    ''' ltTableNameIndex over a single open connection, then loads the system settings. Returns True
    ''' only when every table loaded and RetrieveSystemData succeeded. If any table fails, the
    ''' connection is closed, the error logged and False returned; the tables before it stay loaded.
    ''' </summary>
    Public Function BuildDataSource() As Boolean
        Dim blnOK As Boolean = False

        ' Connect to iBell database if it is not connected.
        If Not CheckDatabase() Then
            Return blnOK
        End If

        ' A new DataSet replaces the old one, so table references from an earlier build no longer
        ' reflect later refreshes.
        dsDataSet = New DataSet

        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)

        ' This order is both the load order and the value later stored in each Number. Nothing is
        ' loaded yet, so every entry starts at -1.
        ltTableNameIndex = New List(Of TextNumber)
        ltTableNameIndex.Add(New TextNumber("YearIndex", -1))           'Year_No
        ltTableNameIndex.Add(New TextNumber("YearTerms", -1))           'Year_No, Term_No, Start_Date, End_Date.
        ltTableNameIndex.Add(New TextNumber("SpecificDayOdd", -1))      'Bell_Pointer, Bell_Timetable.
        ltTableNameIndex.Add(New TextNumber("SpecificDayEven", -1))     'Bell_Pointer, Bell_Timetable.
        ltTableNameIndex.Add(New TextNumber("TemplateDay", -1))         'Name, Bell_Settings.
        ltTableNameIndex.Add(New TextNumber("TemplateWeek", -1))        'Name, Day_IDs.
        ltTableNameIndex.Add(New TextNumber("TemplateTerm", -1))        'Name, Week_IDs.
        ltTableNameIndex.Add(New TextNumber("InSemesterHoliday", -1))   'Holiday_Name, Holiday_Date.
        ltTableNameIndex.Add(New TextNumber("UserAccount", -1))         'User_Name, Password, User_Type.
        ltTableNameIndex.Add(New TextNumber("SchoolInfo", -1))          'School_Name, Office_Email, MOE_No.
        ltTableNameIndex.Add(New TextNumber("SystemInfo", -1))          'Bell_Device_Type, Alarm_Device_Type, Relay_Port,
                                                                        'Verifying_User, Set_Mobile_Alarm.
        ltTableNameIndex.Add(New TextNumber("Alarm", -1))
        ltTableNameIndex.Add(New TextNumber("AlarmDrills", -1))
        Dim strSQL As String
        Dim objAdapter As OleDbDataAdapter
        Dim intCounter As Integer
        Dim strDataTableName As String = ""

        Try
            dbConnection.Open()

            For intCounter = 0 To ltTableNameIndex.Count - 1
                strDataTableName = ltTableNameIndex(intCounter).Text.ToString

                strSQL = "SELECT * FROM " & strDataTableName & ";"
                objAdapter = New OleDbDataAdapter(strSQL, dbConnection)
                ' Each Fill adds a table named after its source table, which is how every lookup
                ' in this class finds it.
                objAdapter.Fill(dsDataSet, strDataTableName)

                ' Set only after a successful Fill, so entries still at -1 after an exception mark
                ' the tables that were not loaded.
                ltTableNameIndex(intCounter).Number = intCounter
            Next

            dbConnection.Close()
        Catch ex As Exception
            dbConnection.Close()
            objMessage.DisplayAndLog("* BuildDataSource() Exception: Bell Scheduler DB Error: " & ex.Message)
            Return False
        End Try

        ' RetrieveSystemData runs CheckDatabase again and queries the database directly; it does
        ' not read the SystemInfo table just loaded.
        If Not RetrieveSystemData() Then
            objMessage.DisplayAndLog("* BuildDataSource() -- RetrieveSystemData failed." & vbNewLine _
                & "Please ask your system administator to check the SystemInfo datatable in the database.")
        Else
            objMessage.TraceLog("BuildDataSource(): " & dsDataSet.Tables.Count & _
                " tables were loaded into DataSet and SystemData object was set up.")
            blnOK = True
        End If

        ' Flushes the trace listeners so the log line above is written out now.
        System.Diagnostics.Trace.Flush()

        Return blnOK
    End Function
    ''' <summary>
    ''' Returns the first row in the named DataSet table whose field equals the value. Returns
    ''' Nothing when the value is empty, the table is absent or no row matches. Rows with a null
    ''' field are skipped. The comparison is VB's late-bound =, so an Integer year passed in as
    ''' text, such as "2024" against a numeric Year_No of 2024, matches. A field name the table
    ''' lacks throws.
    ''' </summary>
    Public Function GetRowByFieldValue(ByVal strTblName As String, ByVal strFieldName As String, _
        ByVal strFieldValue As String) As DataRow

        Dim rwRow As DataRow = Nothing

        If Not String.IsNullOrEmpty(strFieldValue) Then

            For Each objDataTable As DataTable In dsDataSet.Tables
                If objDataTable.TableName = strTblName Then
                    For Each objDataRow As DataRow In objDataTable.Rows
                        If objDataRow IsNot Nothing AndAlso Not IsDBNull(objDataRow) Then
                            If Not IsDBNull(objDataRow.Item(strFieldName)) Then

                                If objDataRow.Item(strFieldName) = strFieldValue Then
                                    Return objDataRow
                                End If
                            End If
                        End If
                    Next

                End If
            Next
        End If

        Return rwRow
    End Function
    ''' <summary>
    ''' Finds a date's row by matching Day_No against the day of the year and Year_No against the
    ''' year. For example, 1 March 2024 gives Day_No 61, because 2024 is a leap year, and Year_No
    ''' 2024. A default Date value returns Nothing without searching, and so does a missing table or
    ''' no match. Rows whose Year_No is null are skipped.
    ''' </summary>
    Public Function GetDayRowByDate(ByVal strTblName As String, ByVal dtDate As Date) As DataRow

        Dim rwRow As DataRow = Nothing

        If dtDate <> Nothing Then

            Dim intDayNo As Integer = dtDate.DayOfYear
            Dim intyear As Integer = dtDate.Year

            For Each objDataTable As DataTable In dsDataSet.Tables
                If objDataTable.TableName = strTblName Then
                    For Each objDataRow As DataRow In objDataTable.Rows
                        If Not IsDBNull(objDataRow) Then
                            If Not IsDBNull(objDataRow.Item("Year_No")) Then
                                If (objDataRow.Item("Day_No") = intDayNo) And _
                                    (objDataRow.Item("Year_No") = intyear) Then
                                    Return objDataRow
                                End If
                            End If
                        End If
                    Next

                End If
            Next
        End If

        Return rwRow
    End Function
    ''' <summary>
    ''' Collects every row of the named table whose field equals the value, in table order. Returns
    ''' Nothing for an empty value, and an empty list when the table is absent or nothing matches,
    ''' so callers test for both. Rows with a null field are skipped.
    ''' </summary>
    Public Function GetDataSetRowListByFieldValue(ByVal strTblName As String, ByVal strFieldName As String, _
        ByVal strFieldValue As String) As List(Of DataRow)

        Dim ltRowList As List(Of DataRow) = Nothing
        Dim rwRow As DataRow = Nothing

        If Not String.IsNullOrEmpty(strFieldValue) Then
            ltRowList = New List(Of DataRow)
            Dim blnTableFound As Boolean = False
            Dim intTableCounter As Integer
            Dim intFieldValueCounter As Integer
            For intTableCounter = 0 To dsDataSet.Tables.Count - 1
                ' The index is kept after Exit For, so intTableCounter points at the found table
                ' in the loop below.
                If dsDataSet.Tables(intTableCounter).TableName = strTblName Then
                    blnTableFound = True
                    Exit For
                End If
            Next

            ' This code assumes the table does not contain empty field values.
            If blnTableFound Then
                For intFieldValueCounter = 0 To dsDataSet.Tables(intTableCounter).Rows.Count - 1
                    If Not (dsDataSet.Tables(intTableCounter).Rows(intFieldValueCounter).Item(strFieldName) Is Nothing Or _
                        IsDBNull(dsDataSet.Tables(intTableCounter).Rows(intFieldValueCounter).Item(strFieldName))) Then
                        ' Uses the same late-bound comparison as GetRowByFieldValue, so a year
                        ' passed in as text matches a numeric Year_No column.
                        If strFieldValue = dsDataSet.Tables(intTableCounter).Rows(intFieldValueCounter).Item(strFieldName) Then
                            rwRow = dsDataSet.Tables(intTableCounter).Rows(intFieldValueCounter)
                            ltRowList.Add(rwRow)
                        End If
                    End If
                Next

            End If
        End If

        Return ltRowList
    End Function
    ''' <summary>
    ''' Returns the rows of the named table whose Day_No lies in the closed range intStart to
    ''' intEnd; for 10 to 12, the rows for days 10, 11 and 12 come back. Every row's Day_No is read
    ''' as a number, so a null Day_No throws. A missing table is logged and gives an empty list.
    ''' </summary>
    Public Function GetTermDdMmDateRowsFromSpecificDay(ByVal strTblName As String, _
        ByVal intStart As Integer, ByVal intEnd As Integer) As List(Of DataRow)
        Dim ltDateList As New List(Of DataRow)
        Dim intTableCounter As Integer
        Dim rwRow As DataRow
        Dim intDayNo As Integer

        Dim blnTableFound As Boolean = False
        For intTableCounter = 0 To dsDataSet.Tables.Count - 1
            If dsDataSet.Tables(intTableCounter).TableName = strTblName Then
                blnTableFound = True
                For Each rwRow In dsDataSet.Tables(intTableCounter).Rows
                    intDayNo = rwRow.Item("Day_No")
                    If intStart <= intDayNo And intDayNo <= intEnd Then
                        ltDateList.Add(rwRow)
                    End If
                Next
            End If
        Next

        If Not blnTableFound Then
            objMessage.DisplayAndLog("GetTermDdMmDateRowsFromSpecificDay() Database Error: " & _
                "the table of " & strTblName & " was not found in DataSet.")
        End If

        Return ltDateList
    End Function
    ''' <summary>
    ''' Returns False at once for an empty name, or when the TemplateDay table is not loaded.
    ''' Otherwise it finds the template's ID by name.
    ''' </summary>
    Public Function IsTheTemplateDayInUse(ByVal strName As String) As Boolean
        Dim blnTemplateDayInUse As Boolean = False

        If String.IsNullOrEmpty(strName) Then
            Return blnTemplateDayInUse
        End If

        ' Extract name from Template Day datatable.
        Dim blnFindResult As Boolean = False
        Dim intID As Integer
        Dim dtTemplateDayTable As DataTable
        dtTemplateDayTable = GetDataTable("TemplateDay")
        If dtTemplateDayTable Is Nothing Then
            objMessage.DisplayAndLog("IsTheTemplateDayInUse() Error: Template Day table was not found in DataSet.")
            Return blnTemplateDayInUse
        End If

        For Each drowDayRow As DataRow In dtTemplateDayTable.Rows
            If drowDayRow.Item("Name") = strName Then
                intID = drowDayRow.Item("ID")
                blnFindResult = True
                Exit For
            End If
        Next

        Return blnTemplateDayInUse
    End Function
    ''' <summary>
    ''' Deletes one template by ID with the saved query for its kind (day, week or term) and then
    ''' reloads that table. ID references to the template inside week or term templates are not
    ''' changed here; ReplaceTemplateIdInContainingTemplate rewrites those. A failed command logs
    ''' and returns False.
    ''' </summary>
    Public Function DeleteTemplate(ByVal intType As Integer, ByVal intID As Integer) As Boolean
        Dim blnOK As Boolean = False

        Dim strDataTableName As String = ""
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As OleDbConnection
        Dim strSql As String = ""
        Dim dbParameter As OleDbParameter

        strSql = ""
        ' The type selects both the saved query and the table to reload. Any other type leaves the
        ' command text empty, so execution throws, nothing is deleted and False is returned after
        ' the logged error.
        If intType = gcintTemplateDayMode Then
            strSql = "EXECUTE spDeleteTemplateDayRecord"
            strDataTableName = "TemplateDay"
        ElseIf intType = gcintTemplateWeekMode Then
            strSql = "EXECUTE spDeleteTemplateWeekRecord"
            strDataTableName = "TemplateWeek"
        ElseIf intType = gcintTemplateTermMode Then
            strSql = "EXECUTE spDeleteTemplateTermRecord"
            strDataTableName = "TemplateTerm"
        End If

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection
        dbSqlCmd.CommandText = strSql

        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "inID"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = intID
        End With
        dbSqlCmd.Parameters.Add(dbParameter)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            RefreshDataSetTable(strDataTableName)

            blnOK = True
        Catch ex As Exception
            blnOK = False
            objMessage.DisplayAndLog("* DeleteTemplate() Exception: " & ex.Message)
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Returns the first YearTerms row matching both the year and the term number, or Nothing when
    ''' the table is absent or nothing matches. Tables(name) returns Nothing for a missing name
    ''' rather than throwing.
    ''' </summary>
    Public Function GetTermRow(ByVal intYear As Integer, ByVal intTermNo As Integer) As DataRow
        Dim drowRecordRow As DataRow = Nothing
        Dim dtDataTable As DataTable = dsDataSet.Tables("YearTerms")
        If dtDataTable Is Nothing Then
            Return drowRecordRow
        End If

        For Each rwRow As DataRow In dtDataTable.Rows
            If rwRow.Item("Year_No") = intYear And rwRow.Item("Term_No") = intTermNo Then
                Return rwRow
            End If
        Next

        Return drowRecordRow
    End Function
    ''' <summary>
    ''' Adds a YearIndex record for the year, with an empty defined-terms string and today as the
    ''' update date, and then reloads YearIndex. It does not check the DataSet for an existing
    ''' record of that year first.
    ''' </summary>
    Public Function AddNewYearInYearIndex(ByVal intYear As Integer) As Boolean
        Dim blnOK As Boolean = False

        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim dbSqlCmd As New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim strSql As String
        strSql = "EXECUTE spAddOneYearInYearIndex"
        dbSqlCmd.CommandText = strSql

        Dim dbParameter As OleDbParameter
        ' Positional order for spAddOneYearInYearIndex: year, defined terms, update date.
        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "inYearNo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = intYear
        End With
        dbSqlCmd.Parameters.Add(dbParameter)

        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "inDefinedTerms"
            .OleDbType = OleDbType.Char
            .Size = 4
            .Value = ""
        End With
        dbSqlCmd.Parameters.Add(dbParameter)

        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today
        End With
        dbSqlCmd.Parameters.Add(dbParameter)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            RefreshDataSetTable("YearIndex")

            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* AddNewYearInYearIndex() DB Error: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Writes a year's term changes, then brings YearIndex, the SpecificDay bells and the DataSet
    ''' into line. Each entry's Code picks the action: gcintNew adds a term, gcintUpdate rewrites it
    ''' by ID, and 0 deletes it by ID. A Nothing list fails; an empty list succeeds with nothing
    ''' written. Each database write commits on its own, so a failure midway returns False and keeps
    ''' the earlier writes.
    ''' </summary>
    Public Function SaveTerms(ByVal ltTermInfoList As List(Of TermInfo), _
        ByVal strNewDefinedTermNos As String) As Boolean
        Dim blnOK As Boolean = False, blnFindResult As Boolean = False
        Dim strSql_Terms As String = "", strSql_YearIndex As String = ""
        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd_Terms As OleDbCommand, dbSqlCmd_YearIndex As OleDbCommand
        Dim intCounter As Integer
        Dim dbParameter As OleDbParameter
        Dim intMode As Integer = -1
        Dim rwRow As DataRow
        Dim ltOriginalExistedTermList As List(Of TermInfo)
        Dim strCurrentTemplatedTermNos As String
        Dim ltDeletedTermNo As List(Of Integer), ltModifyTermNo As List(Of Integer)
        Dim ltDeletedTermList As List(Of TermInfo), ltModifyTermList As List(Of TermInfo)
        Dim intTemplateType As Integer, strTemplateName As String = ""
        Dim intTermID As Integer, blnTermFound As Boolean
        Dim strNewTemplatedTermNos As String

        If ltTermInfoList Is Nothing Then
            objMessage.DisplayAndLog("SaveTerms() Error: the TermInfo list is empty.")
            Return False
        End If
        If ltTermInfoList.Count < 1 Then
            Return True
        End If

        ' Every term is written under the year of the first entry, whatever the Year of later
        ' entries.
        Dim intYear As Integer = ltTermInfoList(0).Year

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd_Terms = New OleDbCommand
        dbSqlCmd_Terms.Connection = dbConnection

        strNewTemplatedTermNos = ""
        ltModifyTermNo = New List(Of Integer)
        ltDeletedTermNo = New List(Of Integer)
        ltModifyTermList = New List(Of TermInfo)
        ltDeletedTermList = New List(Of TermInfo)
        blnFindResult = False
        strCurrentTemplatedTermNos = ""
        strTemplateName = ""
        intTemplateType = -1

        For intCounter = 0 To ltTermInfoList.Count - 1
            ' A fresh command for each term, so the previous term's parameters are not carried
            ' over.
            dbSqlCmd_Terms = New OleDbCommand
            dbSqlCmd_Terms.Connection = dbConnection

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = ltTermInfoList(intCounter).ID
            End With

            Dim dbParameterYear As OleDbParameter
            dbParameterYear = New OleDbParameter
            With dbParameterYear
                .ParameterName = "inYearNo"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intYear
            End With

            Dim dbParameterTermNO As OleDbParameter
            dbParameterTermNO = New OleDbParameter
            With dbParameterTermNO
                .ParameterName = "inTermNo"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = ltTermInfoList(intCounter).TermNo
            End With

            Dim dbParameterStartDate As OleDbParameter
            dbParameterStartDate = New OleDbParameter
            With dbParameterStartDate
                .ParameterName = "inStartDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = ltTermInfoList(intCounter).StartDate
            End With

            Dim DbParameterEndDate As OleDbParameter
            DbParameterEndDate = New OleDbParameter
            With DbParameterEndDate
                .ParameterName = "inEndDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = ltTermInfoList(intCounter).EndDate
            End With

            Dim dbParameterUpdateDate As OleDbParameter
            dbParameterUpdateDate = New OleDbParameter
            With dbParameterUpdateDate
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 40
                .Value = Today
            End With

            ' Parameters are positional, so each case adds only those its saved query takes, in
            ' that query's order. A new term has no ID yet, so only update and delete send inID.
            Select Case ltTermInfoList(intCounter).Code
                Case gcintNew
                    strSql_Terms = "EXECUTE spAddYearTerm"
                    dbSqlCmd_Terms.Parameters.Add(dbParameterYear)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterTermNO)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterStartDate)
                    dbSqlCmd_Terms.Parameters.Add(DbParameterEndDate)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterUpdateDate)

                Case gcintUpdate
                    strSql_Terms = "EXECUTE spUpdateYearTerm"
                    dbSqlCmd_Terms.Parameters.Add(dbParameter)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterYear)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterTermNO)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterStartDate)
                    dbSqlCmd_Terms.Parameters.Add(DbParameterEndDate)
                    dbSqlCmd_Terms.Parameters.Add(dbParameterUpdateDate)

                    ' Updated and deleted terms are remembered so that their SpecificDay bells can
                    ' be redone or cleared once all term writes have succeeded.
                    ltModifyTermNo.Add(ltTermInfoList(intCounter).TermNo)
                    ltModifyTermList.Add(ltTermInfoList(intCounter))

                Case 0
                    strSql_Terms = "EXECUTE spDeleteOneYearTerm"
                    dbSqlCmd_Terms.Parameters.Add(dbParameter)

                    ltDeletedTermList.Add(ltTermInfoList(intCounter))
                    ltDeletedTermNo.Add(ltTermInfoList(intCounter).TermNo)
            End Select

            ' The command text is empty only when the first entry's Code matches no case. The
            ' method then returns False before anything is written.
            If strSql_Terms = "" Then
                Return False
            End If

            dbSqlCmd_Terms.CommandText = strSql_Terms

            Try
                dbConnection.Open()
                dbSqlCmd_Terms.ExecuteNonQuery()
                dbConnection.Close()

                ' Set after each successful term write, so TermIsChanged reports a change even
                ' when a later SpecificDay step returns False. Only a failed YearIndex write
                ' further down clears it again.
                blnTermHasChanged = True
                blnOK = True
            Catch ex As Exception
                objMessage.DisplayAndLog("* SaveTerms() DB Error: " & ex.Message)
                Return False
            End Try
        Next

        ' Check term information in YearIndex table.
        If Not blnTermHasChanged Then
            Return blnOK
        End If

        ' Update YearTerms table in DataSet.
        RefreshDataSetTable("YearTerms")

        'Check defined terms. strNewDefinedTermNos parameter is not reliable.
        ltOriginalExistedTermList = New List(Of TermInfo)
        ' The refreshed YearTerms table decides whether the year still has any terms. An empty or
        ' Nothing list counts as none.
        ltOriginalExistedTermList = GetTermInfoList(intYear)
        blnTermFound = False
        If ltOriginalExistedTermList IsNot Nothing AndAlso ltOriginalExistedTermList.Count > 0 Then
            blnTermFound = True
        End If

        ' Get YearIndex record.
        rwRow = GetRowByFieldValue("YearIndex", "Year_No", intYear)
        ' The YearIndex row must already be in the DataSet. Without it, nothing further is written
        ' and False is returned, although the term changes above are already in the database.
        If rwRow Is Nothing Or IsDBNull(rwRow) Then
            objMessage.DisplayAndLog("SaveTerms() Error: the record of Year " & intYear & _
                " was not found in YearIndex table in DataSet.")
            Return False
        End If

        ' No Defined_Terms yet, with terms present, gives gcintUpdateDefinedTerms. Defined_Terms
        ' present with no terms left gives gcintDeleteTermsAndTemplate. Defined_Terms present with
        ' terms left gives gcintUpdateDefinedAndTemplatedTerms. With no Defined_Terms and no
        ' terms, intMode stays -1, no command text is chosen below, and the method returns False.
        If IsDBNull(rwRow.Item("Defined_Terms")) Then
            intTermID = rwRow.Item("ID")
            If blnTermFound Then
                intMode = gcintUpdateDefinedTerms     'add defined_terms
            End If
        Else
            intTermID = rwRow.Item("ID")

            If Not blnTermFound Then
                intMode = gcintDeleteTermsAndTemplate     'remove Defined_Terms and Templated_Terms
            Else
                intMode = gcintUpdateDefinedAndTemplatedTerms     ' remove partial term number
            End If

            ' Find templated term numbers.
            If Not IsDBNull(rwRow.Item("Templated_Terms")) Then
                ' A non-empty Templated_Terms records that a template was applied to those terms.
                ' The template's name and type are read so that the template can be applied again.
                strCurrentTemplatedTermNos = rwRow.Item("Templated_Terms")
                If Not String.IsNullOrEmpty(strCurrentTemplatedTermNos) Then
                    blnFindResult = True

                    If Not IsDBNull(rwRow.Item("Template_Name")) Then
                        strTemplateName = rwRow.Item("Template_Name")
                    End If

                    If Not IsDBNull(rwRow.Item("Template_Type")) Then
                        intTemplateType = rwRow.Item("Template_Type")
                    End If

                    ' Template work is done only while terms remain. When every term is gone, the
                    ' delete mode clears the template fields instead. Modified terms have their
                    ' bells cleared and are then rebuilt from the template.
                    If blnTermFound Then
                        ' Deleted terms and modified terms.
                        If Not ltModifyTermList Is Nothing And ltModifyTermList.Count > 0 Then

                            ' Clear Specific Day bells of the modified terms.
                            blnOK = RemoveTermBellsInSpecificDay(ltModifyTermList)
                            If Not blnOK Then
                                Return blnOK
                            End If

                            ' Update Specific Day by applying template to the term.
                            For Each intModifyTermNo As Integer In ltModifyTermNo
                                ' Each modified term is applied again with its new dates, which
                                ' ApplyTempleteInTerm looks up in the refreshed YearTerms table.
                                ' The first failure stops the loop and returns False.
                                blnOK = ApplyTempleteInTerm(strTemplateName, intTemplateType, intYear, _
                                    intModifyTermNo, Nothing, Nothing)
                                If Not blnOK Then
                                    Return blnOK
                                End If
                            Next
                        End If

                        'Modify templated term numbers since term(s) were deleted.
                        Dim ltTempPeriodStr As String() = Split(strCurrentTemplatedTermNos, "_")
                        ' Rebuilds Templated_Terms without the deleted term numbers. The stored
                        ' string ends with "_", so Split leaves an empty last piece, which the
                        ' loop skips by stopping at Length - 2. Example: "1_2_3_" with term 2
                        ' deleted gives "1_3_".
                        Dim blnFound As Boolean = False
                        For intCounter = 0 To ltTempPeriodStr.Length - 2
                            blnFound = False
                            For Each intTermNo As Integer In ltDeletedTermNo
                                ' The text piece is converted to a number before it is compared
                                ' with each deleted term number. A piece that is not numeric
                                ' throws.
                                If CDbl(ltTempPeriodStr(intCounter)) = intTermNo Then
                                    blnFound = True
                                    Exit For
                                End If
                            Next
                            If Not blnFound Then
                                strNewTemplatedTermNos = strNewTemplatedTermNos & ltTempPeriodStr(intCounter) & "_"
                                blnFound = False
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' Remove BellTimetable in SpecificDay table.
        If ltDeletedTermList IsNot Nothing AndAlso ltDeletedTermList.Count > 0 Then
            ' Days of the deleted terms are cleared to no bells over each term's date range. This
            ' runs in every mode once any term was deleted.
            blnOK = RemoveTermBellsInSpecificDay(ltDeletedTermList)
            If Not blnOK Then
                Return blnOK
            End If
        End If

        ' Open SQL command for YearIndex table in database.
        dbSqlCmd_YearIndex = New OleDbCommand
        ' Reuses the connection object that the term loop opened and closed for each write.
        dbSqlCmd_YearIndex.Connection = dbConnection

        ' The first positional parameter is the ID of the YearIndex row read above. intTermID
        ' holds that row's ID, not a term's ID.
        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "ID"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = intTermID
        End With
        dbSqlCmd_YearIndex.Parameters.Add(dbParameter)

        If intMode = gcintDeleteTermsAndTemplate Then
            ' The year has no terms left, so this clears defined terms, templated terms and the
            ' template name, and sets the template type to -1.
            strSql_YearIndex = "EXECUTE spUpdateYearIndex"

            ' Remove defined and templated term numbers.
            Dim dbParameterDefinedTermNos As OleDbParameter
            dbParameterDefinedTermNos = New OleDbParameter
            With dbParameterDefinedTermNos
                .ParameterName = "inDefinedTerms"
                .OleDbType = OleDbType.Char
                .Size = 200
                .Value = ""
            End With
            dbSqlCmd_YearIndex.Parameters.Add(dbParameterDefinedTermNos)

            Dim dbParameterTemplatedTermNos As OleDbParameter
            dbParameterTemplatedTermNos = New OleDbParameter
            With dbParameterTemplatedTermNos
                .ParameterName = "inTemplatedTerms"
                .OleDbType = OleDbType.Char
                .Size = 20
                .Value = ""
            End With
            dbSqlCmd_YearIndex.Parameters.Add(dbParameterTemplatedTermNos)

            Dim dbParameterTemplateName As OleDbParameter
            dbParameterTemplateName = New OleDbParameter
            With dbParameterTemplateName
                .ParameterName = "inTemplateName"
                .OleDbType = OleDbType.Char
                .Size = 200
                .Value = ""
            End With
            dbSqlCmd_YearIndex.Parameters.Add(dbParameterTemplateName)

            Dim dbParameterTemplateType As OleDbParameter
            dbParameterTemplateType = New OleDbParameter
            With dbParameterTemplateType
                .ParameterName = "inTemplateType"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = -1
            End With
            dbSqlCmd_YearIndex.Parameters.Add(dbParameterTemplateType)

        ElseIf intMode = gcintUpdateDefinedTerms Or intMode = gcintUpdateDefinedAndTemplatedTerms Then
            ' Writes the caller's strNewDefinedTermNos as Defined_Terms. When a template had been
            ' applied (blnFindResult), the command switches to the query that also writes the
            ' trimmed Templated_Terms.
            strSql_YearIndex = "EXECUTE spUpdateDefinedTermsInYearIndex"

            ' Update Defined and templated term numbers.
            Dim dbParameterDefinedTermNos As OleDbParameter
            dbParameterDefinedTermNos = New OleDbParameter
            With dbParameterDefinedTermNos
                .ParameterName = "inDefinedTerms"
                .OleDbType = OleDbType.Char
                .Size = 200
                .Value = strNewDefinedTermNos
            End With
            dbSqlCmd_YearIndex.Parameters.Add(dbParameterDefinedTermNos)

            If blnFindResult Then
                strSql_YearIndex = "EXECUTE spUpdateDefinedAndTemplatedTermsInYearIndex"

                Dim dbParameterTemplatedTermNos As OleDbParameter
                dbParameterTemplatedTermNos = New OleDbParameter
                With dbParameterTemplatedTermNos
                    .ParameterName = "inTemplatedTerms"
                    .OleDbType = OleDbType.Char
                    .Size = 200
                    .Value = strNewTemplatedTermNos
                End With
                dbSqlCmd_YearIndex.Parameters.Add(dbParameterTemplatedTermNos)
            End If
        End If

        ' All SQL command need update date
        Dim dbParameterUpdateDate2 As OleDbParameter
        ' Added last for every mode, so the update date is the final positional parameter of each
        ' of these queries.
        dbParameterUpdateDate2 = New OleDbParameter
        With dbParameterUpdateDate2
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 40
            .Value = Today
        End With
        dbSqlCmd_YearIndex.Parameters.Add(dbParameterUpdateDate2)

        If Not String.IsNullOrEmpty(strSql_YearIndex) Then
            dbSqlCmd_YearIndex.CommandText = strSql_YearIndex
        Else
            objMessage.DisplayAndLog("SaveTerms(): Error: strSql_YearIndex is empty.")
            blnOK = False
            Return blnOK
        End If

        Try
            dbConnection.Open()
            dbSqlCmd_YearIndex.ExecuteNonQuery()
            dbConnection.Close()

            blnTermHasChanged = True
            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveTerms() DB Error: " & ex.Message)
            ' A failed YearIndex write clears the change flag, even though the term rows
            ' themselves were changed.
            blnTermHasChanged = False
            Return False
        End Try

        ' Reloaded only after a successful YearIndex write. The early returns above leave
        ' YearIndex in the DataSet as it was.
        RefreshDataSetTable("YearIndex")

        Return blnOK

    End Function
    ''' <summary>
    ''' Writes part of a year's YearIndex record, chosen by Mode, keyed by year number and ending
    ''' with today's date, then reloads YearIndex. Mode picks the saved query and which of the
    ''' defined-terms, templated-terms, name and type parameters it gets, in that positional order.
    ''' An unknown mode logs and returns False without touching the database. A successful write
    ''' also raises the term-changed flag.
    ''' </summary>
    Private Function UpdateYearIndex(ByVal objYearIndexData As YearIndexData) As Boolean
        Dim blnOK As Boolean = False
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim dbSqlCmd As New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim dbParameterYear As OleDbParameter
        dbParameterYear = New OleDbParameter
        With dbParameterYear
            .ParameterName = "inYearNo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objYearIndexData.Year
        End With
        dbSqlCmd.Parameters.Add(dbParameterYear)

        Dim dbParameterDefinedTermNos As OleDbParameter
        dbParameterDefinedTermNos = New OleDbParameter
        With dbParameterDefinedTermNos
            .ParameterName = "inDefinedTerms"
            .OleDbType = OleDbType.Char
            .Size = 200
            .Value = objYearIndexData.DefinedTerms
        End With
        Dim dbParameterTemplatedTermNos As OleDbParameter
        dbParameterTemplatedTermNos = New OleDbParameter
        With dbParameterTemplatedTermNos
            .ParameterName = "inTemplatedTerms"
            .OleDbType = OleDbType.Char
            .Size = 200
            .Value = objYearIndexData.TemplatedTerms
        End With
        Dim dbParameterTemplateName As OleDbParameter
        dbParameterTemplateName = New OleDbParameter
        With dbParameterTemplateName
            .ParameterName = "inTemplateName"
            .OleDbType = OleDbType.Char
            .Size = 50
            .Value = objYearIndexData.AppliedTemplateName
        End With
        Dim dbParameterTemplateType As OleDbParameter
        dbParameterTemplateType = New OleDbParameter
        With dbParameterTemplateType
            .ParameterName = "inTemplateType"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objYearIndexData.TemplateType
        End With

        Dim strSql As String = ""
        ' Every case sends inYearNo first, then its own parameters in the order its saved query
        ' expects. For example, gcintUpdateTermplatedTerms sends year, templated terms, then the
        ' update date.
        Select Case objYearIndexData.Mode
            Case gcintDeleteTermsAndTemplate
                strSql = "EXECUTE spUpdateYearIndex"
                dbSqlCmd.Parameters.Add(dbParameterDefinedTermNos)
                dbSqlCmd.Parameters.Add(dbParameterTemplatedTermNos)
                dbSqlCmd.Parameters.Add(dbParameterTemplateName)
                dbSqlCmd.Parameters.Add(dbParameterTemplateType)
            Case gcintUpdateDefinedTerms
                strSql = "EXECUTE spUpdateDefinedTermsInYearIndex"
                dbSqlCmd.Parameters.Add(dbParameterDefinedTermNos)
            Case gcintUpdateDefinedAndTemplatedTerms
                strSql = "EXECUTE spUpdateDefinedAndTemplatedTermsInYearIndex"
                dbSqlCmd.Parameters.Add(dbParameterDefinedTermNos)
                dbSqlCmd.Parameters.Add(dbParameterTemplatedTermNos)
            Case gcintUpdateTermplatedTerms
                strSql = "EXECUTE spUpdateTemplatedTermsInYearIndex"
                dbSqlCmd.Parameters.Add(dbParameterTemplatedTermNos)
            Case gcintUpdateTemplateInfo
                strSql = "EXECUTE spUpdateTemplateInfoInYearIndex"
                dbSqlCmd.Parameters.Add(dbParameterTemplatedTermNos)
                dbSqlCmd.Parameters.Add(dbParameterTemplateName)
                dbSqlCmd.Parameters.Add(dbParameterTemplateType)
            Case Else
                objMessage.DisplayAndLog("UpdateYearIndex() Error: data mode is invalid.")
                Return False
        End Select

        Dim dbParameterUpdateDate As OleDbParameter
        dbParameterUpdateDate = New OleDbParameter
        With dbParameterUpdateDate
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today
        End With
        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        dbSqlCmd.CommandText = strSql

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            blnTermHasChanged = True
            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateYearIndex() DB Error: " & ex.Message)
            Return False
        End Try

        ' Update data source
        RefreshDataSetTable("YearIndex")

        Return blnOK
    End Function
    ''' <summary>
    ''' Clears the bells over each listed term's whole date range, writing pointer -1 and empty
    ''' settings through the period form of UpdateSpecificDay. Year and table come from the start
    ''' date. Example: a term from 3 February to 28 March 2025 clears days 34 to 87 in
    ''' SpecificDayOdd. Returns False when the list is empty or a write fails; a failed write stops
    ''' at that term.
    ''' </summary>
    Private Function RemoveTermBellsInSpecificDay(ByVal ltDeletedTermList As List(Of TermInfo)) As Boolean
        Dim blnOK As Boolean = False
        Dim objSpecificDayData As New SpecificDayData
        objSpecificDayData.BellPointer = -1
        objSpecificDayData.BellSettings = ""

        ' Set bell timetable in the Specific Day data source.
        If Not ltDeletedTermList Is Nothing And ltDeletedTermList.Count > 0 Then
            Dim intDelTermCounter As Integer
            For intDelTermCounter = 0 To ltDeletedTermList.Count - 1
                objSpecificDayData.YearNo = ltDeletedTermList(intDelTermCounter).StartDate.Year
                objSpecificDayData.DayNo1 = ltDeletedTermList(intDelTermCounter).StartDate.DayOfYear
                objSpecificDayData.DayNo2 = ltDeletedTermList(intDelTermCounter).EndDate.DayOfYear

                ' Update specific day term by term.
                blnOK = UpdateSpecificDay(objSpecificDayData)
                If Not blnOK Then
                    Return blnOK
                End If
            Next

            blnOK = True
        End If

        Return blnOK
    End Function
    ''' <summary>
    ''' Read-once: returns whether terms changed since the last read, then clears the flag. Only the
    ''' first reader after a change sees True.
    ''' </summary>
    Public Shared ReadOnly Property TermIsChanged() As Boolean
        Get
            TermIsChanged = blnTermHasChanged
            blnTermHasChanged = False
        End Get
    End Property
    ''' <summary>
    ''' Same read-once pattern, for holiday changes.
    ''' </summary>
    Public Shared ReadOnly Property HolidayIsChanged() As Boolean
        Get
            HolidayIsChanged = blnHolidayHasChanged
            blnHolidayHasChanged = False
        End Get
    End Property
    ''' <summary>
    ''' Same read-once pattern, for writes that touched today's date.
    ''' </summary>
    Public Shared ReadOnly Property TodaysTimetableIsChanged() As Boolean
        Get
            TodaysTimetableIsChanged = blnUpdateTodayTimetable
            blnUpdateTodayTimetable = False
        End Get
    End Property
    ''' <summary>
    ''' Returns True when YearIndex in the DataSet has a row for the year. When there is none, the
    ''' method first runs ResetTermValidities for that year's parity and then returns False, so this
    ''' check also writes to the database.
    ''' </summary>
    Public Function IsTheSchoolYearDefined(ByVal intYear As Integer) As Boolean
        ' Test school year defined or not.
        Dim blnOK As Boolean = False
        Dim rwRow As DataRow

        rwRow = GetRowByFieldValue("YearIndex", "Year_No", intYear)
        If rwRow Is Nothing Or IsDBNull(rwRow) Then
            ' The reset query receives only a validity value and no year, so the year's parity
            ' alone decides which query runs.
            ResetTermValidities(intYear)
            Trace.WriteLine("Year " & intYear & _
                " was not found in YearIndex table in DataSet.")

            Trace.Flush()

            Return blnOK
        End If

        blnOK = True

        Return blnOK
    End Function
    ''' <summary>
    ''' Runs the odd or the even reset query with a validity of False; for 2025 the odd one runs.
    ''' Failures are logged and not reported to the caller.
    ''' </summary>
    Private Sub ResetTermValidities(ByVal intYear As Integer)
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As OleDbConnection
        Dim dbParameter As OleDbParameter
        Dim strSql As String = ""
        If intYear Mod 2 = 0 Then
            strSql = "EXECUTE spResetEvenYearTermValidities"
        Else
            strSql = "EXECUTE spResetOddYearTermValidities"
        End If

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        dbParameter = New OleDbParameter
        With dbParameter
            .ParameterName = "inValidity"
            .OleDbType = OleDbType.Boolean
            .Size = 4
            .Value = False
        End With
        dbSqlCmd.Parameters.Add(dbParameter)

        dbSqlCmd.CommandText = strSql

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()
        Catch ex As Exception
            objMessage.DisplayAndLog("* ResetTermValidities() Exception: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the values of one column across all rows of the named DataSet table, in row order,
    ''' DBNull values included. An unknown table or column gives an empty list.
    ''' </summary>
    Public Function GetDbTableColumnList(ByVal strTableName As String, ByVal strColumnName As String) As List(Of Object)
        Dim ltList As New List(Of Object)
        Dim strValue As String = ""
        Dim blnFindColumn As Boolean = False
        Dim intTableCount As Integer, intColumnCount As Integer, intRowCount As Integer

        For intTableCount = 0 To dsDataSet.Tables.Count - 1
            If dsDataSet.Tables(intTableCount).TableName = strTableName Then
                For intColumnCount = 0 To dsDataSet.Tables(intTableCount).Columns.Count - 1
                    If strColumnName = dsDataSet.Tables(intTableCount).Columns(intColumnCount).ColumnName Then
                        blnFindColumn = True
                        For intRowCount = 0 To dsDataSet.Tables(intTableCount).Rows.Count - 1
                            ltList.Add(dsDataSet.Tables(intTableCount).Rows(intRowCount).Item(strColumnName))
                        Next
                        Exit For
                    End If
                    If blnFindColumn Then
                        Exit For
                    End If
                Next
            End If
            If blnFindColumn Then
                Exit For
            End If
        Next

        Return ltList
    End Function
    ''' <summary>
    ''' Looks a table up by name and returns Nothing when it is absent. Callers in this class test
    ''' for Nothing before using the result.
    ''' </summary>
    Public Function GetDataTable(ByVal strTableName As String) As DataTable
        Dim dtTable As New DataTable
        Dim blnFound As Boolean = False
        Dim intTableCount As Integer

        For intTableCount = 0 To dsDataSet.Tables.Count - 1
            If dsDataSet.Tables(intTableCount).TableName = strTableName Then
                dtTable = dsDataSet.Tables(intTableCount)
                blnFound = True
                Exit For
            End If
        Next

        If Not blnFound Then
            dtTable = Nothing
        End If

        Return dtTable
    End Function
    ''' <summary>
    ''' Writes each holiday according to its State: gcintNew adds it, gcintUpdate renames it by ID,
    ''' and 0 deletes it by ID. A newly added holiday is also blanked in SpecificDay straight away.
    ''' The whole loop sits in one Try, so the first failure stops it, earlier writes stay, and the
    ''' DataSet table is not reloaded. A Nothing list fails the same way. Success reloads
    ''' InSemesterHoliday and raises the holiday flag.
    ''' </summary>
    Public Function SaveHolidays(ByVal ltHolidayList As List(Of HolidayInfo)) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim strSql As String = ""
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim intCount As Integer
        Dim dtHoliday As Date
        Dim dbParameterID As OleDbParameter, dbParameterName As OleDbParameter
        Dim dbParameterDate As OleDbParameter
        Dim dbParameterUpdateDate As OleDbParameter
        Dim dbParameterYearNo As OleDbParameter

        Try
            For intCount = 0 To ltHolidayList.Count - 1
                dbSqlCmd = New OleDbCommand
                dbSqlCmd.Connection = dbConnection

                dbParameterYearNo = New OleDbParameter
                With dbParameterYearNo
                    .ParameterName = "inYearNo"
                    .OleDbType = OleDbType.Integer
                    .Size = 20
                    .Value = ltHolidayList(intCount).Year
                End With

                dbParameterID = New OleDbParameter
                With dbParameterID
                    .ParameterName = "inID"
                    .OleDbType = OleDbType.Integer
                    .Size = 20
                    .Value = ltHolidayList(intCount).ID
                End With

                dbParameterName = New OleDbParameter
                With dbParameterName
                    .ParameterName = "inName"
                    .OleDbType = OleDbType.VarChar
                    .Size = 50
                    .Value = ltHolidayList(intCount).Name
                End With

                dtHoliday = ltHolidayList(intCount).Day
                ' Any entry dated today, whatever its state, marks today's timetable as changed.
                If dtHoliday = Today Then
                    blnUpdateTodayTimetable = True
                End If

                dbParameterDate = New OleDbParameter
                With dbParameterDate
                    .ParameterName = "inDate"
                    .OleDbType = OleDbType.Date
                    .Size = 40
                    .Value = dtHoliday
                End With

                dbParameterUpdateDate = New OleDbParameter
                With dbParameterUpdateDate
                    .ParameterName = "inUpdateDate"
                    .OleDbType = OleDbType.Date
                    .Size = 40
                    .Value = Today.Date
                End With

                ' Parameters are positional, so each case adds exactly those its saved query
                ' takes, in that query's order.
                Select Case ltHolidayList(intCount).State
                    Case gcintNew
                        strSql = "EXECUTE spAddOneHoliday"
                        dbSqlCmd.Parameters.Add(dbParameterYearNo)
                        dbSqlCmd.Parameters.Add(dbParameterName)
                        dbSqlCmd.Parameters.Add(dbParameterDate)
                        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

                    Case gcintUpdate  ' to change date or name
                        strSql = "EXECUTE spRenameOneHoliday"
                        dbSqlCmd.Parameters.Add(dbParameterID)
                        dbSqlCmd.Parameters.Add(dbParameterName)
                        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

                    Case 0
                        strSql = "EXECUTE spDeleteOneHoliday"
                        dbSqlCmd.Parameters.Add(dbParameterID)

                    ' An unknown state returns False. Entries before it stay written, and neither
                    ' the DataSet table nor the holiday flag is updated.
                    Case Else
                        objMessage.DisplayAndLog("Invalid holiday state. Saving hoiday settings failed.")
                        Return blnOK

                End Select

                dbSqlCmd.CommandText = strSql

                dbConnection.Open()
                dbSqlCmd.ExecuteNonQuery()
                dbConnection.Close()

                ' Set bell timetable in the Specific Day data source.
                If strSql = "EXECUTE spAddOneHoliday" Then
                    ' Only additions change SpecificDay here. A rename keeps the day as it is, and
                    ' a deleted holiday's day is not given bells again by this method.
                    ApplyingHolidayInSpecificDay(dtHoliday)
                End If
            Next

            ' Update InSemesterHoliday table in DataSet
            RefreshDataSetTable("InSemesterHoliday")

            blnOK = True
            ' Raised only after every entry and the reload have succeeded.
            blnHolidayHasChanged = blnOK
        Catch ex As Exception
            dbConnection.Close()
            objMessage.DisplayAndLog("* SaveHolidays() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function

    ''' <summary>
    ''' Deletes the holidays on a date with one saved query. Neither the InSemesterHoliday table in
    ''' the DataSet nor the SpecificDay rows are updated here, so callers that need either must
    ''' refresh them separately. A default Date value skips the delete.
    ''' </summary>
    Public Function RemoveOneHoliday(ByVal dtDate As Date) As Boolean
        Dim blnOK As Boolean = False

        If dtDate <> Nothing Then
            Dim dbSqlCmd As OleDbCommand
            Dim strSql As String = ""
            Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection

            strSql = "EXECUTE spDeleteOneHolidayByDate"
            dbSqlCmd.CommandText = strSql

            Dim dbParameterDate As New OleDbParameter
            With dbParameterDate
                .ParameterName = "inDate"
                .OleDbType = OleDbType.Date
                .Size = 40
                .Value = dtDate
            End With
            dbSqlCmd.Parameters.Add(dbParameterDate)

            Try
                dbConnection.Open()
                dbSqlCmd.ExecuteNonQuery()
                dbConnection.Close()

                blnOK = True
            Catch ex As Exception
                objMessage.DisplayAndLog("* RemoveOneHoliday() Exception: Bell Scheduler DB Error: " & ex.Message)
                Return False
            End Try
        End If

        Return True
    End Function
    ''' <summary>
    ''' Maps DBNull to an empty value of the requested kind: "" for StrType (the default), 0 for
    ''' IntType and 0.0 for DblType. Any other value, including Nothing, is returned unchanged.
    ''' </summary>
    Public Function CheckDBNull(ByVal obj As Object, _
        Optional ByVal ObjectType As enumObjectType = enumObjectType.StrType) As Object

        CheckDBNull = obj
        If ObjectType = enumObjectType.StrType And IsDBNull(obj) Then
            CheckDBNull = ""
        ElseIf ObjectType = enumObjectType.IntType And IsDBNull(obj) Then
            CheckDBNull = 0
        ElseIf ObjectType = enumObjectType.DblType And IsDBNull(obj) Then
            CheckDBNull = 0.0
        End If
    End Function
    ''' <summary>
    ''' Selects which replacement CheckDBNull returns for DBNull.
    ''' </summary>
    Public Enum enumObjectType
        StrType = 0
        IntType = 1
        DblType = 2
    End Enum
    ''' <summary>
    ''' Resolves one day's bell settings, either from a named day template or from the SpecificDay
    ''' row for a date. The result starts as a new DayBellData, and each failure path returns it
    ''' with whatever has been set so far. Lookup problems are logged rather than thrown.
    ''' </summary>
    Public Function GetDayBellData(ByVal objDayBellData As DayBellData) As DayBellData
        Dim objRetDayBellData As New DayBellData

        Dim drowDataRow As DataRow = Nothing
        Dim strSpecificDayName As String

        Try
            If objDayBellData.IsTemplateDay Then
                ' "No School Bell Day" has no TemplateDay row, so it returns the empty object.
                If objDayBellData.BellDayName = "No School Bell Day" Then
                    Return objRetDayBellData
                End If

                drowDataRow = GetRowByFieldValue("TemplateDay", "Name", objDayBellData.BellDayName)

                If drowDataRow Is Nothing Then
                    objMessage.DisplayAndLog("GetDayBellData() Error: data of " & _
                        objDayBellData.BellDayName & " was not found in DataSet.")
                    ' Exit Try jumps past the date lookup below, so a missing template also
                    ' returns the empty object.
                    Exit Try
                End If

                If Not IsDBNull(drowDataRow.Item("ID")) Then
                    objRetDayBellData.BellRecordID = drowDataRow.Item("ID")
                Else
                    Return objRetDayBellData
                End If

                If Not IsDBNull(drowDataRow.Item("Bell_Settings")) Then
                    objRetDayBellData.BellSettings = drowDataRow.Item("Bell_Settings")
                Else
                    Return objRetDayBellData
                End If

                Exit Try
            End If

            strSpecificDayName = ""
            ' Odd years are kept in SpecificDayOdd and even years in SpecificDayEven; 2025 reads
            ' SpecificDayOdd.
            If objDayBellData.BellDate.Year Mod 2 = 1 Then
                strSpecificDayName = "SpecificDayOdd"
            Else
                strSpecificDayName = "SpecificDayEven"
            End If

            ' GetDayRowByDate matches both the day of the year and the year, so a row left from
            ' another year of the same parity is not returned.
            drowDataRow = GetDayRowByDate(strSpecificDayName, objDayBellData.BellDate)

            If Not drowDataRow Is Nothing Then

                If Not (drowDataRow.Item("Bell_Pointer") Is Nothing Or IsDBNull(drowDataRow.Item("Bell_Pointer"))) Then

                    objRetDayBellData.BellRecordID = drowDataRow.Item("Bell_Pointer")

                    ' A pointer of -1 marks a day with no bells; this class writes it for
                    ' holidays, weekends and cleared terms. Such a day returns empty settings
                    ' whatever the column holds. A null pointer leaves both fields at the new
                    ' object's defaults.
                    If objRetDayBellData.BellRecordID > -1 Then
                        objRetDayBellData.BellSettings = drowDataRow.Item("Bell_Settings")
                    Else
                        objRetDayBellData.BellSettings = ""
                    End If

                End If
            Else
                objMessage.DisplayAndLog("GetDayBellData() Error: data of " & _
                    objDayBellData.BellDate.ToString("d") & " was not found in DataSet.")
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("* GetDayBellData() Exception: Bell Scheduler DB Error: " & ex.Message)
        End Try

        Return objRetDayBellData

    End Function
    ''' <summary>
    ''' Makes one holiday a no-bell day in SpecificDay: pointer -1, empty settings, not adopted. An
    ''' ordinary date writes just that day in the table for its year's parity. A date in year 9000
    ''' is handled as a day and month only and is written into both this year and next year, each in
    ''' its own parity table. Each write reloads its table; a failure returns False.
    ''' </summary>
    Private Function ApplyingHolidayInSpecificDay(ByVal dtDate As Date) As Boolean
        Dim blnOK As Boolean = False

        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd As OleDbCommand
        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)

        Dim intDayNo As Integer = dtDate.DayOfYear
        Dim intThisYear As Integer, intNextYear As Integer
        Dim intyear As Integer = dtDate.Year
        Dim strDBTable As String = ""
        Dim blnDrill As Boolean = False
        Dim dbParameter As OleDbParameter
        Dim strPublicHolidayCode As String = ""
        blnOK = False

        If dtDate = Today Then
            blnUpdateTodayTimetable = True
        End If

        ' Example: 25 December 9000 gives the code "25/12", which is then written as 25/12 of this
        ' year and as 25/12 of next year. The split expects a short date pattern with the day
        ' first and "/" separators.
        If intyear = 9000 Then
            blnDrill = True
            intThisYear = Today.Year
            intNextYear = intThisYear + 1
            Dim strDayMonth As String() = Split(dtDate.ToString("d"), "/")
            strPublicHolidayCode = strDayMonth(0) & "/" & strDayMonth(1)
        Else
            intThisYear = intyear
            intNextYear = intyear
        End If

        ' For an ordinary date this loop runs once, because both bounds are the date's own year.
        For intyear = intThisYear To intNextYear

            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection

            If intyear Mod 2 = 1 Then
                strDBTable = "SpecificDayOdd"
                dbSqlCmd.CommandText = "EXECUTE spUpdateTimetableInSpecificDayOdd"
            Else
                strDBTable = "SpecificDayEven"
                dbSqlCmd.CommandText = "EXECUTE spUpdateTimetableInSpecificDayEven"
            End If

            If blnDrill Then
                ' Set public holiday in a drill.
                If Not DateTime.IsLeapYear(intyear) Then
                    ' A 29 February code cannot be placed in a non-leap year. The method then
                    ' returns True at once, without writing the remaining years of the loop.
                    If strPublicHolidayCode = "29/02" Then
                        Return True
                    End If

                End If
                ' CDate parses the rebuilt text with the current culture, so this relies on the
                ' same day-first date format as the split above.
                dtDate = CDate(strPublicHolidayCode & "/" & intyear)
                intDayNo = dtDate.DayOfYear

                If dtDate = Today Then
                    blnUpdateTodayTimetable = True
                End If
            End If

            ' Only the day number is sent; the table chosen by parity decides which year is
            ' written. Positional order: day, pointer, settings, adopted flag, update date.
            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inDayNo"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intDayNo
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inBellPointer"
                .OleDbType = OleDbType.Integer
                .Size = 10
                .Value = -1
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inBellSettings"
                .OleDbType = OleDbType.LongVarChar
                .Size = 15000
                .Value = ""
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inSettingsAdopted"
                .OleDbType = OleDbType.Boolean
                .Size = 4
                .Value = False
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Value = Today.Date
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            Try
                dbConnection.Open()
                dbSqlCmd.ExecuteNonQuery()
                dbConnection.Close()

                blnOK = True
                RefreshDataSetTable(strDBTable)
            Catch ex As Exception
                blnOK = False
                objMessage.DisplayAndLog("* ApplyingHolidayInSpecificDay() DB Error: " & ex.Message)
                Return blnOK
            End Try
        Next

        Return blnOK
    End Function
    ''' <summary>
    ''' Resets the parity table for a year. The initialise query gets the year, pointer -1, empty
    ''' settings and not-adopted. UpdateYearIndex with mode gcintUpdateTemplateInfo then clears the
    ''' applied template in YearIndex, and finally the SpecificDay table is reloaded. A failed
    ''' initialise returns False before YearIndex is touched. A failed YearIndex update still
    ''' reloads the table but returns False.
    ''' </summary>
    Public Function InitialiseSpecificDay(ByVal intYearNo As Integer) As Boolean
        Dim blnOK As Boolean = False
        Dim strSQL As String = ""

        Dim strDBTable As String = ""
        strSQL = "inDayNo"

        Try
            Dim dbConnection As OleDbConnection
            dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
            Dim dbSqlCmd As OleDbCommand
            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection

            ' Example: 2024 uses spInitialiseSpecificDayEven and reloads SpecificDayEven.
            If intYearNo Mod 2 = 1 Then
                dbSqlCmd.CommandText = "EXECUTE spInitialiseSpecificDayOdd"
                strDBTable = "SpecificDayOdd"
            Else
                dbSqlCmd.CommandText = "EXECUTE spInitialiseSpecificDayEven"
                strDBTable = "SpecificDayEven"
            End If

            Dim dbParameter As OleDbParameter

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inYearNo"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intYearNo
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inBellPointer"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = -1
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inBellSettings"
                .OleDbType = OleDbType.LongVarChar
                .Size = 4
                .Value = ""
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inSettingsAdopted"
                .OleDbType = OleDbType.Boolean
                .Size = 4
                .Value = False
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Value = Today
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseSpecificDay() DB Error: " & ex.Message)
            blnOK = False
            Return False
        End Try

        ' Set template name in YearIndex to null
        Try
            Dim objYearIndexData As New YearIndexData
            objYearIndexData.Mode = gcintUpdateTemplateInfo
            objYearIndexData.Year = intYearNo
            If UpdateYearIndex(objYearIndexData) Then
                blnOK = True
            Else
                objMessage.DisplayAndLog("* InitialiseSpecificDay() DB Error: UpdateTemplateInfo in UpdateYearIndex() failed.")
                blnOK = False
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* InitialiseSpecificDay() Error: " & ex.Message)
            blnOK = False
            Return False
        End Try

        RefreshDataSetTable(strDBTable)

        objMessage.TraceLog("* InitialiseSpecificDay() -- Done on " & Today.ToShortDateString & ". *")

        Return blnOK
    End Function
    ''' <summary>
    ''' Writes bells into the parity table for objSpecificDayData.YearNo. A DayNo2 above -1 selects
    ''' the period query covering DayNo1 to DayNo2; otherwise only DayNo1 is written. Settings are
    ''' always sent as not adopted and dated today. Each success reloads the whole table, so loops
    ''' that call this once per day reload it once per day. A failure logs and returns False without
    ''' reloading.
    ''' </summary>
    Public Function UpdateSpecificDay(ByVal objSpecificDayData As SpecificDayData) As Boolean
        Dim blnOK As Boolean = False
        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd As OleDbCommand
        Dim dbParameterFromDayNo As OleDbParameter, dbParameterToDayNo As OleDbParameter
        Dim dbParameterYearNo As OleDbParameter
        Dim dbParameterBellPointer As OleDbParameter
        Dim dbParameterBellSettings As OleDbParameter
        Dim dbParameterBellAdopted As OleDbParameter
        Dim dbParameterUpdateDate As OleDbParameter
        Dim strDataTableName As String = ""
        Dim strDayNo As String = "inDayNo"              ' Default for update single day setting and update Bell Timetable.

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        If objSpecificDayData.YearNo Mod 2 = 1 Then
            strDataTableName = "SpecificDayOdd"
            dbSqlCmd.CommandText = "EXECUTE spUpdateSpecificDayOdd"
            ' Example: YearNo 2025, DayNo1 34 and DayNo2 40 run spUpdatePeriodSpecificDayOdd for
            ' days 34 to 40. With DayNo2 -1, spUpdateSpecificDayOdd runs for day 34 alone.
            If objSpecificDayData.DayNo2 > -1 Then
                strDayNo = "inStartDayNo"
                dbSqlCmd.CommandText = "EXECUTE spUpdatePeriodSpecificDayOdd"
            End If
        Else
            strDataTableName = "SpecificDayEven"
            dbSqlCmd.CommandText = "EXECUTE spUpdateSpecificDayEven"
            If objSpecificDayData.DayNo2 > -1 Then
                strDayNo = "inStartDayNo"
                dbSqlCmd.CommandText = "EXECUTE spUpdatePeriodSpecificDayEven"
            End If
        End If

        ' Parameters bind by position, whatever their names. This first one is therefore the
        ' single day for the one-day query and the start day for the period query.
        dbParameterFromDayNo = New OleDbParameter
        With dbParameterFromDayNo
            .ParameterName = "inStartDayNo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objSpecificDayData.DayNo1
        End With
        dbSqlCmd.Parameters.Add(dbParameterFromDayNo)

        ' The end day is inserted second only for the period query, which moves every later
        ' parameter along by one place.
        If objSpecificDayData.DayNo2 > -1 Then
            dbParameterToDayNo = New OleDbParameter
            With dbParameterToDayNo
                .ParameterName = "inEndDayNo"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objSpecificDayData.DayNo2
            End With
            dbSqlCmd.Parameters.Add(dbParameterToDayNo)
        End If

        dbParameterYearNo = New OleDbParameter
        With dbParameterYearNo
            .ParameterName = "inYearNo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objSpecificDayData.YearNo
        End With
        dbSqlCmd.Parameters.Add(dbParameterYearNo)

        dbParameterBellPointer = New OleDbParameter
        With dbParameterBellPointer
            .ParameterName = "inBellPointer"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objSpecificDayData.BellPointer
        End With
        dbSqlCmd.Parameters.Add(dbParameterBellPointer)

        dbParameterBellSettings = New OleDbParameter
        With dbParameterBellSettings
            .ParameterName = "inBellSettings"
            .OleDbType = OleDbType.LongVarChar
            .Size = 15000
            .Value = objSpecificDayData.BellSettings
        End With
        dbSqlCmd.Parameters.Add(dbParameterBellSettings)

        dbParameterBellAdopted = New OleDbParameter
        With dbParameterBellAdopted
            .ParameterName = "inSettingsAdopted"
            .OleDbType = OleDbType.Boolean
            .Size = 4
            .Value = False
        End With
        dbSqlCmd.Parameters.Add(dbParameterBellAdopted)

        dbParameterUpdateDate = New OleDbParameter
        With dbParameterUpdateDate
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* UpdateSpecificDay() DB Error: " & ex.Message)
            Return False
        End Try

        ' Update data source
        RefreshDataSetTable(strDataTableName)

        Return blnOK
    End Function
    ''' <summary>
    ''' Deletes the SpecificDay row for a date's day number from the table of the date's year
    ''' parity, then reloads that table. Errors are logged, the reload is skipped, and nothing is
    ''' reported to the caller.
    ''' </summary>
    Public Sub DeleteOneRowInSpecificDay(ByVal dtDate As Date)
        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd As OleDbCommand
        Dim dbParameterDayNo As OleDbParameter
        Dim intDayNo As Integer = dtDate.DayOfYear
        Dim intyear As Integer = dtDate.Year
        Dim strSql As String = ""


        Dim strDataTableName As String = ""
        Dim blnSpecificDayOddTable As Boolean = False
        If intyear Mod 2 = 1 Then
            blnSpecificDayOddTable = True
            strDataTableName = "SpecificDayOdd"
            strSql = "EXECUTE spDeleteRowSpecificDayOdd"
        Else
            strDataTableName = "SpecificDayEven"
            strSql = "EXECUTE spDeleteRowSpecificDayEven"
        End If

        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        dbParameterDayNo = New OleDbParameter
        With dbParameterDayNo
            .ParameterName = "inDayNo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = intDayNo
        End With

        dbSqlCmd.Parameters.Add(dbParameterDayNo)
        dbSqlCmd.CommandText = strSql

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

        Catch ex As Exception
            objMessage.DisplayAndLog("* DeleteOneRowInSpecificDay() DB Error: " & ex.Message)
            Return
        End Try

        ' Update data source
        RefreshDataSetTable(strDataTableName)

    End Sub
    ''' <summary>
    ''' Adds or updates a day, week or term template: ID -1 adds, any other ID updates. Settings
    ''' goes into the column GetTemplateDataList reads back for that kind: Bell_Settings, Day_IDs or
    ''' Week_IDs. On success the template's table is reloaded. Errors go only to TraceLog, not to
    ''' the screen, and return False.
    ''' </summary>
    Public Function SaveTemplate(ByVal objData As TemplateData) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand, dbConnection As OleDbConnection
        Dim dbParameterID As OleDbParameter, dbParameterName As OleDbParameter
        Dim dbParameterSettings As OleDbParameter, dbParameterUpdateDate As OleDbParameter
        Dim strSql As String
        Dim strDataTableName As String = ""
        Dim rwRow As DataRow
        strSql = ""

        ' Select the stored procedure for template day, week or term.
        Select Case objData.Type
            Case gcintTemplateDayMode                      'Template Day
                If objData.ID <> -1 Then
                    strSql = "EXECUTE spUpdateTemplateDay"
                Else
                    strSql = "EXECUTE spAddTemplateDay"
                End If
                strDataTableName = "TemplateDay"

            Case gcintTemplateWeekMode                      'Template Week
                If objData.ID <> -1 Then
                    strSql = "EXECUTE spUpdateTemplateWeek"
                Else
                    strSql = "EXECUTE spAddTemplateWeek"
                End If
                strDataTableName = "TemplateWeek"

            Case gcintTemplateTermMode                      'Template Term
                rwRow = GetRowByFieldValue("TemplateTerm", "Name", objData.Name)
                If objData.ID <> -1 Then
                    strSql = "EXECUTE spUpdateTemplateTerm"
                Else
                    strSql = "EXECUTE spAddTemplateTerm"
                End If
                strDataTableName = "TemplateTerm"
        End Select

        ' Update templates data in iBell database.
        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand

        dbSqlCmd.Connection = dbConnection
        dbSqlCmd.CommandText = strSql

        ' Only an update sends inID. It goes first, so the remaining positional parameters follow
        ' in the same order in both query forms.
        If objData.ID <> -1 Then
            dbParameterID = New OleDbParameter

            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objData.ID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)
        End If

        dbParameterName = New OleDbParameter
        With dbParameterName
            .ParameterName = "inName"
            .OleDbType = OleDbType.VarChar
            .Size = 50
            .Value = objData.Name
        End With
        dbSqlCmd.Parameters.Add(dbParameterName)

        dbParameterSettings = New OleDbParameter
        With dbParameterSettings
            .ParameterName = "inSettings"
            .OleDbType = OleDbType.VarChar
            .Size = 15000
            .Value = objData.Settings
        End With
        dbSqlCmd.Parameters.Add(dbParameterSettings)

        dbParameterUpdateDate = New OleDbParameter
        With dbParameterUpdateDate
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            RefreshDataSetTable(strDataTableName)

            blnOK = True

        Catch ex As Exception
            objMessage.TraceLog("* SaveTemplate() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Day-template form of SaveTemplate, with the same add-or-update rule on ID -1 and the same
    ''' positional order. It always reloads TemplateDay.
    ''' </summary>
    Public Function SaveTemplateDay(ByVal objDayData As TemplateData) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand, dbConnection As OleDbConnection
        Dim dbParameterName As OleDbParameter, dbParameterSettings As OleDbParameter
        Dim dbParameterUpdateDate As OleDbParameter
        Dim strSql As String = ""

        ' Update templates data in iBell database.
        dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        If objDayData.ID <> -1 Then
            strSql = "EXECUTE spUpdateTemplateDay"
            Dim dbParameterID As New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objDayData.ID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)
        Else
            strSql = "EXECUTE spAddTemplateDay"
        End If

        dbSqlCmd.CommandText = strSql

        dbParameterName = New OleDbParameter
        With dbParameterName
            .ParameterName = "inName"
            .OleDbType = OleDbType.VarChar
            .Size = 50
            .Value = objDayData.Name
        End With
        dbSqlCmd.Parameters.Add(dbParameterName)

        dbParameterSettings = New OleDbParameter
        With dbParameterSettings
            .ParameterName = "inSettings"
            .OleDbType = OleDbType.VarChar
            .Size = 15000
            .Value = objDayData.Settings
        End With
        dbSqlCmd.Parameters.Add(dbParameterSettings)

        dbParameterUpdateDate = New OleDbParameter
        With dbParameterUpdateDate
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            RefreshDataSetTable("TemplateDay")

            blnOK = True

        Catch ex As Exception
            objMessage.TraceLog("* SaveTemplateDay() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Returns the year's Template_Name from YearIndex, or an empty string when the year has no row
    ''' or the name is null.
    ''' </summary>
    Public Function GetTemplateAppliedToYear(ByVal intYear As Integer) As String
        Dim strTemplate As String = ""
        Dim rowDoc As DataRow

        rowDoc = GetRowByFieldValue("YearIndex", "Year_No", intYear)
        If rowDoc Is Nothing Or IsDBNull(rowDoc) Then
            Return strTemplate
        End If

        If rowDoc.Item("Template_Name") Is Nothing Or IsDBNull(rowDoc.Item("Template_Name")) Then
            Return strTemplate
        End If

        strTemplate = rowDoc.Item("Template_Name")

        Return strTemplate
    End Function
    ''' <summary>
    ''' Writes one term's SpecificDay bells from a day, week or term template, then blanks the
    ''' holidays inside the term and reloads the parity table. intTermNo -1 means the caller's
    ''' dtStart and dtEnd are used instead of a YearTerms row. Day numbers come from DayOfYear, so
    ''' the start and end must lie in the calendar year intYear.
    ''' </summary>
    Public Function ApplyTempleteInTerm(ByVal strTemplateName As String, ByVal intTemplateMode As Integer, _
        ByVal intYear As Integer, ByVal intTermNo As Integer, _
        Optional ByVal dtStart As Date = Nothing, Optional ByVal dtEnd As Date = Nothing) As Boolean
        Dim blnOK As Boolean = False
        Dim dtTermStart As Date, dtTermEnd As Date
        Dim intStartOrdinalDate As Integer, intEndOrdinalDate As Integer, intStartWeekDay As Integer
        Dim rowDataRow As DataRow
        Dim strDayNos(7) As String
        Dim intTempID As Integer
        Dim objSpecificDayData As SpecificDayData
        Dim rwRow As DataRow
        Dim strSpecificDayTable As String, strDataTableName As String
        Dim objTemplateSettings As Object
        Dim blnSundayBellDay As Boolean
        Dim intCurrentDate As Integer
        Dim intIndex As Integer
        Dim intCounter As Integer
        Dim objSpecificDayBellData As SpecificDayData
        Dim intRemainingDays As Integer, intRemainder As Integer
        Dim intWeeks As Integer, intBellDay As Integer
        Dim strTemplateWeekIDs As String, strTemplateDayIDs As String
        Dim ltTempDayBellList As List(Of String)
        Dim strWeekIDStrings As String()
        Dim strDayIDStrings As String()
        Dim intDayCount As Integer
        Dim intTermDays As Integer, objWeekDaySpan As Object
        Dim intTemplateWeeks As Integer

        Try

            If intTermNo = -1 Then
                dtTermStart = dtStart
                dtTermEnd = dtEnd
            Else
                rowDataRow = GetTermRow(intYear, intTermNo)
                If rowDataRow Is Nothing Then
                    MsgBox("ApplyTempleteInTerm() Error: Data of Term " & _
                        intTermNo & " in Year " & intYear & " was not found in DataSet.")
                    Trace.WriteLine("ApplyTempleteInTerm() Error: Term " & intTermNo & " in Year " & _
                        intYear & " was not found in DataSet.")
                    Trace.Flush()
                    Return blnOK
                End If

                If Not String.IsNullOrEmpty(rowDataRow.Item("Start_Date")) Then
                    dtTermStart = rowDataRow.Item("Start_Date")
                Else
                    MsgBox("ApplyTempleteInTerm() Error: Start_Date of Term " & _
                        intTermNo & " in Year " & intYear & " was not found in DataSet.")
                    Trace.WriteLine("ApplyTempleteInTerm() Error: Start_Date of Term " & intTermNo & " in Year " & _
                        intYear & " was not found in DataSet.")
                    Trace.Flush()
                    Return blnOK
                End If

                If Not String.IsNullOrEmpty(rowDataRow.Item("End_Date")) Then
                    dtTermEnd = rowDataRow.Item("End_Date")
                Else
                    MsgBox("ApplyTempleteInTerm() Error: End_Date of Term " & _
                        intTermNo & " in Year " & intYear & " was not found in DataSet.")
                    Trace.WriteLine("ApplyTempleteInTerm() Error: End_Date of Term " & intTermNo & " in Year " & _
                        intYear & " was not found in DataSet.")
                    Trace.Flush()

                    Return blnOK
                End If
            End If

            ' Day-of-year numbers are the keys of the SpecificDay tables; for example, 3 February
            ' gives 34.
            intStartOrdinalDate = dtTermStart.DayOfYear
            intEndOrdinalDate = dtTermEnd.DayOfYear

            ' Get day of week
            intStartWeekDay = dtTermStart.DayOfWeek
            ' DayOfWeek gives Sunday 0 through Saturday 6. Mapping Sunday to 7 makes Monday 1
            ' through Sunday 7, which the weekend tests below rely on.
            If intStartWeekDay = 0 Then intStartWeekDay = 7

            ' Extract bell timetable against Specific Day
            strDataTableName = ""
            ' The mode picks the template's table. For an unknown mode the name stays empty,
            ' nothing is found, and unless the name is "No School Bell Day" the method returns
            ' False.
            Select Case intTemplateMode
                Case gcintTemplateDayMode  ' Template Day
                    strDataTableName = "TemplateDay"
                Case gcintTemplateWeekMode  ' TemplateWeek
                    strDataTableName = "TemplateWeek"
                Case gcintTemplateTermMode  ' TemplateTerm
                    strDataTableName = "TemplateTerm"
            End Select

            ' Only the parity table's name is needed here, for the final reload.
            If intYear Mod 2 = 1 Then
                strSpecificDayTable = "SpecificDayOdd"
            Else
                strSpecificDayTable = "SpecificDayEven"
            End If

            intTempID = -1
            objTemplateSettings = ""
            objSpecificDayData = New SpecificDayData
            With objSpecificDayData
                .DayNo1 = intStartOrdinalDate
                .YearNo = intYear
                .TemplateApplied = True
            End With
            rwRow = Nothing
            ' In day mode, "No School Bell Day" has no template row, so the pointer stays -1, the
            ' settings stay empty, and every day of the term is written with no bells.
            If strTemplateName <> "No School Bell Day" Then
                rwRow = GetTempleteRow(strDataTableName, "Name", strTemplateName)
                If rwRow Is Nothing Then
                    objMessage.DisplayAndLog("ApplyTempleteInTerm() Error: the templete of " & strTemplateName & _
                        " was not found in the table of TemplateDay in DataSet.")

                    Return blnOK
                End If
                ' The template's ID becomes the bell pointer written for each weekday in day mode.
                intTempID = rwRow.Item("ID")
            End If

            Select Case intTemplateMode
                ' Day mode writes weekdays in Monday-to-Friday runs through the period query, and
                ' each Saturday and Sunday as a separate no-bell day. intIndex follows the weekday
                ' from 1 for Monday to 7 for Sunday, and 8 wraps to 1. Trace for days 100 (a
                ' Wednesday) to 107: day 102 is a Friday, so days 100 to 102 get the template and
                ' the next run starts at 105. Days 103 and 104 get no bells, and at day 107 the
                ' run 105 to 107 is written.
                Case gcintTemplateDayMode      ' Template Day
                    ' Update specific day timetable
                    objSpecificDayData.BellPointer = intTempID
                    If strTemplateName <> "No School Bell Day" Then
                        objTemplateSettings = rwRow.Item("Bell_Settings")
                    End If

                    objSpecificDayData.BellSettings = objTemplateSettings
                    objSpecificDayData.TemplateApplied = True

                    ' Set no bell at weekend.
                    objSpecificDayBellData = New SpecificDayData
                    With objSpecificDayBellData
                        .YearNo = intYear
                        .BellPointer = -1
                        .BellSettings = ""
                    End With

                    intCurrentDate = intStartOrdinalDate
                    blnSundayBellDay = False
                    ' A term starting on a Friday writes that Friday first and moves the next run
                    ' to the following Monday. The loop then starts at Saturday with intIndex 6.
                    If intStartWeekDay = 5 Then

                        ' Update specific day to applied the template.
                        blnOK = UpdateSpecificDay(objSpecificDayData)
                        objSpecificDayData.DayNo1 = intStartOrdinalDate + 3
                        blnSundayBellDay = True
                    End If

                    intIndex = intStartWeekDay

                    If blnSundayBellDay Then
                        intStartOrdinalDate = intStartOrdinalDate + 1
                        intIndex += 1
                    End If

                    For intCounter = intStartOrdinalDate To intEndOrdinalDate
                        ' A Friday ends the current run at this day, and the next run is set to
                        ' start three days later, on the Monday.
                        If intIndex = 5 Then
                            objSpecificDayData.DayNo2 = intCounter

                            ' Update specific day to applied the template.
                            blnOK = UpdateSpecificDay(objSpecificDayData)
                            If Not blnOK Then
                                Return blnOK
                            End If
                            objSpecificDayData.DayNo1 = intCounter + 3
                        ElseIf intIndex > 7 Then
                            intIndex = 1
                        ElseIf 5 < intIndex And intIndex <= 7 Then
                            objSpecificDayBellData.DayNo1 = intCounter

                            ' Update specific day to set no bell.
                            blnOK = UpdateSpecificDay(objSpecificDayBellData)
                            If Not blnOK Then
                                Return blnOK
                            End If
                        End If

                        ' The term's last day closes whichever run is open, even in mid-week.
                        If intCounter = intEndOrdinalDate Then
                            objSpecificDayData.DayNo2 = intCounter

                            ' Update specific day to applied the template.
                            blnOK = UpdateSpecificDay(objSpecificDayData)
                            If Not blnOK Then
                                Return blnOK
                            End If
                        End If

                        intIndex += 1
                    Next

                Case gcintTemplateWeekMode      'Template Week
                    ' Week mode: Day_IDs holds seven TemplateDay IDs, Monday first, with -1
                    ' meaning no bells that day. All seven settings are looked up once, then each
                    ' day of the term is written on its own (DayNo2 -1) while intIndex cycles from
                    ' 0 to 6. Example: a term starting on a Wednesday begins with intIndex 2, the
                    ' third ID.
                    strTemplateDayIDs = rwRow.Item("Day_IDs")
                    ' strTemplateDayIDs is 1_2_3_4_5_6_7_, contained 7 ID numbers and separated by "_".
                    strDayNos = Split(strTemplateDayIDs, "_")

                    intIndex = intStartWeekDay - 1
                    ' A Sunday start already gives 6 through intStartWeekDay 7; this sets the same
                    ' value directly.
                    If dtTermStart.DayOfWeek = DayOfWeek.Sunday Then
                        intIndex = 6
                    End If

                    ltTempDayBellList = New List(Of String)
                    For intCounter = 0 To 6
                        ' The text ID is converted to Integer. A piece that is not numeric throws,
                        ' and the outer catch logs it.
                        intTempID = strDayNos(intCounter)
                        If intTempID = -1 Then
                            ltTempDayBellList.Add("")
                            Continue For
                        End If
                        rowDataRow = GetRowByFieldValue("TemplateDay", "ID", strDayNos(intCounter))
                        If rowDataRow Is Nothing Then
                            objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: The record of TemplateDay ID " & _
                                strDayNos(intCounter) & " was not found in " & _
                                strTemplateName & " table in DataSet.")

                            Return blnOK
                        End If
                        ltTempDayBellList.Add(rowDataRow.Item("Bell_Settings"))
                    Next

                    objSpecificDayData.DayNo2 = -1
                    For intCounter = intStartOrdinalDate To intEndOrdinalDate
                        intTempID = strDayNos(intIndex)

                        objSpecificDayData.BellPointer = intTempID
                        ' The settings come from the list built above, at the same index as the
                        ' pointer, so both describe the same day template.
                        objSpecificDayData.BellSettings = ltTempDayBellList(intIndex)
                        objSpecificDayData.DayNo1 = intCounter

                        ' Update specific bell timetable.
                        blnOK = UpdateSpecificDay(objSpecificDayData)
                        If Not blnOK Then
                            Return blnOK
                        End If

                        intIndex += 1
                        If intIndex >= 7 Then
                            intIndex = 0
                        End If
                    Next

                ' Term mode: Week_IDs lists TemplateWeek IDs in order, with -1 for a blank week.
                ' The term is laid out week by week from its start day. Each day is written on its
                ' own with the day template that the week's Day_IDs names for that weekday.
                Case gcintTemplateTermMode      ' TemplateTerm
                    ' Extract template week id.
                    If IsDBNull(rwRow.Item("Week_IDs")) Then
                        objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: data of the template term " & _
                           strTemplateName & " was not found in DataSet.")

                        Return blnOK
                    End If

                    ' Example: "4_-1_7_" names week 4, a blank week and week 7, so the template
                    ' covers 3 weeks. The empty piece after the last "_" is not counted.
                    strTemplateWeekIDs = rwRow.Item("Week_IDs")
                    ' strTemplateWeekIDs contains week ID numbers separated by "_".
                    strWeekIDStrings = Split(strTemplateWeekIDs, "_")

                    ' Calculate how many weeks the term covers and compare with the weeks
                    ' in the template term.

                    intTemplateWeeks = strWeekIDStrings.Length - 1

                    ' The week count covers the term's days plus the days before its start in its
                    ' first week, counted in whole or partial weeks. Example: a 10-day term
                    ' starting on a Wednesday (3) spans 12 weekday slots. 12 Mod 7 is 5, so one
                    ' partial week is added, and Round(12 / 7 - 0.5) is 1, giving 2 weeks.
                    intTermDays = intEndOrdinalDate - intStartOrdinalDate + 1
                    objWeekDaySpan = intTermDays + intStartWeekDay - 1

                    intRemainingDays = objWeekDaySpan Mod 7
                    intRemainder = 0
                    If intRemainingDays > 0 Then
                        intRemainder = 1
                    End If
                    intWeeks = Round((objWeekDaySpan / 7) - 0.5) + intRemainder

                    ' The template must have at least as many weeks as the term covers.
                    If intTemplateWeeks < intWeeks Then
                        MessageBox.Show("The template term is not applicable because the templete with " & intTemplateWeeks & _
                            " weeks cannot cover the term with " & _
                            intWeeks & " weeks.", "Apply Template to Term" & intTermNo, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return blnOK
                    End If

                    ' The first week starts at the term's weekday, counting from 0 for Monday.
                    ' Later weeks start at 0, because intIndex is reset after each week.
                    intIndex = intStartWeekDay - 1

                    intCurrentDate = intStartOrdinalDate

                    ' Each pass lays out one template week, with intCurrentDate carrying on from
                    ' the previous week.
                    For intCounter = 0 To strWeekIDStrings.Length - 2
                        ' A blank week (-1) has no template week, so its days ring no bells.
                        If strWeekIDStrings(intCounter) = "-1" Then
                            strDayIDStrings = Split("-1_-1_-1_-1_-1_-1_-1_", "_")
                        Else
                            rowDataRow = GetTempleteRow("TemplateWeek", "ID", strWeekIDStrings(intCounter))
                            If rowDataRow Is Nothing Then
                                blnOK = False
                                objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: data of TemplateWeek ID " & _
                                    strWeekIDStrings(intCounter) & " in TemplateTerm was not found.")
                                Return blnOK
                            ElseIf String.IsNullOrEmpty(rowDataRow.Item("Day_IDs")) Then
                                blnOK = False
                                objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: data of TemplateWeek ID " & _
                                    strWeekIDStrings(intCounter) & " in TemplateTerm was not found.")
                                Return blnOK
                            End If
                            strDayIDStrings = Split(rowDataRow.Item("Day_IDs"), "_")
                        End If
                        ltTempDayBellList = New List(Of String)

                        For intDayCount = intIndex To 6
                            intBellDay = strDayIDStrings(intDayCount)
                            If intBellDay = -1 Then
                                objSpecificDayData.BellSettings = ""

                            Else
                                rowDataRow = GetRowByFieldValue("TemplateDay", "ID", strDayIDStrings(intDayCount))
                                If rowDataRow Is Nothing Then
                                    objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: The record of TemplateDay ID " & _
                                        strDayIDStrings(intDayCount) & " was not found in TemplateDay table in DataSet.")

                                    Return blnOK
                                End If
                                If IsDBNull(rowDataRow.Item("Bell_Settings")) Then
                                    objMessage.DisplayAndLog("ApplyTempleteInTerm(): Error: The bell settings with TemplateDay ID " & _
                                        strDayIDStrings(intDayCount) & " was not found in TemplateDay table in DataSet.")
                                Else
                                    objSpecificDayData.BellSettings = rowDataRow.Item("Bell_Settings")
                                End If
                            End If

                            ' Each day is written on its own (DayNo2 -1), with its TemplateDay ID
                            ' as the pointer, so -1 IDs become no-bell days.
                            objSpecificDayData.DayNo2 = -1
                            objSpecificDayData.BellPointer = intBellDay
                            objSpecificDayData.DayNo1 = intCurrentDate
                            blnOK = UpdateSpecificDay(objSpecificDayData)
                            If Not blnOK Then
                                Return blnOK
                            End If
                            ' Stops laying out days once the term's last day has been written.
                            If intCurrentDate >= intEndOrdinalDate Then
                                Exit For
                            Else
                                intCurrentDate += 1
                            End If
                        Next
                        intIndex = 0
                    Next

            End Select

            ' Set public holidays in the term.
            If strTemplateName <> "No School Bell Day" Then
                ' Holidays are applied after the template so that they override it. A no-bell
                ' template leaves nothing to override, so this step is skipped for it.
                blnOK = ApplyHolidayInSelectedPeriod(intYear, dtTermStart, dtTermEnd)
                If Not blnOK Then
                    objMessage.DisplayAndLog("ApplyHolidayInSelectedPeriod() Error: " & _
                        "Applying holiday(s) failed.")
                    Return False
                End If
            End If

            ' Update specific day table
            RefreshDataSetTable(strSpecificDayTable)

        Catch ex As Exception
            objMessage.DisplayAndLog("ApplyHolidayInSelectedPeriod() Exception: " & ex.Message)
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Blanks every holiday of intYear that falls between dtStart and dtEnd. It then does the same
    ''' for the entries stored under year 9000, after placing each day and month into intYear,
    ''' skipping placed dates before today. A 29 February entry is skipped in a non-leap year. The
    ''' first failed write returns False.
    ''' </summary>
    Private Function ApplyHolidayInSelectedPeriod(ByVal intYear As Integer, _
        ByVal dtStart As Date, ByVal dtEnd As Date) As Boolean
        Dim objSpecificDayData As New SpecificDayData
        Dim dtYearDate As Date
        Dim ltYearList As List(Of HolidayInfo)
        ltYearList = New List(Of HolidayInfo)
        ltYearList = GetHolidayOfSortedDatesList(intYear)
        If ltYearList IsNot Nothing AndAlso ltYearList.Count > 0 Then

            ' Applying holidays in this year.
            For Each objHolidayData As HolidayInfo In ltYearList
                dtYearDate = objHolidayData.Day
                If dtYearDate >= dtStart And dtYearDate <= dtEnd Then
                    If Not ApplyingHolidayInSpecificDay(dtYearDate) Then
                        Return False
                    End If
                End If
            Next
        End If

        ltYearList = New List(Of HolidayInfo)
        ltYearList = GetHolidayOfSortedDatesList(9000)

        Dim blnIsThisDayLeapYear As Boolean = True
        If ltYearList IsNot Nothing AndAlso ltYearList.Count > 0 Then
            Dim strHolidayDayMonth As String = ""
            Dim strDayMonth() As String

            ' Applying holidays in next years.
            For Each objHolidayData As HolidayInfo In ltYearList
                dtYearDate = objHolidayData.Day
                strDayMonth = Split(dtYearDate.ToString("d"), "/")
                strHolidayDayMonth = strDayMonth(0) & "/" & strDayMonth(1)

                ' Skip the holiday only apply for LeapYear.
                If Not DateTime.IsLeapYear(intYear) Then
                    If strHolidayDayMonth = "29/02" Then
                        blnIsThisDayLeapYear = False
                    End If
                End If

                ' The flag is cleared only for a 29 February entry and set back on the next pass,
                ' so one skipped entry does not affect the following ones.
                If blnIsThisDayLeapYear Then
                    ' convert day/month into the given year.
                    dtYearDate = CDate(strHolidayDayMonth & "/" & intYear)

                    ' Drop passed day.
                    If dtYearDate >= Today Then
                        ' Example: the code "25/12" with intYear 2025 becomes 25/12/2025. It is
                        ' written only when that date is today or later and lies inside the
                        ' period.
                        If dtYearDate >= dtStart And dtYearDate <= dtEnd Then
                            If Not ApplyingHolidayInSpecificDay(dtYearDate) Then
                                Return False
                            End If
                        End If
                    End If
                Else
                    blnIsThisDayLeapYear = True
                End If
            Next
        End If

        Return True
    End Function
    ''' <summary>
    ''' Same as GetRowByFieldValue but logs when nothing matches; it still returns Nothing in that
    ''' case.
    ''' </summary>
    Public Function GetTempleteRow(ByVal strTable As String, ByVal strField As String, ByVal strValue As String) As DataRow
        Dim rowTempleteRow As DataRow = Nothing

        rowTempleteRow = GetRowByFieldValue(strTable, strField, strValue)
        If rowTempleteRow Is Nothing Then
            objMessage.DisplayAndLog("GetTempleteRow() Error: the templete of " & strValue & _
                " was not found in the table of " & strTable & " in DataSet.")
        End If

        Return rowTempleteRow
    End Function
    ''' <summary>
    ''' Returns True when the named day template appears in any week template's Day_IDs, or the
    ''' named week template in any term template's Week_IDs. Any other type, an unknown name or a
    ''' missing table logs and returns False.
    ''' </summary>
    Public Function FindTemplateInCompositeTemplate(ByVal intType As Integer, ByVal strName As String) As Boolean
        Dim blnOK As Boolean = False
        Dim blnFindResult As Boolean = False
        Dim intTemplateID As Integer = -1
        Dim drowRecordRow As DataRow
        Dim strTableName As String = "", strElementName As String = ""
        Dim strTemplateTableName As String = ""
        Dim dtTable As New DataTable

        If intType = gcintTemplateDayMode Then
            blnFindResult = True
            strTableName = "TemplateDay"
            strElementName = "Day_IDs"
            strTemplateTableName = "TemplateWeek"
        ElseIf intType = gcintTemplateWeekMode Then
            strTableName = "TemplateWeek"
            strElementName = "Week_IDs"
            strTemplateTableName = "TemplateTerm"
        Else
            objMessage.DisplayAndLog("FindTemplateInCompositeTemplate() Error: the type of the template (" & _
                strName & ") is invalid.")
            Return False
        End If

        drowRecordRow = GetRowByFieldValue(strTableName, "Name", strName)
        If drowRecordRow Is Nothing Then
            objMessage.DisplayAndLog("FindTemplateInCompositeTemplate() Error: the template (" & _
                strName & ") was not found in DataSet.")
            Return False
        Else
            intTemplateID = drowRecordRow.Item("ID")
        End If

        dtTable = GetDataTable(strTemplateTableName)
        If dtTable Is Nothing Then
            objMessage.DisplayAndLog("FindTemplateInCompositeTemplate() Error: " _
                & strTemplateTableName & " datatable was not found in DataSet." & vbNewLine & _
                "Please ask your administrator to check database.")
            Return False
        End If

        For Each rwCompositeTemplate As DataRow In dtTable.Rows
            If IsDBNull(rwCompositeTemplate.Item(strElementName)) Then
                Continue For
            End If

            ' Wrapping both sides in "_" matches whole IDs only: ID 3 is found in "_13_3_" but not
            ' in "_13_23_". The stored strings already end with "_", so only the leading one is
            ' added.
            If ("_" & rwCompositeTemplate.Item(strElementName).ToString).Contains("_" & intTemplateID & "_") Then
                blnOK = True
                Exit For
            End If
        Next

        Return blnOK
    End Function
    ''' <summary>
    ''' Replaces each occurrence of a day template's ID in week templates, or of a week template's
    ''' ID in term templates, with -1. Each changed container is saved through SaveTemplate.
    ''' Negative IDs and other types return True with nothing done. A missing table, or a failed
    ''' save, returns False, with the containers before it already saved.
    ''' </summary>
    Public Function ReplaceTemplateIdInContainingTemplate(ByVal intElementType As Integer, _
        ByVal intElementID As Integer) As Boolean
        If intElementID < 0 Then
            Return True
        End If

        Dim dtTable As DataTable, strTableName As String = ""
        Dim strElementName As String = "", objTemplate As New TemplateData
        Dim rwCompositeTemplate As DataRow, strElementID() As String
        Dim intCount As Integer, blnOK As Boolean

        dtTable = New DataTable

        strTableName = ""
        If intElementType = gcintTemplateDayMode Then
            objTemplate.Type = gcintTemplateWeekMode
            strTableName = "TemplateWeek"
            strElementName = "Day_IDs"
        ElseIf intElementType = gcintTemplateWeekMode Then
            objTemplate.Type = gcintTemplateTermMode
            strTableName = "TemplateTerm"
            strElementName = "Week_IDs"
        Else
            Return True
        End If

        ' Replace the element ID with -1 in all containing templates.
        dtTable = GetDataTable(strTableName)

        If dtTable Is Nothing Then
            objMessage.DisplayAndLog("ReplaceTemplateIdInContainingTemplate() Error: " & strTableName & _
                " datatable was not found in DataSet." & vbNewLine & _
                "Please ask your administrator to check database.")
            Return False
        End If

        For Each rwCompositeTemplate In dtTable.Rows
            If IsDBNull(rwCompositeTemplate.Item(strElementName)) Then
                Continue For
            End If

            ' Contains is a text pre-check that can also hit other IDs, since 3 is inside "13".
            ' The exact numeric comparison below decides which pieces are replaced.
            If rwCompositeTemplate.Item(strElementName).ToString.Contains(intElementID) Then
                ' Example: "3_13_3_" with ID 3 splits into "3", "13", "3" and "", and is rebuilt
                ' as "-1_13_-1_". The empty last piece is not given a "_", so Concat adds nothing
                ' for it.
                strElementID = Split(rwCompositeTemplate.Item(strElementName), "_")
                For intCount = 0 To strElementID.Length - 2
                    If CDbl(strElementID(intCount)) = intElementID Then
                        strElementID(intCount) = "-1_"
                    Else
                        strElementID(intCount) &= "_"
                    End If
                Next

                objTemplate.ID = rwCompositeTemplate.Item("ID")
                objTemplate.Name = rwCompositeTemplate.Item("Name")
                objTemplate.Settings = String.Concat(strElementID)

                ' SaveTemplate reloads the table in the DataSet, but this loop keeps walking the
                ' DataTable it fetched earlier, so the remaining rows are still visited.
                blnOK = SaveTemplate(objTemplate)
                If Not blnOK Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Returns the sorted names of one template kind. For day templates, "No School Bell Day" is
    ''' included and sorted among the other names. An unknown kind or a missing table gives an empty
    ''' list.
    ''' </summary>
    Public Function GetTemplateNameList(ByVal intTemplateMode As Integer) As List(Of String)
        Dim dtDataTable As New DataTable
        Dim ltTemplateNames As New List(Of String)
        Dim rwDataRow As DataRow
        Dim strTable As String = ""
        Try
            Select Case intTemplateMode
                Case gcintTemplateDayMode  ' Template Day
                    strTable = "TemplateDay"

                Case gcintTemplateWeekMode  ' TemplateWeek
                    strTable = "TemplateWeek"

                Case gcintTemplateTermMode  ' TemplateTerm
                    strTable = "TemplateTerm"

                Case Else

                    Return ltTemplateNames
            End Select

            dtDataTable = GetDataTable(strTable)
            If dtDataTable Is Nothing Then
                objMessage.DisplayAndLog("GetTemplateNameList() Error: " _
                    & strTable & " datatable was not found in DataSet.")
                Return ltTemplateNames
            End If

            If intTemplateMode = gcintTemplateDayMode Then
                ltTemplateNames.Add("No School Bell Day")
            End If
            If dtDataTable.Rows.Count > 0 Then
                For Each rwDataRow In dtDataTable.Rows
                    ltTemplateNames.Add(rwDataRow.Item("Name"))
                Next
                If ltTemplateNames.Count > 0 Then
                    ltTemplateNames.Sort()
                End If
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("GetTemplateNameList() Exception: " & ex.Message)
            Return ltTemplateNames
        End Try

        Return ltTemplateNames
    End Function
    ''' <summary>
    ''' Returns one TemplateData per row of the kind's table, carrying the ID, the name and the
    ''' kind's element column: Bell_Settings for days, Day_IDs for weeks and Week_IDs for terms.
    ''' Returns Nothing for an unknown kind or a missing table, and an empty list for an empty
    ''' table.
    ''' </summary>
    Public Function GetTemplateDataList(ByVal intTemplateMode As Integer) As List(Of TemplateData)
        Dim dtDataTable As New DataTable
        Dim ltTemplatesData As List(Of TemplateData) = Nothing
        Dim rwDataRow As DataRow
        Dim strTable As String = "", strElement As String = ""

        Try
            Select Case intTemplateMode
                Case gcintTemplateDayMode  ' Template Day
                    strTable = "TemplateDay"
                    strElement = "Bell_Settings"

                Case gcintTemplateWeekMode  ' TemplateWeek
                    strTable = "TemplateWeek"
                    strElement = "Day_IDs"

                Case gcintTemplateTermMode  ' TemplateTerm
                    strTable = "TemplateTerm"
                    strElement = "Week_IDs"

                Case Else
                    Return ltTemplatesData
            End Select

            ' Get DataTable in the Template datasource.
            dtDataTable = GetDataTable(strTable)
            If dtDataTable Is Nothing Then
                objMessage.DisplayAndLog("GetTemplateDataList() Error: " _
                    & strTable & " datatable was not found in DataSet.")
                Return ltTemplatesData
            End If

            ' Building up template data list.
            ltTemplatesData = New List(Of TemplateData)

            If dtDataTable.Rows.Count > 0 Then
                For Each rwDataRow In dtDataTable.Rows
                    ltTemplatesData.Add(New TemplateData(intTemplateMode, rwDataRow.Item("ID"), _
                        rwDataRow.Item("Name"), rwDataRow.Item(strElement), 0))
                Next
            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("GetTemplateDataList() Exception: " & ex.Message)
            Return ltTemplatesData
        End Try

        Return ltTemplatesData
    End Function
    ''' <summary>
    ''' Applies the selected template to each term listed in DefinedTermNumbers, then records the
    ''' template in YearIndex. The year must be defined. The first failed term stops the process;
    ''' the terms before it are already rewritten, and YearIndex is not touched.
    ''' </summary>
    Public Function ApplyTempleteInYear(ByVal objTemplateInYear As TemplateInYear) As Boolean
        Dim blnOK As Boolean = False, intYear As Integer = -1
        Dim strDefinedTermNos() As String
        Dim intTermCount As Integer
        Dim blnFindResult As Boolean = False

        Try

            ' Getting default term data.
            If Not objTemplateInYear.IsDefined Then
                objMessage.DisplayAndLog("The School Year " & objTemplateInYear.CurrentYear & " has not been defined." & _
                    vbNewLine & "The template cannot be applied.")
                Return blnOK
            End If

            ' Apply the template to each term in the year
            strDefinedTermNos = Split(objTemplateInYear.DefinedTermNumbers, "_")
            ' DefinedTermNumbers ends with "_", so the last Split piece is empty and skipped;
            ' "1_2_3_" applies the template to terms 1, 2 and 3.
            For intTermCount = 0 To strDefinedTermNos.Length - 2
                If Not ApplyTempleteInTerm(objTemplateInYear.SelectedTemplateName, _
                    objTemplateInYear.TemaplateType, objTemplateInYear.CurrentYear, _
                    strDefinedTermNos(intTermCount), Nothing, Nothing) Then
                    objMessage.DisplayAndLog("ApplyTempleteInYear() Error: " _
                        & "Applying Template " & objTemplateInYear.SelectedTemplateName & _
                        " to Term " & strDefinedTermNos(intTermCount) & " failed.")
                    Return False
                End If
            Next

            ' Update applied template into YearIndex table.
            blnOK = True
            blnOK = UpdateTemplateAppliedInYearIndex(objTemplateInYear)

        Catch ex As Exception
            objMessage.DisplayAndLog("* ApplyTempleteInYear() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Writes the applied template's name, type and templated terms into YearIndex for RecordID,
    ''' then reloads YearIndex. When ToApply is False, empty strings and type -1 are written
    ''' instead, clearing those fields. Errors go only to TraceLog.
    ''' </summary>
    Private Function UpdateTemplateAppliedInYearIndex(ByVal objTemplateInYear As TemplateInYear) As Boolean
        Dim blnOK As Boolean = False
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim dbSqlCmd As New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim strTemplateName As String = "", intTemplateType As Integer = -1
        Dim strDefinedTermNos As String = ""

        If objTemplateInYear.ToApply Then
            strTemplateName = objTemplateInYear.SelectedTemplateName
            intTemplateType = objTemplateInYear.TemaplateType
            strDefinedTermNos = objTemplateInYear.DefinedTermNumbers
        End If

        ' Positional order: record ID, templated terms, template name, template type, date.
        Dim dbParameterRecordID As New OleDbParameter
        With dbParameterRecordID
            .ParameterName = "ID"
            .OleDbType = OleDbType.Integer
            .Size = 10
            .Value = objTemplateInYear.RecordID
        End With
        dbSqlCmd.Parameters.Add(dbParameterRecordID)

        Dim dbParameterTemplatedTermNos As New OleDbParameter
        With dbParameterTemplatedTermNos
            .ParameterName = "inTemplatedTerms"
            .OleDbType = OleDbType.VarChar
            .Size = 200
            .Value = strDefinedTermNos
        End With
        dbSqlCmd.Parameters.Add(dbParameterTemplatedTermNos)

        Dim dbParameterTemplateName As New OleDbParameter
        With dbParameterTemplateName
            .ParameterName = "inTemplateName"
            .OleDbType = OleDbType.VarChar
            .Size = 100
            .Value = strTemplateName
        End With
        dbSqlCmd.Parameters.Add(dbParameterTemplateName)

        Dim dbParameterTemplateType As New OleDbParameter
        With dbParameterTemplateType
            .ParameterName = "inTemplateType"
            .OleDbType = OleDbType.Integer
            .Size = 10
            .Value = intTemplateType
        End With
        dbSqlCmd.Parameters.Add(dbParameterTemplateType)

        Dim dbParameterTemplateUpdateDate As New OleDbParameter
        With dbParameterTemplateUpdateDate
            .ParameterName = "inTemplateUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 40
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterTemplateUpdateDate)

        dbSqlCmd.CommandText = "EXECUTE spUpdateTemplateInfoInYearIndex"

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            RefreshDataSetTable("YearIndex")

            blnOK = True
        Catch ex As Exception
            objMessage.TraceLog("* UpdateTemplateAppliedInYearIndex() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Builds the terms of a year from YearTerms in the DataSet, sorted by term number. Rows with a
    ''' null start or end date are logged and left out. Returns an empty list, never Nothing, when
    ''' the year has no terms.
    ''' </summary>
    Public Function GetTermInfoList(ByVal intYear As Integer) As List(Of TermInfo)
        ' Input: intYear. Output: list of term information.
        Dim ltTermInfoList As New List(Of TermInfo)
        Dim dtTermEndDate As Date, dtTermStartDate As Date, intTermNo As Integer
        Dim rowDataRow As DataRow, intCounter As Integer
        Dim ltTempTermList As List(Of TermInfo), intListCounter As Integer
        Dim blnAdded As Boolean, intTermID As Integer, ltDataRowList As New List(Of DataRow)
        Dim rowDoc As DataRow

        rowDoc = GetRowByFieldValue("YearIndex", "Year_No", intYear)
        ' Retrieve term data from YearTerms table in DataSet.
        ltDataRowList = GetDataSetRowListByFieldValue("YearTerms", "Year_No", intYear)

        If ltDataRowList IsNot Nothing AndAlso ltDataRowList.Count > 0 Then
            blnAdded = False

            For Each rowDataRow In ltDataRowList
                If IsDBNull(rowDataRow.Item("Start_Date")) Or IsDBNull(rowDataRow.Item("End_Date")) Then
                    objMessage.DisplayAndLog("GetTermInfoList() Error: invalid term dates in Year " & intYear)
                Else
                    intTermID = rowDataRow.Item("ID")
                    intTermNo = rowDataRow.Item("Term_No")
                    dtTermStartDate = rowDataRow.Item("Start_Date")
                    dtTermEndDate = rowDataRow.Item("End_Date")
                    blnAdded = False
                    ltTermInfoList.Add(New TermInfo(intYear, intTermNo, dtTermStartDate, dtTermEndDate, 0, intTermID))
                End If
            Next

            If ltTermInfoList.Count > 0 Then
                ' Sort term data according to term number.
                ltTempTermList = New List(Of TermInfo)
                ' Insertion sort: the first term seeds the result, then each remaining term goes
                ' in front of the first entry with a larger number, or at the end. Example: terms
                ' 3, 1, 2 give [3], then [1, 3], then [1, 2, 3]. Equal numbers keep their table
                ' order.
                ltTempTermList.Add(ltTermInfoList(0))
                ltTermInfoList.Remove(ltTermInfoList(0))

                For intCounter = 0 To ltTermInfoList.Count - 1
                    blnAdded = False
                    intTermNo = ltTermInfoList(intCounter).TermNo

                    For intListCounter = 0 To ltTempTermList.Count - 1
                        If intTermNo < ltTempTermList(intListCounter).TermNo Then
                            ltTempTermList.Insert(intListCounter, ltTermInfoList(intCounter))
                            blnAdded = True
                            Exit For
                        End If
                    Next

                    If Not blnAdded Then
                        ltTempTermList.Add(ltTermInfoList(intCounter))
                    End If

                Next

                ltTermInfoList = ltTempTermList
            End If
        End If

        Return ltTermInfoList
    End Function
    ''' <summary>
    ''' Returns the holidays stored under a year, ordered by date, or Nothing when the year has
    ''' none. Rows with a null name are counted and reported instead of added.
    ''' ApplyHolidayInSelectedPeriod passes 9000 to fetch the day-and-month entries.
    ''' </summary>
    Public Function GetHolidayOfSortedDatesList(ByVal intYear As Integer) As List(Of HolidayInfo)
        ' Input: intYear. Output: list of DatesList.
        Dim dtStartDate As Date, ltHolidayData As New List(Of HolidayInfo)
        Dim blnOK As Boolean, blnAddedLater As Boolean = False
        Dim intCounter As Integer, intIndex As Integer
        Dim intDayCount As Integer = 0
        Dim ltHolidayRows As New List(Of DataRow)

        ltHolidayData = Nothing

        Try
            ' Holidays are matched on Holiday_Year, so year-9000 entries come back only when 9000
            ' is asked for.
            ltHolidayRows = GetDataSetRowListByFieldValue("InSemesterHoliday", "Holiday_Year", intYear)

            ' Extract holidays data list from DataSet
            ' Input holidays data into ltHolidayData.

            blnOK = True
            blnAddedLater = False

            If ltHolidayRows IsNot Nothing AndAlso ltHolidayRows.Count > 0 Then

                ltHolidayData = New List(Of HolidayInfo)

                For intIndex = 0 To ltHolidayRows.Count - 1
                    blnOK = True

                    If ltHolidayRows(intIndex).Item("Holiday_Name") Is Nothing Then
                        blnOK = False

                        intDayCount += 1
                    ElseIf IsDBNull(ltHolidayRows(intIndex).Item("Holiday_Name")) Then
                        blnOK = False

                        intDayCount += 1
                    End If

                    If blnOK Then
                        dtStartDate = ltHolidayRows(intIndex).Item("Holiday_Date")
                        blnAddedLater = False

                        ' Sort holidays data and input into ltHolidayData.
                        For intCounter = 0 To ltHolidayData.Count - 1

                            If String.IsNullOrEmpty(ltHolidayData(intCounter).Name) Then
                                ' Initialise the list
                                ltHolidayData.Add(New HolidayInfo( _
                                    ltHolidayRows(intIndex).Item("ID"), _
                                    ltHolidayRows(intIndex).Item("Holiday_Name"), _
                                    dtStartDate, 0))

                                Exit For
                            End If

                            ' Inserts before the first holiday on the same date or a later one,
                            ' which keeps the list ascending; a new holiday on an existing date
                            ' goes in front of it. Example: with 1 May and 9 June listed, 20 May
                            ' goes in at index 1.
                            If dtStartDate <= ltHolidayData(intCounter).Day Then
                                ltHolidayData.Insert(intCounter, New HolidayInfo( _
                                    ltHolidayRows(intIndex).Item("ID"), _
                                    ltHolidayRows(intIndex).Item("Holiday_Name"), _
                                    dtStartDate, 0))
                                blnAddedLater = True

                                Exit For
                            End If
                        Next

                        If Not blnAddedLater Then
                            ltHolidayData.Add(New HolidayInfo( _
                                ltHolidayRows(intIndex).Item("ID"), _
                                ltHolidayRows(intIndex).Item("Holiday_Name"), _
                                dtStartDate, 0))
                            blnAddedLater = False
                        End If
                    End If
                Next

                If intDayCount > 0 Then
                    objMessage.DisplayAndLog("GetHolidayOfSortedDatesList() Error: " & _
                        intDayCount & " holidays were not found in DataSet." & _
                        "Please check the database.")
                End If

            End If

        Catch ex As Exception
            objMessage.DisplayAndLog("GetHolidayOfSortedDatesList() Exception: " & ex.Message)
            Return ltHolidayData
        End Try

        ' Set data list to property
        Return ltHolidayData

    End Function
    ''' <summary>
    ''' Builds User objects from the UserAccount table. Returns Nothing when the table is absent. A
    ''' null ID or name shows a message box and returns the users read so far. A User_Type below 1
    ''' is raised to 1.
    ''' </summary>
    Public Function GetUserList() As List(Of User)
        Dim ltUserList As List(Of User) = Nothing, objDataTable As DataTable, intID As Integer
        Dim strUsername As String, strPassword As String, strUserType As String
        Dim row As DataRow

        objDataTable = New DataTable
        Try
            objDataTable = GetDataTable("UserAccount")
            If objDataTable Is Nothing Then
                Return ltUserList
            End If

            ltUserList = New List(Of User)

            If objDataTable.Rows.Count > 0 Then
                intID = 0
                strUsername = ""
                strPassword = ""
                strUserType = CStr(0)
                For Each row In objDataTable.Rows
                    If IsDBNull(row.Item("ID")) Then
                        MsgBox("GetUserList() Error: user accound ID is invalid." & vbNewLine & _
                            "Plase ask your administrator to check iBell database.")
                        Return ltUserList
                    End If

                    intID = row.Item("ID")

                    If IsDBNull(row.Item("User_Name")) Then
                        MsgBox("GetUserList() Error: username is invalid." & vbNewLine & _
                            "Plase ask your administrator to check iBell database.")
                        Return ltUserList
                    End If

                    strUsername = row.Item("User_Name")

                    If Not IsDBNull(row.Item("User_Type")) Then
                        strUserType = row.Item("User_Type")
                        If CDbl(strUserType) < 1 Then
                            strUserType = CStr(1)
                        End If
                    End If

                    If Not IsDBNull(row.Item("Pass_word")) Then
                        strPassword = row.Item("Pass_word")
                    End If

                    ltUserList.Add(New User(intID, strUsername, strPassword, _
                        CInt(strUserType)))
                Next
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* GetUserList() Exception: " & ex.Message)
            Return ltUserList
        End Try

        Return ltUserList
    End Function
    ''' <summary>
    ''' Creates an account, or changes the password, the type or both, according to intMode. Each
    ''' branch adds exactly what its saved query takes: creation ends with a create date, changes
    ''' with an update date. Any other mode leaves the command text empty, so execution throws and
    ''' False is returned. The UserAccount table in the DataSet is not reloaded here.
    ''' </summary>
    Public Function SaveUser(ByVal intMode As Integer, ByVal objUser As User) As Object
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim strSql As String = ""

        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim dbParameterPassword As New OleDbParameter
        With dbParameterPassword
            .ParameterName = "inPassword"
            .OleDbType = OleDbType.Char
            .Size = 50
            .Value = objUser.Password
        End With
        Dim dbParameterType As New OleDbParameter
        With dbParameterType
            .ParameterName = "inUserType"
            .OleDbType = OleDbType.Integer
            .Size = 10
            .Value = objUser.UserType
        End With

        If intMode = intcstCreateAccount Then
            Dim dbParameterName As New OleDbParameter
            With dbParameterName
                .ParameterName = "inUsername"
                .OleDbType = OleDbType.Char
                .Size = 50
                .Value = objUser.Username
            End With
            dbSqlCmd.Parameters.Add(dbParameterName)
            dbSqlCmd.Parameters.Add(dbParameterType)
            dbSqlCmd.Parameters.Add(dbParameterPassword)

            Dim dbParameterUpdateDate As New OleDbParameter
            With dbParameterUpdateDate
                .ParameterName = "inCreateDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = Today.Date
            End With
            dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

            dbSqlCmd.CommandText = "EXECUTE spAddUserAccount"

        ElseIf intMode = intcstChangePassword Or intMode = intcstChangeUserType Or _
            intMode = intcstChangeUserTypeAndPassword Then

            Dim dbParameterID As New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objUser.ID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)

            If intMode = intcstChangePassword Then
                dbSqlCmd.Parameters.Add(dbParameterPassword)
                dbSqlCmd.CommandText = "EXECUTE spChangePassword"

            ElseIf intMode = intcstChangeUserType Then
                dbSqlCmd.Parameters.Add(dbParameterType)
                dbSqlCmd.CommandText = "EXECUTE spChangeUserType"

            ElseIf intMode = intcstChangeUserTypeAndPassword Then
                dbSqlCmd.Parameters.Add(dbParameterPassword)
                dbSqlCmd.Parameters.Add(dbParameterType)
                dbSqlCmd.CommandText = "EXECUTE spChangeUserTypeAndPassword"
            End If

            Dim dbParameterUpdateDate As New OleDbParameter
            With dbParameterUpdateDate
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = Today.Date
            End With
            dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        End If

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            blnOK = True

        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveUser(): Bell Scheduler DB Error: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Deletes one account by ID. The UserAccount table in the DataSet is not reloaded here.
    ''' </summary>
    Public Function RemoveUser(ByVal intID As Integer) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim strSql As String = ""

        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim dbParameterID As New OleDbParameter
        With dbParameterID
            .ParameterName = "inID"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = intID
        End With

        dbSqlCmd.Parameters.Add(dbParameterID)

        dbSqlCmd.CommandText = "EXECUTE spDeleteOneUserAccount"

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            blnOK = True

        Catch ex As Exception
            objMessage.DisplayAndLog("* RemoveUser(): Bell Scheduler DB Error: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' ID -1 adds the school record with a create date; any other ID updates it with an update
    ''' date. In both forms the date parameter comes last. After a successful write, SchoolInfo is
    ''' reloaded and the cache rebuilt through GetSchoolInfoData.
    ''' </summary>
    Public Function SaveSchoolInfo(ByVal objData As SchoolInfo) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand, dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)

        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim dbParameterID As OleDbParameter, dbParameterName As OleDbParameter, dbParameterEmail As OleDbParameter
        Dim dbParameterMoENo As OleDbParameter
        Dim dbParameterDate As OleDbParameter
        Dim strDate As String = "", strSql As String

        ' Update school info in database
        If objData.ID = -1 Then
            strSql = "EXECUTE spAddSchoolInfo"
            dbSqlCmd.CommandText = strSql

            strDate = "inCreateDate"
        Else
            dbParameterID = New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objData.ID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)

            strSql = "EXECUTE spUpdateSchoolInfo"
            dbSqlCmd.CommandText = strSql

            strDate = "inUpdateDate"
        End If

        ' Prepare Command Parameters and Parameter
        dbParameterName = New OleDbParameter
        With dbParameterName
            .ParameterName = "inSchoolName"
            .OleDbType = OleDbType.VarChar
            .Size = 50
            .Value = objData.SchoolName
        End With
        dbSqlCmd.Parameters.Add(dbParameterName)

        dbParameterEmail = New OleDbParameter
        With dbParameterEmail
            .ParameterName = "inOfficeEmail"
            .OleDbType = OleDbType.VarChar
            .Size = 15000
            .Value = objData.OfficeEmail
        End With
        dbSqlCmd.Parameters.Add(dbParameterEmail)

        dbParameterMoENo = New OleDbParameter
        With dbParameterMoENo
            .ParameterName = "inMoENo"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objData.MoENo
        End With
        dbSqlCmd.Parameters.Add(dbParameterMoENo)

        dbParameterDate = New OleDbParameter
        With dbParameterDate
            .ParameterName = strDate
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            ' Update DataSet
            RefreshDataSetTable("SchoolInfo")
            GetSchoolInfoData()

            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveSchoolInfo() Bell Scheduler DB Error: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Rebuilds the cached SchoolInfo from the DataSet. Rows with a null ID, name, email or number
    ''' are skipped. Returns Nothing only when the table is missing; with no complete row, it
    ''' returns an empty SchoolInfo.
    ''' </summary>
    Public Function GetSchoolInfoData() As SchoolInfo
        Dim dbDataTable As New DataTable, rwRow As DataRow

        ' Cleared first, so a missing table returns Nothing rather than the previous cache.
        objSchoolInfoData = Nothing

        ' Move SchoolInfo to class
        dbDataTable = GetDataTable("SchoolInfo")

        If dbDataTable Is Nothing Then
            objMessage.DisplayAndLog("GetSchoolInfo() Bell Scheduler DB Error: SchoolInfo datatable was not found.")

            Return objSchoolInfoData
        End If

        Dim intRecordCount As Integer = 0
        For Each rwRow In dbDataTable.Rows
            If rwRow Is Nothing Or IsDBNull(rwRow) Then
                Continue For
            End If
            If IsDBNull(rwRow("ID")) Then
                Continue For
            End If

            If IsDBNull(rwRow("School_Name")) Or IsDBNull(rwRow("Office_Email")) Or _
                IsDBNull(rwRow("MOE_No")) Then
                Continue For
            End If

            objSchoolInfoData = New SchoolInfo( _
                rwRow("School_Name"), rwRow("Office_Email"), _
                rwRow("MOE_No"), rwRow("ID"))

            intRecordCount += 1
        Next

        ' Several complete rows leave the last one cached; the duplication is only logged.
        If intRecordCount > 1 Then
            objMessage.DisplayAndLog("* GetSchoolInfo() Bell Scheduler DB Error: SchoolInfo datatable has redundant records.")
        End If

        If objSchoolInfoData Is Nothing Then
            objSchoolInfoData = New SchoolInfo
        End If

        Return objSchoolInfoData

    End Function
    ''' <summary>
    ''' Returns the cache without rereading. It is Nothing until GetSchoolInfoData has run.
    ''' </summary>
    Public Function GetSchoolInfo() As SchoolInfo
        Return objSchoolInfoData
    End Function
    ''' <summary>
    ''' Same add-or-update rule on ID -1 as SaveSchoolInfo. Positional order: bell device type,
    ''' alarm device type, relay port, verifying user, mobile alarm, a False adopted flag, then the
    ''' date. On success, SystemInfo is reloaded and the cached SystemData rebuilt.
    ''' </summary>
    Public Function SaveSystemInfo(ByVal objData As SystemData) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)

        dbSqlCmd = New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        Dim dbParameterID As OleDbParameter, dbParameterName As OleDbParameter
        Dim dbParameterCode As OleDbParameter, dbParameterStartDate As OleDbParameter
        Dim dbParameterType As OleDbParameter, dbParameterEmail As OleDbParameter
        Dim dbParameterDate As OleDbParameter
        Dim strDate As String = "", strSql As String

        ' Update system info in database
        If objData.ID = -1 Then
            strSql = "EXECUTE spAddSystemInfo"
            dbSqlCmd.CommandText = strSql

            strDate = "inCreateDate"
        Else
            dbParameterID = New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = objData.ID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)

            strSql = "EXECUTE spUpdateSystemInfo"
            dbSqlCmd.CommandText = strSql

            strDate = "inUpdateDate"
        End If

        ' Prepare Command Parameters and Parameter
        dbParameterName = New OleDbParameter
        With dbParameterName
            .ParameterName = "inBellDeviceType"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objData.BellDeviceType
        End With
        dbSqlCmd.Parameters.Add(dbParameterName)

        dbParameterCode = New OleDbParameter
        With dbParameterCode
            .ParameterName = "inAlarmDeviceType"
            .OleDbType = OleDbType.Integer
            .Size = 20
            .Value = objData.AlarmDeviceType
        End With
        dbSqlCmd.Parameters.Add(dbParameterCode)

        dbParameterStartDate = New OleDbParameter
        With dbParameterStartDate
            .ParameterName = "inRelayPort"
            .OleDbType = OleDbType.VarChar
            .Size = 20
            .Value = objData.RelayPort
        End With
        dbSqlCmd.Parameters.Add(dbParameterStartDate)

        dbParameterType = New OleDbParameter
        With dbParameterType
            .ParameterName = "inVerifyingUser"
            .OleDbType = OleDbType.Boolean
            .Size = 20
            .Value = objData.VerifyingUser
        End With
        dbSqlCmd.Parameters.Add(dbParameterType)

        dbParameterEmail = New OleDbParameter
        With dbParameterEmail
            .ParameterName = "inSetMobileAlarm"
            .OleDbType = OleDbType.Boolean
            .Size = 20
            .Value = objData.SetMobileAlarm
        End With
        dbSqlCmd.Parameters.Add(dbParameterEmail)

        dbParameterEmail = New OleDbParameter
        With dbParameterEmail
            .ParameterName = "inSettingsAdopted"
            .OleDbType = OleDbType.Boolean
            .Size = 20
            .Value = False
        End With
        dbSqlCmd.Parameters.Add(dbParameterEmail)

        dbParameterDate = New OleDbParameter
        With dbParameterDate
            .ParameterName = strDate
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            ' Update DataSet
            RefreshDataSetTable("SystemInfo")
            GetSystemInfoData()

            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* SaveSystemInfo() Bell Scheduler DB Error: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Rebuilds the cached SystemData from the SystemInfo table. Null columns become -1, -1, "",
    ''' False and False. Rows without an ID are logged and skipped, and with several rows the last
    ''' one wins. If no row was usable, or the table is absent, a logged empty SystemData is used,
    ''' so the result is never Nothing.
    ''' </summary>
    Public Function GetSystemInfoData() As SystemData
        Dim dbDataTable As New DataTable, rwRow As DataRow
        Dim blnSetMobileAlarm As Boolean
        Dim blnVerifyingUser As Boolean, intAlarmDeviceType As Integer, intBellDeviceType As Integer
        Dim strRelayPort As String

        ' Retrieve SystemInfo data from DataSet.
        objSystemInfoData = New SystemData
        objSystemInfoData = Nothing
        dbDataTable = GetDataTable("SystemInfo")

        If dbDataTable Is Nothing Then
            objMessage.DisplayAndLog("GetSystemInfoData() Bell Scheduler DB Error: SystemInfo datatable was not found.")
        Else
            Dim intRecordCount As Integer = 0
            For Each rwRow In dbDataTable.Rows
                If rwRow Is Nothing Or IsDBNull(rwRow) Then
                    Continue For
                End If
                If IsDBNull(rwRow("ID")) Then
                    objMessage.DisplayAndLog("GetSystemInfoData() Bell Scheduler DB Error: the system record was not found in database.")
                    Continue For
                End If

                intBellDeviceType = -1
                If Not IsDBNull(rwRow("Bell_Device_Type")) Then
                    intBellDeviceType = rwRow("Bell_Device_Type")
                End If

                intAlarmDeviceType = -1
                If Not IsDBNull(rwRow("Alarm_Device_Type")) Then
                    intAlarmDeviceType = rwRow("Alarm_Device_Type")
                End If

                strRelayPort = ""
                If Not IsDBNull(rwRow("Relay_Port")) Then
                    strRelayPort = rwRow("Relay_Port")
                End If

                blnVerifyingUser = False
                If Not IsDBNull(rwRow("Verifying_User")) Then
                    blnVerifyingUser = rwRow("Verifying_User")
                End If

                blnSetMobileAlarm = False
                If Not IsDBNull(rwRow("Set_Mobile_Alarm")) Then
                    blnSetMobileAlarm = rwRow("Set_Mobile_Alarm")
                End If

                objSystemInfoData = New SystemData( _
                    intBellDeviceType, intAlarmDeviceType, _
                    strRelayPort, blnVerifyingUser, _
                    blnSetMobileAlarm)

                intRecordCount += 1
            Next

            If intRecordCount > 1 Then
                objMessage.DisplayAndLog("GetSystemInfoData() Bell Scheduler DB Error: SystemInfo datatable has redundant record(s).")
            End If

        End If

        If objSystemInfoData Is Nothing Then
            objMessage.DisplayAndLog("GetSystemInfoData() Bell Scheduler DB Error: No data or some data missing in SystemInfo tabel in DataSet.")

            objSystemInfoData = New SystemData
        End If

        Return objSystemInfoData

    End Function
    ''' <summary>
    ''' Shared backing field: a value set through any instance is read by all of them.
    ''' </summary>
    Public Property DayBellParameters() As SpecialBellParameters
        Get
            DayBellParameters = objSpecialBellParameters
        End Get
        Set(ByVal Value As SpecialBellParameters)
            objSpecialBellParameters = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns a detached row with the table's columns, not yet added to the table. Returns Nothing
    ''' when the table is absent.
    ''' </summary>
    Public Function NewDataRow(ByVal strTable As String) As DataRow
        Dim dtDataTable As DataTable

        dtDataTable = dsDataSet.Tables(strTable)
        If dtDataTable Is Nothing Then
            Return Nothing
        End If

        Return dtDataTable.NewRow

    End Function
    ''' <summary>
    ''' Adds the row to the DataSet table only. Nothing reaches the database until a DataAdapter
    ''' Update, such as the one in DeleteRowInTable, sends pending changes.
    ''' </summary>
    Public Function AddRowToTable(ByVal strTable As String, ByVal rwRow As DataRow) As Boolean
        Dim dtDataTable As DataTable
        Dim blnOK As Boolean = False

        Try
            dtDataTable = dsDataSet.Tables(strTable)
            If dtDataTable Is Nothing Then
                Return blnOK
            End If

            dtDataTable.Rows.Add(rwRow)
            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("* AddRowToTable() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Sends every pending change of the named DataSet table to the database through an
    ''' OleDbCommandBuilder, because Update sends added, modified and deleted rows alike. The
    ''' command builder needs the table's SELECT to return a primary key or unique column to build
    ''' its update and delete commands. intMode must be gcintDelete.
    ''' </summary>
    Public Function DeleteRowInTable(ByVal strTable As String, ByVal intMode As Integer) As Boolean
        Dim blnOK As Boolean

        If intMode <> gcintDelete Then
            MsgBox("DeleteRowInTable() Error: the input parameter intMode " & intMode & _
                " is invalid for deleting record in the " & strTable & " table")
            Return False
        End If

        blnOK = False
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim strSQL As String = "SELECT * FROM " & strTable & ";"
        Dim oleDbDA As New OleDbDataAdapter(strSQL, dbConnection)
        Dim oleDbCB As OleDbCommandBuilder

        Try
            dbConnection.Open()

            oleDbCB = New OleDbCommandBuilder(oleDbDA)
            ' After a successful Update the sent rows are accepted, so deleted rows leave the
            ' DataTable.
            oleDbDA.Update(dsDataSet, strTable)

            dbConnection.Close()
            blnOK = True

        Catch ex As Exception
            objMessage.DisplayAndLog("* DeleteRowInTable() Exception: " & ex.Message)
            dbConnection.Close()
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Adds an alarm when intAlarmID is 0 or less, and otherwise updates that ID. An empty name or
    ''' pattern shows a message and returns False. After the optional ID, the positional order is
    ''' name, pattern, bell flag, a False adopted flag and update date. Reloads Alarm on success.
    ''' The result is a Boolean returned as an Object.
    ''' </summary>
    Public Function SaveEmergencyAlarm(ByVal strAlarmName As String, ByVal strAlarmPattern As String, _
        ByVal blnIsBellAlarm As Boolean, Optional ByVal intAlarmID As Integer = -1) As Object
        Dim blnOK As Boolean = False
        If String.IsNullOrEmpty(strAlarmName) Then
            MsgBox("SaveEmergencyAlarm() Error: the alarm name is empty.")
            Return blnOK
        End If

        If String.IsNullOrEmpty(strAlarmPattern) Then
            MsgBox("SaveEmergencyAlarm() Error: the alarm settings is empty.")
            Return blnOK
        End If

        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim dbSqlCmd As New OleDbCommand
        dbSqlCmd.Connection = dbConnection

        ' Prepare SQL command.
        Dim strSql As String = "", strDate As String

        If intAlarmID <= 0 Then
            strSql = "EXECUTE spAddAlarm"
            dbSqlCmd.CommandText = strSql
        Else
            Dim dbParameterID As New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intAlarmID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)
            strSql = "EXECUTE spUpdateAlarm"
            dbSqlCmd.CommandText = strSql
            strDate = "inUpdateDate"
        End If

        Dim dbParameterAID As New OleDbParameter
        With dbParameterAID
            .ParameterName = "inAlarmName"
            .OleDbType = OleDbType.VarChar
            .Size = 50
            .Value = strAlarmName
        End With
        dbSqlCmd.Parameters.Add(dbParameterAID)

        Dim dbParameterAPattern As New OleDbParameter
        With dbParameterAPattern
            .ParameterName = "inAlarmPattern"
            .OleDbType = OleDbType.VarChar
            .Size = 15000
            .Value = strAlarmPattern
        End With
        dbSqlCmd.Parameters.Add(dbParameterAPattern)

        Dim dbParameterDrillMode As New OleDbParameter
        With dbParameterDrillMode
            .ParameterName = "inIsBellAlarm"
            .OleDbType = OleDbType.Boolean
            .Size = 20
            .Value = blnIsBellAlarm
        End With
        dbSqlCmd.Parameters.Add(dbParameterDrillMode)

        Dim dbParameterAdopted As New OleDbParameter
        With dbParameterAdopted
            .ParameterName = "inSettingsAdopted"
            .OleDbType = OleDbType.Boolean
            .Size = 10
            .Value = False
        End With
        dbSqlCmd.Parameters.Add(dbParameterAdopted)

        Dim dbParameterUpdateDate As New OleDbParameter
        With dbParameterUpdateDate
            .ParameterName = "inUpdateDate"
            .OleDbType = OleDbType.Date
            .Size = 20
            .Value = Today.Date
        End With
        dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

        Try
            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()

            dbConnection.Close()

            RefreshDataSetTable("Alarm")
            blnOK = True
        Catch ex As Exception
            objMessage.DisplayAndLog("SaveEmergencyAlarm() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Adds a drill when intDrillID is 0 or less, and otherwise updates that ID, then reloads
    ''' AlarmDrills. After the optional ID, the order is bell flag, drill date, pattern, a False
    ''' adopted flag and update date. Empty settings show a message and return False.
    ''' </summary>
    Public Function UpdateDayDrillSettings(ByVal dtDate As Date, ByVal strDayDrillSettings As String, _
       Optional ByVal intDrillID As Integer = -1, Optional ByVal blnIsBell As Boolean = True) As Object
        Dim blnOK As Boolean = False

        If String.IsNullOrEmpty(strDayDrillSettings) Then
            MsgBox("UpdateDayDrillSettings() Error: the alarm drill settings are empty.")
            Return blnOK
        End If

        Try

            ' Prepare connection to iBell database.
            Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
            Dim dbSqlCmd As New OleDbCommand
            dbSqlCmd.Connection = dbConnection

            ' Prepare SQL command.
            Dim dbParameterDrillDate As New OleDbParameter
            Dim dbParameterDrillID As New OleDbParameter

            If intDrillID <= 0 Then
                dbSqlCmd.CommandText = "EXECUTE spAddAlarmDrill"
            Else
                dbSqlCmd.CommandText = "EXECUTE spUpdateAlarmDrill"
                With dbParameterDrillID
                    .ParameterName = "inID"
                    .OleDbType = OleDbType.Integer
                    .Size = 20
                    .Value = intDrillID
                End With
                dbSqlCmd.Parameters.Add(dbParameterDrillID)
            End If

            Dim dbParameterDrillMode As New OleDbParameter
            With dbParameterDrillMode
                .ParameterName = "IsBell_Alarm"
                .OleDbType = OleDbType.Boolean
                .Size = 10
                .Value = blnIsBell
            End With
            dbSqlCmd.Parameters.Add(dbParameterDrillMode)

            With dbParameterDrillDate
                .ParameterName = "inDrillDate"
                .OleDbType = OleDbType.Date
                .Size = 40
                .Value = dtDate
            End With
            dbSqlCmd.Parameters.Add(dbParameterDrillDate)

            Dim dbParameterDrillSettings As New OleDbParameter
            With dbParameterDrillSettings
                .ParameterName = "inAlarmPattern"
                .OleDbType = OleDbType.LongVarChar
                .Size = 15000
                .Value = strDayDrillSettings
            End With
            dbSqlCmd.Parameters.Add(dbParameterDrillSettings)

            Dim dbParameterAlarmSettingsAdopted As New OleDbParameter
            With dbParameterAlarmSettingsAdopted
                .ParameterName = "inSettingsAdopted"
                .OleDbType = OleDbType.Boolean
                .Size = 10
                .Value = False
            End With
            dbSqlCmd.Parameters.Add(dbParameterAlarmSettingsAdopted)

            Dim dbParameterUpdateDate As New OleDbParameter
            With dbParameterUpdateDate
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 40
                .Value = Today.Date
            End With
            dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            ' Refresh DataSet
            RefreshDataSetTable("AlarmDrills")

            blnOK = True

        Catch ex As Exception
            objMessage.DisplayAndLog("UpdateDayDrillSettings() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Returns the names from the Alarm table whose IsBell_Alarm equals blnIsBellMode. Rows with a
    ''' null name are skipped.
    ''' </summary>
    Public Function GetAlarmNameListByType(Optional ByVal blnIsBellMode As Boolean = False) As List(Of String)
        Dim ltDayDrillList As New List(Of String), dtDataBase As DataTable

        Try
            dtDataBase = dsDataSet.Tables("Alarm")
            If dtDataBase Is Nothing Then
                Return ltDayDrillList
            End If

            For Each rwRow As DataRow In dtDataBase.Rows
                If Not IsDBNull(rwRow("Alarm_Name")) Then
                    If blnIsBellMode Then
                        If rwRow("IsBell_Alarm") Then
                            ltDayDrillList.Add(rwRow("Alarm_Name"))
                        End If
                    Else
                        If Not rwRow("IsBell_Alarm") Then
                            ltDayDrillList.Add(rwRow("Alarm_Name"))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            objMessage.DisplayAndLog("GetAlarmNameListByType() Exception: " & ex.Message)
            Return ltDayDrillList
        End Try

        Return ltDayDrillList

    End Function
    ''' <summary>
    ''' Returns every non-null alarm name. A null name shows a message box for that row, and the
    ''' remaining rows are still read.
    ''' </summary>
    Public Function GetAllAlarmNames() As List(Of String)
        Dim ltDayDrillList As New List(Of String), dtDataBase As DataTable

        Try
            dtDataBase = dsDataSet.Tables("Alarm")
            If dtDataBase Is Nothing Then
                Return ltDayDrillList
            End If

            For Each rwRow As DataRow In dtDataBase.Rows
                If IsDBNull(rwRow("Alarm_Name")) Then
                    MsgBox("GetAllAlarmNames() Error: An alarm name is null. " & _
                        "Please check Alarm datatable in database.")
                Else
                    ltDayDrillList.Add(rwRow("Alarm_Name"))
                End If
            Next
        Catch ex As Exception
            objMessage.DisplayAndLog("GetAllAlarmNames() Exception: " & ex.Message)
            Return ltDayDrillList
        End Try

        Return ltDayDrillList

    End Function
    ''' <summary>
    ''' Returns the first alarm whose name matches, ignoring case, or Nothing when there is none or
    ''' the table is absent.
    ''' </summary>
    Public Function GetAlarmRowByName(ByVal strName As String) As DataRow
        Dim drowRecordRow As DataRow = Nothing
        Dim dtDataTable As DataTable = dsDataSet.Tables("Alarm")
        If dtDataTable Is Nothing Then
            Return drowRecordRow
        End If

        For Each rwRow As DataRow In dtDataTable.Rows
            If rwRow.Item("Alarm_Name").ToString.ToLower = strName.ToLower Then
                Return rwRow
            End If
        Next
        Return drowRecordRow
    End Function
    ''' <summary>
    ''' Same as GetAlarmRowByName, restricted to rows whose IsBell_Alarm equals blnIsBell.
    ''' </summary>
    Public Function GetAlarmRowByNameAndType(ByVal strName As String, ByVal blnIsBell As Boolean) As DataRow
        Dim drowRecordRow As DataRow = Nothing
        Dim dtDataTable As DataTable = dsDataSet.Tables("Alarm")
        If dtDataTable Is Nothing Then
            Return drowRecordRow
        End If

        For Each rwRow As DataRow In dtDataTable.Rows
            If rwRow.Item("IsBell_Alarm") = blnIsBell Then

                If rwRow.Item("Alarm_Name").ToString.ToLower = strName.ToLower Then
                    Return rwRow
                End If
            End If
        Next
        Return drowRecordRow
    End Function
    ''' <summary>
    ''' Returns the first drill of the given kind whose Drill_Date equals dtDate exactly, time of
    ''' day included. Errors are logged and give Nothing.
    ''' </summary>
    Public Function GetDrillRowByDate(ByVal dtDate As Date, Optional ByVal blnIsBellMode As Boolean = True) As DataRow
        Dim drowRecordRow As DataRow = Nothing
        Try
            Dim dtDataTable As DataTable = dsDataSet.Tables("AlarmDrills")
            If dtDataTable Is Nothing Then
                Return drowRecordRow
            End If

            For Each rwRow As DataRow In dtDataTable.Rows

                If rwRow.Item("IsBell_Alarm") = blnIsBellMode Then
                    If dtDate = rwRow.Item("Drill_Date") Then
                        Return rwRow
                    End If
                End If
            Next
        Catch ex As Exception
            objMessage.DisplayAndLog("GetDrillRowByDate() Exception: " & ex.Message)
            Return drowRecordRow
        End Try

        Return drowRecordRow
    End Function
    ''' <summary>
    ''' Returns this year's and next year's drills of one kind and purges older ones. Rows before
    ''' this year are marked deleted while the table is walked. Delete only marks a row loaded by
    ''' Fill, so the For Each is not disturbed, and DeleteRowInTable then sends the deletions.
    ''' Drills two or more years ahead are neither returned nor deleted.
    ''' </summary>
    Public Function GetDrillRowList(ByVal blnMode As Boolean) As List(Of DataRow)
        ' blnMode = True for alarm drill mode
        ' blnMode = False for alarm mode
        Dim ltDrillList As New List(Of DataRow)
        Try
            Dim dtDataTable As DataTable = dsDataSet.Tables("AlarmDrills")
            If dtDataTable Is Nothing Then
                Return ltDrillList
            End If

            Dim dtDrillDate As Date, intCount As Integer
            Dim intThisYear As Integer, intNextYear As Integer
            Dim rwDrillRow As DataRow

            intThisYear = Today.Year
            intNextYear = intThisYear + 1
            intCount = 0
            For Each rwDrillRow In dtDataTable.Rows
                If Not IsDBNull(rwDrillRow.Item("Drill_Date")) Then
                    dtDrillDate = rwDrillRow.Item("Drill_Date")
                    ' Example: in 2025, drills of 2025 and 2026 are kept, 2024 drills are deleted,
                    ' and 2027 drills are left as they are.
                    If dtDrillDate.Year = intThisYear Or dtDrillDate.Year = intNextYear Then

                        ' Set bell or alarm drill
                        If rwDrillRow.Item("IsBell_Alarm") = blnMode Then

                            ltDrillList.Add(rwDrillRow)
                        End If
                    ElseIf dtDrillDate.Year < intThisYear Then
                        rwDrillRow.Delete()

                        intCount += 1
                    End If
                Else

                    MsgBox("GetDrillRowList() Error: the date of the alarm drill row with ID " & _
                        rwDrillRow.Item("Drill_Date") & " in the data table of " & _
                        "AlarmDrills" & " is null.")
                End If
            Next

            If intCount > 0 Then
                DeleteRowInTable("AlarmDrills", gcintDelete)
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("GetDrillRowList() Exception: " & ex.Message)
            Return ltDrillList
        End Try

        Return ltDrillList
    End Function

    ''' <summary>
    ''' Deletes the alarm by ID and reloads Alarm, then marks every alarm of the same bell-or-not
    ''' kind as not adopted. The two commands are separate, so if the second fails the alarm is
    ''' already gone and False is still returned.
    ''' </summary>
    Public Function DeleteAnAlarm(ByVal intID As Integer, ByVal blnIsBellAlarmMode As Boolean) As Boolean
        Dim blnOK As Boolean = False

        ' Delete the alarm and update all dependant alarms to 'unadopted'
        Dim dbConnection As New OleDbConnection(str_iBellDB_ConnectionString)
        Dim dbSqlCmd As New OleDbCommand

        Try
            dbSqlCmd.Connection = dbConnection
            dbSqlCmd.CommandText = "EXECUTE spDeleteAlarm"
            Dim dbParameterID As New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)

            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            ' Update DataSet Alarm datatable.
            RefreshDataSetTable("Alarm")

            blnOK = True

            ' Update related alarms to unadopted
            dbSqlCmd = New OleDbCommand
            ' A new command is needed because the first one still holds the inID parameter, which
            ' would shift the positional parameters of this query.
            dbSqlCmd.Connection = dbConnection
            dbSqlCmd.CommandText = "EXECUTE spUpdateAlarmAdoptedByType"

            Dim dbParameterDrillMode As New OleDbParameter
            With dbParameterDrillMode
                .ParameterName = "inIsBellAlarm"
                .OleDbType = OleDbType.Boolean
                .Size = 10
                .Value = blnIsBellAlarmMode
            End With
            dbSqlCmd.Parameters.Add(dbParameterDrillMode)

            Dim dbParameterAlarmSettingsAdopted As New OleDbParameter
            With dbParameterAlarmSettingsAdopted
                .ParameterName = "inSettingsAdopted"
                .OleDbType = OleDbType.Boolean
                .Size = 10
                .Value = False
            End With
            dbSqlCmd.Parameters.Add(dbParameterAlarmSettingsAdopted)

            Dim dbParameterUpdateDate As New OleDbParameter
            With dbParameterUpdateDate
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = Today.Date
            End With
            dbSqlCmd.Parameters.Add(dbParameterUpdateDate)

            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

        Catch ex As Exception
            dbConnection.Close()
            blnOK = False
            objMessage.DisplayAndLog("* DeleteAnAlarm() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Deletes one drill by ID and reloads AlarmDrills. Errors are logged and give False.
    ''' </summary>
    Public Function DeleteOneDrill(ByVal intID As Integer) As Boolean
        Dim blnOK As Boolean = False
        Dim dbConnection As OleDbConnection
        Dim dbSqlCmd As OleDbCommand
        Dim dbParameterID As OleDbParameter

        Try
            dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection

            dbSqlCmd.CommandText = "EXECUTE spDeleteAlarmDrill"

            dbParameterID = New OleDbParameter
            With dbParameterID
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = intID
            End With
            dbSqlCmd.Parameters.Add(dbParameterID)

            dbConnection.Open()
            dbSqlCmd.ExecuteNonQuery()
            dbConnection.Close()

            ' Refreshing the Drill datatable
            RefreshDataSetTable("AlarmDrills")

            blnOK = True
        Catch ex As Exception
            blnOK = False
            objMessage.DisplayAndLog("* DeleteAnDrill() Exception: " & ex.Message)
            Return False
        End Try

        Return blnOK
    End Function
    ''' <summary>
    ''' Runs spUpdateICode on record 1 with the given value and today's date, twice in a row. The
    ''' first failure returns False.
    ''' </summary>
    Public Function SaveActivationKeyInDB(ByVal strKey As String) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As OleDbConnection

        For intCount As Integer = 0 To 1

            dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection
            Dim strSql As String = ""

            strSql = "EXECUTE spUpdateICode"
            dbSqlCmd.CommandText = strSql

            Dim dbParameter As New OleDbParameter
            With dbParameter
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = 1
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inI_Code"
                .OleDbType = OleDbType.Char
                .Size = 100
                .Value = strKey
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = Today
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            Try
                dbConnection.Open()
                dbSqlCmd.ExecuteNonQuery()
                dbConnection.Close()
                blnOK = True
            Catch ex As Exception
                objMessage.DisplayAndLog("* SaveActivationKeyInDB() Exception: " & ex.Message)
                Return False
            End Try
        Next

        Return blnOK
    End Function
    ''' <summary>
    ''' Same two-pass pattern, using spUpdateBCode on record 1.
    ''' </summary>
    Public Function SaveStartDateInDB(ByVal strDateCode As String) As Boolean
        Dim blnOK As Boolean = False
        Dim dbSqlCmd As OleDbCommand
        Dim dbConnection As OleDbConnection
        For intCount As Integer = 0 To 1

            dbConnection = New OleDbConnection(str_iBellDB_ConnectionString)
            dbSqlCmd = New OleDbCommand
            dbSqlCmd.Connection = dbConnection
            Dim strSql As String
            strSql = "EXECUTE spUpdateBCode"
            dbSqlCmd.CommandText = strSql

            Dim dbParameter As OleDbParameter
            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inID"
                .OleDbType = OleDbType.Integer
                .Size = 20
                .Value = 1
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inStartDate"
                .OleDbType = OleDbType.Char
                .Size = 100
                .Value = strDateCode
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            dbParameter = New OleDbParameter
            With dbParameter
                .ParameterName = "inUpdateDate"
                .OleDbType = OleDbType.Date
                .Size = 20
                .Value = Today
            End With
            dbSqlCmd.Parameters.Add(dbParameter)

            Try
                dbConnection.Open()
                dbSqlCmd.ExecuteNonQuery()
                dbConnection.Close()

                blnOK = True
            Catch ex As Exception
                objMessage.DisplayAndLog("* SaveStartDateInDB() Exception: " & ex.Message)
                Return False
            End Try
        Next

        Return blnOK
    End Function

End Class
