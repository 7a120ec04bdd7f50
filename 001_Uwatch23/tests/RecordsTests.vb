Imports System.IO

''' <summary>
''' GPS_Data records: written by GPS_MDBsave and GPS_MDBsaveRetry, read back by MDB_Serch (履歴),
''' MDB_SerchReport (帳票), Form4 (MDB_SerchReportF4) and Form3 (calendar).
''' </summary>
Public Class RecordsTests
    Implements IDisposable

    ''' <summary>
    ''' Today's records file is GPS_Data\yyyyMMdd.mdb beside the executable; the tests delete it so
    ''' that each starts without one.
    ''' </summary>
    Private ReadOnly TodayFile As String = Path.Combine(Application.StartupPath, "GPS_Data", Now.ToString("yyyyMMdd") & ".mdb")

    Public Sub New()
        ' Dispose runs first to clear anything a failed earlier test left, and the retry counter
        ' and queue are emptied.
        Dispose()
        MDB_rCNT = 0
        MDBRetry.MDB_rSTAT = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The retry test puts a directory at the file's path to make saving fail, so a directory
        ' is removed as well as a file.
        If Directory.Exists(TodayFile) Then Directory.Delete(TodayFile)
        If File.Exists(TodayFile) Then File.Delete(TodayFile)
    End Sub

    ''' <summary>One report saved the way the radio handler saves STAT.Foma_STAT(Index).</summary>
    Private Shared Sub Save(ByVal Car As String, ByVal State As String, ByVal Time As String, Optional ByVal Jyusho As String = "")
        ' STAT.Foma_STAT is swapped for a one-vehicle array because GPS_MDBsave saves by index,
        ' then restored afterward.
        Dim Kept() As SettingClass.GPS_State = STAT.Foma_STAT
        ' Time is added to Today as a TimeSpan: "09:30:00" gives today at 9:30. The other fields
        ' are fixed values the search tests compare against.
        STAT.Foma_STAT = {New SettingClass.GPS_State With {.Car_No = Car, .AS_State = State, .AS_Time = Today + TimeSpan.Parse(Time), .AS_jyusho = Jyusho,
                          .AS_Latitude = 128160000, .AS_Longitude = 503173398, .AS_Speed = 4250, .AS_Course = 90, .AS_ALT = 12}}
        GPS_MDBsave(0)
        STAT.Foma_STAT = Kept
    End Sub

    ''' <summary>Runs Body on the program's UI thread with vehicle 7 (配送1号) added to the group.</summary>
    Private Shared Sub Run(ByVal Body As Action(Of Form1))
        Ui.Run(Sub()
                   Dim F1 = Ui.Main()
                   Dim Kept() As GroUpClass.Car = Sinet.CarList
                   ' Kept may be Nothing, hence If(Kept, {}); vehicle "7" with name 配送1号 is
                   ' appended so that lookups by number find a name.
                   Sinet.CarList = If(Kept, {}).Concat({New GroUpClass.Car With {.Car_No = "7", .Name = "配送1号", .SerialNumber1 = "7", .SerialNumber2 = "7"}}).ToArray
                   Try
                       Body(F1)
                   Finally
                       ' The original list is restored in Finally, so a failing body does not
                       ' leave vehicle 7 for the next test.
                       Sinet.CarList = Kept
                   End Try
               End Sub)
    End Sub

    Private Shared Function Rows(ByVal Lv As ListView) As String()
        ' Each item's sub-items are joined with "|" so that a whole row can be compared as one
        ' string.
        Return Lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray
    End Function

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the checks run from the Shown event and Close
    ''' ends the modal loop.
    ''' </summary>
    Private Shared Sub ShowDialog(ByVal F As Form, ByVal WhileShown As Action)
        ' The dialog closes even when a check fails, so that it doesn't stay open for the next test.
        Dim Shown As EventHandler = Sub(s, e)
                                        Try
                                            WhileShown()
                                        Finally
                                            F.Close()
                                        End Try
                                    End Sub
        AddHandler F.Shown, Shown
        Try
            F.ShowDialog()
        Finally
            ' The handler is removed because the My.Forms instance is shared and would otherwise
            ' run these checks again the next time it is shown.
            RemoveHandler F.Shown, Shown
        End Try
    End Sub

    <Fact>
    Public Sub SavedReports_AreFoundByVehicleNumberWithOrWithoutStar()
        Run(Sub(F1)
                   Save("12", "出発", "09:00:00", "札幌市")
                   Save("112", "走行中", "09:05:00")
                   Save("*12", "走行中", "09:10:00")
                   Save("13", "到着", "09:20:00")
                   F1.DateTimePicker1.Value = Today
                   MDB_Serch("12")
                   Dim Grid As DataTable = CType(F1.DataGridView1.DataSource, DataTable)
                   ' Searching "12" finds "12" and "*12" but not "112" or "13"; No keeps each
                   ' record's place in save order, here the first and third saves.
                   Assert.Equal({1, 3}, Grid.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("No"))))
                   Assert.Equal({"12", "*12"}, Grid.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("車両番号"))))
                   Dim First As DataRow = Grid.Rows(0)
                   Assert.Equal(Today.AddHours(9), First("日付時刻"))
                   ' Altitude 12 comes back as the text "12", 内容 is empty and ステータス is null.
                   Assert.Equal({"出発", "札幌市", "12", ""}, {First("状態"), First("住所"), First("高度"), First("内容")})
                   Assert.Equal({128160000, 503173398, 4250, 90}, {First("緯度"), First("経度"), First("速度"), First("進行方向")})
                   Assert.True(IsDBNull(First("ステータス")))
                   ' Two rows means the grid shows no extra new-row line.
                   Assert.Equal(2, F1.DataGridView1.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub Restart_FillsTheHiddenHistoryGridFromTodaysFile()
        Ui.Run(Sub()
                   Dim F1 = Ui.Main(), Settings = Uwatch2._3.My.MySettings.Default
                   Dim KeptName As String = Settings.GroupFileName, KeptPath As String = GroupSavePath, KeptGroups As GroUpClass = Sinet
                   Sinet = New GroUpClass With {.Group = {New GroUpClass.Inet With {.No = 1, .GroupName = "配送", .AreaName = "市内"}},
                                                .CarList = {New GroUpClass.Car With {.GroupNo = 1, .GroupName = "配送", .Area = "市内", .Car_No = "7", .Name = "配送1号", .SerialNumber1 = "7", .SerialNumber2 = "7"}}}
                   GroupSavePath = Path.Combine(Application.StartupPath, "records-test.xml")
                   ' The one-vehicle group is written to its own file so that the restarted Form1
                   ' loads it through GroupFileName.
                   GroupSaveSetting()
                   Save("7", "出発", "09:00:00")
                   Save("7", "到着", "09:30:00")
                   Ui.Answer(DialogResult.OK)
                   F1.Close()
                   Settings.GroupFileName = "records-test.xml"
                   ' With Form1_Loaded reset, Ui.Main creates a new Form1 whose start-up selects
                   ' vehicle 7 and fills the grid from today's file.
                   Form1_Loaded = False
                   Try
                       Dim G = Ui.Main()
                       Assert.Equal("7", G.ComboBox4.SelectedItem)
                       Assert.Equal({"出発", "到着"}, CType(G.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("状態"))))
                   Finally
                       File.Delete(GroupSavePath)
                       Settings.GroupFileName = KeptName
                       ' The setting is saved after restoring it so that the changed file name is
                       ' not what the settings keep.
                       Settings.Save()
                       GroupSavePath = KeptPath
                       Sinet = KeptGroups
                       ' The lists are rebuilt from the restored groups so that later tests see
                       ' the original vehicles.
                       ListView_Ini()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DayWithoutFile_ShowsNoDataAndAnEmptyReport()
        Run(Sub(F1)
                   F1.DateTimePicker1.Value = #1/2/2001#
                   F1.DateTimePicker2.Value = #1/2/2001#
                   MDB_Serch("12")
                   ' On a day with no file, dt stays Nothing, the grid shows one placeholder row
                   ' and is disabled.
                   Assert.Null(dt)
                   Assert.Equal("データがありません", F1.DataGridView1.Rows(0).Cells(0).Value)
                   Assert.False(F1.DataGridView1.Enabled)
                   ' The stale item shows that the report clears the previous list even when there
                   ' is nothing to show.
                   F1.ListView2.Items.Add("前の帳票")
                   MDB_SerchReport("12")
                   Assert.Null(dtRep)
                   Assert.Empty(F1.ListView2.Items)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectingHistoryRows_DrawsThemOnTheMap()
        Run(Sub(F1)
                   Save("7", "出発", "09:00:00", "札幌市")
                   Save("7", "到着", "09:30:00", "小樽市")
                   F1.DateTimePicker1.Value = Today
                   F1.ComboBox4.Items.Clear()
                   F1.ComboBox4.Tag = "0,"
                   F1.ComboBox4.Items.Add("7")
                   ' Selecting the vehicle in ComboBox4 runs the search by itself, which fills the
                   ' grid with two rows.
                   F1.ComboBox4.SelectedIndex = 0
                   Assert.Equal(2, F1.DataGridView1.Rows.Count)
                   F1.DataGridView1.CurrentCell = F1.DataGridView1.Rows(0).Cells(1)
                   ' Clicking a cell turns history display on, and the button text changes to
                   ' 履歴解除.
                   Ui.Raise(F1, "DataGridView1_CellClick", New DataGridViewCellEventArgs(1, 0))
                   Assert.Equal("履歴解除", F1.ToolStripButton5.Text)
                   F1.DataGridView1.Rows(1).Selected = True
                   ' Selecting the second row adds it, so both states are drawn; each label is
                   ' name(vehicle number).
                   Assert.Equal({"出発", "到着"}, History.Select(Function(h) h.State).OrderBy(Function(s) s))
                   Assert.All(History, Sub(h) Assert.Equal("配送1号(7)", h.ShortDispStr))
                   Dim Hit As String = Nothing
                   Dim OnHit As MpgMap.MpgMap.CustomObjectHitEventHandler = Sub(s, e) Hit = e.ID
                   AddHandler F1.MpgMap1.CustomObjectHit, OnHit
                   ' The hit test at the map centre returns a History object for vehicle 7, so the
                   ' history is drawn at the centre.
                   F1.MpgMap1.CustomObjectHitTest(F1.MpgMap1.GetMapCenter)
                   RemoveHandler F1.MpgMap1.CustomObjectHit, OnHit
                   Assert.StartsWith("History,7,", Hit)
                   ' Turning history off again keeps the next test from starting with it on.
                   F1.ToolStripButton5.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub Report_PairsTheLastDepartureWithTheNextArrival()
        Run(Sub(F1)
                   ' The 08:00 arrival comes before any departure and gives no row; 再出発 does not
                   ' count as a departure.
                   Save("7", "到着", "08:00:00")
                   Save("7", "出発", "09:00:00")
                   ' The starred record counts for vehicle 7, so 09:15 is the last departure
                   ' before the arrival; 17's arrival is not vehicle 7's.
                   Save("*7", "出発", "09:15:00")
                   Save("7", "再出発", "09:30:00")
                   Save("17", "到着", "10:00:00")
                   ' 到着しました counts as an arrival: 10:47:30 − 09:15:00 = 01:32:30, with the
                   ' arrival's address; the 11:00 departure has no arrival and gives no row.
                   Save("7", "到着しました", "10:47:30", "小樽市")
                   Save("7", "出発", "11:00:00")
                   F1.DateTimePicker2.Value = Today
                   MDB_SerchReport("7")
                   Assert.Equal({Today.ToString("MM/dd") & "|09:15:00|10:47:30|01:32:30|小樽市"}, Rows(F1.ListView2))
               End Sub)
    End Sub

    <Fact>
    Public Sub Form4_ListsStaysAndTravel_AndPrintsOnlyTheCheckedRows()
        Run(Sub(F1)
                   Save("7", "到着", "08:00:00")
                   Save("7", "出発", "09:00:00")
                   Save("7", "到着", "09:30:00", "札幌市")
                   Save("7", "出発", "09:45:00")
                   Save("7", "出発", "09:50:00")
                   Save("7", "到着", "10:00:00", "小樽市")
                   Save("7", "到着", "10:10:00", "余市町")
                   ' Sixty more departure/arrival pairs from 11:00 (660 minutes), five minutes
                   ' apart with each arrival two minutes later, so the list needs more than one
                   ' printed page.
                   For i As Integer = 0 To 59
                       Save("7", "出発", TimeSpan.FromMinutes(660 + i * 5).ToString)
                       Save("7", "到着", TimeSpan.FromMinutes(662 + i * 5).ToString)
                   Next
                   F1.DateTimePicker2.Value = Today
                   F1.ComboBox6.Items.Clear()
                   F1.ComboBox6.Items.Add("7")
                   F1.ComboBox6.SelectedIndex = 0
                   Dim F4 As Form4 = Uwatch2._3.My.MyProject.Forms.Form4, Listed() As String = Nothing, Pages As New List(Of Integer)
                   ShowDialog(F4, Sub()
                                      Listed = Rows(F4.ListView1)
                                      ' Every row starts checked.
                                      Assert.All(F4.ListView1.Items.Cast(Of ListViewItem), Sub(i) Assert.True(i.Checked))
                                      For Each Keep As Integer In {Listed.Length, 3}
                                          For Each Item As ListViewItem In F4.ListView1.Items
                                              ' The first pass keeps all 63 rows checked and the
                                              ' second only the first 3, giving two pages and then
                                              ' one.
                                              Item.Checked = Item.Index < Keep
                                          Next
                                          ' PreviewPrintController renders pages in memory without
                                          ' a printer, so GetPreviewPageInfo gives the page count.
                                          Dim Preview As New Printing.PreviewPrintController
                                          F4.PrintDocument1.PrintController = Preview
                                          F4.PrintDocument1.Print()
                                          Pages.Add(Preview.GetPreviewPageInfo.Length)
                                      Next
                                  End Sub)
                   Dim Day As String = Today.ToString("MM/dd")
                   Assert.Equal(63, Listed.Length)
                   ' Repeated departures use the last one (09:50) and repeated arrivals the first
                   ' (10:00); travel runs from the previous departure, e.g. 09:00 to 09:30 is
                   ' 00:30:00. The first row has only the 09:00 departure, and the total is 1 + 62
                   ' arrivals = 63.
                   Assert.Equal({Day & "||09:00:00||||配送1号",
                                 Day & "|09:30:00|09:50:00|00:20:00|00:30:00|札幌市|配送1号",
                                 Day & "|10:00:00|11:00:00|01:00:00|00:10:00|小樽市|配送1号"}, Listed.Take(3))
                   Assert.Equal({2, 1}, Pages)
                   Assert.Same(F4.PrintDocument1, F4.PrintPreviewDialog1.Document)
               End Sub)
    End Sub

    <Fact>
    Public Sub Form3_MarksDaysWithRecords_AndSetsThePickersDay()
        Run(Sub(F1)
                   Save("7", "出発", "09:00:00")
                   F1.DateTimePicker1.Value = Today
                   Dim F3 As Form3 = Uwatch2._3.My.MyProject.Forms.Form3
                   Dim Marked As List(Of DateTime) = Nothing, FlagWhileShown As Boolean = True
                   ShowDialog(F3, Sub()
                                      Marked = F3.MonthCalendarEx1.WarningDates
                                      ' Calender_Flg is False while the calendar is open and True
                                      ' again after it closes.
                                      FlagWhileShown = Calender_Flg
                                      F3.MonthCalendarEx1.SetDate(Today.AddDays(-3))
                                      ' Button1 closes with OK and copies the calendar's date,
                                      ' three days back, to DateTimePicker1.
                                      F3.Button1.PerformClick()
                                  End Sub)
                   Assert.Equal(DialogResult.OK, F3.DialogResult)
                   Assert.Contains(Today, Marked)
                   Assert.False(FlagWhileShown)
                   Assert.True(Calender_Flg)
                   Assert.Equal(Today.AddDays(-3), F1.DateTimePicker1.Value.Date)
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedSave_IsQueuedAndWrittenByTheRetry()
        Run(Sub(F1)
                   Dim Retry As Timer = Uwatch2._3.My.MyProject.Forms.Form2.TimerMDB_Retry
                   ' A directory at the file's path makes both saves fail, so they are queued and
                   ' the retry timer is enabled.
                   Directory.CreateDirectory(TodayFile)
                   Save("7", "出発", "09:00:00")
                   Save("7", "到着", "09:30:00")
                   Assert.Equal(2, MDB_rCNT)
                   Assert.True(Retry.Enabled)
                   ' The timer is disabled so that the retry runs only when called here; a failed
                   ' retry keeps both entries and re-enables the timer.
                   Retry.Enabled = False
                   GPS_MDBsaveRetry()
                   Assert.Equal(2, MDB_rCNT)
                   Assert.True(Retry.Enabled)
                   Retry.Enabled = False
                   Directory.Delete(TodayFile)
                   ' Once the path is free, the retry writes both queued records and empties the
                   ' queue, keeping their values (altitude "12").
                   GPS_MDBsaveRetry()
                   Assert.Equal(0, MDB_rCNT)
                   F1.DateTimePicker1.Value = Today
                   MDB_Serch("7")
                   Assert.Equal({"出発", "到着"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("状態"))))
                   Assert.Equal({"12", "12"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("高度"))))
                   ' the day's file made by the retry takes the next report as it comes
                   Save("7", "停車", "10:00:00")
                   ' The file created by the retry takes the next save directly, so nothing is
                   ' queued.
                   Assert.Equal(0, MDB_rCNT)
               End Sub)
    End Sub

End Class
