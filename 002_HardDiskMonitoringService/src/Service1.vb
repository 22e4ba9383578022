''' <summary>
''' Runs as a Windows service that checks disk health on an hourly timer and emails HTML alerts.
''' Each timer tick reads the schedule settings and decides whether a daily, weekly or monthly
''' report is due. A due report records the slot in the last-run setting and then calls drives().
''' drives() alerts on configured drives that are absent, collects drives whose free-space
''' percentage is at or below the configured limit, and appends SMART rows from GetSmartInfo.
''' GetSmartInfo walks the physical disks listed by GetPnpID and leaves its HTML in a shared field
''' that drives() reads straight afterwards.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' InitializeComponent creates Timer3 already enabled, so the hourly ticks start when this
    ''' object is constructed, not in OnStart.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Service overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Container components are disposed only on an explicit Dispose; the base class is
        ' disposed even if that throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' As NT services may run several services within the same process, you can
        ' add additional services to the ServicesToRun array.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1()}

        ' Blocks for the life of the process, handing Service1 to the Service Control Manager.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Timer3 = New System.Timers.Timer()
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 3600000
        '
        'Service1
        '
        Me.ServiceName = "Disk Monitoring Utility"
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' WithEvents is what lets Timer3_Elapsed attach through its Handles clause.
    ''' </summary>
    Friend WithEvents Timer3 As System.Timers.Timer
    ''' <summary>
    ''' Cleared at the start of each drives() call and set when at least one checked drive is at or
    ''' below the free-space limit.
    ''' </summary>
    Public bDiskSpaceMessage As Boolean
    ''' <summary>
    ''' Written by GetSmartInfo and read by drives() right after that call, so it holds only the
    ''' latest run's SMART HTML.
    ''' </summary>
    Dim sSmartHtml As String = ""

    ''' <summary>
    ''' Only attribute IDs listed here get a row in the SMART report; [Enum].IsDefined skips any
    ''' other ID.
    ''' </summary>
    Enum AttributeNames
        Raw_Read_Error_Rate = 1
        Throughput_Performance = 2
        Spin_Up_Time = 3
        Start_Stop_Count = 4
        Start_Reallocation_Sector_Count = 5
        Seek_Error_Rate = 7
        Power_On_Hours_Count = 9
        Spin_Retry_Count = 10
        Recalibration_Retries = 11
        Device_Power_Cycle_Count = 12
        Soft_Read_Error_Rate = 13
        Temperature_Difference_from_100 = 190
        Load_Unload_Cycle_Count = 193
        Temperature = 194
        Ecc_On_The_Fly_Count = 195
        Reallocation_Event_Count = 196
        Current_Pending_Sector_Count = 197
        Uncorrectable_Sector_Count = 198
        Ultra_Dma_Crc_Error_Count = 199
        Write_Error_Rate = 200
        Ta_Counter_Increased = 202
        Gsense_Error_Rate = 221
        Power_Off_Retract_Count = 228
        Max_Attributes = 256
    End Enum

    ''' <summary>
    ''' Has no body; scheduling depends only on the timer enabled at construction.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)

    End Sub

    ''' <summary>
    ''' Has no body.
    ''' </summary>
    Protected Overrides Sub OnStop()

    End Sub

    ''' <summary>
    ''' Returns True once the alert mail has been attempted, and False when settings can't be loaded
    ''' or any step throws, which is logged through Error_Handler_File.
    ''' </summary>
    Public Function drives() As Boolean
        Dim sngMyFreeSpace As Double = 0
        Dim sngMySpaceOnDrive As Double = 0
        Dim sPercentSpace As Double
        Dim searcher As System.Management.ManagementObjectSearcher
        Dim queryObj As System.Management.ManagementObject
        ' A new settings object per call, so each run picks up the current settings file through
        ' View().
        Dim oSetting As New clsSettings
        Dim sSubjectMessage As String = ""

        Dim MailMessage As String
        Try
            'Resetting low disk space flag
            bDiskSpaceMessage = False
            ' The WMI query runs only when searcher.Get is enumerated in the loop below.
            searcher = New System.Management.ManagementObjectSearcher("select * from Win32_LogicalDisk")

            If oSetting.View() = True Then
                Dim arrDrives() As String
                ' Configured drives are a dash-separated list, compared as text with the names
                ' built below.
                arrDrives = oSetting.Drivename.Split("-")

                modpublic.ApplicationFlow("Getting drives from Hard Disk")
                Dim j As Integer = 0
                Dim sDrivesList As String = ""
                ' Drives is zero-based, hence the j - 1 index throughout this loop.
                For j = 1 To My.Computer.FileSystem.Drives.Count
                    If My.Computer.FileSystem.Drives(j - 1).DriveType = IO.DriveType.Fixed Or My.Computer.FileSystem.Drives(j - 1).DriveType = IO.DriveType.Removable Then
                        ' Drops the trailing separator, so a root "C:\" becomes "C:" and the list
                        ' reads like "-C:-D:", matching the form Win32_LogicalDisk uses for names.
                        sDrivesList = sDrivesList & "-" & My.Computer.FileSystem.Drives(j - 1).Name.Substring(0, My.Computer.FileSystem.Drives(j - 1).Name.Length - 1)
                    End If
                Next
                For j = 0 To arrDrives.Length - 1
                    modpublic.ApplicationFlow("Checking for Drives")
                    ' Contains is a substring test on the joined list, so "C:" counts as found
                    ' when the list is "-C:-D:".
                    If Not sDrivesList.Contains(arrDrives(j)) Then
                        modpublic.Error_Handler_File("Drive", arrDrives(j) & " drive not found")
                        modpublic.ApplicationFlow("Checking for Drives")
                        Dim oMail As New SendEMail
                        ' Each missing drive gets its own mail, separate from the summary mail
                        ' sent later.
                        If oMail.sendMail(oSetting.Alerttoemail, "PS Disk Alert Utility: " & oSetting.Servername & " Could not find Drive " & arrDrives(j), oSetting.Servername & " Could not find Drive " & arrDrives(j), oSetting.Alerttoemail, oSetting.CC, oSetting.BCC, oSetting.Smtpserver, oSetting.Smtpusername, oSetting.Smtppassword) = True Then
                            modpublic.Error_Handler_File("Send Email", "Email Send successfully")
                        Else
                            modpublic.Error_Handler_File("Send Email", "Error in sending Email")
                        End If
                        oMail = Nothing
                    End If
                Next

                'Query system for logical disk information
                For Each queryObj In searcher.Get
                    'Output the current status

                    For i As Integer = 1 To arrDrives.Length - 1
                        ' The loop counter starts at 1, so element 0 of the split list is never
                        ' compared with WMI drive names here.
                        If arrDrives(i) = queryObj("name") Then
                            ' Drives for which WMI returns no FreeSpace value are only logged and
                            ' never raise the alert.
                            If Not queryObj("FreeSpace") Is Nothing Then
                                modpublic.ApplicationFlow("Calculation for Free Space on Drive " & queryObj("name") & ":")
                                sngMyFreeSpace = queryObj("FreeSpace")

                                modpublic.ApplicationFlow("Free space on Drive " & queryObj("name") & ": - " & sngMyFreeSpace.ToString.Trim)

                                modpublic.ApplicationFlow("Calculation for Size on Drive " & queryObj("name") & ":")

                                sngMySpaceOnDrive = queryObj("size")

                                modpublic.ApplicationFlow("Size of Drive " & queryObj("name") & ":" & sngMySpaceOnDrive.ToString.Trim)

                                ' With FreeSpace 21474836480 and Size 107374182400, this gives 20.
                                Dim dFreePercent As Double = (sngMyFreeSpace * 100) / sngMySpaceOnDrive

                                ' Rounds to two decimals through a text round trip in the current
                                ' culture, so 12.3456 becomes 12.35.
                                sPercentSpace = CDbl(dFreePercent.ToString("0.00"))

                                ' Percent is compared after dropping its last two characters,
                                ' relying on late-bound conversion of that text to Double; if
                                ' Percent were "15 %", the limit is 15 and the 12.35 above is
                                ' reported.
                                If sPercentSpace <= oSetting.Percent.Substring(0, oSetting.Percent.Length - 2) Then

                                    ' Several low drives in one run end up in a single
                                    ' comma-separated subject.
                                    If sSubjectMessage <> "" Then
                                        sSubjectMessage = sSubjectMessage & ","
                                    End If
                                    sSubjectMessage = sSubjectMessage & queryObj("name") & " Drive has less than " & oSetting.Percent & " free space "
                                    ' The body is HTML, so each drive's line is separated with a
                                    ' break tag.
                                    MailMessage = MailMessage & "<br>"
                                    MailMessage = MailMessage & oSetting.Servername & " " & queryObj("name") & " Drive has less than " & oSetting.Percent & " free space "
                                    ' Only this step sets the flag; it stays False when every
                                    ' drive is above the limit.
                                    bDiskSpaceMessage = True
                                End If

                            Else
                                modpublic.ApplicationFlow("Could not find free space for Drive " & queryObj("name") & ":")

                            End If
                        End If
                    Next


                Next

                ' Must come before sSmartHtml is read, since GetSmartInfo rebuilds that field;
                ' when it fails the mail goes out without SMART rows.
                If GetSmartInfo() = True Then
                    If sSmartHtml.Trim <> "" Then
                        MailMessage = MailMessage & sSmartHtml.Trim
                    End If
                End If

                ' Built on every run, so the subject carries only the prefix and server name when
                ' no drive is low.
                sSubjectMessage = "PS Disk Alert Utility: " & oSetting.Servername & " " & sSubjectMessage

                Dim oDiskLogEMail As New SendEMail
                ' sendDiskLogMail is called on every run that reaches here, whether or not any
                ' limit was crossed.
                If oDiskLogEMail.sendDiskLogMail(oSetting.Alerttoemail, sSubjectMessage, MailMessage, oSetting.Alerttoemail, oSetting.CC, oSetting.BCC, oSetting.Smtpserver, oSetting.Smtpusername, oSetting.Smtppassword) = True Then
                    modpublic.Error_Handler_File("Send Email", "Email Send successfully")
                Else
                    modpublic.Error_Handler_File("Send Email", "Error in sending Email")
                End If
                oDiskLogEMail = Nothing
                Return True

            Else
                modpublic.Error_Handler_File("View Settings", "Error in getting data from setting file")
                Return False
            End If

        Catch ex As Exception
            ' Only the exception message is kept; the caller sees False.
            modpublic.Error_Handler_File("Drives Function", ex.Message)
            Return False
        Finally
            ' Clears references in every path, including the early returns above.
            oSetting = Nothing
            searcher = Nothing
            queryObj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs once an hour; each schedule type that is configured is checked in turn, and any of them
    ''' may call drives() on the same tick.
    ''' </summary>
    Private Sub Timer3_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer3.Elapsed
        Dim ts As Integer

        Dim oSetting As New clsSettings

        ' System.Timers.Timer raises Elapsed on a pool thread; disabling it until the Finally
        ' stops a long mail run from overlapping the next tick.
        Timer3.Enabled = False

        Try
            ' A settings read failure is logged and skips every schedule for this tick.
            If oSetting.View() = True Then
                ' An empty DHours turns the daily schedule off.
                If oSetting.DHours <> "" Then
                    'Condition for Daily runs 
                    'If the difference between current time and last time run is 24 hours then sending report on current time
                    'If daily at is other than current run time then also sending report
                    ts = DateDiff(DateInterval.Hour, CDate(oSetting.LastRunTime), DateTime.Now)
                    ' Hours since the last recorded run. A value of exactly 24 means the scheduled
                    ' slot falls in this hour, so the time of day is checked too. Values of 25 or
                    ' more mean a run was missed, and the report goes out at once.
                    If ts >= 24 And ts < 25 Then
                        ' Both sides hold only a time of day, so with a slot of 09:30 a tick at
                        ' 10:05 AM passes and one at 09:10 AM waits for the next hour.
                        Dim sCheckTime As Date = Format(DateTime.Now, "hh:mm tt")
                        ' DHours and DMinutes are joined as "h:m" text and read with CDate.
                        If sCheckTime >= CDate(oSetting.DHours & ":" & oSetting.DMinutes) Then

                            ' Saves today's scheduled slot, not the real run time, so the next
                            ' 24-hour difference is measured from the slot and doesn't drift by
                            ' the tick's offset.
                            oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.DHours & ":" & oSetting.DMinutes)
                            modpublic.ApplicationFlow("Updated Last Run File")
                            drives()
                        End If
                    ElseIf ts >= 25 Then
                        ' A missed slot runs without the time check but still records today's slot
                        ' time.
                        oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.DHours & ":" & oSetting.DMinutes)
                        drives()
                    End If
                End If

                ' An empty WDays turns the weekly schedule off; it is compared with today's full
                ' day name in the current culture.
                If oSetting.WDays <> "" Then
                    'If Setting for Weekly Report is current day or service is restarted then
                    If oSetting.WDays = Microsoft.VisualBasic.Format(Date.Today, "dddd") Then
                        ' 168 is seven days of hours; as in the daily case, 169 or more means the
                        ' slot was missed.
                        ts = DateDiff(DateInterval.Hour, CDate(oSetting.LastRunTime), DateTime.Now)
                        If ts >= 168 And ts < 169 Then
                            Dim sCheckTime As Date = Format(DateTime.Now, "hh:mm tt")
                            ' The same time-of-day comparison as the daily case, using WHours and
                            ' WMinutes.
                            If sCheckTime >= CDate(oSetting.WHours & ":" & oSetting.WMinutes) Then
                                ' Records the slot for the next weekly difference, and shares the
                                ' last-run setting with the other schedules.
                                oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.WHours & ":" & oSetting.WMinutes)
                                drives()
                            End If
                        ElseIf ts >= 169 Then
                            oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.WHours & ":" & oSetting.WMinutes)
                            drives()
                        End If
                    End If
                End If

                ' CInt throws on non-numeric MDays; the Catch below logs it and the timer is
                ' re-enabled.
                If oSetting.MDays <> "" Then
                    'Monthly Report on specific Day of month
                    'If Dates of month on which report is scheduled and current date is same then checks last run date
                    If CInt(oSetting.MDays) = Date.Today.Day Then
                        ' Month differences count calendar month boundaries, so a last run on 31
                        ' January and a tick on 1 February give 1.
                        ts = DateDiff(DateInterval.Month, CDate(oSetting.LastRunTime), DateTime.Now)
                        If ts >= 1 Then
                            ' Both values keep only the time of day, so the difference below
                            ' ignores the dates.
                            Dim sCheckTime As Date = Format(DateTime.Now, "hh:mm tt")
                            Dim sLastRunCheckTime As Date = Format(CDate(oSetting.LastRunTime), "hh:mm tt")
                            ' Since the last run was saved as the slot, a slot of 09:00 and a tick
                            ' at 09:40 give 40, while a tick at 11:00 gives 120.
                            ts = DateDiff(DateInterval.Minute, sLastRunCheckTime, sCheckTime)
                            'making sure that report runs with interval of 1 hour(we are checking different times as timer is running for every hour)
                            If ts >= 0 And ts < 60 Then
                                ' Within the first hour after the slot, the report still waits
                                ' until the clock has reached MHours:MMinutes.
                                If sCheckTime >= CDate(oSetting.MHours & ":" & oSetting.MMinutes) Then
                                    oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.MHours & ":" & oSetting.MMinutes)
                                    drives()
                                End If
                            ElseIf ts > 60 Then
                                ' More than an hour past the slot time of day, the report runs at
                                ' once and the slot is recorded.
                                oSetting.UpdateLastRun(System.DateTime.Today & " " & oSetting.MHours & ":" & oSetting.MMinutes)
                                drives()
                            End If
                        End If
                    Else
                        'checking for month interval
                        ts = DateDiff(DateInterval.Month, CDate(oSetting.LastRunTime), DateTime.Now)

                        ' Off the scheduled day, only two or more calendar months since the last
                        ' run count as a missed report.
                        If ts > 1 Then

                            If DateDiff(DateInterval.Month, CDate(oSetting.LastRunTime), DateTime.Now) >= 2 Then
                                ' This month's day MDays, or its last day in a shorter month, in the
                                ' current culture's short date format, as CDate reads it back.
                                Dim sLastRunDate As String = DateSerial(System.DateTime.Today.Year, System.DateTime.Today.Month, Math.Min(CInt(oSetting.MDays), Date.DaysInMonth(System.DateTime.Today.Year, System.DateTime.Today.Month)))

                                ' Records this month's scheduled date, so the next month counts
                                ' from it and not from today.
                                oSetting.UpdateLastRun(sLastRunDate & " " & oSetting.MHours & ":" & oSetting.MMinutes)
                                drives()
                            End If

                        End If

                    End If
                End If
            Else
                modpublic.Error_Handler_File("View Settings", "Error in getting data from setting file")
            End If

        Catch ex As Exception
            ' The exception's own message isn't logged here, only a fixed text.
            modpublic.Error_Handler_File("Timer Elapsed", "Error in timer Elapsed")
        Finally
            oSetting = Nothing
            ' Runs on every path so the hourly checks resume after errors too.
            Timer3.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per physical disk with its caption and PNP device ID, which GetSmartInfo
    ''' uses to find the disk's SMART data.
    ''' </summary>
    Private Function GetPnpID() As DataTable
        Dim a_WMI_Obj As System.Management.ManagementObject
        Dim oPnpID As System.Management.ManagementObjectSearcher
        Dim row As DataRow
        Try
            Dim dataTab = New DataTable()
            If dataTab.Columns.Count = 0 Then
                dataTab.Columns.Add("Caption")
                dataTab.Columns.Add("PNPID")
            End If
            modpublic.ApplicationFlow("Getting Pnp ID")
            ' Win32_DiskDrive lists physical disks, unlike the logical drives used in drives().
            oPnpID = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_DiskDrive")
            For Each a_WMI_Obj In oPnpID.Get
                row = dataTab.NewRow()
                row("Caption") = a_WMI_Obj("Caption").ToString.Trim
                ' A null Caption or PNPDeviceID makes ToString throw, leading to the Catch below.
                row("PNPID") = a_WMI_Obj("PNPDeviceID").ToString.Trim
                dataTab.Rows.Add(row)
                modpublic.ApplicationFlow("Adding Drive:" & a_WMI_Obj("Caption").ToString.Trim & " - Pnp ID:" & a_WMI_Obj("PNPDeviceID").ToString.Trim & " to datatable")
            Next a_WMI_Obj
            ' On any error the Catch logs the exception and the function returns Nothing.
            ' GetSmartInfo then fails on Rows and returns False.
            Return dataTab
        Catch ex As Exception
            modpublic.Error_Handler_File("GetPnpID", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds sSmartHtml with one table per disk that has Warning or Dangerous attributes; returns
    ''' False on any exception, leaving whatever HTML was built so far.
    ''' </summary>
    Private Function GetSmartInfo() As Boolean
        Dim attributeSearcher As System.Management.ManagementObjectSearcher
        Dim threshSearcher As System.Management.ManagementObjectSearcher

        Dim attributeManagementObject As System.Management.ManagementObject
        Dim threshManagementObject As System.Management.ManagementObject

        Dim arrPnpID As DataTable
        Dim sPnpID As String

        Dim Reserved() As Byte, VendorSpecificAttributes() As Byte, VendorSpecificThresh() As Byte, VendorSpecific4() As Byte
        Dim dValue As Double
        Dim sAttributeIndex As Integer
        Dim Status As String


        Dim sAttributeName As String
        Dim sWorst As Double
        Dim sThresh As Double
        Dim sDataHeader As String
        Dim sHtml As String
        Dim smallsHtml As String
        Dim sDiskHtml As String


        Try
            ' Cleared first so HTML from an earlier run is never mailed again.
            sSmartHtml = ""
            arrPnpID = GetPnpID()
            ' Disks are taken in Win32_DiskDrive order; each one's HTML is appended to the shared
            ' field.
            For i As Integer = 0 To arrPnpID.Rows.Count - 1
                sPnpID = arrPnpID.Rows(i)("PNPID").ToString()
                ' A blank attribute table, kept when no instance matches this disk, reports nothing.
                VendorSpecificAttributes = New Byte(361) {}
                ' Both searchers are recreated and re-queried for every disk.
                attributeSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM MSStorageDriver_ATAPISmartData")
                modpublic.ApplicationFlow("SELECT * FROM MSStorageDriver_ATAPISmartData executes" & attributeSearcher.ToString)
                threshSearcher = New System.Management.ManagementObjectSearcher("root\WMI", "SELECT * FROM MSStorageDriver_FailurePredictThresholds")
                modpublic.ApplicationFlow("SELECT * FROM MSStorageDriver_ATAPISmartData executes" & threshSearcher.ToString)
                'iterating through the collection of hard-drive information objects
                Dim j As Integer = 1

                For Each attributeManagementObject In attributeSearcher.Get
                    modpublic.ApplicationFlow("For Loop for MsStorage")
                    ' A case-insensitive prefix match: the WMI instance name must begin with the
                    ' disk's PNP device ID.
                    If Mid(attributeManagementObject("InstanceName").ToString, 1, sPnpID.Length).Trim.ToLower = sPnpID.Trim.ToLower Then
                        ' If no instance matches, as for a removable disk, the attribute table
                        ' stays blank and the disk adds no rows.
                        Reserved = attributeManagementObject("Reserved")
                        modpublic.ApplicationFlow("Value of arrReserved:" & Reserved.ToString)
                        VendorSpecificAttributes = attributeManagementObject("VendorSpecific")
                        modpublic.ApplicationFlow("Value of arrVendorSpecific:" & VendorSpecificAttributes.ToString)
                        VendorSpecific4 = attributeManagementObject("VendorSpecific4")
                        modpublic.ApplicationFlow("Value of arrVendorSpecific4:" & VendorSpecific4.ToString)
                        Exit For
                    Else
                        ' After the loop, j is the position of the matching instance.
                        j = j + 1
                    End If
                Next
                ' Thresholds are found by position, taking the t-th threshold instance where t
                ' equals the attribute instance's position j, so both WMI classes must list disks
                ' in the same order.
                Dim t As Integer = 1
                For Each threshManagementObject In threshSearcher.Get
                    modpublic.ApplicationFlow("For Loop for msThreshHold")
                    ' With no attribute match, j is one past the last instance, no threshold
                    ' matches, and VendorSpecificThresh keeps the previous disk's bytes.
                    If j = t Then
                        VendorSpecificThresh = threshManagementObject("VendorSpecific")
                        modpublic.ApplicationFlow("Value of arrReserved:" & VendorSpecificThresh.ToString)
                        Exit For
                    Else
                        t = t + 1
                    End If
                Next
                j = 1
                Status = ""
                smallsHtml = ""
                sDiskHtml = ""

                ' Thirty fixed-size 12-byte entries follow two leading bytes; the last entry ends
                ' at 2 + 29 * 12 + 11 = 361, the last index of the blank 362-byte table.
                For iCounter As Integer = 0 To 29
                    Dim ByteOffset As Integer = 2 + iCounter * 12
                    ' An ID of 0 marks an unused entry and is skipped.
                    sAttributeIndex = VendorSpecificAttributes(ByteOffset + 0)

                    modpublic.ApplicationFlow("Value of attributeIndex:" & sAttributeIndex.ToString)

                    If sAttributeIndex <> 0 Then
                        If [Enum].IsDefined(GetType(AttributeNames), sAttributeIndex) = True Then
                            sAttributeName = CType(sAttributeIndex, AttributeNames).ToString()

                            modpublic.ApplicationFlow(CStr(iCounter + 1) & ".AttributeName:" & sAttributeName)

                            ' Threshold entries share the attribute layout, with the threshold one
                            ' byte after the ID.
                            sThresh = VendorSpecificThresh(ByteOffset + 1)

                            modpublic.ApplicationFlow(CStr(iCounter + 1) & ".Threshold:" & sThresh.ToString)

                            ' The third byte after the ID is shown as Value and the fourth as
                            ' Worst.
                            dValue = VendorSpecificAttributes(ByteOffset + 3)
                            modpublic.ApplicationFlow(CStr(iCounter + 1) & ".Value:" & dValue.ToString)

                            sWorst = VendorSpecificAttributes(ByteOffset + 4)
                            modpublic.ApplicationFlow(CStr(iCounter + 1) & ".Value:" & sWorst.ToString)

                            ' Value 100 with threshold 6 gives Normal; value 12 gives a gap of 6,
                            ' so Warning; value 5 is below 6, so Dangerous. These branches cover
                            ' every case, so each defined attribute gets a status.
                            If dValue - sThresh > 10 Then
                                Status = "Normal"
                            ElseIf dValue < sThresh Then
                                Status = "Dangerous"
                            ElseIf dValue - sThresh <= 10 Then
                                Status = "Warning"
                            End If
                            modpublic.ApplicationFlow(CStr(iCounter + 1) & ".Status:" & Status)
                            ' Normal attributes never appear in the mail.
                            If Status = "Warning" Or Status = "Dangerous" Then
                                smallsHtml = smallsHtml & "<TR>" & "<TD><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">" & sAttributeName & "</Font></TD>" & "<TD><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">" & sThresh & "</Font></TD>" & "<TD><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">" & dValue & "</Font></TD><TD><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">" & sWorst & "</Font></TD>" & "<TD><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">" & Status & "</Font></TD>" & "</TR>"
                                modpublic.ApplicationFlow(arrPnpID.Rows(i)("Caption").ToString.Trim & ":" & smallsHtml)
                            End If
                        End If
                    End If
                Next

                ' A disk with no Warning or Dangerous rows leaves sDiskHtml empty and adds
                ' nothing.
                If smallsHtml <> "" Then
                    sDataHeader = "<br><br>SMART Information for Disk : " & arrPnpID.Rows(i)("Caption").ToString.Trim
                    sHtml = "<tr><td><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">Attribute</font></td><td><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">Threshold</font></td><td><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">Value</font></td>" & "<td><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">Worst</font></td>" & "<td><Font face=" & Chr(34) & "tahoma" & Chr(34) & " size=" & Chr(34) & "1.5" & Chr(34) & ">Status</font></td></tr>"
                    ' Each disk gets its caption line, a header row and its attribute rows in a
                    ' bordered table.
                    sDiskHtml = sDataHeader & "<Table Border=1 cellspacing=0>" & sHtml & smallsHtml & "</Table>"
                    modpublic.ApplicationFlow("Html for Disk: " & arrPnpID.Rows(i)("Caption").ToString.Trim & ":" & smallsHtml)
                End If

                sSmartHtml = sSmartHtml & sDiskHtml

            Next i

            ' Reaching here means every disk was processed, even if none added HTML.
            Return True

        Catch ex As Exception
            ' The caller treats False as no SMART section.
            modpublic.Error_Handler_File("GetSmartInfo", ex.Message)
            Return False
        End Try

    End Function
End Class
