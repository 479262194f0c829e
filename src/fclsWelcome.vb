''' <summary>
''' Shows a welcome form whose root folder, set by the constructor, locates the manual PDF under a
''' fixed subfolder. The manual button closes the form only when OpenUserManual returns True. A
''' missing folder, a missing file or an exception shows a message and leaves the form open.
''' </summary>
Public Class fclsWelcome
    ''' <summary>
    ''' Set once in the constructor; while it is empty, the manual path starts with a backslash.
    ''' </summary>
    Private str_iBellRoot As String = ""

    ' Display Welcome screen.
    ' Required Parameter:
    '   strRoot = iBell_Root location with subdirectories: Timeclock, Setup, Musics, Logos, Messages, etc...
    Public Sub New(ByVal strRoot As String)
        InitializeComponent()
        str_iBellRoot = strRoot
    End Sub

    ' Open User Manual if button clicked
    Private Sub btnOpenUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenUserManual.Click
        If OpenUserManual() = True Then Me.Close()
    End Sub


    ' Open Setup & User Manual
    Private Function OpenUserManual() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim strSetupManualPath As String = str_iBellRoot & "\Setup and User Manual"
            If System.IO.Directory.Exists(strSetupManualPath) Then
                If System.IO.File.Exists(strSetupManualPath & "\drameLio Plus User Manual.pdf") Then
                    OpenWithDesktop(strSetupManualPath & "\drameLio Plus User Manual.pdf")
                    ' Set only after OpenWithDesktop returns, so if that call throws, the catch
                    ' returns False.
                    bReturn = True
                Else
                    ' A missing file shows a plain message box, while a missing folder or an
                    ' exception goes through objMessage.DisplayAndLog.
                    MessageBox.Show("The User Manual file was not found in " & strSetupManualPath, "Open iBell User Manual", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                objMessage.DisplayAndLog("OpenUserManual() Error: could not find User Manual folder: " & strSetupManualPath & vbNewLine & "Please make sure the User Manual folder is deployed properly.")
                Return bReturn
            End If
        Catch ex As Exception
            objMessage.DisplayAndLog("* btnOpenManual_Click() Exception Error: " & ex.Message)
            Return bReturn
        End Try
        Return bReturn
    End Function

    ' Close button clicked.
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub fclsWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
