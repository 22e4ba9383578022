' Keeps a disk-alert configuration in XML files next to the executable and sends alert mail over
' SMTP. clsSettings loads the first row of Setting.xml into string properties through View. Update
' writes the caller-supplied dtTable back to that file, and only then also writes the last-run and
' event-log tables. dtTable, dtLastRun and dtLastEventLog must be assigned before Update runs.
' SendEMail wraps a text in an HTML page and sends it with the given credentials. Update, View and
' sendMail log failures through Error_Handler_File and return text: an empty string means success.
Imports System.Xml
Imports System.Data
Imports System.Data.OleDb
Imports System.Net
Public Class clsSettings
    ''' <summary>
    ''' The settings file sits in an XML subfolder of the application directory, while the last-run
    ''' and event-log files sit directly in it.
    ''' </summary>
    Private _XMLPath As String = My.Application.Info.DirectoryPath & "\XML\Setting.xml"
    Private _XMLPathLastRun As String = My.Application.Info.DirectoryPath & "\LastRun.xml"
    Private _XMLPathLastEventLog As String = My.Application.Info.DirectoryPath & "\EventLogEmail.xml"
    ''' <summary>
    ''' These public fields are also exposed through the properties below, so both names reach the
    ''' same table object.
    ''' </summary>
    Public _dtTable As DataTable
    Public _dtLastRun As DataTable
    Public _dtLastEventLog As DataTable
    ''' <summary>
    ''' View fills these fields from the file. Update never reads them: it saves dtTable, so setting
    ''' a property alone does not change Setting.xml.
    ''' </summary>
    Private _servername As String
    Private _devices As String
    Private _alerttoemail As String
    Private _cc As String
    Private _bcc As String
    Private _smtpserver As String
    Private _smtpusername As String
    Private _smtppassword As String
    ''' <summary>
    ''' The D, W and M prefixes group the daily, weekly and monthly schedule values, as the column
    ''' mapping in View shows.
    ''' </summary>
    Private _dhours As String
    Private _dminutes As String
    Private _dampm As String
    Private _wdays As String
    Private _whours As String
    Private _wminutes As String
    Private _wampm As String
    Private _mdays As String
    Private _mhours As String
    Private _mminutes As String
    Private _mampm As String
    Private _percent As String
    Private _drivename As String

    Public Property dtTable() As DataTable
        Get
            Return _dtTable
        End Get
        Set(ByVal value As DataTable)
            _dtTable = value
        End Set
    End Property
    Public Property dtLastRun() As DataTable
        Get
            Return _dtLastRun
        End Get
        Set(ByVal value As DataTable)
            _dtLastRun = value
        End Set
    End Property
    Public Property dtLastEventLog() As DataTable
        Get
            Return _dtLastEventLog
        End Get
        Set(ByVal value As DataTable)
            _dtLastEventLog = value
        End Set
    End Property

    Public Property Servername() As String
        Get
            Return _servername
        End Get
        Set(ByVal value As String)
            _servername = value
        End Set
    End Property
    Public Property Devices() As String
        Get
            Return _devices
        End Get
        Set(ByVal value As String)
            _devices = value
        End Set
    End Property
    Public Property Alerttoemail() As String
        Get
            Return _alerttoemail
        End Get
        Set(ByVal value As String)
            _alerttoemail = value
        End Set
    End Property
    Public Property CC() As String
        Get
            Return _cc
        End Get
        Set(ByVal value As String)
            _cc = value
        End Set
    End Property
    Public Property BCC() As String
        Get
            Return _bcc
        End Get
        Set(ByVal value As String)
            _bcc = value
        End Set
    End Property
    Public Property Smtpserver() As String
        Get
            Return _smtpserver
        End Get
        Set(ByVal value As String)
            _smtpserver = value
        End Set
    End Property
    Public Property Smtpusername() As String
        Get
            Return _smtpusername
        End Get
        Set(ByVal value As String)
            _smtpusername = value
        End Set
    End Property
    Public Property Smtppassword() As String
        Get
            Return _smtppassword
        End Get
        Set(ByVal value As String)
            _smtppassword = value
        End Set
    End Property
    Public Property DHours() As String
        Get
            Return _dhours
        End Get
        Set(ByVal value As String)
            _dhours = value
        End Set
    End Property
    Public Property DMinutes() As String
        Get
            Return _dminutes
        End Get
        Set(ByVal value As String)
            _dminutes = value
        End Set
    End Property
    Public Property DAMPM() As String
        Get
            Return _dampm
        End Get
        Set(ByVal value As String)
            _dampm = value
        End Set
    End Property
    Public Property WDays() As String
        Get
            Return _wdays
        End Get
        Set(ByVal value As String)
            _wdays = value
        End Set
    End Property
    Public Property WHours() As String
        Get
            Return _whours
        End Get
        Set(ByVal value As String)
            _whours = value
        End Set
    End Property
    Public Property WMinutes() As String
        Get
            Return _wminutes
        End Get
        Set(ByVal value As String)
            _wminutes = value
        End Set
    End Property
    Public Property WAMPM() As String
        Get
            Return _wampm
        End Get
        Set(ByVal value As String)
            _wampm = value
        End Set
    End Property
    Public Property MDays() As String
        Get
            Return _mdays
        End Get
        Set(ByVal value As String)
            _mdays = value
        End Set
    End Property
    Public Property MHours() As String
        Get
            Return _mhours
        End Get
        Set(ByVal value As String)
            _mhours = value
        End Set
    End Property
    Public Property MMinutes() As String
        Get
            Return _mminutes
        End Get
        Set(ByVal value As String)
            _mminutes = value
        End Set
    End Property
    Public Property MAMPM() As String
        Get
            Return _mampm
        End Get
        Set(ByVal value As String)
            _mampm = value
        End Set
    End Property
    Public Property Percent() As String
        Get
            Return _percent
        End Get
        Set(ByVal value As String)
            _percent = value
        End Set
    End Property
    Public Property Drivename() As String
        Get
            Return _drivename
        End Get
        Set(ByVal value As String)
            _drivename = value
        End Set
    End Property
    ''' <summary>
    ''' Returns "" on success, including when nothing was written because dtTable was empty.
    ''' Otherwise it returns the full exception text. A dtTable of Nothing throws here, and that
    ''' exception is caught and returned too.
    ''' </summary>
    Public Function Update() As String
        Dim dsSave As New DataSet

        Try
            ' A DataTable can belong to only one DataSet, so a copy is added and the table can be
            ' saved again. With zero rows nothing is written, and the last-run and event-log files
            ' are not written either.
            If dtTable.Rows.Count > 0 Then dsSave.Tables.Add(dtTable.Copy())
            ' Together these checks mean the write happens only when the copied table was added
            ' and has rows.
            If dsSave IsNot Nothing AndAlso _
                                 dsSave.Tables IsNot Nothing AndAlso dsSave.Tables.Count > 0 Then
                If dsSave.Tables(0).Rows.Count > 0 Then
                    ' IgnoreSchema writes data without a schema, so View's ReadXml infers the
                    ' columns from element names and every value comes back as text.
                    dsSave.WriteXml(_XMLPath, XmlWriteMode.IgnoreSchema)
                    ' The order matters. If the settings write throws, neither follow-up file is
                    ' touched. If UpdateLastRun throws, Setting.xml is already written but the
                    ' event-log file is skipped.
                    UpdateLastRun()
                    UpdateLastEventLog()
                End If
            End If
            Return ""
        Catch ex As Exception
            Call Error_Handler_File("Update settings", ex.Message)
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Has no Try of its own. When called from Update its exceptions are caught there; when called
    ''' directly they reach the caller. An empty dtLastRun leaves the existing file unchanged.
    ''' </summary>
    Public Sub UpdateLastRun()
        Dim dsSave As New DataSet
        If dtLastRun.Rows.Count > 0 Then dsSave.Tables.Add(dtLastRun.Copy())
        If dsSave IsNot Nothing AndAlso _
                             dsSave.Tables IsNot Nothing AndAlso dsSave.Tables.Count > 0 Then
            If dsSave.Tables(0).Rows.Count > 0 Then
                dsSave.WriteXml(_XMLPathLastRun, XmlWriteMode.IgnoreSchema)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as UpdateLastRun. An empty table keeps the previous event-log file, and a
    ''' Nothing table throws to the caller.
    ''' </summary>
    Public Sub UpdateLastEventLog()
        Dim dsSave As New DataSet
        If dtLastEventLog.Rows.Count > 0 Then dsSave.Tables.Add(dtLastEventLog.Copy())
        If dsSave IsNot Nothing AndAlso _
                             dsSave.Tables IsNot Nothing AndAlso dsSave.Tables.Count > 0 Then
            If dsSave.Tables(0).Rows.Count > 0 Then
                dsSave.WriteXml(_XMLPathLastEventLog, XmlWriteMode.IgnoreSchema)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A missing or unreadable file, or a file with no tables, makes ReadXml or Tables(0) throw.
    ''' That exception is logged and returned as text. Only the first row is used, and any later
    ''' rows are ignored.
    ''' </summary>
    Public Function View() As String
        Dim dsview As New DataSet
        Try
            dsview.ReadXml(_XMLPath)

            If dsview IsNot Nothing AndAlso dsview.Tables IsNot Nothing AndAlso dsview.Tables(0).Rows.Count > 0 Then
                ' The file's column names differ from the property names in places: alertemail
                ' feeds Alerttoemail, smtpuserpassword feeds Smtppassword, weeklyday feeds WDays
                ' and monthlyday feeds MDays. A missing column throws and stops the load there.
                ' Properties assigned before that point keep their new values, and later ones keep
                ' their old values.
                Servername = dsview.Tables(0).Rows(0).Item("Servername")
                Devices = dsview.Tables(0).Rows(0).Item("devices")
                Alerttoemail = dsview.Tables(0).Rows(0).Item("alertemail")
                CC = dsview.Tables(0).Rows(0).Item("cc")
                BCC = dsview.Tables(0).Rows(0).Item("bcc")
                Smtpserver = dsview.Tables(0).Rows(0).Item("smtpserver")
                Smtpusername = dsview.Tables(0).Rows(0).Item("smtpusername")
                Smtppassword = dsview.Tables(0).Rows(0).Item("smtpuserpassword")
                DHours = dsview.Tables(0).Rows(0).Item("dailyhours")
                DMinutes = dsview.Tables(0).Rows(0).Item("dailyminutes")
                DAMPM = dsview.Tables(0).Rows(0).Item("dailyampm")
                WDays = dsview.Tables(0).Rows(0).Item("weeklyday")
                WHours = dsview.Tables(0).Rows(0).Item("weeklyhours")
                WMinutes = dsview.Tables(0).Rows(0).Item("weeklyminutes")
                WAMPM = dsview.Tables(0).Rows(0).Item("weeklyampm")
                MDays = dsview.Tables(0).Rows(0).Item("monthlyday")
                MHours = dsview.Tables(0).Rows(0).Item("monthlyhours")
                MMinutes = dsview.Tables(0).Rows(0).Item("monthlyminutes")
                MAMPM = dsview.Tables(0).Rows(0).Item("monthlyampm")
                Percent = dsview.Tables(0).Rows(0).Item("percent")
                Drivename = dsview.Tables(0).Rows(0).Item("drivename")
            End If
            Return ""
        Catch ex As Exception
            Call Error_Handler_File("View settings", ex.Message)
            Return ex.ToString
        End Try
    End Function

End Class
''' <summary>
''' Builds and sends one HTML alert message per call and keeps no state between calls.
''' </summary>
Public Class SendEMail

    ''' <summary>
    ''' The parameter order is sender, subject, body, recipient, cc, bcc, server, user, password.
    ''' Returns "" after a successful send and an error message otherwise.
    ''' </summary>
    Function sendMail(ByVal fromaddress As String, ByVal strSubject As String, ByVal strBody As String, ByVal toaddress As String, ByVal cc As String, ByVal bcc As String, ByVal SMTPserver As String, ByVal SMTPuser As String, ByVal SMTPpassword As String) As String
        Try
            Dim Mess As New Mail.MailMessage
            ' strBody is inserted into the HTML without change, so markup in it is rendered. Plain
            ' line breaks in it are not turned into breaks in the mail.
            Dim maildata As String = String.Empty
            maildata += "<html><head>"
            maildata += "<title></title>"
            maildata += "</head>"
            maildata += "<body><Font face=""tahoma"" size=""2"">"
            maildata += "<br>"
            maildata += strBody & "<br>"
            maildata += "</font></body>"
            maildata += "</html>"

            ' Only the sender is checked here. An empty or Nothing sender skips sending, logs the
            ' problem and returns a message.
            If Len(fromaddress) > 0 Then
                Mess.From = New Mail.MailAddress(fromaddress)
                ' An empty or malformed recipient, cc or bcc makes Add throw. That exception is
                ' caught below and its message is returned.
                Mess.To.Add(toaddress)
                If cc <> "" Then Mess.CC.Add(cc)
                If bcc <> "" Then Mess.Bcc.Add(bcc)
                ' The subject gets a leading and trailing space and the current local time in the
                ' default date-to-text format, for example " Disk alert: <now> ".
                Mess.Subject = " " & strSubject & ": " & Date.Now & " "
                ' The footer is appended only on the send path, just before the body is assigned.
                maildata += "<br><br><Font face=""tahoma"" size=""2"">This alert has been generated by Free Disk Alert utility from Example Vendor. For more information please visit <a href=""http://www.vendor.example"">www.vendor.example</a></font>"
                Mess.Body = maildata
                Mess.IsBodyHtml = True
                ' Using disposes the message and the client after Send, whether or not Send
                ' succeeds.
                Using Mess
                    Using sc As New Mail.SmtpClient(SMTPserver)
                        ' Credentials are set even when the user and password are empty. No port
                        ' or SSL setting is made, so the client's defaults apply.
                        sc.Credentials = New System.Net.NetworkCredential(SMTPuser, SMTPpassword)
                        sc.Send(Mess)
                    End Using
                End Using
            Else
                Call Error_Handler_File("email Class", "Please enter necessary information to send Email")
                Return ("Please enter alert to email id")
            End If
            fromaddress = String.Empty
            Return ("")
        Catch ex As Exception
            ' Unlike clsSettings, only ex.Message is returned here, not the full exception text.
            Call Error_Handler_File("email Class", ex.Message)
            Return (ex.Message)
        End Try
    End Function
End Class
