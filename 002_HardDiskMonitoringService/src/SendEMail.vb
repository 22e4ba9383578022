' Builds HTML alert mails and sends them through an SMTP server with the caller's credentials. On
' failure it writes the error through Error_Handler_File and returns False instead of throwing.
' sendMail wraps a body supplied by the caller. sendDiskLogMail first queries the Windows event
' log over WMI for disk, NTFS and MySql entries, then appends a table of those newer than a stored
' cutoff. That cutoff lives in EventLogEmail.xml beside the executable. It is read at the start of
' sendDiskLogMail and replaced through clsSettings.updateEventLogFile once a mail has been sent,
' so later runs skip the events already reported.
Imports System
Imports System.Xml
Imports System.Management

Public Class SendEMail
    ''' <summary>
    ''' Must name the same file as clsSettings._XMLPathLastEventLog, because that class writes the
    ''' cutoff which is read here.
    ''' </summary>
    Private _XMLEventLog As String = My.Application.Info.DirectoryPath & "\EventLogEmail.xml"
    Dim Xs As New XmlWriterSettings()
    Dim ipaddr As String = Net.Dns.GetHostEntry(Net.Dns.GetHostName()).AddressList(0).ToString()
    Dim Xw As XmlWriter
    ''' <summary>
    ''' Used as the loop variable of sendDiskLogMail's event loop, so each event it enumerates
    ''' overwrites this field.
    ''' </summary>
    Public objMgmt As ManagementObject

    ''' <summary>
    ''' Returns True once the message is handed to the SMTP server. It returns False after logging
    ''' when fromaddress is empty or when any step throws, such as an unparsable address or a
    ''' refused connection. strBody is placed into the HTML as it stands, so the caller may pass
    ''' markup.
    ''' </summary>
    Public Function sendMail(ByVal fromaddress As String, ByVal strSubject As String, ByVal strBody As String, ByVal toaddress As String, ByVal cc As String, ByVal bcc As String, ByVal SMTPserver As String, ByVal SMTPuser As String, ByVal SMTPpassword As String) As Boolean
        ' Create the message.
        Try

            Dim mailMessage As New System.Net.Mail.MailMessage()

            Dim sBody As String = String.Empty
            sBody += "<html><head>"
            sBody += "<title></title>"
            sBody += "</head>"
            sBody += "<body><Font face=""tahoma"" size=""2"">"
            sBody += "<br>"
            sBody += strBody & "<br>"
            sBody += "</font></body>"
            sBody += "</html>"
            ' Len of Nothing is 0, so a missing sender takes the Else branch as well.
            If Len(fromaddress) > 0 Then
                mailMessage.From = New System.Net.Mail.MailAddress(fromaddress)
                ' MailAddressCollection.Add accepts a comma-separated list, so one string can
                ' carry several recipients. An empty string throws and ends in the Catch.
                mailMessage.To.Add(toaddress)
                ' In VB a Nothing string equals "", so a missing cc or bcc is skipped rather than
                ' added.
                If cc <> "" Then
                    mailMessage.CC.Add(cc)
                End If
                If bcc <> "" Then
                    mailMessage.Bcc.Add(bcc)
                End If
                ' For example, "Low space" becomes " Low space: <current date and time> ", with
                ' the date in the current culture's format.
                mailMessage.Subject = " " & strSubject & ": " & Date.Now & " "
                mailMessage.Body = sBody
                mailMessage.IsBodyHtml = True
                ' The message is disposed when the Using ends, whether Send succeeds or throws.
                Using mailMessage
                    Using mailClient As New System.Net.Mail.SmtpClient(SMTPserver)
                        mailClient.Credentials = New System.Net.NetworkCredential(SMTPuser, SMTPpassword)
                        mailClient.Send(mailMessage)
                    End Using
                End Using
            Else
                Error_Handler_File("email Class", "Please enter necessary information to send Email")
                Return False
            End If
            fromaddress = String.Empty
            Return True
        Catch ex As Exception
            Error_Handler_File("email Class", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True also when nothing is sent, and that happens in two cases. The first is when
    ''' strBody is empty and no event passes the cutoff. The second is when fromaddress is empty. In
    ''' both cases the cutoff file is left unchanged. Any exception, including a WMI or SMTP
    ''' failure, is logged and returns False.
    ''' </summary>
    Public Function sendDiskLogMail(ByVal fromaddress As String, ByVal strSubject As String, ByVal strBody As String, ByVal toaddress As String, ByVal cc As String, ByVal bcc As String, ByVal SMTPserver As String, ByVal SMTPuser As String, ByVal SMTPpassword As String) As Boolean
        ' Create the message.
        Dim mailMessage As New System.Net.Mail.MailMessage()
        Try
            ' Keeps its default of midnight on 1 January 0001 when EventLogEmail.xml is absent, so
            ' every matching event passes the comparison below.
            Dim lastrundate As DateTime
            Dim Counter As Integer = 0
            Dim bResult As Boolean
            Dim strMsgHead As String = ""
            Dim strMsg As String = ""
            bResult = My.Computer.FileSystem.FileExists(_XMLEventLog)
            If bResult = True Then
                Dim ds As New DataSet
                ds.ReadXml(_XMLEventLog)
                ' The stored value is text, and assigning it to a DateTime parses it. An empty
                ' file or a missing column throws, and the method returns False without sending.
                lastrundate = ds.Tables(0).Rows(0).Item("EventLogDate")
            End If

            Xs.CheckCharacters = True
            ipaddr = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0).ToString()
            Xs.CloseOutput = True
            ' OR binds looser than AND, so Disk and ntfs entries of every type are returned, but
            ' MySql entries only when they are errors or warnings. The query has no time filter;
            ' the cutoff is applied in the loop.
            Dim searchProcedure As ManagementObjectSearcher = _
                     New ManagementObjectSearcher("SELECT * FROM Win32_NTLogEvent where sourcename ='Disk' or sourcename = 'ntfs' or (sourcename='MySql' and (Type='Error' or Type='Warning'))")


            Dim resultProcedure As ManagementObjectCollection = searchProcedure.Get()
            Dim dtFetchedDate As Date
            For Each objMgmt In resultProcedure
                ' TimeGenerated is a WMI DMTF datetime string, converted here to a local DateTime.
                dtFetchedDate = ManagementDateTimeConverter.ToDateTime(objMgmt("TimeGenerated").ToString())
                ' Compared to the second, as the stored cutoff is. For example, with a cutoff of
                ' 10:15:30, an entry at 10:15:45 is included.
                Dim DateMatchingString As String = dtFetchedDate.Date & " " & ManagementDateTimeConverter.ToDateTime(objMgmt("TimeGenerated")).ToLongTimeString
                If DateTime.Compare(DateMatchingString, lastrundate) > 0 Then
                    Counter = Counter + 1
                    Dim strType As String = IIf(objMgmt("CategoryString") = "", "None", objMgmt("CategoryString"))
                    Dim strUser As String = IIf(objMgmt("user") = "", "N\A", objMgmt("user"))
                    Dim strMessage As String
                    Dim pos As Integer
                    If objMgmt("message") Is Nothing Then
                        strMessage = "N/A"
                    Else
                        strMessage = objMgmt("message").ToString
                        ' Removes every apostrophe one by one, so can't becomes cant.
                        While (strMessage.Contains("'"))
                            pos = strMessage.IndexOf("'")
                            strMessage = strMessage.Remove(pos, 1)
                        End While
                    End If

                    ' The seven cells must stay in the same order as the header row written below:
                    ' type, date, short time, source, category, event code and message.
                    strMsg = strMsg + "<tr>"
                    strMsg = strMsg + "<td><Font face=""tahoma"" size=""1"">" + objMgmt("type").ToString + "</font></td><td><Font face=""tahoma"" size=""1"">" & ManagementDateTimeConverter.ToDateTime(objMgmt("TimeGenerated").ToString()).Date & _
                                "</font></td><td><Font face=""tahoma"" size=""1"">" + ManagementDateTimeConverter.ToDateTime(objMgmt("TimeGenerated")).ToShortTimeString + _
                                "</font></td><td><Font face=""tahoma"" size=""1"">" + objMgmt("SourceName").ToString + "</font></td><td><Font face=""tahoma"" size=""1"">" & strType & "</font></td><td><Font face=""tahoma"" size=""1"">" + objMgmt("EventCode").ToString + "</font></td><td><Font face=""tahoma"" size=""1"">" & strMessage & "</font></td>"
                    strMsg = strMsg + "</tr>"
                End If
            Next objMgmt

            ' Mail is built if either the caller's text or at least one event row exists.
            If strBody <> "" Or strMsg <> "" Then
                Dim sBody As String = String.Empty
                sBody += "<html><head>"
                sBody += "<title></title>"
                sBody += "</head>"
                sBody += "<body><Font face=""tahoma"" size=""2"">"
                sBody += strBody
                sBody += "<br>"
                If strMsg <> "" Then

                    ' A time-only literal converts to midnight on 1 January 0001, which is the
                    ' default value. This branch therefore runs when no cutoff was read, and the
                    ' heading then omits the since date.
                    If lastrundate = "12:00:00 AM" Then
                        sBody += "Disk Event Log Details "
                    Else
                        sBody = sBody + "Disk Event Log Details since : " + Convert.ToString(lastrundate)
                    End If

                    sBody += "<Table Border=1 cellspacing=0>"
                    sBody += "<Tr>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Type</Font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Date</font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Time</font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Source</font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Category<font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Event<font></td>"
                    sBody += "<td><Font face=""tahoma"" size=""1"">Description</font></td>"
                    sBody += "</Tr>"
                    sBody = sBody + strMsg
                    sBody += "</Table>"

                End If
                sBody += "<br><br><br><br>This alert has been generated by Free Disk Alert utility from Example Software. For more information please visit <a href=""http://www.vendor.example"">www.vendor.example</a>"
                sBody += "</font></body>"
                sBody += "</html>"
                ' An empty sender here skips sending silently: nothing is logged and True is still
                ' returned.
                If Len(fromaddress) > 0 Then
                    mailMessage.From = New System.Net.Mail.MailAddress(fromaddress)
                    mailMessage.To.Add(toaddress)
                    If cc <> "" Then
                        mailMessage.CC.Add(cc)
                    End If
                    If bcc <> "" Then
                        mailMessage.Bcc.Add(bcc)
                    End If
                    ' Counter equals the number of table rows. For example, 3 matching events give
                    ' "Subject : <now> (3 Disk Events)".
                    mailMessage.Subject = strSubject & " : " & Date.Now & " (" & Counter.ToString.Trim & " Disk Events)"
                    mailMessage.Body = sBody
                    mailMessage.IsBodyHtml = True

                    Using mailClient As New System.Net.Mail.SmtpClient(SMTPserver)
                        mailClient.Credentials = New System.Net.NetworkCredential(SMTPuser, SMTPpassword)
                        mailClient.Send(mailMessage)
                    End Using
                    ' Reached only after Send returns. A failed send therefore leaves the old
                    ' cutoff, and the same events are reported again next time. A mail carrying
                    ' only strBody also advances the cutoff.
                    Dim objSettings As New clsSettings
                    objSettings.updateEventLogFile()

                End If
            End If
            fromaddress = String.Empty
            Return True
        Catch ex As Exception
            Error_Handler_File("email Class", ex.Message)
            Return False
        Finally
            ' Disposes the message on success, on failure, and when nothing was sent.
            mailMessage.Dispose()
            mailMessage = Nothing

        End Try
    End Function
End Class
