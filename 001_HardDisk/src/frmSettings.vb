' Provides a settings form for a disk-space alert tool, plus a check that can run without the
' form. On load, the form lists the machine's fixed and removable drives and fills its controls
' from the values clsSettings.View reads. On Save, the input is validated, the form is copied into
' three single-row DataTables, those tables are handed to the shared clsSettings object,
' clsSettings.Update is called, and the user is offered a service start. drives() reloads the
' saved settings by itself. It mails an alert for each saved drive that is missing, not ready or
' below the saved free-space percent, and logs each outcome through Error_Handler_File. The
' methods report errors through returned strings, where an empty string means success.
Imports System.Management
Imports System.ServiceProcess
Imports System.Security.Principal


Public Class frmSettings
    Dim objport As ManagementObjectSearcher
    Dim objMgmt As New ManagementObject
    ''' <summary>
    ''' Holds the drive count from the last load; set only in Settings_Load.
    ''' </summary>
    Dim intpart As Integer = 0
    ''' <summary>
    ''' Shared settings object: Settings_Load fills the form from it after View, and assignvalues
    ''' loads the tables into it before Update saves them.
    ''' </summary>
    Dim objSettings As New clsSettings()

    ''' <summary>
    ''' Rebuilt on every save so that addcolumn always adds its columns to empty tables; adding the
    ''' same column name twice to one DataTable throws.
    ''' </summary>
    Dim dtTable, dtLastRun, dtLastEventLog As DataTable

    ''' <summary>
    ''' Built in btnsave_Click and written into dtLastRun and dtLastEventLog by assignvalues.
    ''' </summary>
    Dim lastrun, lastEventLog As String

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checking optdaily raises optdaily_CheckedChanged, which enables the daily group and
        ' clears every schedule combo.
        optdaily.Checked = True
        chkdrive.CheckOnClick = True
        txtservername.Text = My.Computer.Name
        objport = New ManagementObjectSearcher("SELECT * FROM  Win32_DiskDrive")

        ' Only fixed and removable drives are listed, in FileSystem.Drives order. The saved
        ' "devices" indexes count positions in this list, so they depend on the order staying the
        ' same.
        intpart = My.Computer.FileSystem.Drives.Count
        Dim strDevices As String()
        Dim strSavedDrivename As String()
        For i As Integer = 1 To intpart
            If My.Computer.FileSystem.Drives(i - 1).DriveType = IO.DriveType.Fixed Or My.Computer.FileSystem.Drives(i - 1).DriveType = IO.DriveType.Removable Then
                chkdrive.Items.Add(My.Computer.FileSystem.Drives(i - 1).Name)
            End If
        Next

        ' This is only a default; a successful View below overwrites it with the saved Percent.
        cmbpercent.SelectedIndex = 1

        Dim str As String = ""
        str = objSettings.View()
        ' View returns an empty string on success. On failure nothing is loaded and the defaults
        ' set above stay.
        If str = "" Then
            txtservername.Text = objSettings.Servername
            ' FOR SERVICE CONFIGURATION WHEN IT IS RUN ON OTHER SERVERS WHICH HASN'T BEEN CONFIGURED
            If txtservername.Text.Trim = "" Then
                txtservername.Text = My.Computer.Name
            End If
            ' Both saved strings begin with "-", so element 0 after Split is empty and the loop
            ' starts at 1. For example, "-1-3" checks list items 0 and 2, and "-C:-D:" supplies
            ' the matching names for the message.
            strDevices = objSettings.Devices.Split("-")
            strSavedDrivename = objSettings.Drivename.Split("-")
            For i As Integer = 1 To strDevices.Length - 1
                Try
                    ' Saved indexes are 1-based, so one is subtracted. An index past the current
                    ' list end throws, and the catch reports the drive by the name at the same
                    ' position in the drivename list.
                    chkdrive.SetItemChecked(CInt(strDevices(i) - 1), True)
                Catch
                    MessageBox.Show(strSavedDrivename(i) & " drive has been removed from the system" & vbCrLf & "Please Update Settings", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            txtalert.Text = objSettings.Alerttoemail
            txtCC.Text = objSettings.CC
            txtBCC.Text = objSettings.BCC
            txtsmtp.Text = objSettings.Smtpserver
            txtuser.Text = objSettings.Smtpusername
            txtpassword.Text = objSettings.Smtppassword

            ' Each radio button is checked before its combos are set, because checking it raises
            ' CheckedChanged and clearcontrol would blank the values. If several sections are
            ' non-empty, each later check clears the earlier section, so the last non-empty one
            ' wins.
            If objSettings.DHours <> "" Then
                optdaily.Checked = True
                cmbdhours.Text = objSettings.DHours
                cmbdminutes.Text = objSettings.DMinutes
                cmbdam.Text = objSettings.DAMPM
            End If

            If objSettings.WDays <> "" Then
                optweekly.Checked = True
                cmbwdays.Text = objSettings.WDays
                cmbwhours.Text = objSettings.WHours
                cmbwminutes.Text = objSettings.WMinutes
                cmbwam.Text = objSettings.WAMPM
            End If

            If objSettings.MDays <> "" Then
                optmonthly.Checked = True
                cmbmdays.Text = objSettings.MDays
                cmbmhours.Text = objSettings.MHours
                cmbmminutes.Text = objSettings.MMinutes
                cmbmam.Text = objSettings.MAMPM
            End If
            cmbpercent.Text = objSettings.Percent
        End If
    End Sub

    ''' <summary>
    ''' A radio change raises this handler on both the button being checked and the one being
    ''' unchecked, so clearcontrol runs twice. This handler clears after toggling its group, while
    ''' the daily and monthly handlers clear before.
    ''' </summary>
    Private Sub optweekly_checkedchange(ByVal sender As Object, ByVal e As System.EventArgs) Handles optweekly.CheckedChanged
        If optweekly.Checked Then
            grpweekly.Enabled = True
        Else
            grpweekly.Enabled = False
        End If
        clearcontrol()
    End Sub

    Private Sub optmonthly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmonthly.CheckedChanged
        clearcontrol()
        If optmonthly.Checked Then
            grpmonthly.Enabled = True
        Else
            grpmonthly.Enabled = False
        End If
    End Sub

    Private Sub optdaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdaily.CheckedChanged
        clearcontrol()
        If optdaily.Checked Then
            grpdaily.Enabled = True
        Else
            grpdaily.Enabled = False
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' The wait cursor is not reset on the early exits below.
        Cursor.Current = Cursors.WaitCursor

        ' The tables are created before validation, so an aborted save still leaves the fields
        ' pointing at fresh empty tables.
        dtTable = New DataTable()
        dtLastRun = New DataTable()
        dtLastEventLog = New DataTable()

        If Not ValidInput() Then
            Exit Sub
        End If

        ' The hours and minutes of the checked schedule, since clearcontrol blanks the other groups.
        Dim cmbhours As ComboBox = If(optweekly.Checked, cmbwhours, If(optmonthly.Checked, cmbmhours, cmbdhours))
        Dim cmbminutes As ComboBox = If(optweekly.Checked, cmbwminutes, If(optmonthly.Checked, cmbmminutes, cmbdminutes))

        ' This is yesterday's date, in the current culture's format, followed by the chosen time.
        ' For example, hours "9", minutes "30" and AM/PM "PM" end the string with " 9:30:00 PM".
        ' AM/PM is always read from the daily combo, whichever schedule is checked.
        lastrun = Date.Today.AddDays(-1) & " " & cmbhours.Text & ":" & cmbminutes.Text & ":00 " & cmbdam.Text
        lastEventLog = Date.Today.AddDays(-1) & " " & cmbhours.Text & ":" & cmbminutes.Text & ":00 " & cmbdam.Text

        ' These checks run after lastrun is built, but the string is only stored when all of them
        ' pass and assignvalues runs.
        If cmbhours.Text = "" Then
            MessageBox.Show("Please select hours.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbhours.Focus()
            Exit Sub
        End If

        If cmbminutes.Text = "" Then
            MessageBox.Show("Please select minutes.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbminutes.Focus()
            Exit Sub
        End If

        ' AM/PM is required only while the daily AM/PM combo is visible.
        If cmbdam.Visible = True Then
            If cmbdam.Text = "" Then
                MessageBox.Show("Please select AM/PM.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbdam.Focus()
                Exit Sub
            End If
        End If

        ' addcolumn must run before assignvalues, because the rows index the columns by name.
        addcolumn()
        assignvalues()
        ' Update uses the same convention as View: an empty string means saved, otherwise the
        ' string is the error shown below.
        Dim str As String = objSettings.Update()
        If str = "" Then
            If MessageBox.Show("Settings saved, Click ok to start the service.", "Auto Disk Monitoring", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ' Startservice does nothing unless the user is an administrator and the service is
                ' stopped.
                Startservice()
            End If
        Else
            MessageBox.Show(str, "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnsendtestemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendtestemail.Click
        ' The same validation as Save runs before any mail is attempted.
        If Not ValidInput() Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim objEmail As New SendEMail()
        ' The test message goes to the alert address with the form's CC, BCC and SMTP credentials.
        ' sendMail returns an empty string on success or an error text.
        Dim str As String = objEmail.sendMail(txtalert.Text, "Test Mail", "Please don't reply. This is test e-mail from Free Disk Alert utility.", txtalert.Text, txtCC.Text, txtBCC.Text, txtsmtp.Text, txtuser.Text, txtpassword.Text)
        If str = "" Then
            MessageBox.Show("Email has been sent successfully", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(str, "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtalert.Focus()
            Exit Sub
        End If
        Cursor.Current = Cursors.Default

        If MessageBox.Show("Do you want to save these settings? ", "Auto Disk Monitoring", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The save handler is called directly with Nothing arguments; it does not use sender
            ' or e.
            btnsave_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The column names must match the keys used in assignvalues. DataRow lookups fall back to a
    ''' case-insensitive match, so "serverName" there finds "servername" here.
    ''' </summary>
    Private Sub addcolumn()
        dtTable.Columns.Add("servername")
        dtTable.Columns.Add("devices")

        dtTable.Columns.Add("alertemail")
        dtTable.Columns.Add("CC")
        dtTable.Columns.Add("BCC")
        dtTable.Columns.Add("smtpserver")
        dtTable.Columns.Add("smtpusername")
        dtTable.Columns.Add("smtpuserpassword")

        dtTable.Columns.Add("dailyhours")
        dtTable.Columns.Add("dailyminutes")
        dtTable.Columns.Add("dailyampm")

        dtTable.Columns.Add("weeklyday")
        dtTable.Columns.Add("weeklyhours")
        dtTable.Columns.Add("weeklyminutes")
        dtTable.Columns.Add("weeklyampm")

        dtTable.Columns.Add("monthlyday")
        dtTable.Columns.Add("monthlyhours")
        dtTable.Columns.Add("monthlyminutes")
        dtTable.Columns.Add("monthlyampm")

        dtTable.Columns.Add("percent")
        dtTable.Columns.Add("drivename")

        dtLastRun.Columns.Add("LastRun")
        dtLastEventLog.Columns.Add("EventLogDate")
    End Sub

    ''' <summary>
    ''' Copies every control into one settings row, even schedule combos cleared by clearcontrol, so
    ''' unused schedule sections are saved empty. Settings_Load relies on that to choose the
    ''' schedule.
    ''' </summary>
    Private Sub assignvalues()
        Dim str As String = ""
        Dim drName As DataRow = dtTable.NewRow
        drName("serverName") = txtservername.Text
        For i As Integer = 1 To chkdrive.Items.Count
            If chkdrive.GetItemChecked(i - 1) Then
                ' Builds "-" plus the 1-based position of each checked item. For example, items 1
                ' and 3 checked give "-1-3", the format Settings_Load splits.
                drName("devices") = drName("devices") & "-" & i
            End If
        Next
        For i As Integer = 1 To chkdrive.Items.Count
            If chkdrive.GetItemChecked(i - 1) Then
                ' Drops the trailing character of each checked drive name, for example "C:\"
                ' becomes "C:". This gives a "-C:-D:" list parallel to "devices" and in the form
                ' Win32_LogicalDisk reports names.
                str = str & "-" & chkdrive.Items(i - 1).ToString.Substring(0, chkdrive.Items(i - 1).ToString.Length - 1)
            End If
        Next
        drName("alertemail") = txtalert.Text
        drName("CC") = txtCC.Text
        drName("BCC") = txtBCC.Text
        drName("smtpserver") = txtsmtp.Text
        drName("smtpusername") = txtuser.Text
        drName("smtpuserpassword") = txtpassword.Text

        drName("dailyhours") = cmbdhours.Text
        drName("dailyminutes") = cmbdminutes.Text
        drName("dailyampm") = cmbdam.Text

        drName("weeklyday") = cmbwdays.Text
        drName("weeklyhours") = cmbwhours.Text
        drName("weeklyminutes") = cmbwminutes.Text
        drName("weeklyampm") = cmbwam.Text

        drName("monthlyday") = cmbmdays.Text
        drName("monthlyhours") = cmbmhours.Text
        drName("monthlyminutes") = cmbmminutes.Text
        drName("monthlyampm") = cmbmam.Text

        drName("percent") = cmbpercent.Text
        drName("drivename") = str

        dtTable.Rows.Add(drName)
        objSettings.dtTable = dtTable

        ' The last-run and event-log tables each get one row with the same string built in
        ' btnsave_Click.
        Dim drLastRun As DataRow = dtLastRun.NewRow
        drLastRun("LastRun") = lastrun
        dtLastRun.Rows.Add(drLastRun)
        objSettings.dtLastRun = dtLastRun

        Dim drLastEventLog As DataRow = dtLastEventLog.NewRow
        drLastEventLog("EventLogDate") = lastEventLog
        dtLastEventLog.Rows.Add(drLastEventLog)
        objSettings.dtLastEventLog = dtLastEventLog
    End Sub

    ''' <summary>
    ''' Blanks the schedule combos of all three groups; the drive, percent and mail fields are not
    ''' touched.
    ''' </summary>
    Private Sub clearcontrol()
        cmbdhours.Text = ""
        cmbdminutes.Text = ""
        cmbdam.Text = ""
        cmbwdays.Text = ""
        cmbwhours.Text = ""
        cmbwminutes.Text = ""
        cmbwam.Text = ""
        cmbmdays.Text = ""
        cmbmhours.Text = ""
        cmbmminutes.Text = ""
        cmbmam.Text = ""
    End Sub

    Private Sub Startservice()
        'Check to see if we are in the Administrator group.
        Cursor.Current = Cursors.WaitCursor
        ' The Administrator check reads the thread's current principal and assumes it is a
        ' WindowsPrincipal.
        Dim principal As WindowsPrincipal = CType(System.Threading.Thread.CurrentPrincipal, WindowsPrincipal)
        If principal.IsInRole(WindowsBuiltInRole.Administrator) Then
            Try
                Dim LMServices As ServiceController
                LMServices = New ServiceController("PS-Disk Monitoring Utility")
                ' A running service is left alone, and a stopped one is started through the batch
                ' file in the application folder with a hidden window. Any other status, such as
                ' pending, does nothing.
                If LMServices.Status = ServiceControllerStatus.Running Then
                    Exit Try
                ElseIf LMServices.Status = ServiceControllerStatus.Stopped Then
                    Shell(My.Application.Info.DirectoryPath() + "\Start Service.bat", AppWinStyle.Hide)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Auto disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("You should have Administrator rights to run this service", "Auto disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads its own clsSettings rather than the form's field. It returns True once all drives have
    ''' been checked, whether or not any mail failed, and returns False if the settings cannot be
    ''' read or anything throws.
    ''' </summary>
    Public Function drives() As Boolean
        Try
            Dim freespace As Double = 0
            Dim size As Double = 0

            Dim mos As New ManagementObjectSearcher("select * from Win32_LogicalDisk")
            Dim mbo As ManagementObject

            Dim objSettings As New clsSettings
            If objSettings.View() = "" Then
                Dim strDrivename As String()

                strDrivename = objSettings.Drivename.Split("-")
                Dim i, j As Integer
                Dim coll As String = ""
                ' coll lists the current fixed and removable drives in the same "-C:-D:" form as
                ' the saved names, so a plain substring test finds each saved drive.
                j = My.Computer.FileSystem.Drives.Count
                For i = 1 To j
                    If My.Computer.FileSystem.Drives(i - 1).DriveType = IO.DriveType.Fixed Or My.Computer.FileSystem.Drives(i - 1).DriveType = IO.DriveType.Removable Then
                        coll = coll & "-" & My.Computer.FileSystem.Drives(i - 1).Name.Substring(0, My.Computer.FileSystem.Drives(i - 1).Name.Length - 1)
                    End If
                Next

                ' This loop starts at 0, so it also tests the empty first element. String.Contains
                ' returns True for an empty string, so that element never raises an alert.
                For i = 0 To strDrivename.Length - 1
                    If Not coll.Contains(strDrivename(i)) Then
                        Error_Handler_File("Drive", strDrivename(i) & " drive not found")
                        Dim objemail As New SendEMail
                        If objemail.sendMail(objSettings.Alerttoemail, "PS Disk Alert Utility: " & objSettings.Servername & " Could not find Drive " & strDrivename(i), objSettings.Servername & " Could not find Drive " & strDrivename(i), objSettings.Alerttoemail, objSettings.CC, objSettings.BCC, objSettings.Smtpserver, objSettings.Smtpusername, objSettings.Smtppassword) = "" Then
                            Error_Handler_File("Send Email", "Email Send successfully")
                        Else
                            Error_Handler_File("Send Email", "Error in sending Email")
                        End If
                    End If
                Next

                ' Each logical disk is compared with every saved name from index 1 on.
                ' Win32_LogicalDisk names such as "C:" match the trimmed names stored by
                ' assignvalues.
                For Each mbo In mos.Get()
                    For i = 1 To strDrivename.Length - 1
                        If strDrivename(i) = mbo("name") Then
                            ' The drive is not ready when no media is present, for example an
                            ' empty removable drive. That case sends the "not accessible" mail
                            ' instead of a space check. The separator cut off at Save is put back,
                            ' since the root "/" is saved as an empty name.
                            If New IO.DriveInfo(strDrivename(i) & IO.Path.DirectorySeparatorChar).IsReady = True Then
                                ' A disk whose FreeSpace property is null gets neither a space
                                ' check nor a mail.
                                If mbo("FreeSpace") IsNot Nothing Then
                                    freespace = mbo("FreeSpace")
                                    size = mbo("size")

                                    ' The percent is rounded to two decimals by formatting and
                                    ' converting back. For example, 25 GB free of 200 GB gives
                                    ' 12.50.
                                    Dim percent As Double = ((freespace * 100) / size).ToString("0.00")
                                    ' The last two characters of the saved percent text are
                                    ' dropped before conversion. If the text were "10 %", CDbl
                                    ' reads "10 " as 10, and 12.50 would not alert while 10.00
                                    ' would.
                                    If percent <= CDbl(objSettings.Percent.Substring(0, objSettings.Percent.Length - 2)) Then
                                        Dim objemail As New SendEMail
                                        If objemail.sendMail(objSettings.Alerttoemail, "PS Disk Alert Utility: " & objSettings.Servername & " " & mbo("name") & " Drive has less than " & objSettings.Percent & " free space ", objSettings.Servername & " " & mbo("name") & " Drive has less than " & objSettings.Percent & " free space ", objSettings.Alerttoemail, objSettings.CC, objSettings.BCC, objSettings.Smtpserver, objSettings.Smtpusername, objSettings.Smtppassword) = "" Then
                                            Error_Handler_File("Send Email", "Email Send successfully")
                                        Else
                                            Error_Handler_File("Send Email", "Error in sending Email")
                                        End If
                                    End If
                                End If

                            Else
                                Dim objemail As New SendEMail
                                If objemail.sendMail(objSettings.Alerttoemail, "PS Disk Alert Utility: " & objSettings.Servername & " " & mbo("name") & " Drive is not accessible ", objSettings.Servername & " " & mbo("name") & " Drive is not accessible ", objSettings.Alerttoemail, objSettings.CC, objSettings.BCC, objSettings.Smtpserver, objSettings.Smtpusername, objSettings.Smtppassword) = "" Then
                                    Error_Handler_File("Send Email", "Email Send successfully")
                                Else
                                    Error_Handler_File("Send Email", "Error in sending Email")
                                End If
                            End If
                        End If
                    Next
                Next
                Return True
            Else
                Error_Handler_File("View Settings", "Error in getting data from setting file")
                Return False
            End If
        Catch ex As Exception
            Error_Handler_File("Drives Function", ex.Message)
            Return False
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("WWW.AlvoTro.com")
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order, and the first failure shows its message, focuses that
    ''' control and returns False. CC and BCC are optional, and the password is not checked.
    ''' </summary>
    Private Function ValidInput() As Boolean
        ValidInput = False
        If txtservername.Text = "" Then
            MessageBox.Show("Please enter server name.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtservername.Focus()
        ElseIf chkdrive.CheckedItems.Count = 0 Then
            MessageBox.Show("Please select atleast one drive.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkdrive.Focus()
        ElseIf cmbpercent.Text = "" Then
            MessageBox.Show("Please select percent.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbpercent.Focus()
        Else
            Dim objemailaddresspattern As New System.Text.RegularExpressions.Regex("\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
            If txtalert.Text = "" Then
                MessageBox.Show("Please enter alert email id.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtalert.Focus()
            ElseIf Not objemailaddresspattern.IsMatch(txtalert.Text) Then
                MessageBox.Show("Please enter valid Email id", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtalert.Focus()
            ElseIf txtCC.Text <> "" AndAlso Not objemailaddresspattern.IsMatch(txtCC.Text) Then
                MessageBox.Show("Please enter valid Email id", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtCC.Focus()
            ElseIf txtBCC.Text <> "" AndAlso Not objemailaddresspattern.IsMatch(txtBCC.Text) Then
                MessageBox.Show("Please enter valid Email id", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtBCC.Focus()
            ElseIf txtsmtp.Text = "" Then
                MessageBox.Show("Please enter SMTP server name.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtsmtp.Focus()
            ElseIf txtuser.Text = "" Then
                MessageBox.Show("Please enter user name.", "Auto Disk Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtuser.Focus()
            Else
                ValidInput = True
            End If
        End If
        Return ValidInput
    End Function
End Class
