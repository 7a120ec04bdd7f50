Imports MpgCommon
Imports Uwatch2._3.My

''' <summary>The main window's jobs, through Form1 and the modules as the program joins them.</summary>
Public Class Form1Tests

    ''' <summary>
    ''' Settings is the shared default instance, so every change a test makes stays visible to the
    ''' tests after it; several tests end by setting values back.
    ''' </summary>
    Private Shared ReadOnly Settings As MySettings = MySettings.Default

    ''' <summary>
    ''' Each control in FlowLayoutPanel2 is cast to Button, so the panel must hold only buttons.
    ''' Nothing is returned when no caption matches, and a caller that clicks that result then fails
    ''' with a null reference.
    ''' </summary>
    Private Shared Function ScaleButton(f As Form1, text As String) As Button
        For Each b As Button In f.FlowLayoutPanel2.Controls
            If b.Text = text Then Return b
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Start_ShowsMapsScaleButtonsStylesAndSettings()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Assert.Equal(14, f.FlowLayoutPanel2.Controls.Count)
                   Assert.Equal(f.MpgMap1.MapScale * 20, f.MpgMap2.MapScale)
                   Assert.Equal("1 : " & f.MpgMap1.MapScale.ToString("#,##0"), f.statusScale.Text)
                   Assert.Contains(f.FlowLayoutPanel3.Controls.Cast(Of RadioButton), Function(r) r.Checked AndAlso r.Text = f.MpgMap1.StyleName)
                   ' The three controls are the angle ComboBox and the Panel_Compass and
                   ' Panel_Marker check boxes that the style test looks up.
                   Assert.Equal(3, f.FlowLayoutPanel4.Controls.Count)
                   Assert.Equal(16, ToolStrip_Gname.Length)
                   Assert.Same(f.ToolStripLabel4, ToolStrip_Gname(0))
                   Assert.True(Form1_Loaded)
                   Assert.Equal(Settings.FormSize_X, f.Width)
               End Sub)
    End Sub

    <Fact>
    Public Sub ScaleButtonsZoomBarAndOverview()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Dim b = ScaleButton(f, "1/5万広域")
                   b.PerformClick()
                   Assert.Equal(50000, f.MpgMap1.MapScale)
                   ' The overview keeps the 20× ratio: 50,000 × 20 = 1,000,000.
                   Assert.Equal(1000000, f.MpgMap2.MapScale)
                   Assert.Equal("1 : 50,000", f.statusScale.Text)
                   Assert.Equal(Color.LightSalmon, b.BackColor)
                   f.zoomBar.Value = 100
                   ' A mouse-up is needed because setting zoomBar.Value alone does not change the
                   ' scale.
                   Ui.Raise(f, "zoomBar_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Assert.Equal(m_scaleTbl(100), f.MpgMap1.MapScale)
                   Assert.Equal(m_scaleTbl(100) * 20, f.MpgMap2.MapScale)
                   ' Puts back the 1/2.5万 scale for the tests that follow.
                   ScaleButton(f, "1/2.5万詳細").PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub StyleAngleCompassAndMarkerAreAppliedAndSaved()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Dim other = f.FlowLayoutPanel3.Controls.Cast(Of RadioButton).First(Function(r) Not r.Checked)
                   other.Checked = True
                   Assert.Equal(other.Text, f.MpgMap1.StyleName)
                   Assert.Equal(other.Text, Settings.Map_Style)
                   Dim angle = f.FlowLayoutPanel4.Controls.OfType(Of ComboBox).Single()
                   angle.SelectedIndex = 1
                   ' Angle index 1 turns both maps by 180°.
                   Assert.Equal(180.0F, f.MpgMap1.MapAngle)
                   Assert.Equal(180.0F, f.MpgMap2.MapAngle)
                   angle.SelectedIndex = 0
                   Dim compass = CType(f.FlowLayoutPanel4.Controls("Panel_Compass"), CheckBox)
                   compass.Checked = Not compass.Checked
                   Assert.Equal(compass.Checked, compass_Flg)
                   Assert.Equal(compass.Checked, Settings.Map_Compass)
                   Dim marker = CType(f.FlowLayoutPanel4.Controls("Panel_Marker"), CheckBox)
                   marker.Checked = Not marker.Checked
                   Assert.Equal(marker.Checked, f.MpgMap1.CenterMarker)
                   Assert.Equal(marker.Checked, Settings.Map_Marker)
                   compass.Checked = True
                   marker.Checked = True
                   f.FlowLayoutPanel3.Controls.Cast(Of RadioButton).First(Function(r) r.Text = "標準").Checked = True
               End Sub)
    End Sub

    <Fact>
    Public Sub PointerShowsPositionAndOverviewFollowsMainMap()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   ' 139°46'30" E, 35°40'30" N: the datum shift (about 12") keeps the minutes.
                   f.MpgMap1.MapCenter = New PointLL(503190000, 128430000)
                   Cursor.Position = f.MpgMap1.PointToScreen(New Point(f.MpgMap1.Width \ 2, f.MpgMap1.Height \ 2))
                   Ui.Raise(f, "MpgMap1_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 10, 10, 0))
                   Assert.StartsWith("東経 139度46分", f.statusLon.Text)
                   Assert.StartsWith("北緯 35度40分", f.statusLat.Text)
                   ' 60000 milliseconds of arc is one minute of longitude east.
                   f.MpgMap1.MapCenter = New PointLL(f.MpgMap1.MapCenter.X + 60000, f.MpgMap1.MapCenter.Y)
                   Ui.Raise(f, "MpgMap1_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Assert.Equal(f.MpgMap1.GetMapCenter(), f.MpgMap2.GetMapCenter())
               End Sub)
    End Sub

    <Fact>
    Public Sub DraggingTheOverviewRectangleMovesTheMainMap()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   f.MpgMap2.Refresh()
                   Ui.Pump()
                   Dim r = Map2_RectG
                   ' The rectangle's width in overview pixels is the main map width scaled by the
                   ' scale ratio. At the 20× ratio this is one twentieth of MpgMap1.Width.
                   Assert.Equal(f.MpgMap1.Width * f.MpgMap1.MapScale \ f.MpgMap2.MapScale, r(2).X - r(0).X, 1)
                   Dim down As New Point(r(0).X + 2, r(1).Y + 2)
                   Ui.Raise(f, "MpgMap2_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, down.X, down.Y, 0))
                   Assert.True(Map2Rect_Drag)
                   ' The target is computed before the mouse-up because the maps move once it is
                   ' handled.
                   Dim expected = f.MpgMap2.Convert(New Point() {New Point(r(0).X + 30 + RectPx_W \ 2, r(1).Y + RectPx_H \ 2)})(0)
                   Ui.Raise(f, "MpgMap2_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, down.X + 30, down.Y, 0))
                   Assert.False(Map2Rect_Drag)
                   Assert.Equal(expected, f.MpgMap1.GetMapCenter())
                   ' Outside the rectangle no drag starts.
                   Ui.Raise(f, "MpgMap2_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Assert.False(Map2Rect_Drag)
               End Sub)
    End Sub

    <Fact>
    Public Sub HomeIsSetFromTheMapAndGoneTo()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Settings.Home_Lat = 0
                   Dim msg = Ui.Answer(DialogResult.OK)
                   f.ToolStripButton4.PerformClick()
                   Assert.Contains("ホームが設定されてません", msg())
                   Dim center As PointLL = f.MpgMap1.GetMapCenter()
                   msg = Ui.Answer(DialogResult.OK)
                   f.ToolStripMenuItem1.PerformClick()
                   ' kept in the vehicles' datum
                   Assert.Equal(MpgTransform.Tky2Jgd.GetInstance("latest").ToJgd(center), New PointLL(Settings.Home_Lon, Settings.Home_Lat))
                   Assert.Equal(f.MpgMap1.MapScale, Settings.Home_Scale)
                   Dim homeScale = f.MpgMap1.MapScale
                   ScaleButton(f, "1/10万広域").PerformClick()
                   f.MpgMap1.MapCenter = New PointLL(center.X + 60000, center.Y + 60000)
                   f.ToolStripButton4.PerformClick()
                   Assert.Equal(homeScale, f.MpgMap1.MapScale)
                   ' back where home was set, to the millisecond of arc that the datum round trip rounds
                   For Each c In {f.MpgMap1.GetMapCenter(), f.MpgMap2.GetMapCenter()}
                       ' ±1 millisecond of arc allows for the rounding on the way into the stored
                       ' datum and back.
                       Assert.InRange(c.X, center.X - 1, center.X + 1)
                       Assert.InRange(c.Y, center.Y - 1, center.Y + 1)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub BaseStationMarkerIsSetWithDistancesAndHidden()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   ' STAT.Foma_STAT is shared, so the original array is put back in Finally even
                   ' when an assert fails.
                   Dim saved = STAT.Foma_STAT
                   Try
                       Dim center As PointLL = f.MpgMap1.GetMapCenter()
                       STAT.Foma_STAT = New SettingClass.GPS_State(0) {}
                       STAT.Foma_STAT(0).Serial_Number1 = 99
                       STAT.Foma_STAT(0).AS_Longitude = center.X + 60000
                       STAT.Foma_STAT(0).AS_Latitude = center.Y
                       ' StationPos is set before the click, so the marker lands at the map
                       ' centre's screen point. Its map position is what goes into BaseMarker_Lon
                       ' and BaseMarker_Lat.
                       StationPos = f.MpgMap1.PointToScreen(New Point(f.MpgMap1.Width \ 2, f.MpgMap1.Height \ 2))
                       f.St_ToolStripMenuItem1.PerformClick()
                       Assert.True(f.MpgMap1.UserMarker)
                       Assert.Equal(f.MpgMap1.UserMarkerPosition, New Point(Settings.BaseMarker_Lon, Settings.BaseMarker_Lat))
                       Assert.Matches("^\([0-9.]+Km\)$", STAT.Foma_STAT(0).AS_State)
                       f.St_ToolStripMenuItem2.PerformClick()
                       Assert.False(f.MpgMap1.UserMarker)
                       Assert.False(Settings.BaseMarker_Flg)
                       ' A second click on the same item shows the marker again.
                       f.St_ToolStripMenuItem2.PerformClick()
                       Assert.True(f.MpgMap1.UserMarker)
                   Finally
                       STAT.Foma_STAT = saved
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintPreviewDrawsTheMapOnOnePage()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Dim ctl As New Printing.PreviewPrintController()
                   f.PrintDocument1.PrintController = ctl
                   f.PrintDocument1.Print()
                   Assert.Single(ctl.GetPreviewPageInfo())
                   Assert.Same(f.PrintDocument1, f.PrintPreviewDialog1.Document)
               End Sub)
    End Sub

    <Fact>
    Public Sub IconStyleAndLatestViewRedraw()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   f.RadioButton6.Checked = True
                   Assert.Equal(0, Car_IconType)
                   Assert.Equal(0, Settings.Map_IconType)
                   f.RadioButton4.Checked = True
                   Assert.Equal(2, Car_IconType)
                   f.ToolStripButton5.Text = "履歴解除"
                   History_Disp = True
                   f.ToolStripButton5.PerformClick()
                   Assert.Equal("最新表示", f.ToolStripButton5.Text)
                   Assert.False(History_Disp)
                   Assert.True(f.CheckBox3.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseAsksFirstAndSettingsAreKeptOverARestart()
        Ui.Run(Sub()
                   Dim f = Ui.Main()
                   Settings.SET_Map_Scale = 25000
                   ScaleButton(f, "1/10万広域").PerformClick()
                   Ui.Answer(DialogResult.Cancel)
                   f.Close()
                   Assert.True(f.Visible)
                   Assert.Equal(25000, Settings.SET_Map_Scale)
                   Dim msg = Ui.Answer(DialogResult.OK)
                   f.Close()
                   Assert.Contains("終了しますか", msg())
                   Assert.Equal(100000, Settings.SET_Map_Scale)
                   Settings.Reload()
                   Assert.Equal(100000, Settings.SET_Map_Scale)
                   Assert.Equal("test.xml", Settings.GroupFileName)
                   ' Form1_Loaded is reset, so the next main form goes through its first-load path
                   ' again.
                   Form1_Loaded = False ' as in a new process
                   Dim g = Ui.Main()
                   Assert.NotSame(f, g)
                   ' The new form starts at the scale and centre the closed one saved.
                   Assert.Equal(100000, g.MpgMap1.MapScale)
                   Assert.Equal(f.MpgMap1.GetMapCenter(), g.MpgMap1.GetMapCenter())
                   ' Puts back the 1/2.5万 scale for later tests.
                   ScaleButton(g, "1/2.5万詳細").PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ActivationRefusesAWrongPasswordAndClosingEndsTheProgram()
        Ui.Run(Sub()
                   Dim a As New Activation_Form()
                   a.TextBox1.Text = "12345678"
                   a.TextBox2.Text = "abcde1"
                   a.Show()
                   Dim msg = Ui.Answer(DialogResult.OK)
                   a.Button1.PerformClick()
                   Assert.Equal("パスワードが違います", msg())
                   a.Close()
                   Assert.True(AvtiForm_Close)
                   Assert.Equal("", Settings.PassWord)
                   AvtiForm_Close = False
               End Sub)
    End Sub

    <Fact>
    Public Sub DateTimePickerEx_LeftClickRaisesNoMouseClickAndDropDownSwallowsOneMessage()
        Ui.Run(Sub()
                   Dim p As New DateTimePickerEx.DateTimePickerEx()
                   Dim clicks As New List(Of MouseButtons)
                   AddHandler p.MouseClick, Sub(s, e) clicks.Add(e.Button)
                   Dim click = p.GetType().GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                   click.Invoke(p, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                   click.Invoke(p, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
                   Assert.Equal(New MouseButtons() {MouseButtons.Right}, clicks.ToArray())
                   Dim flg = p.GetType().GetField("Flg", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                   p.GetType().GetMethod("OnDropDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(p, New Object() {EventArgs.Empty})
                   Assert.True(CBool(flg.GetValue(p)))
                   ' The message is sent with a zero handle, and only its passage through WndProc
                   ' matters here.
                   Dim m = Message.Create(IntPtr.Zero, &H1, IntPtr.Zero, IntPtr.Zero)
                   p.GetType().GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(p, New Object() {m})
                   Assert.False(CBool(flg.GetValue(p)))
               End Sub)
    End Sub

    <Fact>
    Public Sub DateTimePickerEx_ver2_ControlImageMapsWindowColourToBackColor()
        Ui.Run(Sub()
                   Using host As New Form(), p As New DateTimePickerEx_ver2.DateTimePickerEx_ver2()
                       p.BackColor = Color.Red
                       host.Controls.Add(p)
                       host.Show()
                       Using bmp = p.GetControlImage()
                           Dim found = False
                           For x = 0 To bmp.Width - 1 Step 2
                               If bmp.GetPixel(x, bmp.Height \ 2).ToArgb() = Color.Red.ToArgb() Then found = True
                               Assert.NotEqual(SystemColors.Window.ToArgb(), bmp.GetPixel(x, bmp.Height \ 2).ToArgb())
                           Next
                           Assert.True(found)
                       End Using
                   End Using
               End Sub)
    End Sub
End Class
