' Handles the main map, the overview map, the toolbar and the vehicle list on this form. Hovering
' the main map hit-tests custom objects, shows a tooltip built from History or STAT.Foma_STAT, and
' shows the cursor position in degrees, minutes and seconds in the status bar. Each move of the
' main map is copied to MpgMap2, whose Paint draws MpgMap1's visible area as a red rectangle;
' dragging that rectangle recentres MpgMap1. Vehicle and home positions go through ToTky before
' centring, and the home is stored through ToJgd. The list view keeps one checked item, copies
' checks into Sinet.CarList and centres both maps on a double-clicked vehicle.
Imports System.Drawing.Drawing2D
Imports MpgMap
Imports MpgCommon

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are declared WithEvents so that the Handles clauses below can bind to them.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents MpgMap1 As MpgMap.MpgMap
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents MpgMap2 As MpgMap.MpgMap
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Compass arrow and shadow images drawn by MpgMap1_Paint. They must be loaded before
    ''' compass_Flg is set, because Paint reads their sizes and draws them.
    ''' </summary>
    Dim m_pngAllow As Bitmap
    Dim m_pngShadow As Bitmap
    Dim m_customProperty As New MpgCustom.TextObject
    Dim m_pxAry As New List(Of Point)
    Dim m_llAry As New List(Of PointLL)


    ''' <summary>
    ''' Only read by ListView1_SelectedIndexChanged. While it holds an array, clearing the selection
    ''' leaves Button1 enabled.
    ''' </summary>
    Dim Listview1_SelectIndex() As Integer
    ''' <summary>
    ''' Set by ListView1_MouseDown on a second click and used up by the next ListView1_ItemCheck,
    ''' which then cancels the check change.
    ''' </summary>
    Dim ListView1DoubleClick_Flg As Boolean
    ''' <summary>
    ''' Third field of the last custom-object ID a tooltip was built for. It stops the tooltip being
    ''' rebuilt while the cursor stays on the same object, and MpgMap1_MouseClick passes it to
    ''' Hist_Disp.
    ''' </summary>
    Dim Hit_ID As String


    Private Sub MpgMap1_CustomObjectHit(sender As Object, e As MpgMap.Args.CustomObjectHitArgs) Handles MpgMap1.CustomObjectHit

        ' Cursor_Hit is shared form state and is given the screen position of each hit, even when
        ' no new tooltip is built.
        Cursor_Hit = System.Windows.Forms.Cursor.Position

        ' The ID must hold at least three comma-separated fields: kind ("History" or "NewData"),
        ' car number, and a key that is compared with Hit_ID. Fewer fields throw here.
        Dim ret() As String = e.ID.Split(",")

        ' Moving onto a different object switches the tooltip off, so the block below builds a new
        ' one. On the same object the tooltip stays active and nothing is redrawn.
        If ret(2) <> Hit_ID Then ToolTip2.Active = False

        If ToolTip2.Active = False Then
            Cursor_Hit = System.Windows.Forms.Cursor.Position
            Dim point = New Point() {MpgMap1.PointToClient(System.Windows.Forms.Cursor.Position)}

            Dim msg = ""

            Select Case ret(0)
                Case "History"

                    ' For a history point the third field must equal the array index as text.
                    ' "History,12,7" matches only History(7), and only if its Car_No is "12".
                    For i As Integer = 0 To History.Length - 1
                        If History(i).Car_No = ret(1) Then
                            If i.ToString = ret(2) Then
                                msg = "車両番号:" & History(i).Car_No & " (" & History(i).Name & ")" & vbCrLf
                                msg &= "時刻:" & History(i).Time.ToLongTimeString & vbCrLf
                                msg &= "状態:" & History(i).State & vbCrLf
                                ' Speed is stored in hundredths of km/h, so 4567 is shown as
                                ' "45.7km/h".
                                msg &= "速度:" & (History(i).Speed / 100).ToString("0.0") & "km/h" & vbCrLf
                                msg &= "場所:" & History(i).jyusho
                                Hit_ID = ret(2)
                                Exit For
                            End If
                        End If
                    Next

                Case "NewData"

                    ' For live data only the car number is matched, and the first entry with that
                    ' Car_No wins. If nothing matches, msg stays empty and Hit_ID keeps its old
                    ' value.
                    If STAT.Foma_STAT IsNot Nothing Then
                        For i As Integer = 0 To STAT.Foma_STAT.Length - 1
                            If STAT.Foma_STAT(i).Car_No = ret(1) Then
                                msg = "車両番号:" & STAT.Foma_STAT(i).Car_No & " (" & STAT.Foma_STAT(i).Name & ")" & vbCrLf
                                msg &= "時刻:" & STAT.Foma_STAT(i).AS_Time.ToLongTimeString & vbCrLf
                                msg &= "状態:" & STAT.Foma_STAT(i).AS_State & vbCrLf
                                msg &= "速度:" & (STAT.Foma_STAT(i).AS_Speed / 100).ToString("0.0") & "km/h" & vbCrLf
                                msg &= "場所:" & STAT.Foma_STAT(i).AS_jyusho
                                Hit_ID = ret(2)
                                Exit For
                            End If
                        Next

                    End If
            End Select

            ToolTip2.Active = True
            ' The tooltip appears 20 px to the right of the cursor, in MpgMap1 client coordinates,
            ' and lasts up to 60 seconds.
            ToolTip2.Show(msg, MpgMap1, point(0).X + 20, point(0).Y, 60000)


            ' Timer1 is restarted at 500 ms on every new tooltip. Stop and Start reset its
            ' countdown even when it is already running.
            With Timer1
                .Interval = 500
                .Stop()
                .Enabled = True
                .Start()
            End With

        Else

        End If

    End Sub

    Private Sub MpgMap1_MouseClick(sender As Object, e As MouseEventArgs) Handles MpgMap1.MouseClick
        If History_Disp = True Then
            ' In history mode a click passes the last hovered object's key to Hist_Disp. This is
            ' whatever the tooltip last matched, not necessarily the point under the click.
            Hist_Disp("History", Hit_ID)
        End If
    End Sub

    Private Sub MpgMap1_MouseEnter(sender As Object, e As EventArgs) Handles MpgMap1.MouseEnter
        ' Gives the map focus on entry so that it receives mouse wheel events, which WinForms
        ' delivers to the focused control.
        MpgMap1.Focus()
    End Sub

    Private Sub MpgMap1_MouseMove(sender As Object, e As MouseEventArgs) Handles MpgMap1.MouseMove

        ' In select mode the map is refreshed on every move so that anything drawn over it follows
        ' the cursor. In the other modes only the hand cursor is set.
        If MpgMap1.MapMode <> MapMode.SelectMode Then
            MpgMap1.Cursor = Cursors.Hand
        Else
            MpgMap1.Refresh()

        End If

        ' Position and hover work is skipped while a button is held, so dragging the map does not
        ' hit-test or update the status bar.
        If e.Button = Windows.Forms.MouseButtons.None Then
            Try
                Dim point = New Point() {MpgMap1.PointToClient(System.Windows.Forms.Cursor.Position)}
                Dim c = MpgMap1.Convert(point)
                MpgMap1.CustomObjectHitTest(c(0))

                ' The map works in the ToTky datum (vehicle and home positions are converted ToTky
                ' before centring). The readout is converted back ToJgd so that it matches vehicle
                ' coordinates.
                c(0) = MpgTransform.Tky2Jgd.GetInstance("latest").ToJgd(c(0))


                If Not (c Is Nothing) Then
                    Dim d, m, s As Integer
                    ' Coordinates are in thousandths of an arc second. For X = 503,123,456: d =
                    ' 139 (500,400,000), the remaining 2,723,456 gives m = 45 (2,700,000), and the
                    ' remaining 23,456 gives s = 23.
                    d = Math.Floor(c(0).X / (1000 * 60 * 60))
                    m = Math.Floor((c(0).X - d * 1000 * 60 * 60) / (1000 * 60))
                    s = Math.Floor((c(0).X - d * 1000 * 60 * 60 - m * (1000 * 60)) / 1000)
                    statusLon.Text = "東経 " & d.ToString("000") & "度" & m.ToString("00") & "分" & s.ToString("00") & "秒"


                    d = Math.Floor(c(0).Y / (1000 * 60 * 60))
                    m = Math.Floor((c(0).Y - d * 1000 * 60 * 60) / (1000 * 60))
                    s = Math.Floor((c(0).Y - d * 1000 * 60 * 60 - m * (1000 * 60)) / 1000)
                    statusLat.Text = "北緯 " & d.ToString("00") & "度" & m.ToString("00") & "分" & s.ToString("00") & "秒"
                End If

            Catch ex As Exception

            End Try


        End If

    End Sub



    Private Sub MpgMap1_MouseUp(sender As Object, e As MouseEventArgs) Handles MpgMap1.MouseUp
        Try
            ' After a pan or drag, the main map's current centre is written back and repainted.
            ' The overview is then given the same centre and angle so that its rectangle follows.
            Dim MapCenter = MpgMap1.GetMapCenter
            MpgMap1.MapCenter = MapCenter
            MpgMap1.RePaint()
            MpgMap2.SetMapCenter(MapCenter)
            MpgMap2.MapAngle = MpgMap1.MapAngle
            MpgMap2.RePaint()
            MapScaleButtonChg()

        Catch ex As Exception

        End Try



        ' A right-button release stores the screen cursor position in StationPos for later use
        ' elsewhere on the form.
        If e.Button = MouseButtons.Right Then
            StationPos = System.Windows.Forms.Cursor.Position
        End If





    End Sub

    Private Sub MpgMap1_MouseWheel(sender As Object, e As MouseEventArgs) Handles MpgMap1.MouseWheel
        ' Every wheel turn on the main map goes through SyncMapScale(True).
        SyncMapScale(True)
    End Sub

    ' コンパス図形を描画する.
    Private Sub MpgMap1_Paint(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.PaintEventArgs) _
                                  Handles MpgMap1.Paint

        ' The compass is painted over the map only while compass_Flg is set. The shadow is drawn
        ' unrotated, 2 px down and right of the arrow's origin.
        With e.Graphics

            If compass_Flg Then
                '影
                .DrawImage(m_pngShadow, 2, 2)

                ' Resetting first discards any transform already on the Graphics, so the rotation
                ' below starts from identity.
                .ResetTransform()
                ' Append order moves the arrow's centre to the origin, rotates by MapAngle, then
                ' moves it back. A 64×64 arrow therefore spins about (32,32) and stays in the
                ' corner.
                .TranslateTransform(-m_pngAllow.Width / 2, -m_pngAllow.Height / 2, MatrixOrder.Append)
                .RotateTransform(MpgMap1.MapAngle, MatrixOrder.Append)
                .TranslateTransform(m_pngAllow.Width / 2, m_pngAllow.Height / 2, MatrixOrder.Append)

                '矢印
                .DrawImage(m_pngAllow, 0, 0)
                ' Clears the rotation so that any later drawing on this Graphics is not turned
                ' with the compass.
                .ResetTransform()
            End If

        End With

    End Sub


    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' The overview's rectangle depends on MpgMap1.Width and Height, so the overview is
        ' repainted whenever the form is resized.
        MpgMap2.Invalidate()

        If Not FlowLayoutPanel2.VerticalScroll.Visible Then
            ' The right-hand panel gets 90 px, or 17 px more when FlowLayoutPanel2's vertical
            ' scroll bar is visible.
            SplitContainer5.SplitterDistance = SplitContainer5.Width - 90
        Else
            SplitContainer5.SplitterDistance = SplitContainer5.Width - 107
        End If

    End Sub

    Private Sub MpgMap2_MouseDown(sender As Object, e As MouseEventArgs) Handles MpgMap2.MouseDown

        ' Map2_RectG holds the corners drawn by MpgMap2_Paint in the order top-left, top-right,
        ' bottom-right, bottom-left. Only corners 0, 1 and 2 are needed for this box test, and
        ' Paint must have set them before the first press.
        If e.X >= Map2_RectG(0).X And e.X <= Map2_RectG(2).X Then
            If e.Y >= Map2_RectG(1).Y And e.Y <= Map2_RectG(2).Y Then
                ' The grab point inside the rectangle is kept so that the rectangle does not jump
                ' under the cursor. A press at (110,60) on a rectangle at (100,50) gives offsets
                ' (10,10).
                Mpg2_OffsetX = e.X - Map2_RectG(0).X
                Mpg2_OffsetY = e.Y - Map2_RectG(1).Y

                Map2Rect_Drag = True
            End If
        End If

    End Sub

    Private Sub MpgMap2_MouseMove(sender As Object, e As MouseEventArgs) Handles MpgMap2.MouseMove
        If (e.Button = MouseButtons.Left) Then
            If Map2Rect_Drag Then
                ' Only requests a repaint. MpgMap2_Paint itself reads the cursor and draws the
                ' rectangle there while Map2Rect_Drag is set.
                MpgMap2.Invalidate()
            End If

        End If
    End Sub

    ' The end of a drag of the rectangle centres the main map on the rectangle's new centre.
    Private Sub MpgMap2_MouseUp(sender As Object, e As MouseEventArgs) Handles MpgMap2.MouseUp
        If Map2Rect_Drag Then
            Map2Rect_Drag = False
            ' The new top-left is the release point minus the grab offsets, and half the rectangle
            ' size is added to reach its centre. Offsets (10,10), a release at (210,160) and an
            ' 40×30 rectangle give a top-left of (200,150) and a centre of (220,165).
            Dim c = MpgMap2.Convert(New Point() {New Point(e.X - Mpg2_OffsetX + RectPx_W \ 2, e.Y - Mpg2_OffsetY + RectPx_H \ 2)})
            MpgMap1.MapCenter = c(0)
            MpgMap1.RePaint()
            MpgMap2.SetMapCenter(c(0))
            MpgMap2.RePaint()
            ' The overview is also recentred on the same point, so the rectangle ends up back in
            ' the middle of MpgMap2.
            MapScaleButtonChg()
        End If
    End Sub

    ' The overview map shows the main map's visible area as a rectangle, following the cursor
    ' while it is dragged; Map2_RectG keeps its corners for MpgMap2_MouseDown.
    Private Sub MpgMap2_Paint(sender As Object, e As PaintEventArgs) Handles MpgMap2.Paint
        ' Pixels to map units on the overview, from three converted points.
        Dim p = MpgMap2.Convert(New Point() {New Point(0, 0), New Point(100, 0), New Point(0, 100)})
        ' a and b are the map-unit steps for one pixel right and one pixel down. Using both
        ' vectors lets the inversion below also cover a rotated overview.
        Dim ax As Double = (p(1).X - p(0).X) / 100, ay As Double = (p(1).Y - p(0).Y) / 100
        Dim bx As Double = (p(2).X - p(0).X) / 100, by As Double = (p(2).Y - p(0).Y) / 100
        ' Solves ll − p0 = px·a + py·b by Cramer's rule. A zero determinant means the three points
        ' do not span an area, so nothing is drawn.
        Dim det As Double = ax * by - bx * ay
        If det = 0 Then Exit Sub
        Dim ll As PointLL = MpgMap1.GetMapCenter()
        Dim dx As Double = ll.X - p(0).X, dy As Double = ll.Y - p(0).Y
        ' With a = (10,0), b = (0,−10), p0 = (1000,2000) and ll = (1500,1500): dx = 500, dy =
        ' −500, det = −100, which gives pixel (50,50).
        Mpg2_RectPointX = CInt((dx * by - bx * dy) / det)
        Mpg2_RectPointY = CInt((ax * dy - dx * ay) / det)
        ' The main map's pixel size is scaled by the ratio of the two scales, with a minimum of 4
        ' px so that the rectangle stays visible. An 800 px width at scales 5000 and 50000 gives
        ' 80 px.
        RectPx_W = Math.Max(4, CInt(MpgMap1.Width * MpgMap1.MapScale / MpgMap2.MapScale))
        RectPx_H = Math.Max(4, CInt(MpgMap1.Height * MpgMap1.MapScale / MpgMap2.MapScale))
        Dim x As Integer = Mpg2_RectPointX - RectPx_W \ 2, y As Integer = Mpg2_RectPointY - RectPx_H \ 2
        ' While dragging, the rectangle follows the cursor but Map2_RectG is not updated. The hit
        ' area therefore stays at the resting position until MouseUp recentres the maps.
        If Map2Rect_Drag Then
            Dim cur As Point = MpgMap2.PointToClient(System.Windows.Forms.Cursor.Position)
            x = cur.X - Mpg2_OffsetX
            y = cur.Y - Mpg2_OffsetY
        Else
            Map2_RectG = New Point() {New Point(x, y), New Point(x + RectPx_W, y), New Point(x + RectPx_W, y + RectPx_H), New Point(x, y + RectPx_H)}
        End If
        Using pen As New Pen(Color.Red, 2)
            e.Graphics.DrawRectangle(pen, x, y, RectPx_W, RectPx_H)
        End Using
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' The form's Form2 instance is shown in normal state, on top and without its own taskbar
        ' entry.
        Form2.Show()
        Form2.WindowState = FormWindowState.Normal
        Form2.TopMost = True
        Form2.ShowInTaskbar = False

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click

        ' Starting the connection is handled entirely inside Form2.StartCAP.
        Form2.StartCAP()

    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        ' The stop is confirmed first. Only OK calls StopCAP, updates the status text and clears
        ' StationConnect; Cancel changes nothing.
        Dim ret As DialogResult = MessageBox.Show("無線機との接続を停止しますか",
                                                  "サーバー停止",
                                                  MessageBoxButtons.OKCancel,
                                                  MessageBoxIcon.Exclamation,
                                                  MessageBoxDefaultButton.Button1,
                                                  MessageBoxOptions.DefaultDesktopOnly)

        If ret = Windows.Forms.DialogResult.OK Then
            'サーバーのListen終了
            Form2.StopCAP()
            statusHelp.Text = "基地局無線機と切断しました"
            StationConnect = False
        End If
    End Sub


    Private Sub ToolStripComboBox1_DropDownClosed(sender As Object, e As EventArgs) Handles ToolStripComboBox1.DropDownClosed
        ' Moving focus off the combo box after it closes keeps further keys from changing the
        ' selected area.
        Me.ActiveControl = Nothing
    End Sub


    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim w As Integer

        ' Area changes are ignored while ToolStripButton2 is checked, so the selection can change
        ' without being saved.
        If ToolStripButton2.Checked Then
            Exit Sub
        End If

        With ToolStripComboBox1

            If ToolStripComboBox1.Items.Count > 0 Then

                ' A first item of "未設定" marks an unset list. In that case the index is not saved
                ' and the width is not adjusted.
                If ToolStripComboBox1.Items(0).ToString <> "未設定" Then
                    ' The chosen index is saved at once so that it survives a restart. MeGroupStr
                    ' takes the displayed text.
                    My.Settings.AreaIndx = CType(ToolStripComboBox1.SelectedIndex, UInt32)
                    My.Settings.Save()

                    MeGroupStr = ToolStripComboBox1.Text

                    w = 0
                    ' The combo box is resized to fit the selected text plus 20 px. Its width
                    ' therefore changes with each selection.
                    w = Math.Max(w, TextRenderer.MeasureText(ToolStripComboBox1.SelectedItem.ToString, ToolStripComboBox1.Font).Width)

                    w += 20     '余白を入れる
                    ToolStripComboBox1.Width = w
                End If

            End If

        End With


    End Sub

    ' ◆toolstrip

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click

        ' A saved latitude of zero is taken to mean that no home has been set, and the user is
        ' told to set one from the right-click menu.
        If My.Settings.Home_Lat = 0 Then
            MessageBox.Show("ホームが設定されてません" & vbCrLf & "ホームボタンを右クリックのメニューで設定",
                            "ホーム移動", MessageBoxButtons.OK _
                )
            Exit Sub
        End If


        ' The scale is applied before the centre. The stored JGD home is converted ToTky, the same
        ' way vehicle positions are converted before centring.
        MpgMap1.MapScale = My.Settings.Home_Scale
        Dim trans As MpgTransform.Tky2Jgd = MpgTransform.Tky2Jgd.GetInstance("latest")
        Dim center As PointLL = New PointLL(My.Settings.Home_Lon, My.Settings.Home_Lat)
        center = trans.ToTky(center)
        MpgMap1.MapCenter = New PointLL(center.X, center.Y)

        MpgMap1.RePaint()

        MpgMap2.SetMapCenter(center)
        MpgMap2.MapAngle = MpgMap1.MapAngle
        MpgMap2.RePaint()
        ' SyncMapScale(True) runs last, after both maps have their new centre.
        SyncMapScale(True)

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If MessageBox.Show("現在の位置と地図縮尺でホームを設定しますか", "ホーム設定",
                           MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

            ' Both scale and centre are saved, so the home button later restores the same view,
            ' apart from the angle.
            My.Settings.Home_Scale = MpgMap1.MapScale

            Dim center As PointLL = New PointLL()

            ' Home is kept in the vehicles' datum, the one that the home button converts from.
            center = MpgTransform.Tky2Jgd.GetInstance("latest").ToJgd(MpgMap1.GetMapCenter)

            My.Settings.Home_Lat = center.Y
            My.Settings.Home_Lon = center.X
            My.Settings.Save()
        End If
    End Sub

    Private Sub ToolStripLabel5_Click(sender As Object, e As EventArgs) Handles ToolStripLabel5.Click


        ' Only the "履歴解除" state leaves history mode. It restores the button, clears the grid
        ' selection and drops the History array that the tooltip reads. Both branches then request
        ' fresh data and check CheckBox3.
        If ToolStripButton5.Text = "履歴解除" Then
            ToolStripButton5.Text = "最新表示"
            ToolStripButton5.BackColor = Color.Transparent
            History_Disp = False
            DataGridView1.ClearSelection()

            History = Nothing

            'GPS_Data要求
            Form2.GPS_DataChk(-1)
            'ボタン位置に戻す
            CheckBox3.Checked = True
        Else
            'GPS_Data要求
            Form2.GPS_DataChk(-1)
            'ボタン位置を真ん中の位置に戻す
            CheckBox3.Checked = True
        End If

    End Sub

    Private Sub ToolStripButton1_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton1.MouseEnter

        ToolStripButton1.BackColor = Color.LightSkyBlue

    End Sub

    Private Sub ToolStripButton1_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton1.MouseLeave

        ToolStripButton1.BackColor = Color.Transparent

    End Sub

    Private Sub ToolStripButton2_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton2.MouseEnter
        ' Buttons 2 and 3 are highlighted only from Transparent and cleared only from
        ' LightSkyBlue, so any other colour set on them is kept through hovering.
        If ToolStripButton2.BackColor = Color.Transparent Then
            ToolStripButton2.BackColor = Color.LightSkyBlue
        End If

    End Sub

    Private Sub ToolStripButton2_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton2.MouseLeave
        If ToolStripButton2.BackColor = Color.LightSkyBlue Then
            ToolStripButton2.BackColor = Color.Transparent
        End If
    End Sub

    Private Sub ToolStripButton3_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton3.MouseEnter
        If ToolStripButton3.BackColor = Color.Transparent Then
            ToolStripButton3.BackColor = Color.LightSkyBlue
        End If

    End Sub

    Private Sub ToolStripButton3_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton3.MouseLeave
        If ToolStripButton3.BackColor = Color.LightSkyBlue Then
            ToolStripButton3.BackColor = Color.Transparent
        End If

    End Sub

    Private Sub ToolStripButton4_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton4.MouseEnter

        ToolStripButton4.BackColor = Color.LightSkyBlue

    End Sub

    Private Sub ToolStripButton4_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton4.MouseLeave


        ToolStripButton4.BackColor = Color.Transparent
    End Sub

    Private Sub ToolStripButton5_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripButton5.MouseEnter
        ' In history mode the button shows pink and keeps its colour on leave, which marks the
        ' mode. Otherwise it uses the usual hover blue.
        If (History_Disp = True) Then
            ToolStripButton5.BackColor = Color.LightPink
        Else
            ToolStripButton5.BackColor = Color.LightSkyBlue
        End If
    End Sub

    Private Sub ToolStripButton5_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripButton5.MouseLeave
        If (History_Disp = False) Then
            ToolStripButton5.BackColor = Color.Transparent
        End If


    End Sub

    Private Sub ListView1_Click(sender As Object, e As EventArgs) Handles ListView1.Click
        Try

            ' A single click looks up the vehicle by list text and asks Form2 to give priority to
            ' the string "car number (name)". Errors are ignored.
            If ListView1.SelectedItems.Count > 0 Then
                Dim tmp As String
                tmp = ListView1.SelectedItems(0).Text

                If STAT.Foma_STAT IsNot Nothing Then
                    For Each car As SettingClass.GPS_State In STAT.Foma_STAT

                        If car.Car_No = tmp Then

                            Form2.GPS_MapPriorityChk(tmp & " (" & car.Name & ")")
                            Exit For
                        End If

                    Next


                End If

            End If


        Catch ex As Exception

        End Try
    End Sub


    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick

        If ListView1.SelectedItems.Count > 0 Then
            Dim tmp As String
            tmp = ListView1.SelectedItems(0).Text


            If STAT.Foma_STAT IsNot Nothing Then


                For Each car As SettingClass.GPS_State In STAT.Foma_STAT

                    ' Only vehicles with GPS_OK can be centred. An item matches either by car
                    ' number or by text of the form "(serial1-serial2)".
                    If car.GPS_OK Then
                        If car.Car_No = tmp Then
                            Dim trans As MpgTransform.Tky2Jgd = MpgTransform.Tky2Jgd.GetInstance("latest")
                            ' The coordinates are rounded to whole units by CInt and converted
                            ' ToTky before both maps are centred. The scale is left as it is.
                            Dim center As PointLL = New PointLL(CInt(car.AS_Longitude), CInt(car.AS_Latitude))
                            center = trans.ToTky(center)

                            MpgMap1.MapCenter = New PointLL(center.X, center.Y)

                            MpgMap1.RePaint()

                            MpgMap2.SetMapCenter(center)
                            MpgMap2.MapAngle = MpgMap1.MapAngle
                            MpgMap2.RePaint()


                            Exit For
                        ElseIf "(" & car.Serial_Number1 & "-" & car.Serial_Number2 & ")" = tmp Then

                            Dim trans As MpgTransform.Tky2Jgd = MpgTransform.Tky2Jgd.GetInstance("latest")
                            Dim center As PointLL = New PointLL(CInt(car.AS_Longitude), CInt(car.AS_Latitude))
                            center = trans.ToTky(center)

                            MpgMap1.MapCenter = New PointLL(center.X, center.Y)

                            MpgMap1.RePaint()

                            MpgMap2.SetMapCenter(center)
                            MpgMap2.MapAngle = MpgMap1.MapAngle
                            MpgMap2.RePaint()

                            Exit For
                        End If
                    End If
                Next

            End If

        End If

    End Sub

    Private Sub ListView1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListView1.ItemCheck

        ' A double-click would also toggle the item's check box. The flag from MouseDown restores
        ' the old value, so a double-click only centres the map.
        If ListView1DoubleClick_Flg Then
            e.NewValue = e.CurrentValue
            ListView1DoubleClick_Flg = False
        Else
            ' Any other checked item is unchecked, so the newly checked item becomes the only
            ' checked one.
            For Each L As ListViewItem In ListView1.CheckedItems
                If L.Index = e.Index Then

                Else
                    L.Checked = False

                End If
            Next

        End If

    End Sub

    Private Sub ListView1_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListView1.ItemChecked

        ' Every list item is matched to a car by number and its check state is copied into
        ' Sinet.CarList. This relies on car.No being the 1-based position of that car in CarList.
        For Each L As ListViewItem In ListView1.Items
            For Each car As GroUpClass.Car In Sinet.CarList
                If L.Text = car.Car_No Then
                    If L.Checked Then
                        Sinet.CarList(car.No - 1).AS_Checked = True
                    Else
                        Sinet.CarList(car.No - 1).AS_Checked = False
                    End If
                    Exit For
                End If
            Next
        Next

    End Sub


    Private Sub ListView1_LostFocus(sender As Object, e As EventArgs) Handles ListView1.LostFocus
        ' Leaving the list clears the selection, which in turn fires SelectedIndexChanged.
        ListView1.SelectedItems.Clear()
    End Sub

    Private Sub ListView1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDown

        ' Clicks is 2 or more on the second press of a double-click, which is when ItemCheck must
        ' cancel the toggle.
        If e.Clicks >= 2 Then
            ListView1DoubleClick_Flg = True
        Else
            ListView1DoubleClick_Flg = False
        End If


    End Sub

    Private Sub ListView1_MouseEnter(sender As Object, e As EventArgs) Handles ListView1.MouseEnter
        ListView1.Focus()

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        If ListView1.SelectedItems.Count > 0 Then
            ' Button1 is enabled by any selection. With no selection it is disabled only while
            ' Listview1_SelectIndex is Nothing.
            Button1.Enabled = True
        Else
            If Listview1_SelectIndex Is Nothing Then
                Button1.Enabled = False
            End If
        End If

    End Sub


    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            RadioButton1.BackColor = Color.Salmon
            ' Choosing this option also resets ComboBox2 to its first item.
            ComboBox2.SelectedIndex = 0
        Else
            RadioButton1.BackColor = Color.Transparent
        End If

        ' Only the first control named "CarList_But" has its colour reset, because the loop exits
        ' after one pass.
        Dim find() As Control = FlowLayoutPanel1.Controls.Find("CarList_But", True)
        For Each op As Button In find
            op.BackColor = Color.Transparent
            Exit For
        Next


    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

        If RadioButton2.Checked Then
            RadioButton2.BackColor = Color.Salmon
        Else
            RadioButton2.BackColor = Color.Transparent
        End If


        Dim find() As Control = FlowLayoutPanel1.Controls.Find("CarList_But", True)
        For Each op As Button In find
            op.BackColor = Color.Transparent
            Exit For
        Next


    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            RadioButton3.BackColor = Color.Salmon
        Else
            RadioButton3.BackColor = Color.Transparent
        End If
    End Sub

    ' ComboBox2 のアイテム描画イベントハンドラ.
    Private Sub ComboBox2_DrawItem(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.DrawItemEventArgs) _
                                       Handles ComboBox2.DrawItem

        ' インデックスが －１以外か？.
        If e.Index <> -1 Then
            ' アイテムが選択されているか？.
            If ComboBox2.SelectedItem IsNot Nothing Then
                ' 背景を描く.
                e.DrawBackground()

                ' Tag holds a comma-separated list of ImageList1 indexes, one for each item after
                ' the first. With Tag "3,1,4", item 2 uses tagArray(1), which is image 1.
                Dim tagArray() As String = ComboBox2.Tag.ToString.Split(",")

                ' Item 0 always uses image 5. The other items take their image from the Tag list,
                ' and the text is drawn just right of the image.
                If e.Index <> 0 Then
                    'カラーコードをイメージに変換
                    e.Graphics.DrawImage(Form2.ImageList1.Images(CInt(tagArray(e.Index - 1))), e.Bounds.X, e.Bounds.Y, 16, 16)
                    ' テキストを描く.
                    e.Graphics.DrawString( _
                        ComboBox2.Items(e.Index).ToString(), _
                        e.Font, _
                        Brushes.Black, _
                        e.Bounds.X + Form2.ImageList1.Images(CInt(tagArray(e.Index - 1))).Width, e.Bounds.Y)
                Else
                    e.Graphics.DrawImage(Form2.ImageList1.Images(5), e.Bounds.X, e.Bounds.Y, 16, 16)
                    ' テキストを描く.
                    e.Graphics.DrawString(
                        ComboBox2.Items(e.Index).ToString(),
                        e.Font,
                        Brushes.Black,
                        e.Bounds.X + Form2.ImageList1.Images(5).Width, e.Bounds.Y)

                End If


                ' フォーカス状態か？.
                e.DrawFocusRectangle()
            End If
        End If
    End Sub

    Private Sub ComboBox2_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox2.DropDownClosed
        ' As with ToolStripComboBox1, focus is taken off the combo box once its list closes.
        Me.ActiveControl = Nothing
    End Sub


End Class
