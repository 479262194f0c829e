' Shows messages and appends them, each stamped with the current time, to a monthly text log under
' a root folder. The root, file name and error text are Shared, so constructing one instance with
' the root path sets them for every instance. Before that constructor runs, the file name is empty
' and creating the file fails. Each write first calls CheckAndCreateLogFile, which creates the
' folder and the file when they are missing.
Imports System.IO

Public Class clsSchedulerMessage
    Private Shared str_iBellRootPath As String
    Private Shared strBellSchedulerLogFile As String = ""
    Private Shared objWriter As StreamWriter
    Private Shared strErrorMessage As String

    Public Sub New()

    End Sub


    Public Sub New(ByVal strRootPath As String)

        str_iBellRootPath = strRootPath
        ' The month is fixed when this constructor runs, so a process running past month end keeps
        ' writing to the earlier file.
        strBellSchedulerLogFile = str_iBellRootPath & "\Log Files\Scheduler Plus Log\SchedulerPlusLog-" & Today.Month & "-" & Today.Year & ".txt"
        strErrorMessage = " Error: Checking and Creating Log file failed." & vbCrLf & "Please ask your administrator to check the " & str_iBellRootPath & " \ " & "Log Files\Scheduler Plus Log folder."

        If Not CheckAndCreateLogFile() Then
            MsgBox("clsSchedulerMessage() " & strErrorMessage)
        End If

    End Sub

    Public Sub DisplayAndLog(ByVal strMessage As String)
        ' The message is shown before logging, so it appears even when the log cannot be written.
        MsgBox(strMessage)

        Try
            If CheckAndCreateLogFile() Then
                TraceLog(strMessage)
            Else
                MsgBox("DisplayAndLog() " & strErrorMessage)
            End If
        Catch ex As Exception
            MsgBox("TraceLog() Exception: " & ex.Message)
        End Try
    End Sub

    Public Sub TraceLog(ByVal strMessage As String)
        Try

            If CheckAndCreateLogFile() Then
                ' The file opens in append mode and the Using block closes it after each line.
                Using ObjStreamWriter As New StreamWriter(strBellSchedulerLogFile, True)
                    ObjStreamWriter.WriteLine(strMessage & " - " & Now.ToString)

                End Using
            Else
                MsgBox("TraceLog() " & strErrorMessage)
            End If
        Catch ex As Exception
            MsgBox("TraceLog() Exception: " & ex.Message)
        End Try

    End Sub

    Public Function CheckAndCreateLogFile() As Boolean
        Dim blnRet As Boolean = False
        Try
            If Not Directory.Exists(str_iBellRootPath & "\Log Files\Scheduler Plus Log") Then
                Directory.CreateDirectory(str_iBellRootPath & "\Log Files\Scheduler Plus Log")

                objWriter = File.CreateText(strBellSchedulerLogFile)
                objWriter.Close()

            ElseIf Not File.Exists(strBellSchedulerLogFile) Then
                objWriter = File.CreateText(strBellSchedulerLogFile)
                objWriter.Close()
            End If
            blnRet = True
        Catch ex As Exception
            MsgBox("CheckAndCreateLogFile() Exception: " & ex.Message)
            Return blnRet
        End Try
        Return blnRet
    End Function

End Class
