Imports System.Reflection
Imports System.ServiceProcess
Imports System.Threading

''' <summary>
''' The monitoring service: the disk report, the scheduled check and the start from
''' Start Service.bat, with settings saved as the window saves them and WMI data in WMI.xml.
''' </summary>
Public Class MonitoringServiceTests

    Private Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(HardDiskMonitoringService.clsSettings).Assembly.Location)

    ''' <summary>The service object, bound late: the stand-in ServiceController shares ServiceBase's namespace.</summary>
    Private Shared Function NewService() As Object
        Return Activator.CreateInstance(GetType(HardDiskMonitoringService.clsSettings).Assembly.GetType("HardDiskMonitoringService.Service1"))
    End Function

    ''' <summary>SMART attribute entries as the driver lays them out: id, flags or threshold, value, worst.</summary>
    Private Shared Function SmartBytes(ByVal ParamArray entries As Integer()()) As Byte()
        ' Data(361) holds 362 bytes. Entry k fills offsets 2, 3, 5 and 6 plus 12 times k, so the
        ' second entry lands at 14, 15, 17 and 18, and the thirtieth ends at 354, the last entry
        ' that fits.
        Dim data(361) As Byte
        For k As Integer = 0 To entries.Length - 1
            data(2 + k * 12) = entries(k)(0)
            data(3 + k * 12) = entries(k)(1)
            data(5 + k * 12) = entries(k)(2)
            data(6 + k * 12) = entries(k)(3)
        Next
        Return data
    End Function

    ''' <summary>
    ''' The stub's ToDateTime reads the first 21 characters as the stamp and +000 as zero minutes,
    ''' so this round-trips to the same instant in local time.
    ''' </summary>
    Private Shared Function DmtfTime(ByVal time As Date) As String
        Return time.ToUniversalTime().ToString("yyyyMMddHHmmss.ffffff") & "+000"
    End Function

    ''' <summary>
    ''' Two disks, each with its own SMART and threshold instances, a third with none, and six
    ''' event-log entries of which three match the service's query and are newer than the cutoff of
    ''' yesterday 03:05:00.
    ''' </summary>
    Private Shared Sub WriteWmiData()
        Dim wmi As New DataSet("WMI")
        Dim disks As DataTable = wmi.Tables.Add("Win32_DiskDrive")
        disks.Columns.Add("Caption")
        disks.Columns.Add("PNPDeviceID")
        disks.Rows.Add("First Disk", "IDE\DISK1")
        disks.Rows.Add("Second Disk", "IDE\DISK2")
        disks.Rows.Add("Removable Disk", "USBSTOR\DISK3")
        Dim smart As DataTable = wmi.Tables.Add("MSStorageDriver_ATAPISmartData")
        smart.Columns.Add("InstanceName")
        ' Only VendorSpecific carries attributes. Each InstanceName is a disk's PNPDeviceID with
        ' _0 appended, and the removable disk gets no row.
        For Each column As String In {"Reserved", "VendorSpecific", "VendorSpecific4"}
            smart.Columns.Add(column, GetType(Byte()))
        Next
        ' Start_Reallocation_Sector_Count 100 against 95 is Warning, Temperature 100 against 20 is
        ' Normal, Current_Pending_Sector_Count 20 against 30 is Dangerous.
        smart.Rows.Add("IDE\DISK1_0", New Byte(0) {}, SmartBytes({5, 0, 100, 100}, {194, 0, 100, 90}, {197, 0, 20, 15}), New Byte(0) {})
        ' Power_On_Hours_Count 100 against 92 is Warning; the first disk's threshold there is 95.
        smart.Rows.Add("IDE\DISK2_0", New Byte(0) {}, SmartBytes({9, 0, 100, 99}), New Byte(0) {})
        ' Threshold rows have no instance name, so only their order pairs them with the SMART
        ' rows.
        Dim thresholds As DataTable = wmi.Tables.Add("MSStorageDriver_FailurePredictThresholds")
        thresholds.Columns.Add("VendorSpecific", GetType(Byte()))
        thresholds.Rows.Add(SmartBytes({5, 95, 0, 0}, {194, 20, 0, 0}, {197, 30, 0, 0}))
        thresholds.Rows.Add(SmartBytes({9, 92, 0, 0}))
        Dim events As DataTable = wmi.Tables.Add("Win32_NTLogEvent")
        For Each column As String In {"SourceName", "Type", "TimeGenerated", "CategoryString", "User", "Message", "EventCode"}
            events.Columns.Add(column)
        Next
        events.Rows.Add("Disk", "Error", DmtfTime(Date.Now.AddHours(-1)), "", "", "Bad block on Harddisk0", "7")
        ' This entry is thirty seconds after the cutoff of yesterday 03:05:00 that SaveSettings
        ' stores, inside the same minute, and the report must include it.
        events.Rows.Add("Disk", "Warning", DmtfTime(Date.Today.AddDays(-1).AddHours(3).AddMinutes(5).AddSeconds(30)), "", "", "Late in the cutoff minute", "51")
        events.Rows.Add("Ntfs", "Warning", DmtfTime(Date.Now.AddHours(-2)), "None", "SYSTEM", "Volume is dirty", "55")
        ' This entry is three days old, so before the cutoff. The count of three expected below
        ' also leaves out the MySql and Print rows.
        events.Rows.Add("Disk", "Error", DmtfTime(Date.Now.AddDays(-3)), "", "", "Old timeout", "11")
        events.Rows.Add("MySql", "Information", DmtfTime(Date.Now.AddHours(-1)), "", "", "Server started", "100")
        events.Rows.Add("Print", "Error", DmtfTime(Date.Now.AddHours(-1)), "", "", "Printer jammed", "20")
        ' WriteSchema keeps the column types. Without it ReadXml would infer strings, and the byte
        ' arrays would come back as text.
        wmi.WriteXml(Path.Combine(Folder, "WMI.xml"), XmlWriteMode.WriteSchema)
    End Sub

    <Fact>
    Public Sub ReportMailsMissingDrivesLowSpaceSmartWarningsAndNewEvents()
        WriteWmiData()
        Using server As New SmtpSink()
            SettingsWindowTests.SaveSettings("--Q:", "100 %")
            ' Two mails are expected, the missing-drive notice first and the report second. This
            ' needs no drive Q: on the machine.
            Assert.True(NewService().drives())

            Assert.Equal(2, server.Messages.Count)
            Assert.Contains("Could not find Drive Q:", server.Messages(0))
            Dim report As String = server.Messages(1)
            Assert.Contains("testserver  Drive has less than 100 % free space", report)
            Assert.Contains("SMART Information for Disk : First Disk", report)
            ' The cell after the attribute name must hold the threshold, 95, not the value 100.
            Assert.Contains(">Start_Reallocation_Sector_Count</Font></TD><TD><Font face=""tahoma"" size=""1.5"">95</Font>", report)
            Assert.Contains(">Current_Pending_Sector_Count<", report)
            Assert.DoesNotContain(">Temperature<", report)
            Assert.Contains("SMART Information for Disk : Second Disk", report)
            Assert.Contains(">Power_On_Hours_Count</Font></TD><TD><Font face=""tahoma"" size=""1.5"">92</Font>", report)
            Assert.DoesNotContain("SMART Information for Disk : Removable Disk", report)
            Assert.Contains("(3 Disk Events)", report)
            Assert.Contains("Late in the cutoff minute", report)
            Assert.Contains("Bad block on Harddisk0", report)
            Assert.Contains("Volume is dirty", report)
            Assert.DoesNotContain("Old timeout", report)
            Assert.DoesNotContain("Server started", report)
            ' The run must move EventLogDate from the yesterday 03:05:00 that SaveSettings wrote
            ' to a time within the last minute.
            Dim cutoff As New DataSet()
            cutoff.ReadXml(Path.Combine(Folder, "EventLogEmail.xml"))
            Assert.InRange(CDate(cutoff.Tables(0).Rows(0)("EventLogDate")), Date.Now.AddMinutes(-1), Date.Now)

            ' With the threshold below the drive's free share, the report has no low-space line.
            SettingsWindowTests.SaveSettings("-", "0 %")
            ' SaveSettings resets the event cutoff too. The service still sends a third message
            ' here, whereas the Settings program's drives sends none for the same settings.
            Assert.True(NewService().drives())
            Assert.Equal(3, server.Messages.Count)
            Assert.DoesNotContain("free space", server.Messages(2))
        End Using
    End Sub

    <Fact>
    Public Sub ScheduledCheckSendsTheReportOnlyWhenTheDailySlotIsDueOrAMonthWasMissed()
        ' Without WMI.xml the stub gives an empty collection for every class but
        ' Win32_LogicalDisk.
        File.Delete(Path.Combine(Folder, "WMI.xml"))
        Using server As New SmtpSink()
            Dim service As Object = NewService()
            ' The handler is invoked by reflection with a null sender and null arguments. A
            ' renamed handler makes GetMethod return Nothing and Invoke throw
            ' NullReferenceException.
            Dim check As MethodInfo = service.GetType().GetMethod("Timer3_Elapsed", BindingFlags.NonPublic Or BindingFlags.Instance)
            SettingsWindowTests.SaveSettings("-", "100 %", lastRun:=Date.Now.AddHours(-2).ToString())
            check.Invoke(service, {Nothing, Nothing})
            Assert.Empty(server.Messages)

            SettingsWindowTests.SaveSettings("-", "100 %", lastRun:=Date.Now.AddHours(-30).ToString())
            check.Invoke(service, {Nothing, Nothing})
            Assert.Single(server.Messages)
            ' VB drops a midnight time when it turns a Date into text, so the expected LastRun is
            ' today's date plus the slot time 03:05, not the time of the check.
            Assert.Contains("<LastRun>" & Date.Today & " 03:05</LastRun>", File.ReadAllText(Path.Combine(Folder, "LastRun.xml")))

            ' A monthly day missed for months records this month's day, as a date CDate reads back.
            SettingsWindowTests.SaveSettings("-", "100 %", lastRun:=Date.Now.AddMonths(-3).ToString(), schedule:="monthly", day:=If(Date.Today.Day = 31, "30", "31"))
            check.Invoke(service, {Nothing, Nothing})
            Assert.Equal(2, server.Messages.Count)
            Dim lastRun As New DataSet()
            lastRun.ReadXml(Path.Combine(Folder, "LastRun.xml"))
            Assert.Equal(Date.Today.Month, CDate(lastRun.Tables(0).Rows(0)("LastRun")).Month)
        End Using
    End Sub

    <Fact>
    Public Sub StartServiceBatRunsTheServiceUntilItsProcessEnds()
        ' The stub turns this name into PS-Disk_Monitoring_Utility.lock in the temp folder, spaces
        ' becoming underscores, which is the path built by hand below. A leftover lock holding a
        ' live id fails this check.
        Dim controller As New ServiceController("PS-Disk Monitoring Utility")
        Assert.Equal(ServiceControllerStatus.Stopped, controller.Status)

        ' WaitForExit waits only for the batch file. The service outlives it, so its status is
        ' polled.
        Process.Start(New ProcessStartInfo(Path.Combine(Folder, "Start Service.bat")) With {.UseShellExecute = False}).WaitForExit()
        Assert.True(WaitFor(Function() controller.Status = ServiceControllerStatus.Running))

        Dim lockFile As String = Path.Combine(Path.GetTempPath(), "PS-Disk_Monitoring_Utility.lock")
        Dim id As String = File.ReadAllText(lockFile).Trim()
        ' /proc/id/cmdline exists only on Linux. Reading it confirms that the id in the lock file
        ' belongs to the mono-service process.
        Assert.Contains("mono-service", File.ReadAllText("/proc/" & id & "/cmdline"))
        ' kill without a signal option sends SIGTERM.
        Process.Start("kill", id).WaitForExit()
        Assert.True(WaitFor(Function() controller.Status = ServiceControllerStatus.Stopped))
        ' A kill before mono-service has set its handlers leaves the lock file, which stops the next start.
        File.Delete(lockFile)
    End Sub

    ''' <summary>
    ''' The condition gets up to 100 tries with a 100 ms sleep after each failure: about ten seconds
    ''' at most, and no wait when it already holds.
    ''' </summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        For attempt As Integer = 1 To 100
            If condition() Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function
End Class
