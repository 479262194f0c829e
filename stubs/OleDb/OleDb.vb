' Stand-in for the System.Data.OleDb classes clsDataSource calls, compiled only where there is no
' Windows: Mono has no OleDb and the Access engine runs only on Windows. The work is handed to SQLite
' through Mono.Data.Sqlite. "Data Source=" names the database file; an empty file is made from the
' schema script beside it (iBellPlusDB.sql) when it is first opened. "EXECUTE spName" runs the saved
' query of that name from the SavedQueries table, with the parameters bound by position (?1, ?2 ...).
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer]
        [Char]
        [VarChar]
        [LongVarChar]
        [Date]
        [Boolean]
    End Enum

    Public Class OleDbConnection
        Private strDatabaseFile As String
        Private objConnection As SqliteConnection

        Public Sub New(ByVal strConnectionString As String)
            strDatabaseFile = ""
            ' Only the Data Source part is read, and its backslashes become the platform's
            ' separator. Provider and any other keys are ignored, whereas System.Data.OleDb needs
            ' Provider to choose the database engine.
            For Each strPart As String In strConnectionString.Split(";"c)
                If strPart.Trim().StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then
                    strDatabaseFile = strPart.Substring(strPart.IndexOf("="c) + 1).Trim().Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            objConnection = New SqliteConnection("Data Source=" & strDatabaseFile)
        End Sub

        Friend ReadOnly Property Connection() As SqliteConnection
            Get
                Return objConnection
            End Get
        End Property

        ''' <summary>
        ''' Opens the database file, which must exist, and makes its tables when it is still empty.
        ''' </summary>
        Public Sub Open()
            If Not IO.File.Exists(strDatabaseFile) Then
                Throw New InvalidOperationException("The database file '" & strDatabaseFile & "' was not found.")
            End If
            Dim blnEmpty As Boolean = New IO.FileInfo(strDatabaseFile).Length = 0
            objConnection.Open()
            If blnEmpty Then
                Dim objCommand As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(strDatabaseFile), "iBellPlusDB.sql")), objConnection)
                objCommand.ExecuteNonQuery()
            End If
        End Sub

        Public Sub Close()
            objConnection.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Private strParameterName As String
        Private intOleDbType As OleDbType
        Private intSize As Integer
        Private objValue As Object

        Public Property ParameterName() As String
            Get
                Return strParameterName
            End Get
            Set(ByVal value As String)
                strParameterName = value
            End Set
        End Property
        Public Property OleDbType() As OleDbType
            Get
                Return intOleDbType
            End Get
            Set(ByVal value As OleDbType)
                intOleDbType = value
            End Set
        End Property
        Public Property Size() As Integer
            Get
                Return intSize
            End Get
            Set(ByVal value As Integer)
                intSize = value
            End Set
        End Property
        Public Property Value() As Object
            Get
                Return objValue
            End Get
            Set(ByVal value As Object)
                objValue = value
            End Set
        End Property
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)
    End Class

    Public Class OleDbCommand
        Private objConnection As OleDbConnection
        Private strCommandText As String = ""
        Private ltParameters As New OleDbParameterCollection

        Public Property Connection() As OleDbConnection
            Get
                Return objConnection
            End Get
            Set(ByVal value As OleDbConnection)
                objConnection = value
            End Set
        End Property
        Public Property CommandText() As String
            Get
                Return strCommandText
            End Get
            Set(ByVal value As String)
                strCommandText = value
            End Set
        End Property
        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return ltParameters
            End Get
        End Property

        ''' <summary>
        ''' The SQLite command for "EXECUTE spName": the saved query's text, with the parameters
        ''' ?1, ?2 ... being the parameters in the order they were added. A Nothing value is NULL.
        ''' </summary>
        Private Function PrepareSavedQuery() As SqliteCommand
            ' Any command text other than EXECUTE followed by a saved query name is refused here,
            ' while the real OleDbCommand also passes ordinary SQL text on to the provider.
            If Not strCommandText.StartsWith("EXECUTE ", StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("Command text '" & strCommandText & "' is not a saved query.")
            End If
            Dim objLookup As New SqliteCommand("SELECT SQL FROM SavedQueries WHERE Name = ?", objConnection.Connection)
            objLookup.Parameters.Add(New SqliteParameter(DbType.String, CObj(strCommandText.Substring(8).Trim())))
            Dim strSql As Object = objLookup.ExecuteScalar()
            If strSql Is Nothing Then
                Throw New InvalidOperationException("The saved query '" & strCommandText.Substring(8).Trim() & "' was not found.")
            End If
            ' Each ?N of the saved query becomes a plain ? bound to the caller's N-th parameter.
            Dim objCommand As New SqliteCommand(Text.RegularExpressions.Regex.Replace(CStr(strSql), "\?\d+", "?"), objConnection.Connection)
            For Each objMatch As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(CStr(strSql), "\?(\d+)")
                Dim objValue As Object = ltParameters(CInt(objMatch.Groups(1).Value) - 1).Value
                If objValue Is Nothing Then objValue = DBNull.Value
                ' The parameter's OleDbType and Size are never read when binding, unlike
                ' System.Data.OleDb, which uses the type and size to describe the value to the
                ' provider.
                Dim objParameter As New SqliteParameter()
                objParameter.Value = objValue
                objCommand.Parameters.Add(objParameter)
            Next
            Return objCommand
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return PrepareSavedQuery().ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(PrepareSavedQuery().ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private objReader As SqliteDataReader

        Friend Sub New(ByVal objSqliteReader As SqliteDataReader)
            objReader = objSqliteReader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return objReader.HasRows
            End Get
        End Property
        Public ReadOnly Property FieldCount() As Integer
            Get
                Return objReader.FieldCount
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return objReader(strName)
            End Get
        End Property

        Public Function Read() As Boolean
            Return objReader.Read()
        End Function

        Public Sub Close()
            objReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private objAdapter As SqliteDataAdapter

        Public Sub New(ByVal strSelect As String, ByVal objConnection As OleDbConnection)
            objAdapter = New SqliteDataAdapter(strSelect, objConnection.Connection)
        End Sub

        Friend ReadOnly Property Adapter() As SqliteDataAdapter
            Get
                Return objAdapter
            End Get
        End Property

        Public Function Fill(ByVal dsDataSet As DataSet, ByVal strTable As String) As Integer
            Return objAdapter.Fill(dsDataSet, strTable)
        End Function

        ''' <summary>
        ''' Writes the table's added, changed and deleted rows back, keyed on their ID.
        ''' </summary>
        Public Function Update(ByVal dsDataSet As DataSet, ByVal strTable As String) As Integer
            Return objAdapter.Update(dsDataSet, strTable)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private objBuilder As SqliteCommandBuilder

        Public Sub New(ByVal objAdapter As OleDbDataAdapter)
            objBuilder = New SqliteCommandBuilder(objAdapter.Adapter)
        End Sub
    End Class

End Namespace
