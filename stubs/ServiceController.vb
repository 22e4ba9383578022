' Stand-in for the Windows Service Control Manager as ServiceController reads it: Mono's copy throws
' NotImplementedException. A service runs here under mono-service, which writes its process id to a
' lock file; Start Service.bat names that file for the service, in the temp folder.
Imports System.IO

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Private ReadOnly _lockFile As String

        Public Sub New(ByVal name As String)
            _lockFile = Path.Combine(Path.GetTempPath(), name.Replace(" ", "_") & ".lock")
        End Sub

        ''' <summary>Running while the lock file holds the id of a live process, else Stopped.</summary>
        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                Dim id As Integer
                If File.Exists(_lockFile) AndAlso Integer.TryParse(File.ReadAllText(_lockFile).Trim(), id) Then
                    Try
                        If Not Diagnostics.Process.GetProcessById(id).HasExited Then Return ServiceControllerStatus.Running
                    Catch ex As ArgumentException
                    End Try
                End If
                Return ServiceControllerStatus.Stopped
            End Get
        End Property
    End Class
End Namespace
