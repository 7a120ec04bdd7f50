' Event handlers on the main form for the report tab, history mode and the base-station marker.
' Choosing a serial number runs MDB_SerchReport and sets a tooltip from the matching row of
' Form2.ListView3. Placing the base-station marker converts the stored screen position to map
' coordinates and saves it in My.Settings. Unless BaseGPS_Get is set, it then recomputes every
' station's distance from that point in Module1.STAT and refreshes each row through
' Form2.GPSList_View.
Imports ADODB
Imports System.Text
Imports MpgCommon
Imports MpgTransform

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

        Call MDB_SerchReport(ComboBox6.SelectedItem.ToString) 'シリアルナンバー検索コール
        ' The loop does not stop at a match, so if several rows share the selected text, the last
        ' one sets the tooltip.
        For Each strItem As ListViewItem In Form2.ListView3.Items
            '選択されたアイテムの場合
            If strItem.SubItems(4).Text = ComboBox6.Text Then
                ToolTip1.InitialDelay = 2000
                ToolTip1.ReshowDelay = 1000
                ToolTip1.AutoPopDelay = 5000
                ToolTip1.ShowAlways = True
                ToolTip1.SetToolTip(ComboBox6, "シリアルナンバー：" & strItem.SubItems(3).Text & vbCrLf & "名称：" & strItem.SubItems(5).Text)
            End If
        Next

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Reruns the search for the current selection; nothing happens while no item is selected.
        If ComboBox6.SelectedIndex <> -1 Then Call MDB_SerchReport(ComboBox6.SelectedItem.ToString)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' 設定画面表示
        Form4.ShowDialog()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' The button text also serves as its state. Only when it reads "履歴解除" is history display
        ' turned off and the stored history cleared. Both branches then make the same refresh call
        ' and tick CheckBox3.
        If (ToolStripButton5.Text = "履歴解除") Then
            ToolStripButton5.Text = "最新表示"
            ToolStripButton5.BackColor = Drawing.Color.Transparent
            History_Disp = False
            DataGridView1.ClearSelection()
            History = Nothing
            Call Form2.GPS_DataChk(-1)
            CheckBox3.Checked = True
        Else
            Call Form2.GPS_DataChk(-1)
            CheckBox3.Checked = True
        End If
    End Sub

    Private Sub St_ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles St_ToolStripMenuItem1.Click
        Try
            ' StationPos is converted to map-client pixels first, because Convert expects client
            ' points when it turns them into longitude and latitude.
            Dim points As Point() = New Point() {Me.MpgMap1.PointToClient(Module1.StationPos)}
            Dim pointsLL As PointLL() = Me.MpgMap1.Convert(points)

            Me.MpgMap1.UserMarkerPosition = New Point(pointsLL(0).X, pointsLL(0).Y)
            Me.MpgMap1.UserMarker = True
            Me.MpgMap1.Invalidate()

            My.Settings.BaseMarker_Lon = pointsLL(0).X
            My.Settings.BaseMarker_Lat = pointsLL(0).Y
            My.Settings.BaseMarker_Flg = True
            Me.St_ToolStripMenuItem2.Text = "親局マーカー非表示"
            Me.St_ToolStripMenuItem2.Enabled = True

            If My.Settings.BaseGPS_Get = False Then          '親局GPS 取得ボタン
                ' The point from the settings goes through Tky2Jgd's ToJgd before it is used as
                ' the distance origin.
                Module1.Stpt = New PointLL(My.Settings.BaseMarker_Lon, My.Settings.BaseMarker_Lat)          '20170328修正
                Module1.Stpt = Tky2Jgd.GetInstance("latest").ToJgd(Module1.Stpt)
                Dim str_Dist As String = ""
                For ii As Integer = 0 To (Module1.STAT.Foma_STAT.Length - 1)
                    ' The entry whose serial pair matches StNumber1/StNumber2 is labelled as the
                    ' base station and gets no distance.
                    If Module1.STAT.Foma_STAT(ii).Serial_Number1 = Module1.StNumber1 And Module1.STAT.Foma_STAT(ii).Serial_Number2 = Module1.StNumber2 Then
                        Module1.STAT.Foma_STAT(ii).AS_State = "親局"
                        Call Form2.GPSList_View(ii)
                        Continue For
                    End If
                    Dim pt2 As New PointLL(Module1.STAT.Foma_STAT(ii).AS_Longitude, Module1.STAT.Foma_STAT(ii).AS_Latitude)
                    Module1.STAT.Foma_STAT(ii).AS_Distance = Me.MpgMap1.CalcDistance(Module1.Stpt, pt2)
                    ' Distances over 1000 are shown in km with one decimal, e.g. 1530 becomes
                    ' "(1.5Km)". Otherwise they are whole metres, e.g. 850 becomes "(850m)".
                    If Module1.STAT.Foma_STAT(ii).AS_Distance > 1000 Then
                        str_Dist = "(" & (Module1.STAT.Foma_STAT(ii).AS_Distance / 1000).ToString("0.0") & "Km)"
                    Else
                        str_Dist = "(" & Module1.STAT.Foma_STAT(ii).AS_Distance.ToString("##0") & "m)"
                    End If
                    Module1.STAT.Foma_STAT(ii).AS_State = str_Dist
                    Call Form2.GPSList_View(ii)
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub St_ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles St_ToolStripMenuItem2.Click
        ' The menu text decides the toggle. The new visibility is saved to BaseMarker_Flg.
        If Me.St_ToolStripMenuItem2.Text = "親局マーカー非表示" Then
            Me.St_ToolStripMenuItem2.Text = "親局マーカー表示"
            Me.MpgMap1.UserMarker = False
            Me.MpgMap1.Invalidate()
            My.Settings.BaseMarker_Flg = False
        Else
            Me.St_ToolStripMenuItem2.Text = "親局マーカー非表示"
            Me.MpgMap1.UserMarker = True
            Me.MpgMap1.Invalidate()
            My.Settings.BaseMarker_Flg = True
        End If
    End Sub

    Private Sub TabControl1_Selecting(sender As System.Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' Selecting the third or fourth tab is always cancelled, so neither page can be opened.
        If e.TabPageIndex = 2 Then e.Cancel = True
        If e.TabPageIndex = 3 Then e.Cancel = True
    End Sub
End Class
