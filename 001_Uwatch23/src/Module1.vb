' Holds the application-wide state shared by the forms, such as group and car settings, connection
' flags and map-scale buttons, along with the routines that move that state between XML files,
' Form2's settings lists and Form1's car list, button panel and selectors. Group and car settings
' are read from a file into Sinet by GroupLoadSetting, and ListView_Ini then copies Sinet into
' Form2's list views and Form1's combo boxes. Edits made in Form2's lists go back into Sinet
' through MemSave, which ends by calling ListView_Ini again so every view is rebuilt from the new
' data. Form1's car list and car buttons are built from Form2.ListView3 and Sinet.CarList and are
' shaded from the live status entries in STAT.Foma_STAT. Each map-scale button carries its scale
' range as text in its Tag, and both the highlighting routine and the click handler parse that
' text back.
Imports System
Imports System.Runtime.InteropServices
Imports MpgCommon
Imports MpgCommon.PointLL
Imports System.Xml.Serialization
Imports System.IO
Module Module1

    Public Mpg2_OffsetX As Integer
    Public Mpg2_OffsetY As Integer
    Public Mpg2_RectPointX As Integer
    Public Mpg2_RectPointY As Integer
    Public Mpg2_RectW As Integer
    Public Mpg2_RectH As Integer
    Public RectPx_W As Integer
    Public RectPx_H As Integer

    ''' <summary>
    ''' Win32 call that hides the text caret of the window whose handle is passed; it returns False
    ''' when the call fails.
    ''' </summary>
    Public Declare Function HideCaret Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean

    ''' <summary>
    ''' Shell32 is loaded by an absolute System32 path; uAction selects the printer command, the two
    ''' string buffers carry its arguments, and fModal chooses whether the call waits for
    ''' completion.
    ''' </summary>
    <DllImport("C:\Windows\System32\Shell32.dll", EntryPoint:="SHInvokePrinterCommand")>
    Public Function SHInvokePrinterCommand(ByVal hwnd As IntPtr, ByVal uAction As Integer, ByVal lpBuf1 As String, ByVal lpBuf2 As String, ByVal fModal As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns the capability value selected by nIndex for the device context hdc.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="GetDeviceCaps")>
    Public Function GetDeviceCaps(ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    Public Form1_Loaded As Boolean = False                        'フォーム読み込み完了フラグ
    Public compass_Flg As Boolean = True                          'コンパス表示フラグ
    Public Marker_Flg As Boolean = True                           'マーカークリア表示フラグ
    Public MapScale_Index As Integer = 0                          'マップスケールボタンインデックス
    Public Map2Rect_Drag As Boolean = False

    Public JRS_ServerIP = "203.0.113.20"                          '管制サーバーIPアドレス

    Public JRS_Flg As Boolean = False                             '管制フラグ
    Public DEMO_Server_Flg As Boolean = False                     'デモ(社内)フラグ

    ''' <summary>
    ''' Filled by IPadress_Check, with one byte for each dotted part of the address string in
    ''' left-to-right order.
    ''' </summary>
    Public IPadress(3) As Byte                                    'DNSIPアドレス

    Public Const JRS_DNSServerPort As Integer = 53000             'DNS管制Port
    Public Const JRS_SvrSettingPort As Integer = 53001            '集約設定Port

    Public Const JRS_ServerPort As Integer = 55000                'サーバーPort

    Public Map2_RectG() As Point

    Public MeGroupStr As String                                   'アクセスグループ
    Public TCPSavePath As String                                  'TCP設定ファイルパス

    Public GroupSavePath As String = ""                           'グループ設定ファイルパス
    Public GroupSavePath2 As String = ""                          'グループ設定ファイルパス2

    ''' <summary>
    ''' GroupLoadSetting replaces this object with a newly deserialized instance, so any code that
    ''' kept a reference to the previous instance will not see the loaded data.
    ''' </summary>
    Public Sinet As New GroUpClass                                '営業所設定メモリクラス
    Public Sinet2 As New GroUpClass                               '営業所設定メモリクラス

    ''' <summary>
    ''' Replaced as a whole by TCPLoadSetting and written back by TCPSaveSetting; its Foma_STAT
    ''' entries supply the live status the list and button routines use for colouring.
    ''' </summary>
    Public STAT As New SettingClass
    Public TempSTAT As New SettingClass
    Public MDBRetry As New SettingClass
    Public MDB_rCNT As Integer = 0

    Public SorceMAC(6) As Byte
    Public DestMAC(6) As Byte

    Public TCPSource_PortNo As UInt16                             'ポート番号用
    Public TCPDest_PortNo As UInt16                               '　　　　

    Public TCPIdentificationID As UInt16 = 1
    Public OLD_TCPIdentificationID As UInt16 = 1

    Public Test_Flg As Boolean

    Public SEQ_No As UInt32  'シーケンス番号
    Public ACK_SEQ_No As UInt32 = 2502290193  'シーケンス番号

    ''' <summary>
    ''' Evaluates to 1260.
    ''' </summary>
    Public size_Window As UInt16 = 20 * 63

    Public IPaddress(4) As Byte
    Public MyIPaddress(4) As Byte
    Public St_Priority_Num As Integer = 0

    Public Timer_Priority() As System.Windows.Forms.Timer           '優先 Timer

    Public Form1_CheckBox1_Checked As Boolean = False

    Public Port1_VoiceData As Byte() = Nothing
    Public Station_Mode_Flg As Boolean = False

    Public dt As DataTable = Nothing
    Public dtRep As DataTable = Nothing

    Public History_Disp As Boolean = False
    Public RirekiSelect_Flg As Boolean = False

    ''' <summary>
    ''' Must hold at least 16 labels before ListView_Ini runs, because that routine hides indexes 0
    ''' to 15 and then addresses each label by group number minus one.
    ''' </summary>
    Public ToolStrip_Gname() As ToolStripLabel

    Public StationGroupName As String               '営業所名
    Public Station_Mode As Integer
    Public Car_IconType As Integer = 1
    Public AvtiForm_Close As Boolean = False
    Public Calender_Flg As Boolean = True
    Public YearDispMode As Boolean = False
    Public StationConnect As Boolean = False
    Public Stpt As PointLL

    Public StNumber1 As Integer = 0
    Public StNumber2 As Long = 0

    ''' <summary>
    ''' The mutex is unnamed, so it orders only threads inside this process; TCPSaveSetting is the
    ''' only routine that uses it.
    ''' </summary>
    Dim mtx As New Threading.Mutex()


    Public Structure H_List
        Public m_strElementID_History As String
        Public Car_No As String
        Public IconIndex As Integer
        Public Lat As Integer
        Public Lon As Integer
        Public DispStr As String
        Public ShortDispStr As String
        Public Time As DateTime
        Public State As String
        Public jyusho As String
        Public Speed As Integer
        Public Course As Integer
        Public FLG_State As Byte
        Public Name As String
    End Structure

    Public History() As H_List
    ''' <summary>
    ''' MemSave recreates this array with one started Stopwatch per group, so the elements match
    ''' Sinet.Group by index.
    ''' </summary>
    Public sw() As Stopwatch
    Public DRC1_ReqTime As DateTime

    Public OS_Paltform() As String
    Public OS_VersionMajor As Integer
    Public Cursor_Hit As PointF
    Public StationPos As Point


    ''' <summary>
    ''' Adds modulo 2^32 by doing the sum in a 64-bit variable; since both operands are below 2^32,
    ''' one subtraction always brings the result back into range.
    ''' </summary>
    Public Function SequenceADD(ByVal SeqNo As UInt32, ByVal NextADD As UInt32) As UInt32
        ' 32ビット加算
        Dim Num As UInt64
        Try
            Num = SeqNo
            Num = Num + NextADD
            ' Example: SeqNo 4294967290 plus NextADD 10 gives 4294967300, which is at least 2^32,
            ' so the result wraps to 4.
            If Num >= 4294967296 Then Num = Num - 4294967296
            SequenceADD = Num
        Catch ex As Exception
            ' On any exception the caller gets the original sequence number back, after a message
            ' box.
            SequenceADD = SeqNo
            MessageBox.Show(ex.Message, "32ビットSequenceADD", MessageBoxButtons.OK)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds every group and car selector from Sinet: Form2's group list grouped by area,
    ''' Form2's car list, and the area and group combo boxes on both forms. It then sets default
    ''' selections and drop-down widths and shows one toolbar label per group.
    ''' </summary>
    Public Sub ListView_Ini()
        Form2.ListView2.Items.Clear()
        Form2.ListView2.Groups.Clear()
        Form2.ListView3.Items.Clear()
        Form2.ComboBox6.Items.Clear()
        Form2.ComboBox8.Items.Clear()
        Form2.ComboBox9.Items.Clear()

        Form1.ToolStripComboBox1.Items.Clear()

        Form1.ComboBox1.Items.Clear()
        ' Index 0 of each Form1 group combo is this "all groups" entry; other routines compare the
        ' selected text with this exact literal, so the two strings must stay identical.
        Form1.ComboBox1.Items.Add("全グループ")

        Form1.ComboBox2.Items.Clear()
        Form1.ComboBox2.Items.Add("全グループ")


        Form1.ComboBox3.Items.Clear()
        Form1.ComboBox3.Items.Add("全グループ")

        Form1.ComboBox5.Items.Clear()
        Form1.ComboBox5.Items.Add("全グループ")

        Dim Group_Tag As String = ""

        If Sinet.Group IsNot Nothing Then
            For Each Enet In Sinet.Group
                Dim Tmpgroup As New System.Windows.Forms.ListViewGroup
                Tmpgroup.Header = Enet.AreaName

                Dim Hitem As New System.Windows.Forms.ListViewItem
                Hitem.Text = Enet.No
                Hitem.ImageIndex = Enet.IconIndex
                Hitem.SubItems.Add(Enet.GroupName)

                Form2.ComboBox9.Items.Add(Enet.GroupName)
                Form1.ComboBox1.Items.Add(Enet.GroupName)
                Form1.ComboBox2.Items.Add(Enet.GroupName)

                Form1.ComboBox3.Items.Add(Enet.GroupName)

                Form1.ComboBox5.Items.Add(Enet.GroupName)

                ' Collects the group icon indexes in group order, so icons 3 and 5 give "3,5,".
                ' The string is later stored in several combo box Tags.
                Group_Tag &= Hitem.ImageIndex.ToString & ","

                '同じエリアか
                Dim add_Flg As Boolean = True
                ' Puts the item into an existing ListView group whose header equals the area name,
                ' so groups that share an area appear under one heading.
                For Each tGr As System.Windows.Forms.ListViewGroup In Form2.ListView2.Groups
                    If tGr.Header = Enet.AreaName Then
                        tGr.Items.Add(Hitem)
                        Form2.ListView2.Items.Add(Hitem)
                        add_Flg = False
                        Exit For
                    End If
                Next

                ' Only the first group of each area creates a heading and adds the area name to
                ' the area combo boxes, which keeps those combos free of duplicates.
                If add_Flg Then
                    Tmpgroup.Items.Add(Hitem)
                    Form2.ListView2.Groups.Add(Tmpgroup)
                    Form2.ListView2.Items.Add(Hitem)

                    Form2.ComboBox6.Items.Add(Enet.AreaName)
                    ' Runs for every new area, so after the loop the selection rests on the first
                    ' area.
                    Form2.ComboBox6.SelectedIndex = 0

                    Form2.ComboBox8.Items.Add(Enet.AreaName)
                    Form2.ComboBox8.SelectedIndex = 0

                    Form1.ToolStripComboBox1.Items.Add(Enet.AreaName)
                End If

            Next
            If Form2.ListView2.Items.Count > 0 Then
                Form2.ListView2.Items(0).Selected = True
            End If
            ' The drop-down width is the widest measured item text plus padding; the width is
            ' widened here but never narrowed.
            Dim MaxWidth As Integer = 0
            For Each item As String In Form2.ComboBox8.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form2.ComboBox8.Font).Width)
            Next

            MaxWidth += 20
            If Form2.ComboBox8.DropDownWidth < MaxWidth Then
                Form2.ComboBox8.DropDownWidth = MaxWidth
            End If

            MaxWidth = 0
            For Each item As String In Form2.ComboBox9.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form2.ComboBox9.Font).Width)
            Next

            MaxWidth += 40
            If Form2.ComboBox9.DropDownWidth < MaxWidth Then
                Form2.ComboBox9.DropDownWidth = MaxWidth
            End If

            For Each item As String In Form1.ToolStripComboBox1.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form1.ToolStripComboBox1.Font).Width)
            Next
            Form1.ToolStripComboBox1.DropDownWidth = MaxWidth

            MaxWidth = 0
            For Each item As String In Form1.ComboBox2.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form1.ComboBox2.Font).Width)
            Next
            MaxWidth += 40
            Form1.ComboBox2.DropDownWidth = MaxWidth

            MaxWidth = 0
            For Each item As String In Form1.ComboBox3.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form1.ComboBox3.Font).Width)
            Next
            MaxWidth += 40
            Form1.ComboBox3.DropDownWidth = MaxWidth

            MaxWidth = 0
            For Each item As String In Form1.ComboBox5.Items
                MaxWidth = Math.Max(MaxWidth, System.Windows.Forms.TextRenderer.MeasureText(item, Form1.ComboBox5.Font).Width)
            Next
            MaxWidth += 40
            Form1.ComboBox5.DropDownWidth = MaxWidth

        End If
        If Form2.ComboBox9.Items.Count > 0 Then
            Form2.ComboBox9.SelectedIndex = 0
            Form2.ComboBox9.Tag = Group_Tag
        End If

        If Sinet.CarList IsNot Nothing Then
            ' Column layout of ListView3, which ListView1_Listsetup and MemSave read back by
            ' index: 0 number, 1 group number, 2 group name, 3 "serial1-serial2", 4 car number, 5
            ' name, 6 area, 7 icon index, 8 checked state.
            For Each Car In Sinet.CarList
                Dim Citem As New System.Windows.Forms.ListViewItem
                Citem.Text = Car.No
                Citem.SubItems.Add(Car.GroupNo)
                Citem.SubItems.Add(Car.GroupName)
                Citem.SubItems.Add(Car.SerialNumber1 & "-" & Car.SerialNumber2)
                Citem.SubItems.Add(Car.Car_No)
                Citem.SubItems.Add(Car.Name)
                Citem.SubItems.Add(Car.Area)
                Citem.SubItems.Add(Car.IconIndex)

                Citem.SubItems.Add(Car.AS_Checked)

                Form2.ListView3.Items.Add(Citem)
            Next

            If Form2.ListView3.Items.Count > 0 Then
                Form2.ListView3.Items(0).Selected = True
            End If

            '車両グループが変わったり最初の一回のみ
            Form1.ComboBox2.Tag = Group_Tag
            ' Index 1 is the first real group, because index 0 is the "all groups" entry; when no
            ' group exists, the "all groups" entry is selected.
            If Form1.ComboBox2.Items.Count > 1 Then Form1.ComboBox2.SelectedIndex = 1 Else Form1.ComboBox2.SelectedIndex = 0


            '車両グループが変わったり最初の一回のみ
            Form1.ComboBox1.Tag = Group_Tag
            If Form1.ComboBox1.Items.Count > 1 Then Form1.ComboBox1.SelectedIndex = 1 Else Form1.ComboBox1.SelectedIndex = 0

            Form1.ComboBox3.Tag = Group_Tag
            Form1.ComboBox3.SelectedIndex = 0

            Form1.ComboBox5.Tag = Group_Tag
            Form1.ComboBox5.SelectedIndex = 0

            ' The saved area is restored only while nothing is selected, so an existing user
            ' choice survives a rebuild.
            If Form1.ToolStripComboBox1.SelectedIndex = -1 Then
                If Form1.ToolStripComboBox1.Items.Count > 0 Then
                    Try
                        ' A saved index outside the item range throws, and the catch falls back to
                        ' the first area.
                        Form1.ToolStripComboBox1.SelectedIndex = My.Settings.AreaIndx
                    Catch ex As Exception
                        Form1.ToolStripComboBox1.SelectedIndex = 0
                    End Try
                End If

            End If

        End If
        ' Every label is hidden first, so labels left over from a larger earlier group set do not
        ' stay visible.
        For I = 0 To 15
            ToolStrip_Gname(I).Visible = False
        Next

        If Sinet.CarList IsNot Nothing Then
            For Each tg In Sinet.Group
                ' Group numbers must run from 1 to 16, because each one addresses its label at
                ' index No - 1.
                ToolStrip_Gname(tg.No - 1).Text = tg.GroupName
                ToolStrip_Gname(tg.No - 1).Visible = True
            Next

        End If
    End Sub

    ''' <summary>
    ''' Fills Form1.ListView1 with the cars in ListView3 that belong to the group chosen in
    ''' ComboBox1, or with all cars, then appends guest entries taken from STAT.Foma_STAT. Each row
    ''' holds the car number, its state and its last report time.
    ''' </summary>
    Public Sub ListView1_Listsetup()

        Form1.ListView1.Items.Clear()

        For Each llItem As System.Windows.Forms.ListViewItem In Form2.ListView3.Items
            ' Requires ComboBox1 to have a selection whenever ListView3 contains items; the check
            ' against Nothing further down protects only the guest part.
            If Form1.ComboBox1.SelectedItem.ToString() = "全グループ" Then

                Dim Citem As New System.Windows.Forms.ListViewItem
                Citem.Text = llItem.SubItems(4).Text
                ' Column 7 holds the icon index as text, and the assignment converts it to an
                ' Integer implicitly.
                Citem.ImageIndex = llItem.SubItems(7).Text
                Citem.SubItems.Add("")
                Citem.SubItems.Add("")
                Citem.ToolTipText = "シリアルナンバー：" & llItem.SubItems(3).Text & vbCrLf + "名称：" & llItem.SubItems(5).Text
                ' A car with a status entry gets a grey background; the first status entry with a
                ' matching car number wins.
                If STAT.Foma_STAT IsNot Nothing Then
                    For Each G In STAT.Foma_STAT
                        If G.Car_No = llItem.SubItems(4).Text Then
                            Citem.BackColor = Color.LightGray
                            ' AS_Speed is divided by 100, so 150 gives 1.5 and turns the text
                            ' green, while 100 gives exactly 1 and stays black.
                            If G.AS_Speed / 100 > 1 Then
                                Citem.ForeColor = Color.Green
                            Else
                                Citem.ForeColor = Color.Black
                            End If
                            Citem.SubItems(1).Text = G.AS_State
                            ' For a DateTime, Nothing means DateTime.MinValue, so a car that never
                            ' reported keeps an empty time column.
                            If G.AS_Last_Time <> Nothing Then
                                Citem.SubItems(2).Text = G.AS_Last_Time.ToLongTimeString
                            End If
                            Exit For
                        End If

                    Next
                End If


                ' The check box copies AS_Checked from the matching Sinet.CarList entry; a car
                ' with no matching entry stays unchecked.
                If Sinet.CarList IsNot Nothing Then
                    For Each G In Sinet.CarList
                        If llItem.SubItems(4).Text = G.Car_No Then
                            If G.AS_Checked Then
                                Citem.Checked = True
                            End If
                            Exit For
                        End If

                    Next
                End If
                Form1.ListView1.Items.Add(Citem)

            ElseIf llItem.SubItems(2).Text = Form1.ComboBox1.SelectedItem.ToString() Then

                Dim Citem As New System.Windows.Forms.ListViewItem
                Citem.Text = llItem.SubItems(4).Text
                Citem.ImageIndex = llItem.SubItems(7).Text
                Citem.SubItems.Add("")
                Citem.SubItems.Add("")
                Citem.ToolTipText = "シリアルナンバー：" & llItem.SubItems(3).Text & vbCrLf + "名称：" & llItem.SubItems(5).Text
                If STAT.Foma_STAT IsNot Nothing Then
                    For Each G In STAT.Foma_STAT
                        If G.Car_No = llItem.SubItems(4).Text Then
                            Citem.BackColor = Color.LightGray
                            If G.AS_Speed / 100 > 1 Then
                                Citem.ForeColor = Color.Green
                            Else
                                Citem.ForeColor = Color.Black
                            End If
                            Citem.SubItems(1).Text = G.AS_State
                            If G.AS_Last_Time <> Nothing Then
                                Citem.SubItems(2).Text = G.AS_Last_Time.ToLongTimeString
                            End If
                            Exit For
                        End If

                    Next
                End If

                If Sinet.CarList IsNot Nothing Then
                    For Each G In Sinet.CarList
                        If llItem.SubItems(4).Text = G.Car_No Then
                            If G.AS_Checked Then
                                Citem.Checked = True
                            End If
                            Exit For
                        End If

                    Next
                End If
                Form1.ListView1.Items.Add(Citem)
            End If

        Next

        ' Guests exist only in the status list and not in Sinet.CarList, so they are added
        ' separately: all of them under "all groups", otherwise only those whose GroupName
        ' matches.
        If Form1.ComboBox1.SelectedItem IsNot Nothing Then
            If Form1.ComboBox1.SelectedItem.ToString() = "全グループ" Then
                If STAT.Foma_STAT IsNot Nothing Then
                    For Each G In STAT.Foma_STAT
                        If G.Guest Then

                            Dim Citem As New System.Windows.Forms.ListViewItem

                            Citem.Text = G.Car_No
                            Citem.ImageIndex = G.Gu_IconIndex
                            Citem.BackColor = Color.LightGray
                            If G.AS_Speed / 100 > 1 Then
                                Citem.ForeColor = Color.Green
                            Else
                                Citem.ForeColor = Color.Black
                            End If

                            '                                   P0　          P1            ｐ2
                            Citem.SubItems.Add("")
                            Citem.SubItems.Add("")
                            Citem.ToolTipText = "機器ID:" & G.Serial_Number1.ToString & "-" & G.Serial_Number2.ToString
                            Citem.SubItems(1).Text = G.AS_State
                            Citem.SubItems(2).Text = G.AS_Last_Time.ToLongTimeString
                            Form1.ListView1.Items.Add(Citem)
                        End If

                    Next
                End If

            Else
                If STAT.Foma_STAT IsNot Nothing Then
                    For Each G In STAT.Foma_STAT
                        If G.GroupName = Form1.ComboBox1.SelectedItem.ToString() Then

                            Dim Citem As New System.Windows.Forms.ListViewItem

                            If G.Guest Then

                                Citem.Text = G.Car_No
                                Citem.ImageIndex = G.Gu_IconIndex
                                Citem.BackColor = Color.LightGray

                                If G.AS_Speed / 100 > 1 Then
                                    Citem.ForeColor = Color.Green
                                Else
                                    Citem.ForeColor = Color.Black
                                End If

                                '                                   P0　          P1            ｐ2
                                Citem.SubItems.Add("")
                                Citem.SubItems.Add("")
                                Citem.ToolTipText = "機器ID:" & G.Serial_Number1.ToString & "-" & G.Serial_Number2.ToString
                                Citem.SubItems(1).Text = G.AS_State
                                Citem.SubItems(2).Text = G.AS_Last_Time.ToLongTimeString
                                Form1.ListView1.Items.Add(Citem)
                            End If
                        End If

                    Next
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Maps the group name selected in ComboBox2 to its group number, taken from the text of the
    ''' matching ListView2 item, and rebuilds the button panel for it; -1 stands for all groups.
    ''' </summary>
    Public Sub Panel_Listsetup()
        If Form1.ComboBox2.SelectedItem.ToString() = "全グループ" Then
            AddPanel(-1)
        Else
            For Each G As System.Windows.Forms.ListViewItem In Form2.ListView2.Items
                If G.SubItems(1).Text = Form1.ComboBox2.SelectedItem.ToString() Then
                    ' The item text is the group number and is converted to Integer for AddPanel;
                    ' when no item matches, the panel is left as it was.
                    AddPanel(G.Text)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Replaces the car buttons in FlowLayoutPanel1 with one button per registered car in the
    ''' group, or in every group when Groupidx is -1, followed by buttons for guest entries from
    ''' STAT.Foma_STAT.
    ''' </summary>
    Public Sub AddPanel(ByVal Groupidx As Integer)

        Dim i As Integer

        ' Disposing a control removes it from the collection, so the loop runs from the last index
        ' down to keep the remaining indexes valid.
        For i = Form1.FlowLayoutPanel1.Controls.Count - 1 To 0 Step -1
            Form1.FlowLayoutPanel1.Controls(i).Dispose()
        Next i

        For Each G In Sinet.CarList
            If Groupidx = G.GroupNo Or Groupidx = -1 Then
                Dim Citem As New Button
                Citem.AutoSize = True
                Citem.ImageList = Form2.ImageList1
                Citem.ImageIndex = G.IconIndex
                Citem.TextImageRelation = TextImageRelation.ImageBeforeText
                Citem.Text = G.Car_No & vbCrLf & G.Name
                ' Every car button shares this name, which is how PanelBut_Click and
                ' Panel_RxColorChg find them with Controls.Find.
                Citem.Name = "CarList_But"
                ' The tag "serial1-serial2" identifies the device; Panel_RxColorChg splits it on
                ' the hyphen and PanelBut_Click compares it whole.
                Citem.Tag = G.SerialNumber1 & "-" & G.SerialNumber2
                ' A registered car stays disabled until a status entry with the same car number
                ' exists.
                Citem.Enabled = False
                If STAT.Foma_STAT IsNot Nothing Then
                    For Each Sitem In STAT.Foma_STAT
                        If Sitem.Car_No = G.Car_No Then
                            Citem.Enabled = True
                            If Sitem.AS_Speed / 100 > 1 Then
                                Citem.ForeColor = Color.Green
                            Else
                                Citem.ForeColor = Color.Black
                            End If
                            Exit For
                        End If
                    Next

                End If
                AddHandler Citem.Click, AddressOf PanelBut_Click
                Form1.FlowLayoutPanel1.Controls.Add(Citem)
            End If
        Next

        ' Guest buttons are always enabled, and a guest with an empty name is labelled as a guest.
        If STAT.Foma_STAT IsNot Nothing Then
            For Each Sitem In STAT.Foma_STAT
                If Sitem.GroupNo = Groupidx Or Groupidx = -1 Then
                    If Sitem.Guest Then
                        Dim Citem As New Button
                        Citem.AutoSize = True
                        Citem.ImageList = Form2.ImageList1
                        Citem.ImageIndex = Sitem.IconIndex
                        Citem.TextImageRelation = TextImageRelation.ImageBeforeText
                        If Sitem.Name = "" Then
                            Citem.Text = Sitem.Car_No & vbCrLf & "ゲスト"
                        Else
                            Citem.Text = Sitem.Car_No & vbCrLf & Sitem.Name
                        End If
                        Citem.Name = "CarList_But"
                        Citem.Tag = Sitem.Serial_Number1.ToString & "-" & Sitem.Serial_Number2.ToString
                        Citem.Enabled = False
                        Citem.Enabled = True

                        If Sitem.AS_Speed / 100 > 1 Then
                            Citem.ForeColor = Color.Green
                        Else
                            Citem.ForeColor = Color.Black
                        End If


                        AddHandler Citem.Click, AddressOf PanelBut_Click

                        Form1.FlowLayoutPanel1.Controls.Add(Citem)
                    End If
                End If
            Next


        End If
        Form1.FlowLayoutPanel1.WrapContents = True
        Form1.FlowLayoutPanel1.AutoScroll = True
        Form1.FlowLayoutPanel1.Refresh()

    End Sub

    ''' <summary>
    ''' Toggles the pink highlight on every car button whose tag equals the clicked button's tag. It
    ''' does nothing unless RadioButton3 is checked, which Panel_StCallChg sets.
    ''' </summary>
    Public Sub PanelBut_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Form1.RadioButton3.Checked = False Then
            Return
        End If
        Dim But As Button = sender
        Dim Ctrls() As Control = Form1.FlowLayoutPanel1.Controls.Find("CarList_But", True)

        For Each Ctrl As Button In Ctrls
            If Ctrl.Tag = But.Tag Then
                If Ctrl.BackColor = Color.LightPink Then
                    Ctrl.BackColor = Color.Transparent
                Else
                    Ctrl.BackColor = Color.LightPink
                End If

            Else
            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes Sinet to GroupSavePath as XML, replacing any existing file, and returns whether the
    ''' file already existed before the write.
    ''' </summary>
    Public Function GroupSaveSetting() As Boolean
        Dim SFile As String = GroupSavePath
        Dim flg As Boolean

        If File.Exists(SFile) Then
            flg = True
        Else
            flg = False
        End If

        Dim Ser As XmlSerializer = New XmlSerializer(GetType(GroUpClass))
        ' FileMode.Create truncates an existing file, so the previous contents are lost even if
        ' serialization then fails.
        Dim fs As FileStream = New FileStream(SFile, FileMode.Create)
        Ser.Serialize(fs, Sinet)
        fs.Close()

        Return flg
    End Function

    ''' <summary>
    ''' Loads Sinet from GroupSavePath. When the file is missing or any step throws, Sinet keeps its
    ''' previous contents and no error is reported.
    ''' </summary>
    Public Sub GroupLoadSetting()
        Try
            Dim SPFile As String = GroupSavePath

            If File.Exists(SPFile) Then
            Else
                Return
            End If
            Dim Ser As XmlSerializer = New XmlSerializer(GetType(GroUpClass))
            Using fs As FileStream = New FileStream(SPFile, FileMode.Open)
                ' Deserialize returns Object, and the assignment converts it to GroUpClass
                ' implicitly.
                Sinet = Ser.Deserialize(fs)
            End Using
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same as GroupLoadSetting, but reads GroupSavePath2 into Sinet2.
    ''' </summary>
    Public Sub GroupLoadSetting2()
        Try

            Dim SPFile As String = GroupSavePath2

            If File.Exists(SPFile) Then
            Else
                Return
            End If

            Dim Ser As XmlSerializer = New XmlSerializer(GetType(GroUpClass))
            Using fs As FileStream = New FileStream(SPFile, FileMode.Open)
                Sinet2 = Ser.Deserialize(fs)
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads STAT from TCPSavePath. A missing file or any exception leaves the current STAT
    ''' unchanged.
    ''' </summary>
    Public Sub TCPLoadSetting()

        Try
            Dim SPFile As String = TCPSavePath

            If File.Exists(SPFile) Then
            Else
                Return
            End If

            Dim Ser As XmlSerializer = New XmlSerializer(GetType(SettingClass))
            Using fs As FileStream = New FileStream(SPFile, FileMode.Open)
                STAT = Ser.Deserialize(fs)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Serializes STAT to TCPSavePath under the mutex, so two threads in this process cannot write
    ''' the file at the same time; the mutex is released on both the success path and the error
    ''' path.
    ''' </summary>
    Public Sub TCPSaveSetting()
        'ファイルパス設定
        Try
            '排他制御に入る
            mtx.WaitOne()

            Dim SParentPath As String = TCPSavePath

            Dim Ser_P As XmlSerializer = New XmlSerializer(GetType(SettingClass))
            Dim fs_P As FileStream = New FileStream(SParentPath, FileMode.Create)
            Ser_P.Serialize(fs_P, STAT)
            fs_P.Close()

            mtx.ReleaseMutex()
        Catch ex As Exception
            ' Serialization errors are swallowed, and a failed save can leave the file truncated.
            mtx.ReleaseMutex()
        End Try

    End Sub

    ''' <summary>
    ''' Copies Form2's edited lists back into Sinet, recreates the group combo, its tag and the
    ''' per-group stopwatches, then calls ListView_Ini so every view reflects the new Sinet.
    ''' </summary>
    Public Sub MemSave()
        Dim Groupstr As String
        Form2.ComboBox9.Items.Clear()

        Groupstr = ""

        '新しく配列を確保します
        ReDim Sinet.Group(Form2.ListView2.Items.Count - 1)
        ReDim Sinet.CarList(Form2.ListView3.Items.Count - 1)

        Dim countrow As Integer = 0
        For Each Ar As ListViewItem In Form2.ListView2.Items
            ' Each item is stored at its own number minus one, so the numbers must be a gap-free,
            ' duplicate-free run from 1 to the item count; otherwise an index goes out of range or
            ' an earlier entry is overwritten.
            countrow = CInt(Ar.Text) - 1
            Sinet.Group(countrow).No = Ar.Text
            Sinet.Group(countrow).IconIndex = Ar.ImageIndex
            Sinet.Group(countrow).AreaName = Ar.Group.Header
            Sinet.Group(countrow).GroupName = Ar.SubItems(1).Text
            Form2.ComboBox9.Items.Add(Ar.SubItems(1).Text)
            Groupstr &= Ar.ImageIndex.ToString & ","
        Next

        countrow = 0

        For Each Car As ListViewItem In Form2.ListView3.Items
            countrow = CInt(Car.Text) - 1
            Sinet.CarList(countrow).No = Car.Text
            Sinet.CarList(countrow).GroupNo = Car.SubItems(1).Text
            Sinet.CarList(countrow).GroupName = Car.SubItems(2).Text
            ' Requires the "serial1-serial2" form written by ListView_Ini; text without a hyphen
            ' has no second part, and reading SerialNumber(1) then throws.
            Dim SerialNumber() As String = Car.SubItems(3).Text.Split("-"c)
            Sinet.CarList(countrow).SerialNumber1 = SerialNumber(0)
            Sinet.CarList(countrow).SerialNumber2 = SerialNumber(1)
            Sinet.CarList(countrow).Car_No = Car.SubItems(4).Text
            Sinet.CarList(countrow).Name = Car.SubItems(5).Text
            Sinet.CarList(countrow).Area = Car.SubItems(6).Text
            Sinet.CarList(countrow).IconIndex = Car.SubItems(7).Text

        Next
        Form2.ComboBox9.Tag = Groupstr
        If Form2.ListView3.SelectedItems.Count > 0 Then
            ' The group combo follows the group name of the selected car, or falls back to the
            ' first group.
            Form2.ComboBox9.SelectedItem = Form2.ListView3.SelectedItems(0).SubItems(2).Text
        Else
            If Form2.ComboBox9.Items.Count > 0 Then Form2.ComboBox9.SelectedIndex = 0
        End If

        ' Stopwatches are recreated and restarted for every group, so any timing measured before
        ' the edit is discarded.
        ReDim sw(Sinet.Group.Length - 1)

        For a = 0 To sw.Length - 1
            sw(a) = Stopwatch.StartNew
        Next


        ' ListView_Ini clears and repopulates the same Form2 lists this routine just read, so it
        ' must run after all copying is done.
        ListView_Ini()
    End Sub


    ''' <summary>
    ''' Loads the group settings, rebuilds the selectors, and shows the settings file name without
    ''' its extension in Form1's title bar.
    ''' </summary>
    Public Sub XML_FileRead()
        GroupLoadSetting()
        ListView_Ini()

        Form1.Text = My.Application.Info.Title & " " & My.Settings.ApplicationTitle & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " ＜" & System.IO.Path.GetFileNameWithoutExtension(GroupSavePath) & "＞ " & My.Settings.CompanyName

    End Sub

    ''' <summary>
    ''' Colours the enabled car buttons whose tag contains the given serial number, using pink when
    ''' Cmd is &amp;H2000 and salmon for any other command.
    ''' </summary>
    Public Sub Panel_RxColorChg(ByVal Serial_Number As Integer, ByVal Cmd As Integer)

        Dim Ctrls() As Control = Form1.FlowLayoutPanel1.Controls.Find("CarList_But", True)

        If Ctrls Is Nothing Then
            Exit Sub
        End If

        For Each Ctrl As Button In Ctrls
            If Ctrl.Enabled Then
                ' The tag holds both serial numbers as "serial1-serial2"; either one matches.
                If Ctrl.Tag.ToString.Split("-"c).Contains(Serial_Number.ToString) Then
                    If Cmd = &H2000 Then
                        Ctrl.BackColor = Color.LightPink
                    Else
                        Ctrl.BackColor = Color.LightSalmon
                    End If

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Switches Form1 to the group whose name matches the pressed button: it sets station mode,
    ''' selects that group in ComboBox2 and checks RadioButton3. A name with no match changes
    ''' nothing.
    ''' </summary>
    Public Sub Panel_StCallChg(ByVal Group As GroUpClass.Inet)
        '営業所ボタンを押された
        For Each ItemObj In Form1.ComboBox2.Items
            If ItemObj = Group.GroupName Then
                Station_Mode_Flg = True
                Form1.ComboBox2.SelectedItem = ItemObj
                Form1.RadioButton3.Checked = True
                Exit For
            End If
        Next
    End Sub

    Public Sub Panel_AllCallChg(ByVal Group As GroUpClass.Inet)
        '全社Callの営業所ボタンを押された
        Station_Mode_Flg = True
        ' Index 0 is the "all groups" entry.
        Form1.ComboBox2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Ascending table of scale values; index 330 holds 5000000, and the final entry 9999999 is
    ''' larger than every other value.
    ''' </summary>
    Public m_scaleTbl() As Integer = {
    1000, 1050, 1100, 1150, 1200, 1250, 1300, 1350, 1400, 1450, _
    1500, 1550, 1600, 1650, 1700, 1750, 1800, 1850, 1900, 1950, _
    2000, 2050, 2100, 2150, 2200, 2250, 2300, 2350, 2400, 2450, _
    2500, 2550, 2600, 2650, 2700, 2750, 2800, 2850, 2900, 2950, _
    3000, 3100, 3200, 3300, 3400, 3500, 3600, 3700, 3800, 3900, _
    4000, 4100, 4200, 4300, 4400, 4500, 4600, 4700, 4800, 4900, _
    5000, 5200, 5400, 5600, 5800, 6000, 6200, 6400, 6600, 6800, _
    7000, 7100, 7200, 7300, 7400, 7500, 7600, 7700, 7800, 7900, _
    8000, 8200, 8400, 8600, 8800, 9000, 9200, 9400, 9600, 9800, _
    10000, 10500, 11000, 11500, 12000, 12500, 13000, 13500, 14000, 14500, _
    15000, 15500, 16000, 16500, 17000, 17500, 18000, 18500, 19000, 19500, _
    20000, 20500, 21000, 21500, 22000, 22500, 23000, 23500, 24000, 24500, _
    25000, 25500, 26000, 26500, 27000, 27500, 28000, 28500, 29000, 29500, _
    30000, 31000, 32000, 33000, 34000, 35000, 36000, 37000, 38000, 39000, _
    40000, 41000, 42000, 43000, 44000, 45000, 46000, 47000, 48000, 49000, _
    50000, 52000, 54000, 56000, 58000, 60000, 62000, 64000, 66000, 68000, _
    70000, 71000, 72000, 73000, 74000, 75000, 76000, 77000, 78000, 79000, _
    80000, 82000, 84000, 86000, 88000, 90000, 92000, 94000, 96000, 98000, _
    100000, 105000, 110000, 115000, 120000, 125000, 130000, 135000, 140000, 145000, _
    150000, 155000, 160000, 165000, 170000, 175000, 180000, 185000, 190000, 195000, _
    200000, 205000, 210000, 215000, 220000, 225000, 230000, 235000, 240000, 245000, _
    250000, 255000, 260000, 265000, 270000, 275000, 280000, 285000, 290000, 295000, _
    300000, 310000, 320000, 330000, 340000, 350000, 360000, 370000, 380000, 390000, _
    400000, 410000, 420000, 430000, 440000, 450000, 460000, 470000, 480000, 490000, _
    500000, 520000, 540000, 560000, 580000, 600000, 620000, 640000, 660000, 680000, _
    700000, 710000, 720000, 730000, 740000, 750000, 760000, 770000, 780000, 790000, _
    800000, 820000, 840000, 860000, 880000, 900000, 920000, 940000, 960000, 980000, _
    1000000, 1050000, 1100000, 1150000, 1200000, 1250000, 1300000, 1350000, 1400000, 1450000, _
    1500000, 1550000, 1600000, 1650000, 1700000, 1750000, 1800000, 1850000, 1900000, 1950000, _
    2000000, 2050000, 2100000, 2150000, 2200000, 2250000, 2300000, 2350000, 2400000, 2450000, _
    2500000, 2550000, 2600000, 2650000, 2700000, 2750000, 2800000, 2850000, 2900000, 2950000, _
    3000000, 3100000, 3200000, 3300000, 3400000, 3500000, 3600000, 3700000, 3800000, 3900000, _
    4000000, 4100000, 4200000, 4300000, 4400000, 4500000, 4600000, 4700000, 4800000, 4900000, _
    5000000, 9999999}

    ''' <summary>
    ''' Index in m_scaleTbl of the entry 5000000.
    ''' </summary>
    Public Const m_scaleTblMax As Integer = 330

    ''' <summary>
    ''' Re-highlights the scale button whose range contains the current map scale, disables buttons
    ''' finer than the map allows at its centre, and scrolls the button panel so the highlighted
    ''' button stays visible.
    ''' </summary>
    Public Sub MapScaleButtonChg()

        Dim OffsetY As Integer
        Dim MaxScale As Integer
        Dim NowScale As Integer
        Dim mapCenter As PointLL

        mapCenter = Form1.MpgMap1.GetMapCenter()

        MaxScale = Form1.MpgMap1.GetMaxScale(mapCenter)
        NowScale = Form1.MpgMap1.MapScale
        Dim Ctrls() As Control = Form1.FlowLayoutPanel2.Controls.Find("MapLayer_But", True)

        Dim sacleStrs() As String
        Dim ButScale As Integer

        ' Buttons come back in the order they were added, from the widest scale at position 0 down
        ' to the finest.
        For I = 0 To Ctrls.Count - 1

            sacleStrs = Ctrls(I).Tag.ToString.Split(","c)
            ButScale = CInt(sacleStrs(0))
            ' The tag is "scale,max,min". Example: a current scale of 12000 falls in
            ' "10000,17500,7501", the tenth position (I = 9) among 14 buttons, so MapScale_Index
            ' becomes 14 - 9 - 1 = 4.
            If CInt(sacleStrs(1)) >= NowScale And NowScale >= CInt(sacleStrs(2)) Then
                Ctrls(I).BackColor = Color.LightSalmon
                MapScale_Index = Ctrls.Count - I - 1
            Else
                Ctrls(I).BackColor = Color.Transparent
            End If

            ' A button is disabled when its nominal scale is smaller than the finest scale the map
            ' reports for its centre.
            If MaxScale > ButScale Then
                Ctrls(I).Enabled = False
            Else
                Ctrls(I).Enabled = True
            End If

        Next

        ' Each step of MapScale_Index moves the scroll position by 40 pixels, the button height
        ' set in AddscaleBut, measured from the bottom of the scroll range.
        OffsetY = Form1.FlowLayoutPanel2.VerticalScroll.Maximum - Form1.SplitContainer5.Height
        Form1.FlowLayoutPanel2.AutoScrollPosition = New Point(0, OffsetY - (MapScale_Index * 40))

    End Sub
    ''' <summary>
    ''' Rebuilds the 14 scale buttons from widest to finest, but only once both map controls exist,
    ''' and then moves the splitter to make room for a vertical scroll bar when one is shown.
    ''' </summary>
    Public Sub MapScaleButtonAdd()
        If Form1.MpgMap1 Is Nothing Then
            Return
        End If

        If Form1.MpgMap2 Is Nothing Then
            Return
        End If

        Form1.FlowLayoutPanel2.Controls.Clear()

        Dim NowScale As Integer
        Dim MaxScale As Integer
        Dim mapCenter As PointLL

        mapCenter = Form1.MpgMap1.GetMapCenter()
        MaxScale = Form1.MpgMap1.GetMaxScale(mapCenter)
        NowScale = Form1.MpgMap1.MapScale

        ' Arguments are button number, label, nominal scale and the inclusive max and min of the
        ' range it represents; the ranges join without gaps, from 1000 up to 5000000.
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(14, "日本広域", 5000000, 5000000, 4750001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(13, "1/300万広域", 3000000, 4750000, 2250001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(12, "1/150万広域", 1500000, 2250000, 1250001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(11, "1/100万広域", 1000000, 1250000, 875001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(10, "1/75万広域", 750000, 875000, 625001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(9, "1/50万広域", 500000, 625000, 375001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(8, "1/25万広域", 250000, 375000, 175001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(7, "1/10万広域", 100000, 175000, 75001, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(6, "1/5万広域", 50000, 75000, 37501, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(5, "1/2.5万詳細", 25000, 37500, 17501, MaxScale, NowScale))

        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(4, "1/1万詳細", 10000, 17500, 7501, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(3, "1/5千市街", 5000, 7500, 3751, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(2, "1/2.5千市街", 2500, 3750, 1751, MaxScale, NowScale))
        Form1.FlowLayoutPanel2.Controls.Add(AddscaleBut(1, "1/1市街", 1000, 1750, 1000, MaxScale, NowScale))

        ' The splitter is set 17 pixels further from the right edge when the vertical scroll bar
        ' is visible, so the scroll bar does not cover the buttons.
        If Form1.FlowLayoutPanel2.VerticalScroll.Visible = False Then
            Form1.SplitContainer5.SplitterDistance = Form1.SplitContainer5.Width - 90
        Else
            Form1.SplitContainer5.SplitterDistance = Form1.SplitContainer5.Width - 107
        End If

    End Sub
    ''' <summary>
    ''' Creates one 80x40 scale button whose Tag encodes the nominal scale and its range. The button
    ''' starts highlighted when NowScale lies in that range and disabled when the nominal scale is
    ''' finer than MaxScale.
    ''' </summary>
    Public Function AddscaleBut(ByVal No As Integer, ByVal ScaleStr As String, ByVal Scale As Integer, _
                            ByVal MAX As Integer, ByVal MIN As Integer, _
                            ByVal MaxScale As Integer, ByVal NowScale As Integer) As Button

        Dim Citem As New Button
        Citem.Size = New Size(80, 40)
        Citem.Font = New Font(Citem.Font, FontStyle.Regular)
        Citem.Text = ScaleStr
        Citem.Name = "MapLayer_But"
        ' MapScaleButtonChg and MapBut_Click read the three parts of this tag back by position, so
        ' their order must not change.
        Citem.Tag = Scale.ToString & "," & MAX.ToString & "," & MIN.ToString
        If MAX >= NowScale And NowScale >= MIN Then
            Citem.BackColor = Color.LightSalmon
            ' The highlighted button stores its own number in MapScale_Index while the list is
            ' being built.
            MapScale_Index = No
        Else
            Citem.BackColor = Color.Transparent
        End If

        If MaxScale > Scale Then
            Citem.Enabled = False
        Else
            Citem.Enabled = True
        End If

        AddHandler Citem.Click, AddressOf MapBut_Click
        AddHandler Citem.MouseEnter, AddressOf MapBut_MouseEnter

        Return Citem

    End Function
    ''' <summary>
    ''' Applies the nominal scale from the first field of the button's tag to MpgMap1, repaints the
    ''' map and passes the change on through Form1.SyncMapScale.
    ''' </summary>
    Public Sub MapBut_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim But As Button = sender
        Dim sacleStrs() As String
        sacleStrs = But.Tag.ToString.Split(","c)

        Form1.MpgMap1.MapScale = CInt(sacleStrs(0))

        Form1.MpgMap1.RePaint()
        Form1.SyncMapScale(True)
    End Sub

    Public Sub MapBut_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)

        ' Gives keyboard focus to the panel that holds the scale buttons whenever the pointer
        ' enters one of them.
        Form1.FlowLayoutPanel2.Focus()
    End Sub

    ''' <summary>
    ''' Splits a dotted IPv4 string into the four bytes of IPadress. An empty string leaves all four
    ''' bytes at zero.
    ''' </summary>
    Public Sub IPadress_Check(ByVal IP_Str As String)
        Dim DotPos As Integer = 0
        Dim PartLen As Integer = 0
        ReDim IPadress(3)

        If IP_Str = "" Then
        Else
            ' Requires at least three dots; if one is missing, IndexOf returns -1 and the
            ' Substring call throws.
            PartLen = IP_Str.IndexOf(".")
            DotPos = PartLen
            IPadress(0) = Val(IP_Str.Substring(0, PartLen))

            PartLen = IP_Str.IndexOf(".", DotPos + 1) - DotPos - 1
            IPadress(1) = Val(IP_Str.Substring(DotPos + 1, PartLen))
            DotPos = IP_Str.IndexOf(".", DotPos + 1)
            PartLen = IP_Str.IndexOf(".", DotPos + 1) - DotPos - 1
            IPadress(2) = Val(IP_Str.Substring(DotPos + 1, PartLen))

            DotPos = IP_Str.IndexOf(".", DotPos + 1)
            ' Val returns a Double, and storing a part above 255 in a Byte raises an overflow.
            IPadress(3) = Val(IP_Str.Substring(DotPos + 1))
        End If

    End Sub
End Module
