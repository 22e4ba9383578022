''' <summary>
''' The Settings program, through the classes its handlers call: the handlers themselves end
''' in modal message boxes.
''' </summary>
Public Class SettingsWindowTests

    ''' <summary>
    ''' Setting.xml lies in the XML subfolder of this folder, while LastRun.xml, EventLogEmail.xml
    ''' and Log.txt lie directly in it.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(HardDisk.clsSettings).Assembly.Location)

    ''' <summary>
    ''' Saves one settings row as frmSettings.assignvalues builds it, through clsSettings.Update, with
    ''' the time 03:05 under the daily, weekly or monthly schedule.
    ''' </summary>
    Friend Shared Function SaveSettings(ByVal drivename As String, ByVal percent As String, Optional ByVal lastRun As String = "", Optional ByVal schedule As String = "daily", Optional ByVal day As String = "") As HardDisk.clsSettings
        ' CreateDirectory does nothing when the folder already exists, so repeated saves do not
        ' fail here.
        Directory.CreateDirectory(Path.Combine(Folder, "XML"))
        ' The schedule name prefixes three keys. With weekly they become weeklyhours,
        ' weeklyminutes and weeklyday, while with daily the key dailyday matches no column and the
        ' day is dropped.
        Dim values As New Dictionary(Of String, String) From {{"servername", "testserver"}, {"devices", "-1"}, {"alertemail", "alerts@example.com"}, {"smtpserver", "localhost"}, {"smtpusername", "monitor"}, {schedule & "hours", "03"}, {schedule & "minutes", "05"}, {schedule & "day", day}, {"percent", percent}, {"drivename", drivename}}
        Dim settings As New HardDisk.clsSettings()
        settings.dtTable = OneRow(values, "servername devices alertemail CC BCC smtpserver smtpusername smtpuserpassword dailyhours dailyminutes dailyampm weeklyday weeklyhours weeklyminutes weeklyampm monthlyday monthlyhours monthlyminutes monthlyampm percent drivename")
        ' The default last run is two hours ago, written by Date.ToString in the current culture.
        settings.dtLastRun = OneRow(New Dictionary(Of String, String) From {{"LastRun", If(lastRun = "", Date.Now.AddHours(-2).ToString(), lastRun)}}, "LastRun")
        ' Date.Today turned into text has no time part, so the cutoff reads as yesterday's date,
        ' 03:05:00 and a trailing space, which the XML checks below expect verbatim.
        settings.dtLastEventLog = OneRow(New Dictionary(Of String, String) From {{"EventLogDate", Date.Today.AddDays(-1) & " 03:05:00 "}}, "EventLogDate")
        ' An empty result from Update counts as success. As the missing-file test shows, View
        ' returns its error as text.
        Assert.Equal("", settings.Update())
        Return settings
    End Function

    ''' <summary>
    ''' Every column is a string. Names missing from values get an empty string, and keys outside
    ''' the column list are ignored.
    ''' </summary>
    Private Shared Function OneRow(ByVal values As Dictionary(Of String, String), ByVal columns As String) As DataTable
        Dim table As New DataTable()
        Dim row As DataRow
        Dim names As String() = columns.Split(" "c)
        For Each column As String In names
            table.Columns.Add(column)
        Next
        row = table.NewRow()
        For Each column As String In names
            row(column) = If(values.ContainsKey(column), values(column), "")
        Next
        table.Rows.Add(row)
        Return table
    End Function

    Friend Shared Function LastLogEntry() As String
        Dim log As String = File.ReadAllText(Path.Combine(Folder, "Log.txt"))
        ' This returns the text from the last exception header to the end. With no header,
        ' LastIndexOf gives -1 and Substring throws ArgumentOutOfRangeException.
        Return log.Substring(log.LastIndexOf("Exception List For Hard Disk Utility"))
    End Function

    <Fact>
    Public Sub SaveWritesTheThreeFilesThatViewReadsBack()
        ' A second save of the same tables, as when the first one failed.
        Assert.Equal("", SaveSettings("-", "10 %", lastRun:=Date.Today.AddDays(-1) & " 03:05:00 ").Update())

        ' A fresh clsSettings reads everything back through View. CC comes back empty because
        ' SaveSettings never sets it.
        Dim settings As New HardDisk.clsSettings()
        Assert.Equal("", settings.View())
        Assert.Equal("alerts@example.com", settings.Alerttoemail)
        Assert.Equal("", settings.CC)
        Assert.Equal("localhost", settings.Smtpserver)
        Assert.Equal("03", settings.DHours)
        Assert.Equal("10 %", settings.Percent)
        Assert.Equal("-", settings.Drivename)
        Assert.Contains("<LastRun>" & Date.Today.AddDays(-1) & " 03:05:00 </LastRun>", File.ReadAllText(Path.Combine(Folder, "LastRun.xml")))
        Assert.Contains("<EventLogDate>" & Date.Today.AddDays(-1) & " 03:05:00 </EventLogDate>", File.ReadAllText(Path.Combine(Folder, "EventLogEmail.xml")))
    End Sub

    <Fact>
    Public Sub OpeningTheWindowLoadsTheSavedSettingsAndChecksTheirDrives()
        SaveSettings("-", "30 %")
        Using form As New HardDisk.frmSettings()
            ' Show raises Load. With drivename "-", the first drive from DriveInfo.GetDrives is
            ' expected to be listed first and checked.
            form.Show()
            ' Find searches child controls too, and indexing with 0 throws when no control has the
            ' name.
            Dim drives As Windows.Forms.CheckedListBox = form.Controls.Find("chkdrive", True)(0)
            Assert.Equal(DriveInfo.GetDrives()(0).Name, drives.Items(0))
            Assert.True(drives.GetItemChecked(0))
            Assert.Equal("testserver", form.Controls.Find("txtservername", True)(0).Text)
            Assert.Equal("alerts@example.com", form.Controls.Find("txtalert", True)(0).Text)
            Assert.Equal("30 %", form.Controls.Find("cmbpercent", True)(0).Text)
            Assert.Equal("05", form.Controls.Find("cmbdminutes", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveInTheWindowKeepsAWeeklyScheduleLoadedFromTheSettings()
        SaveSettings("-", "10 %", schedule:="weekly", day:="Wednesday")
        ' A Forms Timer ticks on the UI thread, so its handler runs inside the message loop the
        ' modal box pumps, every 200 ms until the timer is disposed.
        Using form As New HardDisk.frmSettings(), answer As New Windows.Forms.Timer() With {.Interval = 200}
            form.Show()
            ' Save ends in a message box: the timer answers Cancel, so the service is not started.
            AddHandler answer.Tick, Sub() Windows.Forms.Application.OpenForms(Windows.Forms.Application.OpenForms.Count - 1).DialogResult = Windows.Forms.DialogResult.Cancel
            answer.Start()
            form.GetType().GetMethod("btnsave_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {Nothing, Nothing})
        End Using

        Assert.Contains("<weeklyday>Wednesday</weeklyday>", File.ReadAllText(Path.Combine(Folder, "XML", "Setting.xml")))
        ' The expected LastRun is yesterday 03:05:00, not the two-hours-ago value SaveSettings
        ' stored, so the window's save writes its own.
        Assert.Contains("<LastRun>" & Date.Today.AddDays(-1) & " 03:05:00 </LastRun>", File.ReadAllText(Path.Combine(Folder, "LastRun.xml")))
    End Sub

    <Fact>
    Public Sub ViewOfAMissingSettingsFileReturnsTheErrorAndLogsIt()
        ' File.Delete raises no error when the file is already gone.
        File.Delete(Path.Combine(Folder, "XML", "Setting.xml"))

        Dim result As String = New HardDisk.clsSettings().View()

        Assert.Contains("Setting.xml", result)
        Assert.Contains("Form Name : View settings", LastLogEntry())
        Assert.Contains("Setting.xml", LastLogEntry())
        ' drives is expected to return False when the settings cannot be read.
        Assert.False(New HardDisk.frmSettings().drives())
    End Sub

    <Fact>
    Public Sub TestMailReachesTheSmtpServerOnlyWithASender()
        Using server As New SmtpSink()
            Dim mail As New HardDisk.SendEMail()
            ' The second call, with no recipient, must return the prompt text and send nothing, so
            ' only one message reaches the server.
            Assert.Equal("", mail.sendMail("alerts@example.com", "Test Mail", "Please don't reply. This is test e-mail from Free Disk Alert utility.", "alerts@example.com", "", "copy@example.com", "localhost", "monitor", ""))
            Assert.Equal("Please enter alert to email id", mail.sendMail("", "Test Mail", "body", "alerts@example.com", "", "", "localhost", "monitor", ""))

            Assert.Equal(1, server.Messages.Count)
            ' The two spaces after Subject: are part of the expected header.
            Assert.Contains("Subject:  Test Mail: ", server.Messages(0))
            Assert.Contains("This is test e-mail from Free Disk Alert utility.", server.Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub DrivesMailsAMissingDriveAndADriveAtOrBelowTheThreshold()
        Using server As New SmtpSink()
            SaveSettings("--Q:", "100 %")
            Assert.True(New HardDisk.frmSettings().drives())
            Assert.Equal(2, server.Messages.Count)
            Assert.Contains("Could not find Drive Q:", server.Messages(0))
            Assert.Contains("testserver  Drive has less than 100 % free space", server.Messages(1))

            ' With drivename "-" and 0 %, the Settings program sends no mail, leaving the count at
            ' two.
            SaveSettings("-", "0 %")
            Assert.True(New HardDisk.frmSettings().drives())
            Assert.Equal(2, server.Messages.Count)
        End Using
    End Sub
End Class
