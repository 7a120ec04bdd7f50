Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports MpgCommon

''' <summary>
''' 設定・通信画面。グループ・車両の一覧と設定、基地局無線機の接続を待つサーバー(JRS_ServerPort)。
''' 無線機との通信は ASCII のテキスト行(CRLF)で、項目はカンマ区切り:
'''   無線機 → PC  GPS,子機シリアル1,子機シリアル2,yyyyMMddHHmmss,緯度,経度,速度,進行方向,高度,測位,状態
'''                (緯度経度は世界測地系のミリ秒、速度は 1/100 km/h、進行方向は度、高度は m、測位 1 = 有効、
'''                 状態 0 停車 1 走行中 2 旋回 3 出発 4 到着)
'''                ACK,受信したコマンド行
'''   PC → 無線機  REQ,子機シリアル1,子機シリアル2  (その子機の位置要求。無線機は ACK と GPS 行を返す)
''' </summary>
Public Class Form2

    ''' <summary>最後に送ったコマンドに無線機の ACK が返っているか</summary>
    Public Cmd_Ack As Boolean = True

    ''' <summary>住所検索の辞書のパス(Mamt.exe の住所表のあるフォルダ)</summary>
    Friend Smd_Path As String = Application.StartupPath

    ''' <summary>
    ''' GPS_Parse uses the last field of a GPS line as an index into this array, so only 0 to 4 are
    ''' accepted. Car_Object later picks the marker colour by the first character of the word stored
    ''' here.
    ''' </summary>
    Private ReadOnly State_Word() As String = {"停車", "走行中", "旋回", "出発", "到着"}

    ''' <summary>
    ''' Nothing while the server is stopped. StartCAP and StopCAP use this as the running flag, and
    ''' Station_Connected uses it to reject a client accepted after a stop.
    ''' </summary>
    Private Listener As TcpListener                 'サーバー
    ''' <summary>
    ''' Accept_Loop serves one client at a time, so this holds at most one connection.
    ''' Station_Closed ignores any client that is no longer this one.
    ''' </summary>
    Private Station As TcpClient                    '接続中の基地局無線機
    ''' <summary>
    ''' Compared with Car_No in GPS_DataChk. An empty value raises no car.
    ''' </summary>
    Private Priority_Car As String = ""             '地図で一番上に描く車両

    ''' <summary>
    ''' The icons are added after InitializeComponent, once ImageList1 exists. Their order fixes the
    ''' indexes 0 to 5 that ComboBox9_DrawItem reads from its Tag.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' アイコン(0～4 は地図の車両アイコンと同じ色、5 は全グループ)
        For Each Col As Color In New Color() {Color.Cyan, Color.Blue, Color.Purple, Color.Green, Color.Gold, Color.Gray}
            Dim Bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(Bmp)
                g.FillEllipse(New SolidBrush(Col), 2, 2, 12, 12)
                g.DrawEllipse(Pens.Black, 2, 2, 12, 12)
            End Using
            ImageList1.Images.Add(Bmp)
        Next
    End Sub

    ''' <summary>
    ''' Both paths are assigned before TCPLoadSetting and XML_FileRead are called.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GroupSavePath = Application.StartupPath & "\" & My.Settings.GroupFileName
        TCPSavePath = Application.StartupPath & "\TCPSetting.xml"
        TCPLoadSetting()
        XML_FileRead()

        CheckBox1.Checked = My.Settings.Auto_TimeOut
        ' Setting NumericUpDown.Value outside Minimum..Maximum throws, so the saved value is
        ' clamped first. For example, 0 with a minimum of 1 becomes 1.
        NumericUpDown1.Value = Math.Min(Math.Max(My.Settings.AutoDel_Time, NumericUpDown1.Minimum), NumericUpDown1.Maximum)
        CheckBox2.Checked = My.Settings.Auto_Cap
        Label5.Text = "待受ポート：" & JRS_ServerPort.ToString
        ' Started last, so the port label and check boxes already show the loaded settings.
        If My.Settings.Auto_Cap Then StartCAP()
    End Sub

    ' 一覧は隠した後も使うので、閉じる操作(閉じるボタン、Alt+F4)では隠すだけにする。Form1 の終了時の Close では閉じる
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' 0x112 is WM_SYSCOMMAND and 0xF060 is SC_CLOSE. The low four bits of WParam are masked
        ' off before comparing. The message is swallowed, so the form is hidden and not destroyed.
        If m.Msg = &H112 AndAlso (m.WParam.ToInt32 And &HFFF0) = &HF060 Then
            Me.Hide()
            Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub

    '保存
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' If either save throws, the handler returns before My.Settings is changed and before any
        ' refresh.
        Try
            MemSave()
            GroupSaveSetting()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存")
            Exit Sub
        End Try
        My.Settings.Auto_TimeOut = CheckBox1.Checked
        My.Settings.AutoDel_Time = NumericUpDown1.Value
        My.Settings.Auto_Cap = CheckBox2.Checked
        My.Settings.Save()

        ' 受信済みの車両にも新しい登録を当てる
        If STAT.Foma_STAT IsNot Nothing Then
            For i As Integer = 0 To STAT.Foma_STAT.Length - 1
                Car_Match(STAT.Foma_STAT(i))
            Next
        End If
        ' Rebuilds in order: the car list, the panel (only when a group is selected in Form1),
        ' then every map marker.
        ListView1_Listsetup()
        If Form1.ComboBox2.SelectedItem IsNot Nothing Then Panel_Listsetup()
        GPS_DataChk(-1)
        Log_Add("グループファイルを保存しました")
    End Sub

    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        ' Shows the area (group header) of the selected group so it can be changed in ComboBox6.
        If ListView2.SelectedItems.Count > 0 Then ComboBox6.SelectedItem = ListView2.SelectedItems(0).Group.Header
    End Sub

    'グループのエリア変更
    Private Sub ComboBox6_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox6.SelectionChangeCommitted
        ' Or does not short-circuit, but both tests are safe to evaluate. SelectedItems(0) is
        ' reached only when a group is selected.
        If ListView2.SelectedItems.Count = 0 Or ComboBox6.SelectedItem Is Nothing Then Exit Sub
        Dim Gr As ListViewItem = ListView2.SelectedItems(0)
        ' Adding the item to the group whose header matches the chosen area moves the group row
        ' under that area.
        For Each Area As ListViewGroup In ListView2.Groups
            If Area.Header = ComboBox6.SelectedItem.ToString Then Area.Items.Add(Gr)
        Next
        ' Every car whose column 1 (group number) equals the group row's Text gets its area column
        ' 6 rewritten to match.
        For Each Car As ListViewItem In ListView3.Items
            If Car.SubItems(1).Text = Gr.Text Then Car.SubItems(6).Text = ComboBox6.SelectedItem.ToString
        Next
    End Sub

    Private Sub ListView3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView3.SelectedIndexChanged
        If ListView3.SelectedItems.Count > 0 Then
            ' Column 2 holds the car's group name and column 6 its area. These select the matching
            ' entries in the two combo boxes.
            ComboBox9.SelectedItem = ListView3.SelectedItems(0).SubItems(2).Text
            ComboBox8.SelectedItem = ListView3.SelectedItems(0).SubItems(6).Text
        End If
    End Sub

    '車両のグループ変更
    Private Sub ComboBox9_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox9.SelectionChangeCommitted
        ' The group is found by its name in column 1, and only the first group with that name is
        ' used.
        If ListView3.SelectedItems.Count = 0 Or ComboBox9.SelectedItem Is Nothing Then Exit Sub
        Dim Car As ListViewItem = ListView3.SelectedItems(0)
        For Each Gr As ListViewItem In ListView2.Items
            If Gr.SubItems(1).Text = ComboBox9.SelectedItem.ToString Then
                ' The car copies the group's number, name and area, and the area combo follows, so
                ' both columns stay consistent with the group.
                Car.SubItems(1).Text = Gr.Text
                Car.SubItems(2).Text = Gr.SubItems(1).Text
                Car.SubItems(6).Text = Gr.Group.Header
                ComboBox8.SelectedItem = Gr.Group.Header
                Exit For
            End If
        Next
    End Sub

    '車両のエリア変更
    Private Sub ComboBox8_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox8.SelectionChangeCommitted
        If ListView3.SelectedItems.Count > 0 And ComboBox8.SelectedItem IsNot Nothing Then
            ListView3.SelectedItems(0).SubItems(6).Text = ComboBox8.SelectedItem.ToString
        End If
    End Sub

    ' Tag はグループ順のアイコン番号 ("0,3,5,")
    Private Sub ComboBox9_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox9.DrawItem
        ' Index -1 arrives when there is no item to draw.
        If e.Index = -1 Then Exit Sub
        e.DrawBackground()
        If ComboBox9.Tag IsNot Nothing Then
            ' The Tag "0,3,5," splits into "0","3","5","". Item e.Index takes entry e.Index, so
            ' item 1 draws icon 3 (green). The trailing empty entry is never reached while the Tag
            ' has one number per item.
            Dim IcoList() As String = ComboBox9.Tag.ToString.Split(",")
            e.Graphics.DrawImage(ImageList1.Images(CInt(IcoList(e.Index))), e.Bounds.X, e.Bounds.Y, 16, 16)
        End If
        ' The text starts 18 px right, clearing the 16 px icon.
        e.Graphics.DrawString(ComboBox9.Items(e.Index).ToString, e.Font, New SolidBrush(e.ForeColor), e.Bounds.X + 18, e.Bounds.Y)
        e.DrawFocusRectangle()
    End Sub

    '----------------------------------------------------------------------------
    ' サーバー
    '----------------------------------------------------------------------------
    Public Sub StartCAP()
        ' A second call while already listening skips creating another listener and only refreshes
        ' the toolbar state.
        If Listener Is Nothing Then
            Try
                ' IPAddress.Any listens on every local interface.
                Listener = New TcpListener(System.Net.IPAddress.Any, JRS_ServerPort)
                Listener.Start()
            Catch ex As Exception
                ' On failure the field is reset and the handler returns, so the toolbar keeps
                ' showing the stopped state.
                Listener = Nothing
                Form1.statusHelp.Text = "サーバーを起動できません：" & ex.Message
                Exit Sub
            End Try
            ' A background thread does not keep the process alive at exit. The listener is passed
            ' as the argument, so the thread keeps its own reference after StopCAP clears the
            ' field.
            Dim th As New Thread(AddressOf Accept_Loop)
            th.IsBackground = True
            th.Start(Listener)
        End If
        Form1.ToolStripButton2.Checked = True
        Form1.ToolStripButton2.BackColor = Color.LightPink
        Form1.ToolStripButton3.Checked = False
        Form1.ToolStripButton3.BackColor = Color.Transparent
        Form1.Button2.Enabled = True
        Form1.statusHelp.Text = "サーバーを起動しました(ポート" & JRS_ServerPort.ToString & ")　基地局無線機の接続を待っています"
        Log_Add("サーバー起動")
    End Sub

    Public Sub StopCAP()
        If Listener IsNot Nothing Then
            ' Stop makes the blocking AcceptTcpClient in Accept_Loop throw, which ends that thread
            ' through its outer Catch.
            Listener.Stop()
            Listener = Nothing
            Log_Add("サーバー停止")
        End If
        If Station IsNot Nothing Then
            ' Closing the client ends the pending ReadLine in Accept_Loop. Station_Closed then
            ' arrives with a client that no longer equals Station (now Nothing) and returns at
            ' once.
            Station.Close()
            Station = Nothing
        End If
        ' StationConnect is cleared here and in Station_Closed, and set only in Station_Connected.
        StationConnect = False
        Link_State("CLOSED")
        Form1.ToolStripButton2.Checked = False
        Form1.ToolStripButton2.BackColor = Color.Transparent
        Form1.ToolStripButton3.Checked = True
        Form1.ToolStripButton3.BackColor = Color.LightPink
        Form1.Button2.Enabled = False
        Form1.statusHelp.Text = "サーバーを停止しました"
    End Sub

    ' 受け付けと受信のスレッド。受けた行は UI スレッドへ渡す
    Private Sub Accept_Loop(ByVal Lsn As Object)
        Try
            Do
                ' Blocks until a radio connects. The next connection is accepted only after this
                ' client's stream ends.
                Dim Cl As TcpClient = CType(Lsn, TcpListener).AcceptTcpClient()
                ' BeginInvoke queues Station_Connected, every received line and Station_Closed on
                ' the UI thread in arrival order. All state is therefore changed on the UI thread
                ' only.
                BeginInvoke(New Action(Of TcpClient)(AddressOf Station_Connected), Cl)
                Try
                    Dim Rd As New StreamReader(Cl.GetStream(), Encoding.ASCII)
                    Dim Line As String = Rd.ReadLine()
                    ' ReadLine returns Nothing when the radio closes the connection, which leaves
                    ' the read loop normally.
                    Do While Line IsNot Nothing
                        BeginInvoke(New Action(Of String)(AddressOf Rx_Line), Line)
                        Line = Rd.ReadLine()
                    Loop
                Catch ex As IOException
                Catch ex As ObjectDisposedException
                End Try
                ' Posted whether the read loop ended normally or by IOException or
                ' ObjectDisposedException. Any other exception leaves the whole loop through the
                ' outer Catch.
                BeginInvoke(New Action(Of TcpClient)(AddressOf Station_Closed), Cl)
            Loop
        Catch ex As Exception
            ' サーバー停止(Listener.Stop)またはフォームの終了
        End Try
    End Sub

    Private Sub Station_Connected(ByVal Cl As TcpClient)
        ' A connection accepted just before StopCAP ran is closed instead of adopted.
        If Listener Is Nothing Then
            Cl.Close()
            Exit Sub
        End If
        Station = Cl
        StationConnect = True
        ' Reset so the first REQ on a new link is not held back by an ACK lost with an earlier
        ' connection.
        Cmd_Ack = True
        Link_State("ESTABLISHED")
        Form1.statusHelp.Text = "基地局無線機と接続しました(" & Cl.Client.RemoteEndPoint.ToString & ")"
        Log_Add("接続 " & Cl.Client.RemoteEndPoint.ToString)
    End Sub

    Private Sub Station_Closed(ByVal Cl As TcpClient)
        ' Ignores a client that StopCAP already closed and cleared, so the link state and log are
        ' not updated twice.
        If Station IsNot Cl Then Exit Sub
        Station.Close()
        Station = Nothing
        StationConnect = False
        Cmd_Ack = True
        Link_State("CLOSED")
        Form1.statusHelp.Text = "基地局無線機との接続が切れました"
        Log_Add("切断")
    End Sub

    ' 無線機との接続の状態を全車両に付ける
    Private Sub Link_State(ByVal State As String)
        ' Only cars already in STAT are marked. A car added later gets "ESTABLISHED" from
        ' GPS_Update.
        If STAT.Foma_STAT Is Nothing Then Exit Sub
        For i As Integer = 0 To STAT.Foma_STAT.Length - 1
            STAT.Foma_STAT(i).TCP_State = State
        Next
    End Sub

    Private Sub Rx_Line(ByVal Line As String)
        Log_Add("受信 " & Line)
        Dim Rep As New SettingClass.GPS_State
        ' Any line beginning "ACK," opens the send gate. The echoed command is not compared with
        ' the one sent.
        If Line.StartsWith("ACK,") Then
            Cmd_Ack = True
        ElseIf GPS_Parse(Line, Rep) Then
            GPS_Receive(Rep)
        End If
    End Sub

    ''' <summary>
    ''' 無線機へ子機の位置要求を送る。Ack_Chk が True のときは前のコマンドの ACK が来るまで送らない。
    ''' </summary>
    Public Function Send_GPSrequestCMD(ByVal Serial1 As String, ByVal Serial2 As String, ByVal Ack_Chk As Boolean) As Boolean
        ' Returns False and leaves Cmd_Ack unchanged in three cases: no radio is connected, the
        ' gate is closed while Ack_Chk is True, or the write fails. With Ack_Chk False the request
        ' is sent even while an ACK is still pending.
        If Station Is Nothing Then Return False
        If Ack_Chk And Not Cmd_Ack Then Return False
        ' For serials " 12" and "3456 " the line sent is "REQ,12,3456".
        Dim Line As String = "REQ," & Serial1.Trim & "," & Serial2.Trim
        Try
            Dim Buf() As Byte = Encoding.ASCII.GetBytes(Line & vbCrLf)
            Station.GetStream().Write(Buf, 0, Buf.Length)
        Catch ex As Exception
            Log_Add("送信できません " & ex.Message)
            Return False
        End Try
        ' The gate stays closed until Rx_Line sees an ACK line.
        Cmd_Ack = False
        Form1.ToolStripLabel2.BackColor = Color.Salmon
        ' Restarting the timer keeps the send lamp lit for one full interval after the latest
        ' send. Timer_LightOFF_Tick then clears it.
        Timer_LightOFF.Stop()
        Timer_LightOFF.Start()
        Log_Add("送信 " & Line)
        Return True
    End Function

    '----------------------------------------------------------------------------
    ' 車両の報告
    '----------------------------------------------------------------------------
    ''' <summary>GPS 行を読む。形が違えば False。</summary>
    Friend Function GPS_Parse(ByVal Line As String, ByRef Rep As SettingClass.GPS_State) As Boolean
        Dim F() As String = Line.Split(","c)
        ' Exactly 11 comma-separated fields are required, with "GPS" first. A comma inside a field
        ' would shift the count and reject the line.
        If F.Length <> 11 OrElse F(0) <> "GPS" Then Return False
        Try
            Rep.Serial_Number1 = Integer.Parse(F(1))
            Rep.Serial_Number2 = Long.Parse(F(2))
            ' The time must be exactly 14 digits in yyyyMMddHHmmss form, parsed independent of the
            ' PC's culture.
            Rep.AS_Time = Date.ParseExact(F(3), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
            Rep.AS_Latitude = Long.Parse(F(4))
            Rep.AS_Longitude = Long.Parse(F(5))
            Rep.AS_Speed = Integer.Parse(F(6))
            Rep.AS_Course = Integer.Parse(F(7))
            ' Altitude is clamped to 0..255, so -5 becomes 0 and 300 becomes 255.
            Rep.AS_ALT = Math.Min(Math.Max(Integer.Parse(F(8)), 0), 255)
            Rep.GPS_OK = (F(9) = "1")
            ' A state number outside 0 to 4 throws here and the line is rejected. Rep may already
            ' hold earlier fields, but Rx_Line discards it on False.
            Rep.AS_State = State_Word(Integer.Parse(F(10)))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Linear search that returns the first car with both serials equal, or -1 when there is no
    ''' match or STAT is empty.
    ''' </summary>
    Friend Function Car_Index(ByVal Serial1 As Integer, ByVal Serial2 As Long) As Integer
        If STAT.Foma_STAT IsNot Nothing Then
            For i As Integer = 0 To STAT.Foma_STAT.Length - 1
                If STAT.Foma_STAT(i).Serial_Number1 = Serial1 And STAT.Foma_STAT(i).Serial_Number2 = Serial2 Then Return i
            Next
        End If
        Return -1
    End Function

    ''' <summary>登録車両(Sinet.CarList)ならその番号・名前・グループ、無ければゲスト "(serial1-serial2)"</summary>
    Friend Sub Car_Match(ByRef Car As SettingClass.GPS_State)
        If Sinet.CarList IsNot Nothing Then
            For Each mCar As GroUpClass.Car In Sinet.CarList
                ' Val reads the leading number of each stored serial string, so registered serials
                ' compare numerically with the parsed ones. The first matching registration wins.
                If Val(mCar.SerialNumber1) = Car.Serial_Number1 And Val(mCar.SerialNumber2) = Car.Serial_Number2 Then
                    Car.Guest = False
                    Car.Car_No = mCar.Car_No
                    Car.Name = mCar.Name
                    Car.GroupNo = mCar.GroupNo
                    Car.GroupName = mCar.GroupName
                    Car.IconIndex = mCar.IconIndex
                    Car.Aria = mCar.Area
                    Exit Sub
                End If
            Next
        End If
        Car.Guest = True
        ' A guest's number is built from its serials, so serials 12 and 3456 give "(12-3456)".
        ' This text is also what GPSList_View and GPS_DataChk match on.
        Car.Car_No = "(" & Car.Serial_Number1.ToString & "-" & Car.Serial_Number2.ToString & ")"
        Car.Name = ""
        Car.GroupNo = 0
        Car.Gu_GroupNo = 0
        Car.GroupName = ""
        Car.IconIndex = 0
        Car.Gu_IconIndex = 0
        Car.Aria = ""
    End Sub

    ''' <summary>報告を STAT に入れる(同じシリアルの車両を更新、無ければ追加)。その番号を返す。</summary>
    Friend Function GPS_Update(ByVal Rep As SettingClass.GPS_State) As Integer
        Dim i As Integer = Car_Index(Rep.Serial_Number1, Rep.Serial_Number2)
        ' For an unknown car the array grows by one and the new slot is the old length. For
        ' example, a new car with 3 stored becomes index 3.
        If i < 0 Then
            If STAT.Foma_STAT Is Nothing Then i = 0 Else i = STAT.Foma_STAT.Length
            ReDim Preserve STAT.Foma_STAT(i)
        Else
            ' 住所は新しい位置の検索が終わるまで前のまま
            Rep.AS_jyusho = STAT.Foma_STAT(i).AS_jyusho
        End If
        ' The registration is re-applied on every report, so a later change in Sinet.CarList takes
        ' effect on the next report.
        Car_Match(Rep)
        ' The receipt time, not the radio's AS_Time, is what TimeOut_Check measures against.
        Rep.AS_Last_Time = Now
        Rep.TCP_State = "ESTABLISHED"
        STAT.Foma_STAT(i) = Rep
        Return i
    End Function

    Friend Sub GPS_Receive(ByVal Rep As SettingClass.GPS_State)
        ' The count is taken before GPS_Update, so an index equal to or above it means the report
        ' added a car.
        Dim Count As Integer = If(STAT.Foma_STAT Is Nothing, 0, STAT.Foma_STAT.Length)
        Dim i As Integer = GPS_Update(Rep)
        Dim NewCar As Boolean = i >= Count
        Dim Car As SettingClass.GPS_State = STAT.Foma_STAT(i)

        GPSList_View(i)
        If NewCar Then
            ' A new car needs a rebuilt panel. For a known car only its button colour is changed.
            If Form1.ComboBox2.SelectedItem IsNot Nothing And Sinet.CarList IsNot Nothing Then Panel_Listsetup()
        Else
            For Each Ctrl As Control In Form1.FlowLayoutPanel1.Controls.Find("CarList_But", True)
                If Ctrl.Tag = Car.Serial_Number1.ToString & "-" & Car.Serial_Number2.ToString Then
                    ' AS_Speed is in 1/100 km/h. Green is shown above 1 km/h: 150 gives 1.5 and
                    ' green, while 100 gives 1.0 and black.
                    If Car.AS_Speed / 100 > 1 Then Ctrl.ForeColor = Color.Green Else Ctrl.ForeColor = Color.Black
                End If
            Next
        End If
        ' 受信ランプ
        If ToolStrip_Gname IsNot Nothing And Car.GroupNo >= 1 And Car.GroupNo <= 16 Then
            ToolStrip_Gname(Car.GroupNo - 1).BackColor = Color.LightGreen
            Timer_LightOFF.Stop()
            Timer_LightOFF.Start()
        End If
        ' The marker is drawn at once with the previous address. The database record is written
        ' later, by Jyusho_Set or by the failure path in Jyusho_Find.
        GPS_DataChk(i)
        Jyusho_Find(i)
    End Sub

    ''' <summary>
    ''' 報告の位置(世界測地系ミリ秒)の住所を検索し、終わったら AS_jyusho を入れて記録する。
    ''' 検索できないときは住所なしで記録する。
    ''' </summary>
    Private Sub Jyusho_Find(ByVal Index As Integer)
        ' Rec keeps the report this search belongs to. Jyusho_Set uses its serials and AS_Time to
        ' find where the address goes.
        Dim Rec As SettingClass.GPS_State = STAT.Foma_STAT(Index)
        Try
            Dim Find As New Mamt.FindAddress(Smd_Path)
            AddHandler Find.FindAddressCoordFinish,
                Sub(sender As Object, e As Mamt.Args.FindAddressCoordFinishEventArgs)
                    ' 検索のスレッドから UI スレッドへ
                    Dim Jyusho As String = ""
                    ' Only the first result is used: its parts Ken, Shi, Oaza and Koaza are joined
                    ' without separators. With no result the address stays empty, but the record
                    ' is still saved.
                    If e.CoordResults IsNot Nothing AndAlso e.CoordResults.Address.Count > 0 Then
                        Dim r As Mamt.ResultCoord = e.CoordResults.Address(0)
                        Jyusho = r.Ken & r.Shi & r.Oaza & r.Koaza
                    End If
                    ' If the form can no longer take BeginInvoke, the exception is swallowed and
                    ' this report is not saved.
                    Try
                        BeginInvoke(New Action(Of SettingClass.GPS_State, String)(AddressOf Jyusho_Set), Rec, Jyusho)
                    Catch ex As Exception
                    End Try
                End Sub
            Dim Param As New Mamt.ParamCoord
            ' Latitude goes to Y and longitude to X. Both stay in the JGD milliseconds received,
            ' matching InputCoord.
            Param.Y = Rec.AS_Latitude
            Param.X = Rec.AS_Longitude
            Param.InputCoord = Mamt.MamtEnum.CoordTypeEnum.JGD
            Find.FindAddressCoord(Param)
        Catch ex As Exception
            Log_Add("住所検索：" & ex.Message)
            GPS_MDBsave(Index)
        End Try
    End Sub

    Private Sub Jyusho_Set(ByVal Rec As SettingClass.GPS_State, ByVal Jyusho As String)
        Dim i As Integer = Car_Index(Rec.Serial_Number1, Rec.Serial_Number2)
        ' The car may have been removed by TimeOut_Check while the search ran. Its result is then
        ' dropped and nothing is saved.
        If i < 0 Then Exit Sub
        ' If the same report is still current, the address is stored with it, so the next redraw
        ' shows it.
        If STAT.Foma_STAT(i).AS_Time = Rec.AS_Time Then
            STAT.Foma_STAT(i).AS_jyusho = Jyusho
            GPS_MDBsave(i)
        Else
            ' 新しい報告が先に来ている: この報告は報告の内容のまま記録する
            Dim Now_Rec As SettingClass.GPS_State = STAT.Foma_STAT(i)
            ' GPS_MDBsave takes an index, so the older report is put into the slot only for the
            ' save. The newer report is then restored, and the older address is never shown for
            ' the newer position.
            Rec.AS_jyusho = Jyusho
            STAT.Foma_STAT(i) = Rec
            GPS_MDBsave(i)
            STAT.Foma_STAT(i) = Now_Rec
        End If
        GPSList_View(i)
        ' A full redraw puts the new address into the car's balloon comment.
        GPS_DataChk(-1)
    End Sub

    ''' <summary>Form1.ListView1 の車両 Index の行に状態と受信時刻を出す(一覧に無いゲストは一覧を作り直す)</summary>
    Public Sub GPSList_View(ByVal Index As Integer)
        Dim Car As SettingClass.GPS_State = STAT.Foma_STAT(Index)
        For Each L As ListViewItem In Form1.ListView1.Items
            ' Rows are matched by the car number in column 0, and only the first matching row is
            ' updated.
            If L.Text = Car.Car_No Then
                L.BackColor = Color.LightGray
                ' Same colour rule as the panel buttons: green only above 1 km/h.
                If Car.AS_Speed / 100 > 1 Then L.ForeColor = Color.Green Else L.ForeColor = Color.Black
                L.SubItems(1).Text = Car.AS_State
                L.SubItems(2).Text = Car.AS_Last_Time.ToLongTimeString
                Exit Sub
            End If
        Next
        ' A guest missing from the list causes a rebuild. A missing registered car is left as it
        ' is.
        If Car.Guest Then ListView1_Listsetup()
    End Sub

    ''' <summary>
    ''' 一覧にある測位済みの車両を MpgMap1 に描く(-1 は全車両の描き直し)。GPS_MapPriorityChk の車両は最後(一番上)に描く。
    ''' 中央へ移動(CheckBox3)のときは、車両 Index が一覧でチェックされた車両なら、その新しい位置を両方の地図の中心にする。
    ''' </summary>
    Public Sub GPS_DataChk(ByVal Index As Integer)
        ' While history is displayed, the live markers are not touched at all.
        If History_Disp Then Exit Sub
        Dim Listed As New List(Of String)
        Dim Checked_Car As String = Nothing
        For Each L As ListViewItem In Form1.ListView1.Items
            Listed.Add(L.Text)
            ' If several rows are checked, the last one is the car that can be centred.
            If L.Checked Then Checked_Car = L.Text
        Next
        Dim Custom_List As New ArrayList
        Dim Top_Obj As MpgCustom.TextObject = Nothing
        Dim Center_Flg As Boolean = False
        If STAT.Foma_STAT IsNot Nothing Then
            For i As Integer = 0 To STAT.Foma_STAT.Length - 1
                ' Only cars with a valid fix and a row in Form1.ListView1 are drawn.
                If STAT.Foma_STAT(i).GPS_OK And Listed.Contains(STAT.Foma_STAT(i).Car_No) Then
                    Dim txt1 As MpgCustom.TextObject = Car_Object(STAT.Foma_STAT(i), i)
                    ' The priority car is held back and appended last, so it is drawn above the
                    ' others.
                    If STAT.Foma_STAT(i).Car_No = Priority_Car Then Top_Obj = txt1 Else Custom_List.Add(txt1)
                    ' With Index -1 no car matches, so a full redraw never moves the map.
                    If i = Index And STAT.Foma_STAT(i).Car_No = Checked_Car Then Center_Flg = True
                End If
            Next
        End If
        If Top_Obj IsNot Nothing Then Custom_List.Add(Top_Obj)
        ' The whole marker set is replaced on every call.
        Form1.MpgMap1.SetCustomData(Custom_List, False)

        If Center_Flg And Form1.CheckBox3.Checked Then
            Dim tky As MpgTransform.Tky2Jgd = MpgTransform.Tky2Jgd.GetInstance("latest")
            ' The stored JGD position is converted with ToTky, the same conversion Car_Object uses
            ' for the markers. MpgMap2 gets the same centre and MpgMap1's angle.
            Dim center As PointLL = tky.ToTky(New PointLL(CInt(STAT.Foma_STAT(Index).AS_Longitude), CInt(STAT.Foma_STAT(Index).AS_Latitude)))
            Form1.MpgMap1.MapCenter = center
            Form1.MpgMap1.RePaint()
            Form1.MpgMap2.SetMapCenter(center)
            Form1.MpgMap2.MapAngle = Form1.MpgMap1.MapAngle
            Form1.MpgMap2.RePaint()
        End If
    End Sub

    ' 地図の車両(Hist_Disp の履歴と同じ描き方)。ID は "NewData,番号,Index"
    Private Function Car_Object(ByVal Car As SettingClass.GPS_State, ByVal Index As Integer) As MpgCustom.TextObject
        Dim Pen_Color As Color
        ' Each Like pattern is a one-character class, so only the first character of AS_State is
        ' tested. "走行中" starts with 走 and gives green. Texts such as "親局" or "(850m)" set in Form1
        ' match none of the patterns and get black.
        Select Case True
            Case Car.AS_State Like "[出発]*"
                Pen_Color = Color.Blue
            Case Car.AS_State Like "[到着]*"
                Pen_Color = Color.Red
            Case Car.AS_State Like "[走行中]*"
                Pen_Color = Color.Green
            Case Car.AS_State Like "[停車]*"
                Pen_Color = Color.Black
            Case Car.AS_State Like "[旋回]*"
                Pen_Color = Color.Magenta
            Case Else
                Pen_Color = Color.Black
        End Select
        Dim txt1 As New MpgCustom.TextObject
        '東京測地系に変換
        Dim tky As MpgTransform.Tky2Jgd = MpgTransform.Tky2Jgd.GetInstance("latest")
        txt1.Point = tky.ToTky(New PointLL(CInt(Car.AS_Longitude), CInt(Car.AS_Latitude)))
        ' The icon is turned by the car's heading and drawn in the state colour.
        txt1.Icon = Rotate(Car.IconIndex, Car.AS_Course, Pen_Color)
        txt1.Title = Car.Car_No
        txt1.TitleFont = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold)

        Dim AS_Comment As String
        AS_Comment = Car.AS_Time.ToLongTimeString & vbCrLf
        AS_Comment = AS_Comment & Car.AS_State & vbCrLf
        ' Speed is shown in km/h with one decimal: 4550 gives "45.5km/h".
        AS_Comment = AS_Comment & (Car.AS_Speed / 100).ToString("0.0") & "km/h" & vbCrLf
        AS_Comment = AS_Comment & Car.AS_jyusho
        txt1.Comment = AS_Comment
        txt1.CommentFont = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold)
        txt1.TextColor = Pen_Color

        Select Case Car_IconType
            ' Car_IconType 0 is a pin at the point. 1 and 2 shift the balloon right by 20 plus
            ' half the text width, so it does not cover the icon.
            Case 0
                txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.Pin
                txt1.Offset = New Point(0, 0)
            Case 1
                txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.Balloon
                Dim sz As Size = TextRenderer.MeasureText(txt1.Title, txt1.CommentFont)
                txt1.Pen = New Pen(Pen_Color)
                txt1.Brush = New SolidBrush(Color.White)
                ' The width is measured on the title alone. For example, a 60 px title gives an
                ' offset of 20 + 30 = 50.
                txt1.Offset = New Point(20 + CInt(sz.Width / 2), 0)
            Case 2
                txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.AdvBallon
                txt1.Pen = New Pen(Pen_Color)
                txt1.Brush = New SolidBrush(Color.White)
                txt1.Title &= " (" & Car.Name & ")"
                Dim longestLine As String = txt1.Title
                For Each l As String In Split(AS_Comment, vbCrLf)
                    ' The widest line is chosen by Shift_JIS byte count, where full-width
                    ' characters count double. That line is then measured to size the offset.
                    If Encoding.GetEncoding("Shift_JIS").GetByteCount(longestLine) < Encoding.GetEncoding("Shift_JIS").GetByteCount(l) Then
                        longestLine = l
                    End If
                Next
                Dim sz As Size = TextRenderer.MeasureText(longestLine, txt1.CommentFont)
                txt1.Offset = New Point(20 + CInt(sz.Width / 2), 0)
        End Select

        ' The ID has the form "NewData,<car number>,<index into STAT>".
        txt1.ID = "NewData," & Car.Car_No & "," & Index.ToString
        txt1.IconZoom = MpgCustom.MpgCustomEnum.IconZoomLevelEnum.Zoom
        txt1.OriginStyle = MpgCustom.MpgCustomEnum.OriginStyleEnum.Align_Normal
        Return txt1
    End Function

    ''' <summary>"番号 (名前)" の車両を地図の一番上に描く</summary>
    Public Sub GPS_MapPriorityChk(ByVal Car_Str As String)
        ' Cleared first, so text that matches no car removes any earlier priority.
        Priority_Car = ""
        If STAT.Foma_STAT IsNot Nothing Then
            For Each Car As SettingClass.GPS_State In STAT.Foma_STAT
                ' Car_Str must be "<number> (<name>)", the same form Car_Object uses for balloon
                ' titles in style 2.
                If Car.Car_No & " (" & Car.Name & ")" = Car_Str Then
                    Priority_Car = Car.Car_No
                    Exit For
                End If
            Next
        End If
        GPS_DataChk(-1)
    End Sub

    '----------------------------------------------------------------------------
    ' タイマー
    '----------------------------------------------------------------------------
    Private Sub Timer_LightOFF_Tick(sender As Object, e As EventArgs) Handles Timer_LightOFF.Tick
        ' One-shot: each send or receive restarts the timer, and one tick clears the send lamp and
        ' every group lamp together.
        Timer_LightOFF.Enabled = False
        Form1.ToolStripLabel2.BackColor = Color.Transparent
        If ToolStrip_Gname IsNot Nothing Then
            For Each L As ToolStripLabel In ToolStrip_Gname
                L.BackColor = Color.Transparent
            Next
        End If
    End Sub

    Private Sub TimerMDB_Retry_Tick(sender As Object, e As EventArgs) Handles TimerMDB_Retry.Tick
        ' One-shot. GPS_MDBsaveRetry runs only while retries are still pending.
        TimerMDB_Retry.Enabled = False
        If MDB_rCNT > 0 Then GPS_MDBsaveRetry()
    End Sub

    Private Sub Timer_TimeOut_Tick(sender As Object, e As EventArgs) Handles Timer_TimeOut.Tick
        ' The list, panel and map are rebuilt only when at least one car was removed.
        If TimeOut_Check(Now) Then
            ListView1_Listsetup()
            If Form1.ComboBox2.SelectedItem IsNot Nothing And Sinet.CarList IsNot Nothing Then Panel_Listsetup()
            GPS_DataChk(-1)
        End If
    End Sub

    ''' <summary>
    ''' 自動削除(My.Settings.Auto_TimeOut)のとき、AutoDel_Time 分以上受信の無い車両を STAT から外す。外したら True。
    ''' </summary>
    Friend Function TimeOut_Check(ByVal NowTime As Date) As Boolean
        ' Or evaluates every test, and all of them are safe. A limit of zero or less disables
        ' removal.
        If Not My.Settings.Auto_TimeOut Or My.Settings.AutoDel_Time <= 0 Or STAT.Foma_STAT Is Nothing Then Return False
        Dim Alive As New List(Of SettingClass.GPS_State)
        For Each Car As SettingClass.GPS_State In STAT.Foma_STAT
            ' Age is measured from the last receipt. With a 10-minute limit, 9.9 minutes keeps the
            ' car and 10.5 removes it.
            If (NowTime - Car.AS_Last_Time).TotalMinutes < My.Settings.AutoDel_Time Then Alive.Add(Car) Else Log_Add("タイムアウト " & Car.Car_No)
        Next
        If Alive.Count = STAT.Foma_STAT.Length Then Return False
        ' An empty result becomes Nothing rather than an empty array, matching the Nothing checks
        ' used elsewhere.
        If Alive.Count = 0 Then STAT.Foma_STAT = Nothing Else STAT.Foma_STAT = Alive.ToArray
        Return True
    End Function

    Private Sub Log_Add(ByVal Str As String)
        ListBox1.Items.Add(Now.ToLongTimeString & " " & Str)
        ' The log is capped at 500 lines by dropping the oldest. The view then scrolls to the
        ' newest line.
        If ListBox1.Items.Count > 500 Then ListBox1.Items.RemoveAt(0)
        ListBox1.TopIndex = ListBox1.Items.Count - 1
    End Sub

End Class
