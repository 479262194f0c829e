<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main form's start-up, from its Load, on a database in the program's folder.
''' </summary>
Public Class StartupTests

    Private Function ControlText(ByVal frmMain As Form, ByVal strName As String) As String
        Return frmMain.Controls.Find(strName, True)(0).Text
    End Function

    <Fact>
    Public Sub WithoutALicenseeTheProgramClosesWithTheLicenceMessage()
        Using objRoot As New TestRoot(True)
            Dim frmMain As New norbeRen
            frmMain.Show()
            Application.DoEvents()

            Assert.Contains("License Statement is invalid. The application is closing.", objRoot.Messages)
            Assert.True(frmMain.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub WithALicenseeItOpensOnTodaysTimetableWithTheTabsFilled()
        Using objRoot As New TestRoot(True)
            objRoot.OpenData()
            objRoot.Execute("INSERT INTO SchoolInfo (School_Name, Office_Email, MOE_No) VALUES ('Kowhai School', 'office@kowhai.school.nz', 1234)")
            Dim frmMain As New norbeRen
            frmMain.Show()
            Application.DoEvents()

            Assert.Empty(objRoot.Messages)
            Assert.Equal("Licensed to: Kowhai School", ControlText(frmMain, "lblLicenseStatement"))
            Assert.Equal(Today.ToString("D"), ControlText(frmMain, "txtboxDay"))
            Assert.Equal(Today.Year & " school year is undefined.", ControlText(frmMain, "txtboxTerm"))
            Assert.Equal("Year " & Today.Year, ControlText(frmMain, "rdbtnThisYear"))
            Assert.Equal("Electric Bell", ControlText(frmMain, "txtBoxBellDeviceType"))
            Assert.Equal(3, DirectCast(frmMain.Controls.Find("lstboxAlarmAndAllClearNames", True)(0), ListBox).Items.Count)
            frmMain.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheLoginRefusesAWrongPasswordAndTheProgramCloses()
        Using objRoot As New TestRoot(True)
            objRoot.OpenData()
            objRoot.Execute("INSERT INTO SchoolInfo (School_Name, Office_Email, MOE_No) VALUES ('Kowhai School', 'office@kowhai.school.nz', 1234)")
            objRoot.Execute("UPDATE SystemInfo SET Verifying_User = 1")
            objRoot.DialogHandler = Sub(frmLogin)
                                        frmLogin.Controls.Find("txtboxUsername", True)(0).Text = "administrator"
                                        frmLogin.Controls.Find("txtboxPassword", True)(0).Text = "wrong"
                                        DirectCast(frmLogin.Controls.Find("btnLogin", True)(0), Button).PerformClick()
                                    End Sub
            Dim frmMain As New norbeRen
            frmMain.Show()
            Application.DoEvents()

            Assert.Equal("Invalid username or password.", objRoot.Messages(0))
            Assert.Contains("The user was not verified. The application is closing.", objRoot.Messages)
            Assert.True(frmMain.IsDisposed)
        End Using
    End Sub

End Class
