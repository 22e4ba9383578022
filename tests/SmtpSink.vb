Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' An SMTP server on this machine's port 25, where SendEMail's client goes, that keeps the text of
''' each message it receives.
''' </summary>
Public Class SmtpSink
    Implements IDisposable
    ''' <summary>
    ''' Only one sink can hold loopback port 25 at a time, so tests must not overlap, which the
    ''' assembly attribute above ensures. On Linux, binding this port needs privileges.
    ''' </summary>
    Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 25)
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        _listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    ''' <summary>
    ''' Clients are served one at a time. Every command but DATA and QUIT gets 250, and the lines
    ''' between DATA and a lone dot, headers included, become one entry.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Using client As TcpClient = _listener.AcceptTcpClient()
                    Dim reader As New StreamReader(client.GetStream())
                    Dim writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    writer.WriteLine("220 localhost")
                    Dim line As String = reader.ReadLine()
                    Do Until line Is Nothing OrElse line.ToUpper().StartsWith("QUIT")
                        If line.ToUpper().StartsWith("DATA") Then
                            writer.WriteLine("354 End data with .")
                            Dim message As New Text.StringBuilder()
                            line = reader.ReadLine()
                            Do Until line Is Nothing OrElse line = "."
                                message.AppendLine(line)
                                line = reader.ReadLine()
                            Loop
                            SyncLock Messages
                                Messages.Add(message.ToString())
                            End SyncLock
                        End If
                        ' After DATA, this 250 is the reply that accepts the message.
                        writer.WriteLine("250 OK")
                        line = reader.ReadLine()
                    Loop
                    writer.WriteLine("221 Bye")
                End Using
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the listener makes the pending accept throw, which ends Serve. The background
    ''' thread would not keep the test process alive in any case.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
    End Sub
End Class
