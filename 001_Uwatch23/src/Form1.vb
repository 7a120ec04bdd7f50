' Sets up and tears down the main map window: loading builds the tool strips, list views and two
' map controls, restores the saved map view, markers and layout from My.Settings, then shows Form2
' minimized and starts its timeout timer. Closing asks for confirmation, stops Form2's capture and
' writes the map scale, centre, style and layout back to My.Settings. MpgMap2 is an overview kept
' at 20 times MpgMap1's scale. SyncMapScale keeps it, the status label and the zoom bar in step
' with MpgMap1, and both ChangeMapMode and zoomBar_MouseUp route through it; m_scaleTbl maps each
' zoom bar value to a scale.
Imports System.Math
Imports MpgCommon
Imports MpgMap
Imports MpgTransform

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim dlRet As DialogResult
        Dim ll As PointLL

        dlRet = MessageBox.Show("アプリケーションを終了しますか", My.Settings.ApplicationTitle & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor, _
        MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        If dlRet = DialogResult.Cancel Then
            ' Cancelling keeps the form open and skips every save below, so settings are written
            ' only on a confirmed exit.
            e.Cancel = True
        Else
            ' タイマーストップ
            Form2.StopCAP()

            ' 設定情報
            My.Settings.SET_Map_Scale = MpgMap1.MapScale

            ll = New PointLL
            ' The saved centre is what Form1_Load restores; because Load treats SET_Map_Lat = 0 as
            ' "nothing saved", a centre exactly on latitude 0 would not be restored.
            ll = MpgMap1.GetMapCenter()

            My.Settings.SET_Map_Lat = ll.Y
            My.Settings.SET_Map_Lon = ll.X
            My.Settings.Map_Style = MpgMap1.StyleName

            TCPSaveSetting()
            Form2.Timer_LightOFF.Enabled = False
            Form2.Close()

            My.Settings.Guid_Distance = Me.SplitContainer1.SplitterDistance
            ' With GPS_Only, SplitContainer3's second panel was collapsed at load, so its splitter
            ' distance is not saved and the earlier value is kept.
            If My.Settings.GPS_Only = True Then
            Else
                My.Settings.Panel_Distance = Me.SplitContainer3.SplitterDistance
            End If
            My.Settings.Guid_VDistance = Me.SplitContainer2.SplitterDistance
            If Me.WindowState = FormWindowState.Maximized Then
                My.Settings.Max_Window = True
            Else
                My.Settings.Max_Window = False
            End If

            ' Width and Height are read whatever the window state, so when maximized the maximized
            ' size is what gets stored.
            My.Settings.FormSize_X = Me.Width
            My.Settings.FormSize_Y = Me.Height

            ' Nothing assigned to My.Settings above persists to the next run without this call.
            My.Settings.Save()

        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim splashScreen As SplashScreen1 = DirectCast(My.Application.SplashScreen, SplashScreen1)
        Dim proID As String = My.Application.Info.Title
        Dim x As Integer

        '-------------------------------------------------------------
        ' デモバージョン
        DEMO_Server_Flg = True


        '-------------------------------------------------------------

        If DEMO_Server_Flg = False Then
            ' Activation check: the C: volume serial is encrypted with the application title. The
            ' password's last character is read as a 1-based offset x, and the password's first
            ' five characters must equal enc's five characters starting there; a password ending
            ' in "3" is compared with enc.Substring(2, 5). If the password is empty or does not
            ' match, the activation dialog opens, and End stops the program when AvtiForm_Close
            ' comes back True.
            My.Settings.SerialNumber = GetVolumeSerial("C:\")
            Dim enc As String = EncryptString(My.Settings.SerialNumber, My.Application.Info.Title)

            If My.Settings.PassWord <> "" Then
                x = My.Settings.PassWord.Substring(My.Settings.PassWord.Length - 1, 1)
                If My.Settings.PassWord.Substring(0, 5) <> enc.Substring(x - 1, 5) Then '参照したい位置から参照したい文字数
                    Activation_Form.TextBox1.Text = My.Settings.SerialNumber
                    Activation_Form.ShowDialog()
                    If AvtiForm_Close = True Then
                        End
                    End If
                End If
            Else
                Activation_Form.TextBox1.Text = My.Settings.SerialNumber
                Activation_Form.ShowDialog()
                If AvtiForm_Close = True Then
                    End
                End If
            End If
        End If

        splashScreen.SetMessage("システムを起動しています")
        '-------------------------------------------------------------
        'フォーム設定
        splashScreen.SetMessage("フォームの設定中")

        OS_VersionMajor = Environment.OSVersion.Version.Major

        ' The custom renderer applies to every tool strip; the labels and buttons are made
        ' transparent so its background shows through them.
        ToolStripManager.Renderer = New MyToolStripRenderer
        ToolStripLabel1.BackColor = Color.Transparent
        ToolStripLabel2.BackColor = Color.Transparent
        ToolStripButton1.BackColor = Color.Transparent
        ToolStripButton2.BackColor = Color.Transparent
        ToolStripButton3.BackColor = Color.Transparent
        ToolStripButton4.BackColor = Color.Transparent
        ToolStripButton5.BackColor = Color.Transparent
        ' The 16 group labels after "受信中：" on the tool strip; ListView_Ini names and shows them.
        ToolStrip_Gname = New ToolStripLabel() {ToolStripLabel4, ToolStripLabel5, ToolStripLabel6, ToolStripLabel7,
            ToolStripLabel8, ToolStripLabel9, ToolStripLabel10, ToolStripLabel11, ToolStripLabel12, ToolStripLabel13,
            ToolStripLabel14, ToolStripLabel15, ToolStripLabel16, ToolStripLabel17, ToolStripLabel18, ToolStripLabel19}
        Me.Text = My.Application.Info.Title & " " & My.Settings.ApplicationTitle & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor _
 & " -" & My.Settings.CompanyName

        ' With OwnerDrawFixed, these combo boxes show items only as their DrawItem handlers paint
        ' them.
        ComboBox1.DrawMode = DrawMode.OwnerDrawFixed
        ComboBox2.DrawMode = DrawMode.OwnerDrawFixed
        ComboBox3.DrawMode = DrawMode.OwnerDrawFixed
        ComboBox4.DrawMode = DrawMode.OwnerDrawFixed
        ComboBox5.DrawMode = DrawMode.OwnerDrawFixed
        ComboBox6.DrawMode = DrawMode.OwnerDrawFixed


        '----------------------------------------------------------------------------
        ' リストビューの幅を設定
        '----------------------------------------------------------------------------
        ListView1.Columns.Add("番号", 110, HorizontalAlignment.Left)
        ListView1.Columns.Add("状態", 95, HorizontalAlignment.Left)
        ListView1.Columns.Add("受信PC時刻", 100, HorizontalAlignment.Left)


        ListView1.CheckBoxes = True

        ' ListView1 shares Form2's image list, so its items' image indexes refer to
        ' Form2.ImageList1.
        ListView1.SmallImageList = Form2.ImageList1
        ListView1.ShowItemToolTips = True
        ' イベント情報

        ListView2.Columns.Add("日付", 50, HorizontalAlignment.Left)
        ListView2.Columns.Add("出発時刻", 80, HorizontalAlignment.Left)
        ListView2.Columns.Add("到着時刻", 80, HorizontalAlignment.Left)
        ListView2.Columns.Add("運行時間", 80, HorizontalAlignment.Left)
        ListView2.Columns.Add("到着場所", 200, HorizontalAlignment.Left)

        ListView2.CheckBoxes = False

        ' When the form is resized, Panel2 keeps its size and Panel1 takes up the change.
        Me.SplitContainer5.FixedPanel = FixedPanel.Panel2

        Me.DataGridView1.AllowUserToAddRows = False

        Timer1.Interval = 1000
        Timer1.Enabled = False

        ToolTip2.Active = False
        ' When activated, the tooltip stays up for as long as 60 seconds.
        ToolTip2.AutoPopDelay = 60000

        '-----------------------------------------------------------------------------
        ' 地図 
        splashScreen.SetMessage("地図を読み込んでいます")

        MpgMap2.CenterMarker = False

        ' Giving the map the screen's physical DPI lets its scale figures match real distances on
        ' this monitor.
        Dim dpi2 As PointF = GetDPI()
        Call MpgMap2.SetDPI(dpi2.X, dpi2.Y)

        ' The overview map opens at 20 times the saved scale, so a saved 1:10,000 becomes
        ' 1:200,000. PointLL takes longitude first, matching how the closing handler saved X and
        ' Y.
        If My.Settings.SET_Map_Lat <> 0 Then
            MpgMap2.MapScale = My.Settings.SET_Map_Scale * 20
            Dim trans As Tky2Jgd = Tky2Jgd.GetInstance("latest")
            Dim ll As New PointLL(My.Settings.SET_Map_Lon, My.Settings.SET_Map_Lat)
            MpgMap2.MapCenter = ll
            MpgMap2.RePaint()

        Else
            MpgMap2.MapScale *= 20

        End If

        MpgMap2.MapMode = MpgMap.MapMode.PANNING

        Dim styleList() As String
        styleList = MpgMap2.EnumStyleName()
        If styleList Is Nothing = False Then
            For Each style As String In styleList
                ' In a Like pattern, brackets form a character list, so this matches any style
                ' name containing 優 or 先. The first match is applied via ResetMap and the loop
                ' stops.
                If style Like "*[優先]*" Then
                    MpgMap2.StyleName = style
                    MpgMap2.ResetMap()
                    Exit For
                End If
            Next
        End If

        Dim dpi1 As PointF = GetDPI()
        Call MpgMap1.SetDPI(dpi1.X, dpi1.Y)


        ' Writes the names of the embedded resources to the console; the allow.png, shadow.png and
        ' pin.png loads below must resolve to names in this list.
        Dim resourceNames As String() = _
            System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceNames()
        Dim resourceName As String
        For Each resourceName In resourceNames
            Console.WriteLine(resourceName)
        Next resourceName

        If My.Settings.SET_Map_Lat <> 0 Then
            MpgMap1.MapScale = My.Settings.SET_Map_Scale
            Dim trans1 As Tky2Jgd = Tky2Jgd.GetInstance("latest")
            Dim ll1 As New PointLL(My.Settings.SET_Map_Lon, My.Settings.SET_Map_Lat)
            MpgMap1.MapCenter = ll1
            MpgMap1.RePaint()
        End If

        ' A saved style is applied through ResetMap; with none saved, the style is set to 標準.
        If My.Settings.Map_Style <> "" Then
            MpgMap1.StyleName = My.Settings.Map_Style
            MpgMap1.ResetMap()
        Else
            MpgMap1.StyleName = "標準"

        End If

        ' 親局位置表示
        splashScreen.SetMessage("設定情報のチェック")

        ' A latitude of 0 means no base marker has been saved. The menu text always offers the
        ' opposite of the current state, so it reads 非表示 while the marker is shown.
        If My.Settings.BaseMarker_Lat <> 0 Then
            MpgMap1.UserMarkerPosition = New Point(My.Settings.BaseMarker_Lon, My.Settings.BaseMarker_Lat)

            Me.St_ToolStripMenuItem2.Enabled = True
            If My.Settings.BaseMarker_Flg = True Then
                MpgMap1.UserMarker = True
                MpgMap1.Invalidate()
                Me.St_ToolStripMenuItem2.Text = "親局マーカー非表示"
            Else
                Me.St_ToolStripMenuItem2.Text = "親局マーカー表示"
                MpgMap1.UserMarker = False
                MpgMap1.Invalidate()
            End If
        End If

        compass_Flg = My.Settings.Map_Compass
        Marker_Flg = My.Settings.Map_Marker

        MpgMap1.CenterMarker = Marker_Flg

        Car_IconType = My.Settings.Map_IconType
        ' Values 0, 1 and 2 select RadioButton6, 5 and 4 in that order; any other value leaves all
        ' three unchecked.
        Select Case Car_IconType
            Case 0
                RadioButton6.Checked = True
            Case 1
                RadioButton5.Checked = True
            Case 2
                RadioButton4.Checked = True

        End Select
        ' 地図の凡例、MAPパネル追加
        ADD_MapPanel()

        ADD_MapStylePanel()

        ' Each bitmap is looked up as a manifest resource in Form1's namespace; a missing name
        ' throws, and that aborts the load.
        m_pngAllow = New Bitmap(Me.[GetType](), "allow.png")
        m_pngShadow = New Bitmap(Me.[GetType](), "shadow.png")
        m_customProperty.Icon = New Bitmap(Me.[GetType](), "pin.png")


        ' 初期状態設定
        ChangeMapMode(MpgMap.MapMode.SIMPLE)

        ' 縮尺ボタンの追加
        MapScaleButtonAdd()

        Dim h As Integer
        ' This scrolls the scale-button panel so the current scale's button is in view, assuming
        ' 40 px per button. With Maximum 800, panel height 400 and MapScale_Index 3, the position
        ' is 400 − 120 = 280.
        h = FlowLayoutPanel2.VerticalScroll.Maximum - SplitContainer5.Height

        FlowLayoutPanel2.AutoScrollPosition = New Point(0, h - (MapScale_Index * 40))
        JRS_ServerIP = My.Settings.DNS_SvrIP
        RadioButton2.Checked = True
        Button1.Enabled = False
        ToolStripButton3.Checked = True
        ToolStripButton3.BackColor = Color.LightPink

        ' 通信フォーム設定 
        Form2.WindowState = FormWindowState.Minimized
        Form2.ShowInTaskbar = True

        splashScreen.SetMessage("通信フォーム起動中")
        Form2.Show()

        ' This is set only once the maps, lists and Form2 are ready.
        Form1_Loaded = True
        splashScreen.SetMessage("メインフォーム起動中")

        If My.Settings.Max_Window = True Then
            Me.WindowState = FormWindowState.Maximized
        End If
        Me.Width = My.Settings.FormSize_X
        Me.Height = My.Settings.FormSize_Y

        ' A saved distance of 0 means nothing was stored, so the designer's default is kept;
        ' Panel_Distance is applied without that check.
        If My.Settings.Guid_Distance <> 0 Then
            SplitContainer1.SplitterDistance = My.Settings.Guid_Distance
        End If
        If My.Settings.GPS_Only = False Then
            SplitContainer3.SplitterDistance = My.Settings.Panel_Distance
        Else
            SplitContainer3.Panel2Collapsed = True
        End If

        If My.Settings.Guid_VDistance <> 0 Then
            SplitContainer2.SplitterDistance = My.Settings.Guid_VDistance
        End If

        ' Form2's timeout timer is enabled last, once every control it could touch has been set
        ' up.
        Form2.Timer_TimeOut.Enabled = True

    End Sub

    ''' <summary>
    ''' DPI equals pixels × 25.4 / millimetres per axis, so 1920 px over 508 mm gives 96.
    ''' Single-precision division by a zero size yields infinity, not an exception.
    ''' </summary>
    Private Function GetDPI() As System.Drawing.PointF
        Dim res As New PointF()
        Dim g As Graphics = Me.CreateGraphics()

        Dim hDc As IntPtr = g.GetHdc()
        Const HORZSIZE As Integer = 4      ' 横サイズ (mm)
        Const VERTSIZE As Integer = 6      ' 縦サイズ (mm)
        Const HORZRES As Integer = 8       ' 横解像度 (pixel)
        Const VERTRES As Integer = 10      ' 縦解像度 (pixel)
        Dim horzSizeMm As Integer = GetDeviceCaps(hDc, HORZSIZE)
        Dim vertSizeMm As Integer = GetDeviceCaps(hDc, VERTSIZE)
        Dim horzResPx As Integer = GetDeviceCaps(hDc, HORZRES)
        Dim vertResPx As Integer = GetDeviceCaps(hDc, VERTRES)
        ' The HDC has to be released before the Graphics object is disposed.
        g.ReleaseHdc(hDc)
        g.Dispose()

        res.X = horzResPx * 25.4F / horzSizeMm     ' 横dpi算出
        res.Y = vertResPx * 25.4F / vertSizeMm     ' 縦dpi算出
        Return (res)
    End Function

    ''' <summary>
    ''' Using integer table indexes, the search starts at 0, 100 or 200 depending on the scale band
    ''' and steps by 10, taking the first m_scaleTbl entry ≥ the current scale. With a scale of
    ''' 250,000 it checks 200, 210, and so on. If no entry fits, the zoom bar is left unchanged.
    ''' </summary>
    Public Sub SyncMapScale(syncZoombar As Boolean)
        If syncZoombar = True Then
            Dim i As Integer = 0
            If 15000 < MpgMap1.MapScale Then
                i = 100
            End If
            If 200000 < MpgMap1.MapScale Then
                i = 200
            End If
            While i < m_scaleTbl.Length
                If MpgMap1.MapScale <= m_scaleTbl(i) Then
                    zoomBar.Value = i
                    Exit While
                End If
                i += 10
            End While
            MapScaleButtonChg()
        End If

        ' This shows, for example, "1 : 25,000", and keeps the overview map at 20 times the main
        ' scale.
        statusScale.Text = "1 : " + MpgMap1.MapScale.ToString("#,##0")
        MpgMap2.MapScale = MpgMap1.MapScale * 20
        MpgMap2.RePaint()

    End Sub

    '**************************************************************************
    '* 地図モード変更
    '**************************************************************************
    Private Sub ChangeMapMode(mode As MpgMap.MapMode)
        ' m_pxAry and m_llAry are emptied on every mode change so points gathered in one mode
        ' don't carry over into the next.
        m_pxAry.Clear()
        m_llAry.Clear()

        MpgMap1.MapMode = mode

        SyncMapScale(True)


    End Sub

    Private Sub zoomBar_MouseUp(sender As Object, e As MouseEventArgs) Handles zoomBar.MouseUp


        ' This acts only when the mouse is released and only if the scale really changed.
        ' SyncMapScale(False) skips the zoom bar, which already holds the value, and also skips
        ' MapScaleButtonChg, so that is called here.
        If MpgMap1.MapScale <> m_scaleTbl(zoomBar.Value) Then
            MpgMap1.MapScale = m_scaleTbl(zoomBar.Value)
            SyncMapScale(False)
            MpgMap1.RePaint()
            MapScaleButtonChg()

        End If

    End Sub


    ''' <summary>
    ''' WithEvents is what lets Handles clauses on this form bind to these controls' events.
    ''' </summary>
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusHelp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusLon As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusLat As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusScale As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ImageList_Cyan As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents St_ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents St_ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents St_ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
End Class
