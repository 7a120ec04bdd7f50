' Stand-in for the base-station radio that the program's Form2 serves (the real radio is a device).
' Radio.exe <host> <port> [unit file | serial1-serial2,lat,lon ...]
'   Connects to the program's server (Form2.StartCAP, JRS_ServerPort 55000) at host:port and reconnects
'   when the link drops. Without units on the command line it reads units.txt beside this exe.
'   Each unit starts at its point, stands, departs, drives (with turns), arrives and stands again; it
'   reports every 10 seconds and at once on departure, arrival and turns.
' Lines (ASCII, CRLF, comma-separated):
'   radio -> PC  GPS,serial1,serial2,yyyyMMddHHmmss,lat,lon,speed,course,alt,fix,state
'                lat/lon: JGD milliseconds of arc; speed: 1/100 km/h; course: degrees from north;
'                alt: metres; fix: 1 = valid; state: 0 停車 1 走行中 2 旋回 3 出発 4 到着
'                ACK,<the command line received>
'   PC -> radio  REQ,serial1,serial2   position request: the radio answers ACK, then that unit's GPS line
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Module Radio

    Class Unit
        Public S1 As Integer, S2 As Long
        Public Lat0 As Double, Lon0 As Double       ' start point
        Public Lat As Double, Lon As Double         ' milliseconds of arc
        Public Speed As Integer                     ' 1/100 km/h
        Public Course As Integer
        Public Alt As Integer
        Public State As Integer
        Public Count As Integer                     ' seconds left in the present stop or drive
    End Class

    Const MetresPerMs As Double = 0.030922          ' one millisecond of latitude
    Const ReportEvery As Integer = 10
    ReadOnly Units As New List(Of Unit)
    ReadOnly Rnd As New Random()
    ReadOnly Gate As New Object

    Function Main(args() As String) As Integer
        If args.Length < 2 Then
            Console.WriteLine("Radio.exe <host> <port> [unit file | serial1-serial2,lat,lon ...]")
            Return 1
        End If
        Dim items As New List(Of String)
        For Each a As String In args.Skip(2)
            If File.Exists(a) Then items.AddRange(File.ReadAllLines(a)) Else items.Add(a)
        Next
        If items.Count = 0 Then items.AddRange(File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "units.txt")))
        For Each l As String In items
            If l.Trim = "" Or l.StartsWith("#") Then Continue For
            Dim f() As String = l.Split(","c)
            Dim s() As String = f(0).Split("-"c)
            Dim u As New Unit With {.S1 = CInt(s(0)), .S2 = CLng(s(1)), .Lat = CDbl(f(1)), .Lon = CDbl(f(2)),
                                    .Alt = Rnd.Next(5, 60), .Count = Rnd.Next(3, 15), .Course = Rnd.Next(0, 360)}
            u.Lat0 = u.Lat : u.Lon0 = u.Lon
            Units.Add(u)
        Next

        Do
            Try
                Using cl As New TcpClient(args(0), CInt(args(1)))
                    Console.WriteLine("connected to " & args(0) & ":" & args(1))
                    Dim wr As New StreamWriter(cl.GetStream(), Text.Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim rd As New StreamReader(cl.GetStream(), Text.Encoding.ASCII)
                    Dim reader As New Thread(Sub() Answer(rd, wr))
                    reader.IsBackground = True
                    reader.Start()
                    SyncLock Gate
                        For Each u As Unit In Units
                            Send(wr, Report(u))
                        Next
                    End SyncLock
                    Dim tick As Integer = 0
                    Do While reader.IsAlive
                        Thread.Sleep(1000)
                        tick += 1
                        SyncLock Gate
                            For i As Integer = 0 To Units.Count - 1
                                If Move(Units(i)) Or (tick + i * 2) Mod ReportEvery = 0 Then Send(wr, Report(Units(i)))
                            Next
                        End SyncLock
                    Loop
                End Using
            Catch ex As Exception When TypeOf ex Is SocketException Or TypeOf ex Is IOException
                Console.WriteLine("no link: " & ex.Message)
            End Try
            Thread.Sleep(2000)
        Loop
    End Function

    ' Acknowledges every command; a position request is answered with that unit's report.
    Sub Answer(rd As StreamReader, wr As StreamWriter)
        Try
            Dim line As String = rd.ReadLine()
            Do While line IsNot Nothing
                Console.WriteLine("<- " & line)
                SyncLock Gate
                    Send(wr, "ACK," & line)
                    Dim f() As String = line.Split(","c)
                    If f.Length = 3 AndAlso f(0) = "REQ" Then
                        For Each u As Unit In Units
                            If u.S1.ToString = f(1) And u.S2.ToString = f(2) Then Send(wr, Report(u))
                        Next
                    End If
                End SyncLock
                line = rd.ReadLine()
            Loop
        Catch ex As IOException
        End Try
    End Sub

    Sub Send(wr As StreamWriter, line As String)
        wr.WriteLine(line)
        Console.WriteLine("-> " & line)
    End Sub

    Function Report(u As Unit) As String
        Return String.Join(",", "GPS", u.S1, u.S2, Date.Now.ToString("yyyyMMddHHmmss"), CLng(u.Lat), CLng(u.Lon),
                           u.Speed, u.Course, u.Alt, 1, u.State)
    End Function

    ' One second of the unit's run; True when it departed, arrived or turned (it reports at once).
    Function Move(u As Unit) As Boolean
        u.Count -= 1
        Select Case u.State
            Case 0, 4                                       ' 停車 / 到着
                u.State = 0
                If u.Count <= 0 Then
                    u.State = 3
                    u.Speed = 1000
                    u.Count = Rnd.Next(60, 120)
                    Return True
                End If
                Return False
            Case Else                                       ' 出発 / 走行中 / 旋回
                If u.Count <= 0 Then
                    u.State = 4
                    u.Speed = 0
                    u.Count = Rnd.Next(20, 40)
                    Return True
                End If
                Dim dy As Double = (u.Lat0 - u.Lat) * MetresPerMs
                Dim dx As Double = (u.Lon0 - u.Lon) * MetresPerMs * Math.Cos(u.Lat / 3600000 * Math.PI / 180)
                Dim back As Integer = CInt(Math.Atan2(dx, dy) * 180 / Math.PI + 360) Mod 360
                Dim away As Boolean = Math.Sqrt(dx * dx + dy * dy) > 2000 And Math.Abs((u.Course - back + 540) Mod 360 - 180) > 45
                If Rnd.Next(20) = 0 Or away Then
                    ' a turn; far from the start and heading away, it turns back towards it
                    u.State = 2
                    u.Course = If(away, back, (u.Course + If(Rnd.Next(2) = 0, 90, 270)) Mod 360)
                Else
                    u.State = 1
                    u.Speed = Math.Min(Math.Max(u.Speed + Rnd.Next(-500, 800), 1500), 5000)
                End If
                Dim m As Double = u.Speed / 100 / 3.6
                u.Lat += m * Math.Cos(u.Course * Math.PI / 180) / MetresPerMs
                u.Lon += m * Math.Sin(u.Course * Math.PI / 180) / MetresPerMs / Math.Cos(u.Lat / 3600000 * Math.PI / 180)
                Return u.State = 2
        End Select
    End Function

End Module
