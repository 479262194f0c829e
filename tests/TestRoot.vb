Imports System.IO

''' <summary>
''' A fresh program root for one test: Database\ with the shipped schema and an empty database file,
''' and the log under it. Answers the message boxes the code shows, keeping their texts.
''' </summary>
Friend Class TestRoot
    Implements IDisposable

    Private strPath As String
    Private WithEvents tmrAnswer As New System.Windows.Forms.Timer
    Private ltMessages As New List(Of String)
    Private intAnswer As DialogResult = DialogResult.OK

    Public Sub New()
        strPath = Path.Combine(Path.GetTempPath(), "norbeRen-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(strPath, "Database"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "iBellPlusDB.sql"), _
            Path.Combine(strPath, "Database", "iBellPlusDB.sql"))
        File.WriteAllBytes(Path.Combine(strPath, "Database", "iBellPlusDB.mdb"), New Byte() {})
        mdl_Globals.objMessage = New clsSchedulerMessage(strPath)
        tmrAnswer.Interval = 100
        tmrAnswer.Start()
    End Sub

    Public ReadOnly Property Root() As String
        Get
            Return strPath
        End Get
    End Property

    ''' <summary>
    ''' Texts of the message boxes answered so far.
    ''' </summary>
    Public ReadOnly Property Messages() As List(Of String)
        Get
            Return ltMessages
        End Get
    End Property

    ''' <summary>
    ''' The button pressed on the message boxes that come next (OK by default).
    ''' </summary>
    Public WriteOnly Property Answer() As DialogResult
        Set(ByVal value As DialogResult)
            intAnswer = value
        End Set
    End Property

    ''' <summary>
    ''' A data source on this root with its DataSet loaded.
    ''' </summary>
    Public Function OpenData() As clsDataSource
        Dim objData As New clsDataSource(strPath)
        Assert.True(objData.BuildDataSource(), String.Join(vbCrLf, ltMessages))
        Return objData
    End Function

    ''' <summary>
    ''' Runs a statement of the test's own against the database file, e.g. to record a licensee.
    ''' </summary>
    Public Sub Execute(ByVal strSql As String)
        Using objConnection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(strPath, "Database", "iBellPlusDB.mdb"))
            objConnection.Open()
            Using objCommand As New Mono.Data.Sqlite.SqliteCommand(strSql, objConnection)
                objCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnswer.Tick
        For Each frmOpen As Form In Application.OpenForms
            If frmOpen.GetType().Name = "MessageBoxForm" AndAlso frmOpen.Visible Then
                Dim fldText = frmOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ltMessages.Add(CStr(fldText.GetValue(frmOpen)))
                frmOpen.DialogResult = intAnswer
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Stop()
        Try
            Directory.Delete(strPath, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
