Imports System.IO

''' <summary>
''' A fresh program root for one test: Database\ with the shipped schema and an empty database file,
''' and the log under it. Answers the message boxes the code shows, keeping their texts, and hands
''' any other modal dialog to DialogHandler (which by default cancels it).
''' </summary>
Friend Class TestRoot
    Implements IDisposable

    Private strPath As String
    Private blnOwnFolder As Boolean
    Private objDialogHandler As Action(Of Form) = Sub(frmDialog) frmDialog.DialogResult = DialogResult.Cancel
    Private WithEvents tmrAnswer As New System.Windows.Forms.Timer
    Private ltMessages As New List(Of String)
    Private intAnswer As DialogResult = DialogResult.OK

    ''' <summary>
    ''' A new temporary root, or, for the program's own start-up, its folder with a new database.
    ''' </summary>
    Public Sub New(Optional ByVal blnProgramFolder As Boolean = False)
        blnOwnFolder = Not blnProgramFolder
        strPath = IO.Path.GetDirectoryName(GetType(norbeRen).Assembly.Location)
        If blnOwnFolder Then
            strPath = Path.Combine(Path.GetTempPath(), "norbeRen-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(strPath, "Database"))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "iBellPlusDB.sql"), _
                Path.Combine(strPath, "Database", "iBellPlusDB.sql"))
        End If
        File.WriteAllBytes(Path.Combine(strPath, "Database", "iBellPlusDB.mdb"), New Byte() {})
        ' Records this machine's first start, so no first-run dialog waits for an answer.
        Dim objLicence As New iBell_Plus_Lib.LicenseAndActivationInfo(strPath, True)
        objLicence.GetInitialCode()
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
    ''' What is done with a modal dialog other than a message box.
    ''' </summary>
    Public WriteOnly Property DialogHandler() As Action(Of Form)
        Set(ByVal value As Action(Of Form))
            objDialogHandler = value
        End Set
    End Property

    ''' <summary>
    ''' Modal dialogs are handled by these steps in turn, one on each tick; once they are all done,
    ''' the next dialog is cancelled.
    ''' </summary>
    Public Sub DialogSteps(ByVal ParamArray aSteps() As Action(Of Form))
        Dim intStep As Integer = 0
        objDialogHandler = Sub(frmDialog)
                               intStep += 1
                               If intStep <= aSteps.Length Then
                                   aSteps(intStep - 1)(frmDialog)
                               Else
                                   frmDialog.DialogResult = DialogResult.Cancel
                               End If
                           End Sub
    End Sub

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
        Dim frmModal As Form = Nothing
        For Each frmOpen As Form In Application.OpenForms
            If frmOpen.GetType().Name = "MessageBoxForm" AndAlso frmOpen.Visible Then
                Dim fldText = frmOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ltMessages.Add(CStr(fldText.GetValue(frmOpen)))
                frmOpen.DialogResult = intAnswer
                Return
            ElseIf frmOpen.Modal AndAlso frmOpen.Visible Then
                frmModal = frmOpen
            End If
        Next
        ' Posted, not called: a dialog the handler opens must not hold up this timer's ticks.
        If frmModal IsNot Nothing Then frmModal.BeginInvoke(objDialogHandler, frmModal)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Stop()
        Try
            If blnOwnFolder Then
                Directory.Delete(strPath, True)
            Else
                File.Delete(Path.Combine(strPath, "Database", "iBellPlusDB.mdb"))
            End If
        Catch ex As IOException
        End Try
    End Sub
End Class
