' Holds the service settings as string properties and saves them to small XML files in the
' application directory. Each file holds a one-table DataSet written without a schema. View reads
' XML\Setting.xml and copies the first row into the properties, then calls LastRun to load
' LastRun.xml. Update saves dtTable back to Setting.xml, and UpdateLastRun rewrites LastRun.xml.
' updateEventLogFile stores the current time in EventLogEmail.xml, which SendEMail.sendDiskLogMail
' reads as the cutoff for its event query and calls this method to advance after mailing.
Imports System.Management

Public Class clsSettings
    ''' <summary>
    ''' The table that Update writes. View does not fill it; it fills the string properties instead.
    ''' </summary>
    Public _dtTable As DataTable
    Public _dtLastRun As DataTable
    ''' <summary>
    ''' Sits in an XML subfolder that WriteXml does not create. If the folder is missing, Update's
    ''' write throws and Update returns False.
    ''' </summary>
    Private _XMLPath As String = My.Application.Info.DirectoryPath & "\XML\Setting.xml"
    Private _XMLLastRun As String = My.Application.Info.DirectoryPath & "\LastRun.xml"
    ''' <summary>
    ''' The file name must match SendEMail._XMLEventLog, since that class reads the value written
    ''' here.
    ''' </summary>
    Private _XMLPathLastEventLog As String = My.Application.Info.DirectoryPath & "\EventLogEmail.xml"

    Property dtTable() As DataTable
        Get
            Return _dtTable
        End Get
        Set(ByVal Value As DataTable)
            _dtTable = Value
        End Set
    End Property

    Property dtLastRun() As DataTable
        Get
            Return _dtLastRun
        End Get
        Set(ByVal Value As DataTable)
            _dtLastRun = Value
        End Set
    End Property

    Private _servername As String
    Private _devices As String
    Private _alerttoemail As String
    Private _cc As String
    Private _bcc As String
    Private _smtpserver As String
    Private _smtpusername As String
    Private _smtppassword As String
    ''' <summary>
    ''' These schedule parts come from the dailyhours, dailyminutes and dailyampm columns. The W and
    ''' M fields below map the same way to the weekly and monthly columns, with weeklyday and
    ''' monthlyday for the day.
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
    Private _LastRunTime As String

    ''' <summary>
    ''' Leaves every property Nothing; View must be called before the values are used.
    ''' </summary>
    Sub New()
    End Sub
    Property LastRunTime() As String
        Get
            Return _LastRunTime
        End Get
        Set(ByVal Value As String)
            _LastRunTime = Value
        End Set
    End Property

    Property Servername() As String
        Get
            Return _servername
        End Get
        Set(ByVal Value As String)
            _servername = Value
        End Set
    End Property
    Property Devices() As String
        Get
            Return _devices
        End Get
        Set(ByVal Value As String)
            _devices = Value
        End Set
    End Property
    Property Alerttoemail() As String
        Get
            Return _alerttoemail
        End Get
        Set(ByVal Value As String)
            _alerttoemail = Value
        End Set
    End Property
    Property CC() As String
        Get
            Return _cc
        End Get
        Set(ByVal Value As String)
            _cc = Value
        End Set
    End Property
    Property BCC() As String
        Get
            Return _bcc
        End Get
        Set(ByVal Value As String)
            _bcc = Value
        End Set
    End Property
    Property Smtpserver() As String
        Get
            Return _smtpserver
        End Get
        Set(ByVal Value As String)
            _smtpserver = Value
        End Set
    End Property
    Property Smtpusername() As String
        Get
            Return _smtpusername
        End Get
        Set(ByVal Value As String)
            _smtpusername = Value
        End Set
    End Property
    Property Smtppassword() As String
        Get
            Return _smtppassword
        End Get
        Set(ByVal Value As String)
            _smtppassword = Value
        End Set
    End Property
    Property DHours() As String
        Get
            Return _dhours
        End Get
        Set(ByVal Value As String)
            _dhours = Value
        End Set
    End Property
    Property DMinutes() As String
        Get
            Return _dminutes
        End Get
        Set(ByVal Value As String)
            _dminutes = Value
        End Set
    End Property
    Property DAMPM() As String
        Get
            Return _dampm
        End Get
        Set(ByVal Value As String)
            _dampm = Value
        End Set
    End Property
    Property WDays() As String
        Get
            Return _wdays
        End Get
        Set(ByVal Value As String)
            _wdays = Value
        End Set
    End Property
    Property WHours() As String
        Get
            Return _whours
        End Get
        Set(ByVal Value As String)
            _whours = Value
        End Set
    End Property
    Property WMinutes() As String
        Get
            Return _wminutes
        End Get
        Set(ByVal Value As String)
            _wminutes = Value
        End Set
    End Property
    Property WAMPM() As String
        Get
            Return _wampm
        End Get
        Set(ByVal Value As String)
            _wampm = Value
        End Set
    End Property
    Property MDays() As String
        Get
            Return _mdays
        End Get
        Set(ByVal Value As String)
            _mdays = Value
        End Set
    End Property
    Property MHours() As String
        Get
            Return _mhours
        End Get
        Set(ByVal Value As String)
            _mhours = Value
        End Set
    End Property
    Property MMinutes() As String
        Get
            Return _mminutes
        End Get
        Set(ByVal Value As String)
            _mminutes = Value
        End Set
    End Property
    Property MAMPM() As String
        Get
            Return _mampm
        End Get
        Set(ByVal Value As String)
            _mampm = Value
        End Set
    End Property
    Property Percent() As String
        Get
            Return _percent
        End Get
        Set(ByVal Value As String)
            _percent = Value
        End Set
    End Property
    Property Drivename() As String
        Get
            Return _drivename
        End Get
        Set(ByVal Value As String)
            _drivename = Value
        End Set
    End Property


    ''' <summary>
    ''' Writes dtTable to Setting.xml without a schema and returns False on any error. A DataTable
    ''' can belong to only one DataSet, so a copy is added and dtTable can be written again. An
    ''' empty dtTable leaves ds with no tables, so Tables(0) throws and the Catch returns False.
    ''' </summary>
    Public Function Update() As Boolean
        Dim ds As New DataSet
        Try

            If dtTable.Rows.Count > 0 Then
                ds.Tables.Add(dtTable.Copy())
            End If

            If Not ds Is Nothing Then
                If Not ds.Tables Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' No schema is stored, so when View reads the file back, every column is
                        ' inferred as a string.
                        ds.WriteXml(_XMLPath, XmlWriteMode.IgnoreSchema)
                    End If

                End If
            End If

            Return True
        Catch ex As Exception

            Error_Handler_File("Update settings", ex.Message)
            Return False
        Finally
            ds = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces LastRun.xml with a one-row table whose LastRun column holds strlastrun. With no
    ''' Try, an I/O error reaches the caller. LastRun reads the value back by position,
    ''' Tables(0).Rows(0), so the name the DataSet gives the table does not matter.
    ''' </summary>
    Public Sub UpdateLastRun(ByVal strlastrun As String)
        Dim ds As New DataSet
        Dim dttable As New DataTable()
        dttable.Columns.Add("LastRun")
        Dim dr As DataRow = dttable.NewRow()
        dr("LastRun") = strlastrun
        dttable.Rows.Add(dr)
        If dttable.Rows.Count > 0 Then
            ds.Tables.Add(dttable)
        End If
        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ds.WriteXml(_XMLLastRun, XmlWriteMode.IgnoreSchema)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True after reading Setting.xml, and also when its first table has no rows, in which
    ''' case the properties stay unchanged. A missing file or table, or a missing column, ends in
    ''' the Catch and returns False. So does a row lacking a value, because DBNull cannot be
    ''' converted to String. Properties assigned before that point keep their new values.
    ''' </summary>
    Public Function View() As Boolean
        Dim ds As New DataSet
        Try
            ds.ReadXml(_XMLPath)
            If Not ds Is Nothing Then
                If Not ds.Tables Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Me.Servername = ds.Tables(0).Rows(0).Item("Servername")
                        Me.Devices = ds.Tables(0).Rows(0).Item("devices")
                        Me.Alerttoemail = ds.Tables(0).Rows(0).Item("alertemail")
                        Me.CC = ds.Tables(0).Rows(0).Item("cc")
                        Me.BCC = ds.Tables(0).Rows(0).Item("bcc")
                        Me.Smtpserver = ds.Tables(0).Rows(0).Item("smtpserver")
                        Me.Smtpusername = ds.Tables(0).Rows(0).Item("smtpusername")
                        Me.Smtppassword = ds.Tables(0).Rows(0).Item("smtpuserpassword")
                        Me.DHours = ds.Tables(0).Rows(0).Item("dailyhours")
                        Me.DMinutes = ds.Tables(0).Rows(0).Item("dailyminutes")
                        Me.DAMPM = ds.Tables(0).Rows(0).Item("dailyampm")
                        Me.WDays = ds.Tables(0).Rows(0).Item("weeklyday")
                        Me.WHours = ds.Tables(0).Rows(0).Item("weeklyhours")
                        Me.WMinutes = ds.Tables(0).Rows(0).Item("weeklyminutes")
                        Me.WAMPM = ds.Tables(0).Rows(0).Item("weeklyampm")
                        Me.MDays = ds.Tables(0).Rows(0).Item("monthlyday")
                        Me.MHours = ds.Tables(0).Rows(0).Item("monthlyhours")
                        Me.MMinutes = ds.Tables(0).Rows(0).Item("monthlyminutes")
                        Me.MAMPM = ds.Tables(0).Rows(0).Item("monthlyampm")
                        Me.Percent = ds.Tables(0).Rows(0).Item("percent")
                        Me.Drivename = ds.Tables(0).Rows(0).Item("drivename")
                        ' LastRun has no handler of its own. A missing LastRun.xml therefore makes
                        ' View return False even after every setting above was assigned.
                        LastRun()

                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Error_Handler_File("View settings", ex.Message)
            Return False
        Finally
            ds = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Throws to the caller when LastRun.xml is missing or holds no table. LastRunTime then stays
    ''' unchanged.
    ''' </summary>
    Public Sub LastRun()
        Dim ds As New DataSet
        ds.ReadXml(_XMLLastRun)
        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    Me.LastRunTime = ds.Tables(0).Rows(0).Item("LastRun")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Overwrites EventLogEmail.xml with one row holding the current time. The column is untyped,
    ''' so the time is kept as text, and sendDiskLogMail parses it back into a DateTime to use as
    ''' its cutoff.
    ''' </summary>
    Public Sub updateEventLogFile()
        Dim ds As New DataSet
        Dim dttable As New DataTable()
        dttable.Columns.Add("EventLogDate")
        Dim dr As DataRow = dttable.NewRow()
        dr("EventLogDate") = Now()
        dttable.Rows.Add(dr)
        If dttable.Rows.Count > 0 Then
            ds.Tables.Add(dttable)
        End If

        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ds.WriteXml(_XMLPathLastEventLog, XmlWriteMode.IgnoreSchema)
                End If
            End If
        End If
    End Sub
End Class
