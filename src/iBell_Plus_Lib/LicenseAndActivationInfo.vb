Imports Microsoft.Win32
Imports System.Net.NetworkInformation

Namespace Global.iBell_Plus_Lib

    ''' <summary>
    ''' Licence of this installation. The first start on the machine and the trial or lease start
    ''' date are recorded in the registry; the licensee is the school recorded in the database.
    ''' No activation key is derived here, so none is accepted.
    ''' </summary>
    Public Class LicenseAndActivationInfo
        Private Const cstrRegistryKey As String = "Software\norbeRen"
        Private strRootPath As String
        Private blnFirstTimeRun As Boolean

        Public Sub New(ByVal strRoot As String, ByVal blnPlus As Boolean)
            strRootPath = strRoot
        End Sub

        ''' <summary>
        ''' Reads the record of the first start on this machine, and records this start when there
        ''' is none.
        ''' </summary>
        Public Sub GetInitialCode()
            Dim objKey As RegistryKey = Registry.CurrentUser.CreateSubKey(cstrRegistryKey)
            blnFirstTimeRun = objKey.GetValue("FirstRun") Is Nothing
            If blnFirstTimeRun Then
                objKey.SetValue("FirstRun", Today.ToString("yyyy-MM-dd"))
            End If
            objKey.Close()
        End Sub

        ''' <summary>
        ''' True when GetInitialCode found no earlier start on this machine.
        ''' </summary>
        Public Function IsFirstTimeRun() As Boolean
            Return blnFirstTimeRun
        End Function

        ''' <summary>
        ''' Records today as the trial start date, in the registry and in the database.
        ''' </summary>
        Public Function AddTrialorDataInRegAndDB() As Boolean
            Dim strStartDate As String = Today.ToString("yyyy-MM-dd")
            Dim objData As New Global.norbeRen.clsDataSource(strRootPath)
            Registry.CurrentUser.CreateSubKey(cstrRegistryKey).SetValue("StartDate", strStartDate)
            Return objData.CheckDatabase() AndAlso objData.SaveStartDateInDB(strStartDate)
        End Function

        ''' <summary>
        ''' Records today as the lease start date unless one is recorded already.
        ''' </summary>
        Public Function ResetLeaseStartDateInDbIfRequired() As Boolean
            If Not Registry.CurrentUser.CreateSubKey(cstrRegistryKey).GetValue("StartDate") Is Nothing Then
                Return True
            End If
            Return AddTrialorDataInRegAndDB()
        End Function

        Public Function AddLeaseOrPurchaseIndicatorInReg() As Boolean
            Registry.CurrentUser.CreateSubKey(cstrRegistryKey).SetValue("Lease", "True")
            Return True
        End Function

        ''' <summary>
        ''' Days left of the longest trial or lease period, counted from the recorded start date.
        ''' </summary>
        Public Function TrialOrLeaseRemainingDays() As Integer
            Dim strStartDate As String = Registry.CurrentUser.CreateSubKey(cstrRegistryKey).GetValue("StartDate", "")
            If String.IsNullOrEmpty(strStartDate) Then
                Return 0
            End If
            Return Global.norbeRen.mdl_Globals.gcintMaxDaysOfTrial - CInt(DateDiff(DateInterval.Day, Date.ParseExact(strStartDate, "yyyy-MM-dd", Nothing), Today))
        End Function

        ''' <summary>
        ''' The reminder is due once no more than the shortest trial period is left.
        ''' </summary>
        Public Function TimeIsUpForTrialOrLeaseExpiryReminder() As Boolean
            Return TrialOrLeaseRemainingDays() <= Global.norbeRen.mdl_Globals.gcintMinDaysOfTrial
        End Function

        ''' <summary>
        ''' The licensee: the school name recorded in the database, "" when there is none.
        ''' </summary>
        Public Function GetLicenseStatement() As String
            Dim objData As New Global.norbeRen.clsDataSource(strRootPath)
            If Not objData.BuildDataSource() Then
                Return ""
            End If
            Return objData.GetSchoolInfoData().SchoolName
        End Function

        ''' <summary>
        ''' Nothing derives an activation key, so no key is valid.
        ''' </summary>
        Public Function ValidateActivationKey(ByVal strKey As String, ByVal blnPlus As Boolean) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Identifiers of this machine, read from its network adapters.
    ''' </summary>
    Public Class HardwareInfo

        ''' <summary>
        ''' The MAC address of the first network adapter that has one, "" when none has.
        ''' </summary>
        Public Function GetSerialNumber() As String
            For Each objAdapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim strAddress As String = objAdapter.GetPhysicalAddress().ToString()
                If objAdapter.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso strAddress.Trim("0"c) <> "" Then
                    Return strAddress
                End If
            Next
            Return ""
        End Function

        ''' <summary>
        ''' The processor identifier Windows reports, joined to the MAC address.
        ''' </summary>
        Public Function GetAndConvertProcessorIdAndMACAddress() As String
            Return Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER") & "-" & GetSerialNumber()
        End Function

        ''' <summary>
        ''' The MAC addresses of every network adapter, joined by "-".
        ''' </summary>
        Public Function GetAndConvertIDs() As String
            Dim ltAddresses As New List(Of String)
            For Each objAdapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                ltAddresses.Add(objAdapter.GetPhysicalAddress().ToString())
            Next
            Return String.Join("-", ltAddresses.ToArray())
        End Function
    End Class

End Namespace
