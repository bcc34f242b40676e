Module ClockTests

    Private Function ClockSet() As String
        For Each linea As String In Recorded()
            If linea.StartsWith("SetSystemTime") Then
                Return linea.Split(ControlChars.Tab)(1)
            End If
        Next
        Return Nothing
    End Function

    Public Sub AdjustClockSetsThePhoneToTheServersTime()
        Dim server As Net.Sockets.TcpListener = Daytime.Daytime.Start()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f) f.MenuItem4.PerformClick())
        server.Stop()
        Same("Time Ajusted", Messages(1), "the message")
        Dim puesta As DateTime = DateTime.ParseExact(ClockSet(), "yyyy-MM-dd HH:mm:ss", Nothing)
        Expect(Math.Abs((DateTime.UtcNow - puesta).TotalSeconds) < 10, "the clock set to the server's UTC time, not " & ClockSet())
    End Sub

    Public Sub AdjustClockWithoutTheServerFails()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f) f.MenuItem4.PerformClick())
        Same("Connection Failed", Messages(1), "the connection message")
        Expect(Messages(2).StartsWith("Could not get the time from NIST"), "the time message")
        Expect(ClockSet() Is Nothing, "the clock left alone")
    End Sub

    Public Sub PonHoraReadsTheDateAtOffsetSevenAsUtc()
        text1 = vbLf & "61103 26-03-04 05:06:07 00 0 0  50.0 UTC(NIST) * " & vbLf
        ponHora()
        Same("2026-03-04 05:06:07", ClockSet(), "the time set")
        text1 = vbLf & "61103 26-03"
        ponHora()
        Same("Failed to set time. Check NTP String Format.", Messages(1), "a short reply refused")
    End Sub

End Module
