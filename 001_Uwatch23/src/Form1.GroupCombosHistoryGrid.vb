' Ties this form's group, office and vehicle combo boxes and its history grid to shared flags and
' to list views owned by Form2. Picking a group in ComboBox2 or ComboBox1 looks up the group's
' header in Form2.ListView2 and reruns a list setup; ComboBox2 also resizes itself and shifts the
' controls to its right. Picking an office in ComboBox3 refills ComboBox4 from Form2.ListView3 and
' stores a comma-separated icon index string in ComboBox4.Tag, which the owner-draw handler reads
' by item position. A vehicle choice then calls MDB_Serch with the vehicle's text. The grid
' handlers share RirekiSelect_Flg and History_Disp so that a selection change and the click that
' caused it run Histry_Check once.
Option Strict On
Imports MpgCommon
Imports MpgMap
Imports MpgCustom
Imports MpgTransform
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to these controls.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' One tooltip instance is reused for ComboBox4, and its text and delays are reset on every
    ''' vehicle selection.
    ''' </summary>
    Private ToolTip1 As New System.Windows.Forms.ToolTip

    '選択項目記録
    Dim LastSetGroup As Integer

    ''' <summary>
    ''' Updates the site text box, radio buttons and layout for the group chosen in ComboBox2, and
    ''' records the choice in LastSetGroup, StationGroupName and, unless Station_Mode_Flg is set,
    ''' Station_Mode.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        '拠点にグループ表示
        If ComboBox2.SelectedItem IsNot Nothing Then
            ' The all-groups entry shows the all-sites text and forces RadioButton1, because
            ' RadioButton2 and RadioButton3 are disabled while it is selected.
            If ComboBox2.SelectedItem.ToString = "全グループ" Then
                TextBox2.Text = "全拠点"

                Panel_Listsetup()

                RadioButton1.Checked = True

                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
            Else

                ' Uses the first row of Form2.ListView2 whose second column equals the group name
                ' and shows that row's ListView group header; if no row matches, TextBox2 keeps
                ' its previous text.
                For Each ie As Windows.Forms.ListViewItem In Form2.ListView2.Items
                    If ie.SubItems(1).Text = ComboBox2.SelectedItem.ToString Then
                        TextBox2.Text = ie.Group.Header.ToString
                        Exit For
                    End If
                Next


                Panel_Listsetup()

                RadioButton2.Checked = True

                RadioButton2.Enabled = True
                RadioButton3.Enabled = True

                ' Clearing the box also clears Form1_CheckBox1_Checked through
                ' CheckBox1_CheckStateChanged.
                CheckBox1.Checked = False

            End If

            '選択している拠点を表示
            StationGroupName = ComboBox2.Text
            LastSetGroup = ComboBox2.SelectedIndex

            '表示変更していないか？
            If Not Station_Mode_Flg Then Station_Mode = ComboBox2.SelectedIndex

            ' Math.Max against 0 just yields the measured width; 50 pixels are added as padding,
            ' so text measuring 120 px gives a combo 170 px wide.
            Dim i As Integer = 0

            '文字列の幅を調べる
            i = Math.Max(i, TextRenderer.MeasureText(ComboBox2.SelectedItem.ToString, ComboBox2.Font).Width)
            i += 50

            ComboBox2.Width = i

            ' Label4, TextBox2 and CheckBox1 follow the combo's new right edge with 8, 4 and 8
            ' pixel gaps, and TextBox2 is sized exactly to its text, so each control's Left
            ' depends on the one before it being set first.
            Label4.Left = ComboBox2.Right + 8
            TextBox2.Left = Label4.Right + 4

            TextBox2.Width = TextRenderer.MeasureText(TextBox2.Text, TextBox2.Font).Width
            CheckBox1.Left = TextBox2.Right + 8

        End If
    End Sub
    ''' <summary>
    ''' Mirrors the check state into the shared Form1_CheckBox1_Checked flag.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckStateChanged

        If CheckBox1.Checked = True Then
            Form1_CheckBox1_Checked = True
        Else
            Form1_CheckBox1_Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Owner-draws ComboBox1 items. Tag holds comma-separated ImageList1 indexes for items 1
    ''' onward, so item n uses element n-1 while item 0 always uses image 5. For example, with Tag
    ''' "3,7," item 2 draws image 7. Text starts after the image's own width even though the icon is
    ''' drawn at 16x16. Nothing is drawn while no item is selected.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox1.DrawItem

        'アイテムの描画
        If e.Index = -1 Then
            'アイテムがない時（Index == -1）は何もしない
        ElseIf ComboBox1.SelectedItem IsNot Nothing Then

            '背景を描画する
            e.DrawBackground()


            '写真表示
            Dim IcoList() As String = ComboBox1.Tag.ToString.Split(CChar(","))

            '選択がすべて以外
            If e.Index <> 0 Then

                e.Graphics.DrawImage(Form2.ImageList1.Images.Item(CInt(IcoList(e.Index - 1))), e.Bounds.X, e.Bounds.Y, 16, 16)

                '文字の描画
                e.Graphics.DrawString(ComboBox1.Items(e.Index).ToString, _
                    e.Font, _
                    Brushes.Black, e.Bounds.X + Form2.ImageList1.Images.Item(CInt(IcoList(e.Index - 1))).Width, e.Bounds.Y)

            Else

                e.Graphics.DrawImage(Form2.ImageList1.Images.Item(5), e.Bounds.X, e.Bounds.Y, 16, 16)

                '文字の描画
                e.Graphics.DrawString(ComboBox1.Items(e.Index).ToString, _
                    e.Font, _
                    Brushes.Black, e.Bounds.X + Form2.ImageList1.Images.Item(5).Width, e.Bounds.Y)

            End If

            '選択されているか調べて、フォーカスの四角を描く
            e.DrawFocusRectangle()
        End If

    End Sub

    ''' <summary>
    ''' Clearing ActiveControl takes focus away from the combo once its list closes.
    ''' </summary>
    Private Sub ComboBox1_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox1.DropDownClosed
        Me.ActiveControl = Nothing
    End Sub

    ''' <summary>
    ''' Same group lookup as ComboBox2 but for TextBox1 and ListView1_Listsetup; GPS_DataChk(-1)
    ''' then runs for every selection, including all groups.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        'グループに対するテキストボックスに表示
        If ComboBox1.SelectedItem IsNot Nothing Then

            If ComboBox1.SelectedItem.ToString = "全グループ" Then
                TextBox1.Text = "全拠点"

                ListView1_Listsetup()

            Else

                For Each ie As Windows.Forms.ListViewItem In Form2.ListView2.Items
                    If ie.SubItems(1).Text = ComboBox1.SelectedItem.ToString Then
                        TextBox1.Text = ie.Group.Header.ToString
                        Exit For
                    End If
                Next


                '現在地の表示
                ListView1_Listsetup()

            End If

            Form2.GPS_DataChk(-1)

        End If
    End Sub

    ''' <summary>
    ''' Focusing the panel on mouse entry lets the mouse wheel scroll it without a click first,
    ''' since the wheel goes to the focused control.
    ''' </summary>
    Private Sub FlowLayoutPanel3_MouseEnter(sender As Object, e As EventArgs) Handles FlowLayoutPanel3.MouseEnter
        FlowLayoutPanel3.Focus()
    End Sub

    Private Sub FlowLayoutPanel4_MouseEnter(sender As Object, e As EventArgs) Handles FlowLayoutPanel4.MouseEnter
        FlowLayoutPanel4.Focus()
    End Sub

    ''' <summary>
    ''' Centers both buttons horizontally in Panel2; with Panel2 300 px wide and an 80 px button,
    ''' Left becomes 150 - 40 = 110.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        'ボタンの位置設定
        Button5.Left = CInt(SplitContainer1.Panel2.Width / 2 - Button5.Width / 2)
        Button6.Left = CInt(SplitContainer1.Panel2.Width / 2 - Button6.Width / 2)

    End Sub

    ''' <summary>
    ''' Draws like ComboBox1, except that nothing at all, not even the background, is drawn while
    ''' Tag is Nothing.
    ''' </summary>
    Private Sub ComboBox3_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox3.DrawItem
        'アイテムの描画
        If e.Index = -1 Then
            'アイテムがない時（Index == -1）は何もしない
        ElseIf ComboBox3.SelectedItem IsNot Nothing Then

            '背景を描画する
            e.DrawBackground()

            If ComboBox3.Tag IsNot Nothing Then
                '写真表示
                Dim IcoList() As String = ComboBox3.Tag.ToString.Split(CChar(","))

                '選択がすべて以外
                If e.Index <> 0 Then

                    e.Graphics.DrawImage(Form2.ImageList1.Images.Item(CInt(IcoList(e.Index - 1))), e.Bounds.X, e.Bounds.Y, 16, 16)

                    '文字の描画
                    e.Graphics.DrawString(ComboBox3.Items(e.Index).ToString, _
                        e.Font, _
                        Brushes.Black, e.Bounds.X + Form2.ImageList1.Images.Item(CInt(IcoList(e.Index - 1))).Width, e.Bounds.Y)

                Else

                    e.Graphics.DrawImage(Form2.ImageList1.Images.Item(5), e.Bounds.X, e.Bounds.Y, 16, 16)

                    '文字の描画
                    e.Graphics.DrawString(ComboBox3.Items(e.Index).ToString, _
                        e.Font, _
                        Brushes.Black, e.Bounds.X + Form2.ImageList1.Images.Item(5).Width, e.Bounds.Y)

                End If

                '選択されているか調べて、フォーカスの四角を描く
                e.DrawFocusRectangle()

            End If

        End If
    End Sub

    Private Sub ComboBox3_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox3.DropDownClosed
        Me.ActiveControl = Nothing
    End Sub

    '営業所
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        '営業所（営業一課）の変更

        If ComboBox3.SelectedItem.ToString = "全グループ" Then
            ' For all groups, every row of Form2.ListView3 is loaded into ComboBox4, using the
            ' fifth column as the item text and the eighth as its icon index.
            TextBox3.Text = "全営業所"

            '以下、定義しているなら実行（取得したデータ）
            ComboBox4.Items.Clear()


            ' Veh_Set is built in step with the items, so rows with icons 2 and 4 give "2,4," and
            ' item i's icon is element i. Tag and the first selection are set only when something
            ' was added; if ListView3 is empty, ComboBox4 is left empty.
            If Form2.ListView3.Items.Count > 0 Then
                Dim Veh_Set As String = ""

                For Each ie As Windows.Forms.ListViewItem In Form2.ListView3.Items
                    ComboBox4.Items.Add(ie.SubItems(4).Text)
                    Veh_Set += ie.SubItems(7).Text & ","
                Next
                '位置（アイコン用）
                If ComboBox4.Items.Count > 0 Then
                    ComboBox4.Tag = Veh_Set
                    ' After Clear the index is -1, so setting 0 raises
                    ' ComboBox4_SelectedIndexChanged, which calls MDB_Serch before the call at the
                    ' end of this handler.
                    ComboBox4.SelectedIndex = 0
                End If

                Dim i As Integer = 0
                Dim s As String

                '文字列の幅を調べる

                i = 0
                ' Only the drop-down list is widened, to the widest item plus 40 px (a 90 px item
                ' gives 130); the combo's own width is unchanged.
                For Each s In ComboBox4.Items
                    i = Math.Max(i, TextRenderer.MeasureText(s, ComboBox4.Font).Width)
                Next
                i += 40
                ComboBox4.DropDownWidth = i

            End If
            '取得データここまで

        Else

            '以下、定義しているなら実行（取得したデータ）
            ComboBox4.Items.Clear()


            If Form2.ListView3.Items.Count > 0 Then
                Dim Veh_Set As String = ""

                For Each ie As Windows.Forms.ListViewItem In Form2.ListView3.Items

                    ' Keeps only rows whose third column equals the chosen group name.
                    If ie.SubItems(2).Text = ComboBox3.SelectedItem.ToString Then
                        ComboBox4.Items.Add(ie.SubItems(4).Text)

                        '位置（アイコン用）
                        Veh_Set += ie.SubItems(7).Text & ","
                    End If


                Next
                '位置（アイコン用）
                If ComboBox4.Items.Count > 0 Then
                    ComboBox4.Tag = Veh_Set
                    ComboBox4.SelectedIndex = 0
                End If

                '文字列の幅を調べる
                Dim i As Integer = 0
                Dim s As String

                i = 0
                For Each s In ComboBox4.Items
                    i = Math.Max(i, TextRenderer.MeasureText(s, ComboBox4.Font).Width)
                Next
                i += 40
                ComboBox4.DropDownWidth = i

                ' TextBox3 is updated only in this branch, and only when ListView3 has rows.
                For Each ie As Windows.Forms.ListViewItem In Form2.ListView2.Items
                    If ie.SubItems(1).Text = ComboBox3.SelectedItem.ToString Then
                        TextBox3.Text = ie.Group.Header.ToString
                        Exit For
                    End If
                Next
            End If
            '取得データここまで

        End If
        ' Repaints the combo so the new Tag icons show; the search that follows runs only when at
        ' least one vehicle was loaded.
        ComboBox4.Refresh()

        '動作してない場合
        If ComboBox4.Items.Count > 0 Then MDB_Serch(ComboBox4.SelectedItem.ToString)

    End Sub

    '車
    Private Sub ComboBox4_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox4.DrawItem
        'アイテムの描画
        If e.Index = -1 Then
            'アイテムがない時（Index == -1）は何もしない
        ElseIf ComboBox4.SelectedItem IsNot Nothing Then

            '背景を描画する
            e.DrawBackground()  '背景

            '写真表示
            Dim IcoList() As String = ComboBox4.Tag.ToString.Split(CChar(","))

            ' ComboBox4 has no all-items entry, so item i uses Tag element i directly; the Tag is
            ' written by the ComboBox3 handler whenever it adds items.
            e.Graphics.DrawImage(Form2.ImageList1.Images.Item(CInt(IcoList(e.Index))), e.Bounds.X, e.Bounds.Y, 16, 16)

            '文字の描画
            e.Graphics.DrawString(ComboBox4.Items(e.Index).ToString, _
                e.Font, _
                Brushes.Black, e.Bounds.X + Form2.ImageList1.Images.Item(CInt(IcoList(e.Index))).Width, e.Bounds.Y)


            '選択されているか調べて、フォーカスの四角を描く
            e.DrawFocusRectangle()
        End If

    End Sub

    Private Sub ComboBox4_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox4.DropDownClosed
        Me.ActiveControl = Nothing
    End Sub

    ''' <summary>
    ''' Switching Active off and on hides a tooltip that is still showing once the mouse leaves the
    ''' combo.
    ''' </summary>
    Private Sub ComboBox4_MouseLeave(sender As Object, e As EventArgs) Handles ComboBox4.MouseLeave
        ToolTip1.Active = False
        ToolTip1.Active = True
    End Sub

    ''' <summary>
    ''' Runs the search for the chosen vehicle, then sets a tooltip showing the fourth (serial) and
    ''' sixth (name) columns of the ListView3 row whose fifth column matches. Popup timing is 2 s
    ''' initial delay, 1 s reshow and 5 s display; if several rows match, the last one's text wins.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        MDB_Serch(ComboBox4.SelectedItem.ToString)

        'ツールチップ表示
        For Each ie As Windows.Forms.ListViewItem In Form2.ListView3.Items
            If ie.SubItems(4).Text = ComboBox4.Text Then
                ToolTip1.InitialDelay = 2000
                ToolTip1.ReshowDelay = 1000
                ToolTip1.AutoPopDelay = 5000
                ToolTip1.ShowAlways = True

                ToolTip1.SetToolTip(ComboBox4, "シリアルナンバー：" & ie.SubItems(3).Text & vbCrLf & _
                                                "名称：" & ie.SubItems(5).Text)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Reruns the search for the current vehicle and scrolls the grid so that its last row is the
    ''' first one displayed.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If ComboBox4.SelectedIndex <> -1 Then

            'form初期設定
            MDB_Serch(ComboBox4.SelectedItem.ToString)

            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1

        End If

    End Sub

    '日付
    Private Sub DateTimePicker1_MouseUp(sender As Object, e As MouseEventArgs) Handles DateTimePicker1.MouseUp
        ' Opens Form3 modally on each mouse release over the date picker.
        Form3.ShowDialog()
    End Sub

    ''' <summary>
    ''' A date change repeats the search only when a vehicle is selected.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

        If ComboBox4.SelectedIndex <> -1 Then
            MDB_Serch(ComboBox4.SelectedItem.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Works with DataGridView1_SelectionChanged: when a selection change comes first, it sets
    ''' RirekiSelect_Flg and runs Histry_Check, so this click skips a second call; a click that
    ''' changes no selection runs Histry_Check here. The flag is always reset afterwards.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If RirekiSelect_Flg = False Then
            Histry_Check()
        End If
        RirekiSelect_Flg = False
    End Sub

    '表示日時の場合、時刻を取得
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Cells of the column named 日付時刻 that hold a Date display only the time of day (a value at
        ' 14:05:30 shows 14:05:30); the stored value is unchanged.
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        If dgv.Columns(e.ColumnIndex).Name = "日付時刻" AndAlso _
            TypeOf e.Value Is Date Then

            e.Value = CDate(e.Value).TimeOfDay

        End If

    End Sub

    '選択解除時の行表示
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        ' Data cells are painted with every part except the focus rectangle, so the current cell
        ' shows no dotted focus box.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            Dim paintParts As DataGridViewPaintParts = e.PaintParts And Not DataGridViewPaintParts.Focus
            e.Paint(e.ClipBounds, paintParts)
            e.Handled = True

        End If


        '行ヘッダーセルだけフォーカスの表示も含めて描画する
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            ' Row header cells are painted fully and then given a 1-based row number,
            ' right-aligned and vertically centered inside bounds shrunk by 2 px on each side; row
            ' index 0 shows "1".
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            '行番号を描画
            Dim rowRect As Rectangle = e.CellBounds
            rowRect.Inflate(-2, -2)

            'TextRenderer.DrawTextを使用すると、美しく描画できる
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rowRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If

    End Sub

    '地図 - リストクリック
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick

        ' Centers both maps on the selected row, taking the sixth cell as X and the fifth as Y,
        ' both converted with CInt.
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        If dgv.SelectedRows.Count > 0 Then

            Dim tky As MpgTransform.Tky2Jgd
            ' 緯度経度を変換します
            tky = MpgTransform.Tky2Jgd.GetInstance("latest")

            Dim point1 As New MpgCommon.PointLL(CInt(dgv.SelectedRows(0).Cells(5).Value), CInt(dgv.SelectedRows(0).Cells(4).Value))

            ' The point goes through ToTky of the "latest" Tky2Jgd instance before it is used as a
            ' map center.
            point1 = tky.ToTky(point1)

            ' MpgMap1 gets the point converted to a Point and is repainted; MpgMap2 gets the same
            ' PointLL, then the scales are synchronized.
            MpgMap1.MapCenter = CType(New MpgCommon.PointLL(point1.X, point1.Y), System.Drawing.Point)

            MpgMap1.RePaint()

            MpgMap2.SetMapCenter(point1)

            SyncMapScale(True)

        End If

    End Sub

    '選択 - DataGridView
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        ' Marks every key as handled while History_Disp is False, so the grid does not act on it.
        If History_Disp = False Then e.Handled = True
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter

        ' Focus is taken in both branches; when no row is selected, any cell selection is also
        ' cleared.
        If DataGridView1.SelectedRows.Count > 0 Then
            DataGridView1.Focus()
        Else
            DataGridView1.Focus()
            DataGridView1.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Only while History_Disp is set, a selection change runs Histry_Check and sets the flag that
    ''' DataGridView1_CellClick checks.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If History_Disp Then
            RirekiSelect_Flg = True
            Histry_Check()
        End If
    End Sub


    ''' <summary>
    ''' After the form has loaded, a resize while dt is Nothing calls NoD_DataDisp.
    ''' </summary>
    Private Sub DataGridView1_SizeChanged(sender As Object, e As EventArgs) Handles DataGridView1.SizeChanged
        If Form1_Loaded = True Then

            If dt Is Nothing Then
                NoD_DataDisp()
            End If

        End If
    End Sub


End Class
