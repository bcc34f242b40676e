' Stand-in for the daytime service of time.nist.gov (port 13), which this machine cannot reach:
' it listens on 127.0.0.1 and answers each connection with the current UTC time in the NIST
' format, a line feed and then "MJD YY-MM-DD HH:MM:SS TT L H msADV UTC(NIST) *".
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module Daytime

    ''' <summary>
    ''' The reply for a moment in UTC. The Modified Julian Date counts days from 17 November 1858.
    ''' </summary>
    Public Function Reply(ByVal utc As DateTime) As String
        Dim mjd As Integer = CInt((utc.Date - New DateTime(1858, 11, 17)).TotalDays)
        Return vbLf & mjd & " " & utc.ToString("yy-MM-dd HH:mm:ss") & " 00 0 0   0.0 UTC(NIST) * " & vbLf
    End Function

    ''' <summary>
    ''' Answers every connection on 127.0.0.1 at the port until the listener is stopped.
    ''' </summary>
    Public Function Start(Optional ByVal port As Integer = 13) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        Dim hilo As New Thread(Sub() Serve(listener))
        hilo.IsBackground = True
        hilo.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As TcpListener)
        Try
            Do
                Using client As TcpClient = listener.AcceptTcpClient()
                    Dim datos As Byte() = Encoding.ASCII.GetBytes(Reply(DateTime.UtcNow))
                    client.GetStream().Write(datos, 0, datos.Length)
                End Using
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Sub Main()
        Start()
        Console.WriteLine("Daytime stand-in for time.nist.gov on 127.0.0.1 port 13")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
