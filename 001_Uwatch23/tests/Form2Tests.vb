Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Form2 (設定・通信): the lists, the 保存 button, the server the base-station radio connects to, the
''' vehicle reports and polling, through Form1 and the modules as the program joins them.
''' </summary>
Public Class Form2Tests
    Implements IDisposable

    ''' <summary>
    ''' Shared default settings object; the time-out test changes Auto_TimeOut and AutoDel_Time on
    ''' it and puts the kept values back in its Finally block.
    ''' </summary>
    Private Shared ReadOnly Settings As Uwatch2._3.My.MySettings = Uwatch2._3.My.MySettings.Default

    ''' <summary>A base-station radio connected to the running server (lines as Form2 describes).</summary>
    Private Class Radio
        Implements IDisposable
        ''' <summary>
        ''' Connecting happens as the field is initialised, so a Radio can only be created once the
        ''' server is listening (started by StartCAP or ToolStripButton2); with no listener the
        ''' constructor throws SocketException.
        ''' </summary>
        Private ReadOnly Cl As New TcpClient("127.0.0.1", JRS_ServerPort)
        ''' <summary>
        ''' ASCII text with CRLF endings and AutoFlush, so each WriteLine leaves at once as one
        ''' complete line that the server can read.
        ''' </summary>
        Private ReadOnly Wr As New StreamWriter(Cl.GetStream(), Text.Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
        ''' <summary>
        ''' Reads from the same network stream as the writer, so Read returns lines the server sends
        ''' to the radio, such as REQ commands.
        ''' </summary>
        Private ReadOnly Rd As New StreamReader(Cl.GetStream(), Text.Encoding.ASCII)
        Public Sub New()
            ' A stalled Read fails after five seconds instead of blocking the UI thread
            ' indefinitely when an expected line never arrives.
            Cl.ReceiveTimeout = 5000
            ' The server has to register the connection first; waiting for StationConnect keeps a
            ' report from being sent before then.
            Assert.True(Until(Function() StationConnect))
        End Sub
        ''' <summary>
        ''' Field order matches GPS_Parse: serials, time as yyyyMMddHHmmss, latitude, longitude,
        ''' speed, then fixed course 90, altitude 20 and GPS flag 1, then state. For example,
        ''' Report(101, 20001, 128452450, 503161650, 3500, 1) sends
        ''' "GPS,101,20001,&lt;now&gt;,128452450,503161650,3500,90,20,1,1".
        ''' </summary>
        Public Sub Report(S1 As Integer, S2 As Long, Lat As Long, Lon As Long, Speed As Integer, State As Integer)
            Wr.WriteLine(String.Join(",", "GPS", S1, S2, Now.ToString("yyyyMMddHHmmss"), Lat, Lon, Speed, 90, 20, 1, State))
            ' Car_Index is checked for >= 0 before indexing STAT.Foma_STAT, so the wait does not
            ' index with an unknown vehicle; a matching speed shows that this report has been
            ' applied.
            Assert.True(Until(Function() F2.Car_Index(S1, S2) >= 0 AndAlso STAT.Foma_STAT(F2.Car_Index(S1, S2)).AS_Speed = Speed))
        End Sub
        ''' <summary>
        ''' Blocks until the server sends a line or the five-second ReceiveTimeout expires.
        ''' </summary>
        Public Function Read() As String
            Return Rd.ReadLine()
        End Function
        ''' <summary>
        ''' Sends a raw line, such as an ACK reply, with no waiting for its effect; callers use
        ''' Until for that.
        ''' </summary>
        Public Sub Send(Line As String)
            Wr.WriteLine(Line)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing the client drops the connection that the server tracks through
            ' StationConnect.
            Cl.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Uses the default Form2 instance from My.Forms, which is the same object the program uses, so
    ''' state set here is the state Form1 and the modules read.
    ''' </summary>
    Private Shared Function F2() As Form2
        Return Uwatch2._3.My.MyProject.Forms.Form2
    End Function

    ''' <summary>
    ''' Polls the condition, pumping UI messages every 20 ms for up to 15 seconds. The tests run
    ''' inside Ui.Run, so waiting without pumping would keep queued UI work from running. The final
    ''' Cond() call reports the state at the moment of return.
    ''' </summary>
    Private Shared Function Until(Cond As Func(Of Boolean)) As Boolean
        Dim Limit = Now.AddSeconds(15)
        Do Until Cond() OrElse Now > Limit
            Ui.Pump(20)
        Loop
        Return Cond()
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has that text; guests are listed as "(serial1-serial2)", for
    ''' example "(901-29001)".
    ''' </summary>
    Private Shared Function Row(Car_No As String) As ListViewItem
        Return Ui.Main().ListView1.Items.Cast(Of ListViewItem).FirstOrDefault(Function(L) L.Text = Car_No)
    End Function

    ''' <summary>Each test starts with the sample group file, no vehicles, all groups listed and the server stopped.</summary>
    Public Sub New()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   ' The server is stopped before the vehicle array is cleared, so no connection
                   ' left by a previous test remains against the reset state.
                   F2.StopCAP()
                   STAT.Foma_STAT = Nothing
                   History_Disp = False
                   F1.CheckBox3.Checked = True
                   F2.GPS_MapPriorityChk("")
                   ' Every test starts from the sample file test.xml next to the executable; other
                   ' tests that switch files switch back to this one.
                   GroupSavePath = Path.Combine(Application.StartupPath, "test.xml")
                   XML_FileRead()
                   F1.ComboBox1.SelectedIndex = 0
                   F1.ComboBox2.SelectedIndex = 0
               End Sub)
    End Sub

    ''' <summary>
    ''' Stopping the server releases JRS_ServerPort, so the next test can start it again and connect
    ''' a Radio.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub() F2.StopCAP())
    End Sub

    <Fact>
    Public Sub Load_FillsListsAndCombosFromTheGroupFile()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   ' The status file path stays fixed beside the executable, whichever group file
                   ' is loaded.
                   Assert.Equal(Application.StartupPath & "\TCPSetting.xml", TCPSavePath)
                   Assert.Equal({"都心エリア", "副都心エリア"}, F2.ListView2.Groups.Cast(Of ListViewGroup).Select(Function(G) G.Header))
                   Assert.Equal({"本社", "港営業所", "新宿営業所"}, F2.ListView2.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text))
                   ' A vehicle row's sub-items, joined with "|", give group number, number, group
                   ' name, serials, vehicle number, name, area, icon and a flag.
                   Assert.Equal("1|1|本社|101-20001|1号車|佐藤|都心エリア|0|False", String.Join("|", F2.ListView3.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text)))
                   Assert.Equal(2, F2.ComboBox6.Items.Count)
                   Assert.Equal("0,2,3,", F2.ComboBox9.Tag)
                   Assert.True(F2.ImageList1.Images.Count > 5)
                   ' The title shows the group file's name without its extension in full-width
                   ' brackets: test.xml gives ＜test＞.
                   Assert.Contains("＜test＞", F1.Text)
                   Assert.Equal(4, F1.ListView1.Items.Count)
                   ' There is one panel button per listed vehicle; it stays disabled until that
                   ' vehicle reports, and the report test asserts that it becomes enabled.
                   Assert.Equal(4, F1.FlowLayoutPanel1.Controls.Count)
                   Assert.False(F1.FlowLayoutPanel1.Controls(0).Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_WritesEditedGroupsAndVehiclesToTheGroupFile()
        ' The save works on a temporary copy so that test.xml, which the other tests read, is
        ' never overwritten.
        Dim Copy = Path.GetTempFileName()
        Ui.Run(Sub()
                   Try
                       File.Copy(Path.Combine(Application.StartupPath, "test.xml"), Copy, True)
                       GroupSavePath = Copy
                       XML_FileRead()
                       ' Selecting the first vehicle loads its group into ComboBox9 before it is
                       ' changed.
                       F2.ListView3.Items(0).Selected = True
                       Assert.Equal("本社", F2.ComboBox9.SelectedItem)
                       F2.ComboBox9.SelectedIndex = 2
                       ' Setting SelectedIndex from code does not raise SelectionChangeCommitted,
                       ' so the handler is raised explicitly to move the vehicle to the third
                       ' group (GroupNo 3).
                       Ui.Raise(F2, "ComboBox9_SelectionChangeCommitted", EventArgs.Empty)
                       F2.ListView2.Items(1).Selected = True
                       F2.ComboBox6.SelectedIndex = 1
                       ' Changing the second group's area through ComboBox6 also changes the Area
                       ' of every vehicle in that group, as the checks on CarList(2) show.
                       Ui.Raise(F2, "ComboBox6_SelectionChangeCommitted", EventArgs.Empty)
                       F2.Button1.PerformClick()
                       ' A fresh GroUpClass filled by GroupLoadSetting makes the checks below read
                       ' what Button1 wrote to the file, not what is still in memory.
                       Sinet = New GroUpClass
                       GroupLoadSetting()
                       Assert.Equal({3, 1, 2, 3}, Sinet.CarList.Select(Function(C) C.GroupNo))
                       Assert.Equal("副都心エリア", Sinet.CarList(0).Area)
                       Assert.Equal("副都心エリア", Sinet.CarList(2).Area)
                       Assert.Equal("副都心エリア", Sinet.Group(1).AreaName)
                   Finally
                       ' Restoring GroupSavePath and re-reading test.xml undoes the in-memory
                       ' edits even if a check failed.
                       File.Delete(Copy)
                       GroupSavePath = Path.Combine(Application.StartupPath, "test.xml")
                       XML_FileRead()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ServerStartsFollowsTheRadioAndStopsAfterConfirmation()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   ' Starting the server marks button 2 checked and pink, clears button 3 and
                   ' enables polling (Button2).
                   F1.ToolStripButton2.PerformClick()
                   Assert.True(F1.ToolStripButton2.Checked)
                   Assert.Equal(Color.LightPink, F1.ToolStripButton2.BackColor)
                   Assert.False(F1.ToolStripButton3.Checked)
                   Assert.True(F1.Button2.Enabled)
                   Using R As New Radio()
                       R.Report(101, 20001, 128452450, 503161650, 0, 0)
                       ' A report over the connection sets the vehicle's TCP state to ESTABLISHED.
                       Assert.Equal("ESTABLISHED", STAT.Foma_STAT(0).TCP_State)
                       Assert.Contains("接続しました", F1.statusHelp.Text)
                       ' The answer is registered before the click because the stop confirmation
                       ' is modal; the returned function yields the box's text afterward.
                       Dim Msg = Ui.Answer(DialogResult.OK)
                       F1.ToolStripButton3.PerformClick()
                       Assert.Contains("停止しますか", Msg())
                       Assert.False(F1.ToolStripButton2.Checked)
                       Assert.True(F1.ToolStripButton3.Checked)
                       Assert.False(F1.Button2.Enabled)
                       Assert.False(StationConnect)
                       ' Stopping the server sets every tracked vehicle to CLOSED and clears
                       ' StationConnect.
                       Assert.Equal("CLOSED", STAT.Foma_STAT(0).TCP_State)
                       Assert.Throws(Of SocketException)(Sub()
                                                             ' The failing connect proves that the listener is
                                                             ' really closed, not only that the buttons changed.
                                                             Dim C As New TcpClient("127.0.0.1", JRS_ServerPort)
                                                         End Sub)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Report_ShowsInListPanelAndMapWithItsAddressAndIsSaved()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   F2.StartCAP()
                   Using R As New Radio()
                       Row("1号車").Checked = True
                       ' State 1 is shown as 走行中 in green, with the report's last time in the
                       ' third column.
                       R.Report(101, 20001, 128452450, 503161650, 3500, 1)
                       Assert.Equal("走行中", Row("1号車").SubItems(1).Text)
                       Assert.Equal(Color.Green, Row("1号車").ForeColor)
                       Assert.Equal(STAT.Foma_STAT(0).AS_Last_Time.ToLongTimeString, Row("1号車").SubItems(2).Text)
                       Assert.True(F1.FlowLayoutPanel1.Controls(0).Enabled)
                       Assert.Equal(Color.LightGreen, ToolStrip_Gname(0).BackColor)
                       ' The group label lit LightGreen by a report returns to Transparent only
                       ' when the light-off timer ticks; raising the tick handler skips the wait.
                       Ui.Raise(F2, "Timer_LightOFF_Tick", EventArgs.Empty)
                       Assert.Equal(Color.Transparent, ToolStrip_Gname(0).BackColor)
                       ' the map is centred on the checked vehicle (中央へ移動) and the tooltip over it shows its data and address
                       Dim Pos = MpgTransform.Tky2Jgd.GetInstance("latest").ToTky(New MpgCommon.PointLL(503161650, 128452450))
                       ' PointLL takes longitude first, so the reported latitude and longitude
                       ' appear swapped in the call, and the converted point must equal the map
                       ' centre exactly.
                       Assert.Equal(Pos, F1.MpgMap1.GetMapCenter())
                       ' The address is filled after the report is handled, so the check polls
                       ' instead of reading it at once.
                       Assert.True(Until(Function() STAT.Foma_STAT(0).AS_jyusho = "東京都千代田区丸の内一丁目"))
                       F1.MpgMap1.CustomObjectHitTest(Pos)
                       ' ToolTip does not expose its window, so its private tooltip_window field
                       ' is read by reflection to get the text shown by the hit test.
                       Dim Tip = GetType(ToolTip).GetField("tooltip_window", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F1.ToolTip2)
                       Assert.Contains("車両番号:1号車 (佐藤)", CType(Tip, Control).Text)
                       Assert.Contains("場所:東京都千代田区丸の内一丁目", CType(Tip, Control).Text)
                       MDB_Serch("1号車")
                       ' The saved record is picked out by its speed, 3500, which only this report
                       ' uses.
                       Dim Saved = CType(F1.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow).First(Function(D) CInt(D("速度")) = 3500)
                       Assert.Equal("東京都千代田区丸の内一丁目", Saved("住所"))
                       ' a guest gets its own row and button
                       R.Report(901, 29001, 128440000, 503230000, 0, 0)
                       Assert.Equal("停車", Row("(901-29001)").SubItems(1).Text)
                       ' A guest report adds one panel button to the four registered ones.
                       Assert.Equal(5, F1.FlowLayoutPanel1.Controls.Count)
                       ' an unchecked vehicle's report leaves the map where it is
                       Assert.Equal(Pos, F1.MpgMap1.GetMapCenter())
                       ' The check on both maps shows that neither moved for the unchecked guest.
                       Assert.Equal(Pos, F1.MpgMap2.GetMapCenter())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Polling_RequestsSelectedOrAllListedVehiclesOnlyWhileTheServerRuns()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   F2.StartCAP()
                   Using R As New Radio()
                       R.Report(102, 20002, 128433197, 503081489, 0, 0)
                       R.Report(901, 29001, 128440000, 503230000, 0, 0)
                       ' With the guest row selected, Button1 sends a request for that vehicle
                       ' alone, as "REQ,<serial1>,<serial2>".
                       Row("(901-29001)").Selected = True
                       Ui.Raise(F1, "Button1_MouseEnter", EventArgs.Empty)
                       F1.Button1.PerformClick()
                       Assert.Equal("REQ,901,29001", R.Read())
                       ' Cmd_Ack stays False, and the label stays Salmon, until the radio
                       ' acknowledges the request.
                       Assert.False(F2.Cmd_Ack)
                       Assert.Equal(Color.Salmon, F1.ToolStripLabel2.BackColor)
                       F1.Button2.PerformClick()
                       ' While an ACK is pending, Button2 sends nothing: the send log in ListBox1
                       ' has no entry for 2号車.
                       Assert.Null(F2.ListBox1.Items.Cast(Of String).FirstOrDefault(Function(L) L.EndsWith("送信 REQ,102,20002")))
                       R.Send("ACK,REQ,901,29001")
                       Assert.True(Until(Function() F2.Cmd_Ack))
                       F1.Button2.PerformClick()
                       ' After the ACK, Button2 requests every listed vehicle in list order, the
                       ' registered one before the guest.
                       Assert.Equal({"REQ,102,20002", "REQ,901,29001"}, {R.Read(), R.Read()})
                       ' pressed from the keyboard, with the pointer not over the button
                       Ui.Raise(F1, "Button1_MouseLeave", EventArgs.Empty)
                       Row("2号車").Selected = True
                       ' The request is sent even after MouseLeave, so it does not depend on the
                       ' pointer being over the button.
                       F1.Button1.PerformClick()
                       Assert.Equal("REQ,102,20002", R.Read())
                   End Using
                   F2.StopCAP()
                   Row("2号車").Selected = True
                   Ui.Raise(F1, "Button1_MouseEnter", EventArgs.Empty)
                   ' Button1 is re-enabled by hand because stopping the server disabled it; the
                   ' click then shows the not-connected message instead of sending.
                   F1.Button1.Enabled = True
                   Dim Msg = Ui.Answer(DialogResult.OK)
                   F1.Button1.PerformClick()
                   Assert.Equal("基地局無線機と接続されていません", Msg())
               End Sub)
    End Sub

    <Fact>
    Public Sub ListClickDrawsThatVehicleOnTop()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   Dim Car As New SettingClass.GPS_State With {.AS_Latitude = 128452450, .AS_Longitude = 503161650, .GPS_OK = True, .AS_State = "停車"}
                   For Each S In {101, 102}
                       Car.Serial_Number1 = S
                       ' Each pass reuses one GPS_State at the same point: S = 101 gives serials
                       ' 101 and 20001, S = 102 gives 102 and 20002.
                       Car.Serial_Number2 = 20000 + S - 100
                       F2.GPS_Update(Car)
                   Next
                   F2.GPS_DataChk(-1)
                   Dim Pos = MpgTransform.Tky2Jgd.GetInstance("latest").ToTky(New MpgCommon.PointLL(503161650, 128452450))
                   Dim Hit As String = Nothing
                   AddHandler F1.MpgMap1.CustomObjectHit, Sub(s, e) Hit = e.ID
                   F1.MpgMap1.CustomObjectHitTest(Pos)
                   ' The hit ID has the form "NewData,<vehicle>,<index>"; the vehicle updated
                   ' last, 2号車 at index 1, is the one hit on top.
                   Assert.Equal("NewData,2号車,1", Hit)
                   Row("1号車").Selected = True
                   ' Clicking the list with 1号車 selected moves that vehicle's marker above the
                   ' other at the same point.
                   Ui.Raise(F1, "ListView1_Click", EventArgs.Empty)
                   F1.MpgMap1.CustomObjectHitTest(Pos)
                   Assert.Equal("NewData,1号車,0", Hit)
               End Sub)
    End Sub

    <Fact>
    Public Sub StatusFileIsSavedOnCloseAndReadBackAtStart()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   Dim Car As New SettingClass.GPS_State With {.Serial_Number1 = 103, .Serial_Number2 = 20003, .AS_State = "到着", .AS_jyusho = "東京都港区芝公園四丁目"}
                   F2.GPS_Update(Car)
                   Try
                       Ui.Answer(DialogResult.OK)
                       ' The OK answer covers Form1's close confirmation; closing writes the
                       ' vehicle status to TCPSavePath.
                       F1.Close()
                       STAT.Foma_STAT = Nothing
                       ' Clearing STAT and Form1_Loaded makes Ui.Main build a new Form1 that loads
                       ' the status file as at program start.
                       Form1_Loaded = False ' as in a new process
                       Dim G = Ui.Main()
                       Assert.NotSame(F1, G)
                       Assert.Equal("3号車", STAT.Foma_STAT(0).Car_No)
                       Assert.Equal("東京都港区芝公園四丁目", STAT.Foma_STAT(0).AS_jyusho)
                       G.ComboBox1.SelectedIndex = 0
                       Assert.Equal("到着", Row("3号車").SubItems(1).Text)
                   Finally
                       ' Deleting the status file keeps later tests from starting with these
                       ' vehicles.
                       File.Delete(TCPSavePath)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportLines_AreReadOrRejected()
        Ui.Run(Sub()
                   Dim Rep As New SettingClass.GPS_State
                   ' Fields after the time are latitude, longitude, speed, course, altitude, GPS
                   ' flag and state: altitude 300 comes back as 255, flag 0 as GPS_OK False, and
                   ' state 4 as 到着.
                   Assert.True(F2.GPS_Parse("GPS,101,20001,20240315093000,128452450,503161650,4250,270,300,0,4", Rep))
                   Assert.Equal(New Date(2024, 3, 15, 9, 30, 0), Rep.AS_Time)
                   Assert.Equal({128452450L, 503161650L, 4250L, 270L}, {Rep.AS_Latitude, Rep.AS_Longitude, Rep.AS_Speed, Rep.AS_Course})
                   Assert.Equal(CByte(255), Rep.AS_ALT)
                   Assert.False(Rep.GPS_OK)
                   Assert.Equal("到着", Rep.AS_State)
                   ' Rejected lines: ten fields instead of eleven, a non-numeric serial, a time
                   ' not in yyyyMMddHHmmss form, state 9, and an ACK line.
                   For Each Bad In {"GPS,101,20001,20240315093000,1,2,3,4,5,1", "GPS,101,x,20240315093000,1,2,3,4,5,1,0",
                                    "GPS,101,20001,2024-03-15,1,2,3,4,5,1,0", "GPS,101,20001,20240315093000,1,2,3,4,5,1,9", "ACK,REQ,101,20001"}
                       Assert.False(F2.GPS_Parse(Bad, Rep), Bad)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Reports_UpdateTheirVehicleAndMatchRegisteredOrGuest()
        Ui.Run(Sub()
                   Dim Rep As New SettingClass.GPS_State With {.Serial_Number1 = 102, .Serial_Number2 = 20002, .AS_Speed = 100}
                   ' The first report from a registered pair adds it at index 0; a second report
                   ' with the same serials returns that index again.
                   Assert.Equal(0, F2.GPS_Update(Rep))
                   STAT.Foma_STAT(0).AS_jyusho = "前の住所"
                   Rep.AS_Speed = 200
                   Assert.Equal(0, F2.GPS_Update(Rep))
                   With STAT.Foma_STAT(0)
                       Assert.Equal({"2号車", "鈴木", "本社", "都心エリア"}, { .Car_No, .Name, .GroupName, .Aria})
                       Assert.Equal({1, 1}, { .GroupNo, .IconIndex})
                       Assert.False(.Guest)
                       Assert.Equal(200, .AS_Speed)
                       ' Updating from a report replaces the speed but keeps an address already
                       ' stored.
                       Assert.Equal("前の住所", .AS_jyusho)
                       Assert.Equal("ESTABLISHED", .TCP_State)
                   End With
                   Rep.Serial_Number2 = 20001 ' serial 1 of 2号車 with serial 2 of 1号車: not registered
                   ' A pair not registered together becomes a new guest entry, named
                   ' "(serial1-serial2)", with group and icon 0.
                   Assert.Equal(1, F2.GPS_Update(Rep))
                   With STAT.Foma_STAT(1)
                       Assert.True(.Guest)
                       Assert.Equal("(102-20001)", .Car_No)
                       Assert.Equal({0, 0}, { .GroupNo, .IconIndex})
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub TimeOut_RemovesVehiclesSilentForTheSetMinutesOnlyWhenOn()
        ' The two settings are kept so that the Finally block can restore them for other tests.
        Dim Kept = {Settings.Auto_TimeOut, Settings.AutoDel_Time}
        Ui.Run(Sub()
                   Try
                       For Each Min In {4, 6}
                           F2.GPS_Update(New SettingClass.GPS_State With {.Serial_Number1 = 900 + Min, .Serial_Number2 = 1})
                           ' The last entry's time is backdated: guest 904-1 was last seen 4
                           ' minutes ago and 906-1 6 minutes ago.
                           STAT.Foma_STAT(STAT.Foma_STAT.Length - 1).AS_Last_Time = Now.AddMinutes(-Min)
                       Next
                       ' The list rows are built so that the removal from ListView1 can be
                       ' checked.
                       ListView1_Listsetup()
                       Settings.Auto_TimeOut = False
                       Settings.AutoDel_Time = 5
                       Assert.False(F2.TimeOut_Check(Now))
                       Settings.Auto_TimeOut = True
                       Settings.AutoDel_Time = 0
                       ' A limit of 0 minutes removes nothing even with the time-out switched on.
                       Assert.False(F2.TimeOut_Check(Now))
                       Settings.AutoDel_Time = 5
                       ' With a 5-minute limit, the 6-minute vehicle is removed from STAT and from
                       ' the list, and the 4-minute one stays.
                       Ui.Raise(F2, "Timer_TimeOut_Tick", EventArgs.Empty)
                       Assert.Equal("(904-1)", STAT.Foma_STAT.Single().Car_No)
                       Assert.Null(Row("(906-1)"))
                       ' Two minutes later the remaining vehicle is 6 minutes silent and is
                       ' removed; TimeOut_Check returns True and STAT.Foma_STAT becomes Nothing
                       ' once it is empty.
                       Assert.True(F2.TimeOut_Check(Now.AddMinutes(2)))
                       Assert.Null(STAT.Foma_STAT)
                   Finally
                       Settings.Auto_TimeOut = Kept(0)
                       Settings.AutoDel_Time = Kept(1)
                   End Try
               End Sub)
    End Sub
End Class
