' Handles the Form1 events for replaying a vehicle's position history on the maps, printing the
' map, choosing car icon styles, sending GPS polling requests and filling the report pickers.
' History rows picked in DataGridView1 go through Histry_Check into the shared History array,
' which Hist_Disp draws. When CheckBox3 is checked, Histry_Check also centres both maps on the
' first usable point. The icon-style radio buttons redraw through Histry_Check while History_Disp
' is True, and through Form2.GPS_DataChk(-1) otherwise. ComboBox5 fills ComboBox6 with report
' entries and stores their icon indices in ComboBox6.Tag, which ComboBox6's draw handler reads
' back by item index.
Imports MpgCommon
Imports MpgCustom
Imports MpgTransform
Imports MpgMap
Imports System.Data.OleDb
Imports ADODB

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The Select Case in TabControl1_SelectedIndexChanged ties tab 2 to the history search and tab
    ''' 3 to the report search, so reordering the tabs changes which search runs.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Tag holds a comma-separated icon index list whose position n belongs to item n;
    ''' ComboBox5_SelectedIndexChanged writes it and ComboBox6_DrawItem reads it.
    ''' </summary>
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Copies the selected grid rows into History and then redraws. Grid columns used are 1 time, 3
    ''' state, 4 latitude, 5 longitude, 6 speed, 7 course, 10 address and 12 a hex flag string.
    ''' Selecting several rows replays them all; selecting one row also switches the form into
    ''' history mode.
    ''' </summary>
    Private Sub Histry_Check()
        Dim groupList As New ListViewGroup
        If DataGridView1.SelectedRows.Count > 1 Then
            ReDim History(DataGridView1.SelectedRows.Count - 1)
            ' ComboBox4.Tag is a comma list of icon indices lined up with ComboBox4's items, so
            ' the selected car's icon is the entry at SelectedIndex.
            Dim IcoList() As String = ComboBox4.Tag.ToString.Split(",")
            For i As Integer = 0 To History.Length - 1
                History(i).Car_No = ComboBox4.Text
                History(i).IconIndex = CInt(IcoList(ComboBox4.SelectedIndex))
                History(i).Lat = DataGridView1.SelectedRows(i).Cells(4).Value
                History(i).Lon = DataGridView1.SelectedRows(i).Cells(5).Value
                History(i).DispStr = History(i).Car_No
                History(i).Time = DataGridView1.SelectedRows(i).Cells(1).Value
                History(i).State = DataGridView1.SelectedRows(i).Cells(3).Value.ToString
                History(i).jyusho = DataGridView1.SelectedRows(i).Cells(10).Value.ToString
                History(i).Speed = DataGridView1.SelectedRows(i).Cells(6).Value
                History(i).Course = DataGridView1.SelectedRows(i).Cells(7).Value
                ' ReDim without Preserve creates fresh elements, so when the hex text fails to
                ' parse FLG_State keeps its default of 0.
                Try
                    Dim Fstr As String = DataGridView1.SelectedRows(i).Cells(12).Value.ToString
                    History(i).FLG_State = Convert.ToInt32(Fstr, 16)
                Catch ex As Exception

                End Try
                ' The display name comes from the first entry in Sinet.CarList with the same car
                ' number; if none matches, Name stays empty.
                For Each mCar As GroUpClass.Car In Sinet.CarList
                    If mCar.Car_No = History(i).Car_No Then
                        History(i).Name = mCar.Name
                        Exit For
                    End If
                Next
                Dim Timestr As String = History(i).Time.ToString("HH:mm")
                ' Points older than a day get the date added, e.g. a 3-day-old stop shows as
                ' "MM/dd HH:mm" and not just "HH:mm".
                Dim vTime As Long = DateAndTime.DateDiff(DateInterval.Day, History(i).Time, Date.Now)
                If vTime > 0 Then
                    'Ver1.0.1.1 2018/02/02 長期停滞対応
                    Timestr = History(i).Time.ToString("MM/dd HH:mm")
                End If

                ' Speed is stored in hundredths, so 4550 divides to 45.5 and prints as "45.5Km/h"
                ' at the end of the label.
                Module1.History(i).DispStr = History(i).Name & "(" & History(i).Car_No & ") " & History(i).State & " " & Timestr & " " & (History(i).Speed / 100).ToString("##0.0") & "Km/h"
                Module1.History(i).ShortDispStr = History(i).Name & "(" & History(i).Car_No & ")"
            Next
            Hist_Disp("History", "")
            If CheckBox3.Checked Then
                ' Only the first point with a non-zero latitude sets the centre; points with
                ' latitude 0 are passed over.
                For Each mPos As H_List In History
                    If mPos.Lat <> 0 Then
                        ' Tky2Jgd.ToTky converts the stored coordinate to the Tokyo datum before
                        ' it is applied as the centre of both maps. SyncMapScale then keeps their
                        ' scales together.
                        Dim pTKY As Tky2Jgd = Tky2Jgd.GetInstance("latest")
                        Dim pos As New PointLL(mPos.Lon, mPos.Lat)
                        pos = pTKY.ToTky(pos)
                        MpgMap1.MapCenter = New PointLL(pos.X, pos.Y)
                        MpgMap1.RePaint()
                        MpgMap2.SetMapCenter(pos)
                        SyncMapScale(True)
                        Exit For
                    End If
                Next
            End If
        ElseIf DataGridView1.SelectedRows.Count <> 0 Then
            ' The grid shows this placeholder text in a single row when the search found nothing,
            ' and that row must not become a history point.
            If DataGridView1.CurrentRow.Cells(0).Value.ToString <> "データがありません" Then
                ' On the first single-row pick the form enters history mode: the live map objects
                ' are released and the toolbar button becomes the cancel-history button. Later
                ' picks just cut History back to one element.
                If History_Disp = False Then
                    History_Disp = True
                    MapObjyect_Release()
                    ToolStripButton5.BackColor = Color.LightSalmon
                    ToolStripButton5.Text = "履歴解除"
                    ReDim History(0)
                Else
                    If History.Length > 1 Then
                        ReDim History(0)
                    End If
                    If History Is Nothing Then
                        ReDim History(0)
                    End If
                End If
                ' A latitude of 0 marks a row with no fix. The method leaves here after history
                ' mode may already be on, without drawing any point.
                If CInt(DataGridView1.SelectedRows(0).Cells(4).Value) = 0 Then
                    Exit Sub
                End If
                History(0).Car_No = ComboBox4.Text
                Dim IcoList() As String = ComboBox4.Tag.ToString.Split(",")
                History(0).IconIndex = CInt(IcoList(ComboBox4.SelectedIndex))

                History(0).Lat = DataGridView1.SelectedRows(0).Cells(4).Value
                History(0).Lon = DataGridView1.SelectedRows(0).Cells(5).Value
                History(0).Time = DataGridView1.SelectedRows(0).Cells(1).Value
                History(0).State = DataGridView1.SelectedRows(0).Cells(3).Value.ToString
                History(0).jyusho = DataGridView1.SelectedRows(0).Cells(10).Value.ToString
                History(0).Speed = DataGridView1.SelectedRows(0).Cells(6).Value
                History(0).Course = DataGridView1.SelectedRows(0).Cells(7).Value
                ' Unlike the multi-row branch, a flag string that cannot be parsed explicitly
                ' resets FLG_State to 0, because the reused element may still hold an earlier
                ' value.
                Try
                    Dim Fstr As String = DataGridView1.SelectedRows(0).Cells(12).Value.ToString
                    History(0).FLG_State = Convert.ToInt32(Fstr, 16)
                Catch ex As Exception
                    History(0).FLG_State = 0
                End Try
                For Each mCar As GroUpClass.Car In Sinet.CarList
                    If mCar.Car_No = History(0).Car_No Then
                        History(0).Name = mCar.Name
                        Exit For
                    End If
                Next
                Dim Timestr As String = History(0).Time.ToString("HH:mm")
                Dim vTime As Long = DateAndTime.DateDiff(DateInterval.Day, History(0).Time, Date.Now)
                If vTime > 0 Then
                    'Ver1.0.1.1 2018/02/02 長期停滞対応
                    Timestr = History(0).Time.ToString("MM/dd HH:mm")
                End If

                Module1.History(0).DispStr = History(0).Name & "(" & History(0).Car_No & ") " & History(0).State & " " & Timestr & " " & (History(0).Speed / 100).ToString("##0.0") & "Km/h"
                Module1.History(0).ShortDispStr = History(0).Name & "(" & History(0).Car_No & ")"
                Hist_Disp("History", "")
                If CheckBox3.Checked Then
                    Dim pTKY As Tky2Jgd = Tky2Jgd.GetInstance("latest")
                    Dim pos As New PointLL(History(0).Lon, History(0).Lat)
                    pos = pTKY.ToTky(pos)
                    MpgMap1.MapCenter = New PointLL(pos.X, pos.Y)
                    MpgMap1.RePaint()
                    MpgMap2.SetMapCenter(pos)
                    SyncMapScale(True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves history mode. It unchecks CheckBox3 and drops History, then restores the toolbar
    ''' button to "最新表示", clears the grid selection and asks Form2 to redraw live positions.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs)
        If CheckBox3.Checked Then
            CheckBox3.Checked = False
            History = Nothing
        End If

        ' Only runs the reset when CheckBox3 has ended up unchecked.
        If CheckBox3.Checked Then Exit Sub
        ToolStripButton5.Text = "最新表示"
        ToolStripButton5.BackColor = Color.Transparent
        History_Disp = False
        DataGridView1.ClearSelection()
        Module1.History = Nothing
        Form2.GPS_DataChk(-1)

    End Sub


    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        '履歴画面
        Select Case TabControl1.SelectedIndex
            Case 2
                If ComboBox4.SelectedIndex <> -1 Then
                    MDB_Serch(ComboBox4.SelectedItem.ToString)
                Else
                    ' With no car chosen, history mode is turned off and the grid shows its
                    ' no-data state in place of stale rows.
                    History_Disp = False
                    dt = Nothing
                    NoD_DataDisp()
                End If
            Case 3
                If ComboBox6.SelectedIndex <> -1 Then
                    MDB_SerchReport(ComboBox6.SelectedItem.ToString)
                End If

        End Select

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints the current map on one page inside the page margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim frec As Rectangle = e.MarginBounds
        'マージンをインチからポイントに変換
        frec.X = frec.X * CInt(Fix(e.Graphics.DpiX)) \ 100
        frec.Y = frec.Y * CInt(Fix(e.Graphics.DpiY)) \ 100
        frec.Width = frec.Width * CInt(Fix(e.Graphics.DpiX)) \ 100
        frec.Height = frec.Height * CInt(Fix(e.Graphics.DpiY)) \ 100
        ' The centre is read before the DPI change and set again after it, so the printed map
        ' shows the same area as the screen.
        Dim mCenter As PointLL = MpgMap1.GetMapCenter
        '描画設定
        Dim oldDpi As PointF = MpgMap1.SetDPI(e.Graphics.DpiX, e.Graphics.DpiY)
        MpgMap1.SetMapCenter(mCenter)
        '描画
        MpgMap1.MapPrint(e.Graphics, frec, New PointF(oldDpi.X / e.Graphics.DpiX, oldDpi.Y / e.Graphics.DpiY))
        '描画設定解除
        MpgMap1.SetDPI(oldDpi.X, oldDpi.Y)
        e.Graphics.DrawRectangle(New Pen(Color.DimGray), e.MarginBounds)
        e.HasMorePages = False
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        ' Form1_Loaded keeps the restore of saved settings during start-up from saving the setting
        ' again and redrawing.
        If Form1_Loaded Then
            If RadioButton4.Checked Then
                ' Icon type 2 is stored both in the shared Car_IconType and in the saved settings,
                ' so the choice lasts across runs. The redraw uses the history path or the live
                ' path depending on History_Disp.
                Car_IconType = 2
                My.Settings.Map_IconType = 2
                My.Settings.Save()
                If History_Disp = False Then
                    Form2.GPS_DataChk(-1)
                Else
                    Histry_Check()
                End If
            End If
        End If

    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If Form1_Loaded Then
            If RadioButton5.Checked Then
                ' Same as RadioButton4 but for icon type 1.
                Car_IconType = 1
                My.Settings.Map_IconType = 1
                My.Settings.Save()
                If History_Disp = False Then
                    Form2.GPS_DataChk(-1)
                Else
                    Histry_Check()
                End If
            End If
        End If

    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If Form1_Loaded Then
            If RadioButton6.Checked Then
                ' Same as RadioButton4 but for icon type 0.
                Car_IconType = 0
                My.Settings.Map_IconType = 0
                My.Settings.Save()
                If History_Disp = False Then
                    Form2.GPS_DataChk(-1)
                Else
                    Histry_Check()
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Listview1_SelectIndex is filled on MouseEnter and cleared on MouseLeave, so it holds the
    ''' selection only while the pointer is over the button; a click from the keyboard fills it here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '個別GPSリクエスト
        If ToolStripButton2.Checked = False Then
            ' Without the base-station link checked on ToolStripButton2, no request is sent and
            ' the button stays disabled.
            Button1.Enabled = False
            MessageBox.Show("基地局無線機と接続されていません", "個別ポーリング")
            Exit Sub
        End If

        Dim Flg_Chk As Boolean
        Button1.Enabled = False
        ' A keyboard click never raises MouseEnter, so the selection is captured here instead.
        If Listview1_SelectIndex Is Nothing Then Button1_MouseEnter(sender, e)
        For i As Integer = 0 To Listview1_SelectIndex.Length - 1
            If Sinet.CarList IsNot Nothing Then
                Flg_Chk = True
                For j As Integer = 0 To Sinet.CarList.Length - 1
                    ' A list item's text is either a car number known in Sinet.CarList or, for an
                    ' unregistered unit, its serials written as "(s1-s2)".
                    If ListView1.Items(Listview1_SelectIndex(i)).Text = Sinet.CarList(j).Car_No Then
                        Form2.Send_GPSrequestCMD(Sinet.CarList(j).SerialNumber1, Sinet.CarList(j).SerialNumber2, False)
                        Flg_Chk = False
                        Exit For
                    End If
                Next
                If Flg_Chk Then
                    Dim Chars() As Char = {"("c, ")"c}
                    Dim SerialText As String = ListView1.Items(Listview1_SelectIndex(i)).Text
                    ' Strips the parentheses and splits on the dash, e.g. "(123-45)" becomes
                    ' "123-45" and then serials "123" and "45".
                    SerialText = Chars.Aggregate(SerialText, Function(S As String, C As Char) S.Replace(C, ""))
                    Dim Serials() As String = SerialText.Split({"-"c})
                    Form2.Send_GPSrequestCMD(Serials(0), Serials(1), False)
                End If
            End If
        Next
        ' Clearing the selection leaves nothing chosen for the next request; the button is only
        ' enabled again by other code.
        ListView1.SelectedItems.Clear()

    End Sub

    Private Sub Button1_MouseEnter(sender As Object, e As EventArgs) Handles Button1.MouseEnter
        ' Sizes the array to the selection count. With nothing selected this is ReDim(-1), an
        ' empty array, so the click loop does nothing.
        ReDim Listview1_SelectIndex(ListView1.SelectedItems.Count - 1)
        Dim dx As Integer = 0
        ' Walks every item in display order and records the index of each selected one.
        For j As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(j).Selected Then
                Listview1_SelectIndex(dx) = ListView1.Items(j).Index
                dx += 1
            End If
        Next
    End Sub

    Private Sub Button1_MouseLeave(sender As Object, e As EventArgs) Handles Button1.MouseLeave
        Listview1_SelectIndex = Nothing
    End Sub

    ''' <summary>
    ''' Sends a GPS request to every unit in ListView1 whose Foma_STAT entry reports a TCP state of
    ''' "ESTABLISHED". It runs only when status data exists and Form2.Cmd_Ack is True.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If STAT.Foma_STAT IsNot Nothing Then
            Dim Cmd() As Byte = Nothing
            If Form2.Cmd_Ack Then
                For Each mList As ListViewItem In ListView1.Items
                    For i As Integer = 0 To STAT.Foma_STAT.Length - 1
                        ' An item matches either by car number, which ends the inner search, or by
                        ' its "(s1-s2)" serial text, where the scan goes on through the remaining
                        ' entries.
                        If mList.Text = STAT.Foma_STAT(i).Car_No Then
                            If STAT.Foma_STAT(i).TCP_State = "ESTABLISHED" Then
                                Form2.Send_GPSrequestCMD(STAT.Foma_STAT(i).Serial_Number1, STAT.Foma_STAT(i).Serial_Number2, False)
                            End If
                            Exit For
                        ElseIf mList.Text = "(" & STAT.Foma_STAT(i).Serial_Number1.ToString & "-" & STAT.Foma_STAT(i).Serial_Number2.ToString & ")" Then
                            If STAT.Foma_STAT(i).TCP_State = "ESTABLISHED" Then
                                Form2.Send_GPSrequestCMD(STAT.Foma_STAT(i).Serial_Number1, STAT.Foma_STAT(i).Serial_Number2, False)
                            End If
                        End If
                    Next

                Next
            End If
        End If

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick


        ' While the tooltip is up, each tick checks whether the cursor has left the point saved in
        ' Cursor_Hit. If it has, the tooltip and the hit ID are cleared; if not, the timer
        ' restarts with a 500 ms interval to check again.
        If ToolTip2.Active Then
            If Cursor_Hit <> Cursor.Position Then
                Timer1.Enabled = False
                ToolTip2.Active = False
                Hit_ID = ""
            Else
                Timer1.Interval = 500
                Timer1.Stop()
                Timer1.Start()
            End If
        Else
            Timer1.Enabled = False
            Hit_ID = ""
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws each ComboBox5 entry as a 16x16 icon followed by its text, which is offset by
    ''' the icon's width.
    ''' </summary>
    Private Sub ComboBox5_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox5.DrawItem
        If e.Index = -1 Then
            Exit Sub
        End If
        e.DrawBackground()
        If ComboBox5.Tag IsNot Nothing Then
            Dim IcoList() As String = ComboBox5.Tag.ToString.Split(",")

            ' The Tag icon list has no entry for item 0, so item n uses list position n-1. Item 0
            ' always draws ImageList1 image 5.
            If e.Index <> 0 Then
                e.Graphics.DrawImage(Form2.ImageList1.Images(CInt(IcoList(e.Index - 1))), e.Bounds.X, e.Bounds.Y, 16, 16)
                e.Graphics.DrawString(ComboBox5.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds.X + Form2.ImageList1.Images(CInt(IcoList(e.Index - 1))).Width, e.Bounds.Y)
            Else
                e.Graphics.DrawImage(Form2.ImageList1.Images(5), e.Bounds.X, e.Bounds.Y, 16, 16)
                e.Graphics.DrawString(ComboBox5.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds.X + Form2.ImageList1.Images(5).Width, e.Bounds.Y)

            End If
            e.DrawFocusRectangle()
        End If
    End Sub

    Private Sub ComboBox5_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox5.DropDownClosed
        ' Clearing ActiveControl takes keyboard focus off the combo box once a choice is made.
        Me.ActiveControl = Nothing
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' "全グループ" lists every report entry from Form2.ListView3. Any other group lists only the
        ' rows whose column 2 equals the group name and looks up the office label in
        ' Form2.ListView2.
        If ComboBox5.SelectedItem.ToString = "全グループ" Then
            TextBox4.Text = "全営業所"
            ComboBox6.Items.Clear()
            If Form2.ListView3.Items.Count > 0 Then
                Dim DispStr As String = ""
                For Each mList As ListViewItem In Form2.ListView3.Items
                    ' Column 4 gives the item text and column 7 its icon index. The trailing comma
                    ' leaves one empty last entry after Split, which no item index reaches.
                    ComboBox6.Items.Add(mList.SubItems(4).Text)
                    DispStr &= mList.SubItems(7).Text & ","
                Next
                If ComboBox6.Items.Count > 0 Then
                    ' Tag is written before SelectedIndex is set, so drawing triggered by the
                    ' selection already finds icons matching the new items.
                    ComboBox6.Tag = DispStr
                    ComboBox6.SelectedIndex = 0
                End If
                Dim ComboBoxWidth As Integer = 0
                Dim VScrollBarWidth As Integer = 40
                ComboBoxWidth = 0
                ' The drop-down is made as wide as the widest item text plus 40 pixels for the
                ' vertical scroll bar.
                For Each strMoji In Me.ComboBox6.Items
                    ComboBoxWidth = Math.Max(ComboBoxWidth, _
                        TextRenderer.MeasureText(CStr(strMoji), Me.ComboBox6.Font).Width)
                Next
                ComboBoxWidth += VScrollBarWidth
                ComboBox6.DropDownWidth = ComboBoxWidth
            End If

        Else
            ComboBox6.Items.Clear()
            If Form2.ListView3.Items.Count > 0 Then
                Dim DispStr As String = ""
                For Each mList As ListViewItem In Form2.ListView3.Items
                    ' The match is an exact text comparison against the group name shown in
                    ' ComboBox5.
                    If mList.SubItems(2).Text = ComboBox5.SelectedItem.ToString Then
                        ComboBox6.Items.Add(mList.SubItems(4).Text)
                        DispStr &= mList.SubItems(7).Text & ","
                    End If
                Next
                If ComboBox6.Items.Count > 0 Then
                    ComboBox6.Tag = DispStr
                    ComboBox6.SelectedIndex = 0
                End If
                ' ComboBox6の幅を全てのアイテムが表示できるように調整
                Dim ComboBoxWidth As Integer = 0
                Dim VScrollBarWidth As Integer = 40
                ComboBoxWidth = 0
                For Each strMoji In Me.ComboBox6.Items
                    ComboBoxWidth = Math.Max(ComboBoxWidth, _
                        TextRenderer.MeasureText(CStr(strMoji), Me.ComboBox6.Font).Width)
                Next
                ComboBoxWidth += VScrollBarWidth
                ComboBox6.DropDownWidth = ComboBoxWidth
                ' TextBox4 shows the header of the group holding the first ListView2 item whose
                ' column 1 equals the selected group.
                For Each mitem As ListViewItem In Form2.ListView2.Items
                    If mitem.SubItems(1).Text = ComboBox5.SelectedItem.ToString Then
                        TextBox4.Text = mitem.Group.Header.ToString
                        Exit For
                    End If
                Next
            End If
        End If
        ComboBox6.Refresh()

        ' The report search runs only when the new list has at least one item. SelectedIndex is
        ' then 0, so SelectedItem is not Nothing.
        If ComboBox6.Items.Count > 0 Then
            MDB_SerchReport(ComboBox6.SelectedItem.ToString)
        End If
    End Sub

    Private Sub DateTimePicker2_MouseUp(sender As Object, e As MouseEventArgs) Handles DateTimePicker2.MouseUp
        ' Any mouse release on the date picker opens Form3 as a modal dialog.
        Form3.ShowDialog()
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        ' A date change reruns the report search for the entry currently selected in ComboBox6.
        If ComboBox6.SelectedIndex <> -1 Then
            MDB_SerchReport(ComboBox6.SelectedItem.ToString)
        End If
    End Sub

    Private Sub ComboBox6_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox6.DrawItem
        If e.Index = -1 Then
            Exit Sub
        End If
        e.DrawBackground()
        Dim IcoList() As String = ComboBox6.Tag.ToString.Split(",")

        ' Unlike ComboBox5, there is no offset here: item n uses Tag list position n.
        e.Graphics.DrawImage(Form2.ImageList1.Images(CInt(IcoList(e.Index))), e.Bounds.X, e.Bounds.Y, 16, 16)
        e.Graphics.DrawString(ComboBox6.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds.X + Form2.ImageList1.Images(CInt(IcoList(e.Index))).Width, e.Bounds.Y)

        e.DrawFocusRectangle()

    End Sub

    Private Sub ComboBox6_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox6.DropDownClosed
        Me.ActiveControl = Nothing
    End Sub

    Private Sub ComboBox6_MouseLeave(sender As Object, e As EventArgs) Handles ComboBox6.MouseLeave
        ' Turning the tooltip off and on again hides any tooltip still showing while leaving it
        ' enabled for the next hover.
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub
End Class
