' Stand-in for WMI (System.Management): Mono's copy throws NotImplementedException on every query.
' Win32_LogicalDisk comes from this machine's drives; every other class comes from WMI.xml beside
' this assembly, a DataSet XML (a table a class, a row an instance), with its schema inline for byte columns.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly _query As String

        Public Sub New(ByVal queryString As String)
            _query = queryString
        End Sub

        ''' <summary>
        ''' The scope argument is dropped in this stub, so every query reads the same local data,
        ''' unlike System.Management, which connects to the given WMI namespace.
        ''' </summary>
        Public Sub New(ByVal scope As String, ByVal queryString As String)
            Me.New(queryString)
        End Sub

        ''' <summary>Reads "select * from CLASS [where CONDITION]"; the condition filters as DataTable.Select does.</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim query As Match = Regex.Match(_query, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(.+))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not query.Success Then Throw New ArgumentException("Invalid query: " & _query)
            Dim table As DataTable
            If String.Equals(query.Groups(1).Value, "Win32_LogicalDisk", StringComparison.OrdinalIgnoreCase) Then
                table = LogicalDisks()
            Else
                table = DataFileTable(query.Groups(1).Value)
            End If
            Dim result As New ManagementObjectCollection()
            If table Is Nothing OrElse table.Rows.Count = 0 Then Return result
            table.CaseSensitive = False
            For Each row As DataRow In table.Select(If(query.Groups(2).Success, query.Groups(2).Value, ""))
                result.Add(New ManagementObject(row))
            Next
            Return result
        End Function

        Private Shared Function LogicalDisks() As DataTable
            Dim table As New DataTable("Win32_LogicalDisk")
            table.Columns.Add("Name")
            table.Columns.Add("FreeSpace", GetType(ULong))
            table.Columns.Add("Size", GetType(ULong))
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                Dim row As DataRow = table.NewRow()
                row("Name") = drive.Name.Substring(0, drive.Name.Length - 1)
                If drive.IsReady Then
                    row("FreeSpace") = CULng(drive.TotalFreeSpace)
                    row("Size") = CULng(drive.TotalSize)
                End If
                table.Rows.Add(row)
            Next
            Return table
        End Function

        Private Shared Function DataFileTable(ByVal className As String) As DataTable
            Dim file As String = Path.Combine(Path.GetDirectoryName(GetType(ManagementObjectSearcher).Assembly.Location), "WMI.xml")
            If Not IO.File.Exists(file) Then Return Nothing
            Dim data As New DataSet()
            data.ReadXml(file)
            If Not data.Tables.Contains(className) Then Return Nothing
            Return data.Tables(className)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable
        Private ReadOnly _objects As New List(Of ManagementObject)

        Friend Sub Add(ByVal item As ManagementObject)
            _objects.Add(item)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _objects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly _row As DataRow

        Public Sub New()
        End Sub

        Friend Sub New(ByVal row As DataRow)
            _row = row
        End Sub

        ''' <summary>The property's value, or Nothing when it is absent or null.</summary>
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' A property the row lacks gives Nothing in this stub, unlike System.Management,
                ' where asking for a property the object does not have throws ManagementException.
                If _row Is Nothing OrElse Not _row.Table.Columns.Contains(propertyName) OrElse _row.IsNull(propertyName) Then Return Nothing
                Return _row(propertyName)
            End Get
        End Property
    End Class

    Public NotInheritable Class ManagementDateTimeConverter
        ''' <summary>Turns a DMTF date, yyyyMMddHHmmss.ffffff+UUU with the offset in minutes, into local time.</summary>
        Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
            Dim stamp As DateTime = DateTime.ParseExact(dmtfDate.Substring(0, 21), "yyyyMMddHHmmss.ffffff", CultureInfo.InvariantCulture)
            Dim offset As Integer = Integer.Parse(dmtfDate.Substring(21), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture)
            Return New DateTimeOffset(stamp, TimeSpan.FromMinutes(offset)).LocalDateTime
        End Function
    End Class
End Namespace
