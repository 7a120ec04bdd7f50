' Builds the map option controls at run time and applies their changes to the two map views and to
' saved settings. It also writes each received vehicle position into a per-day Access database,
' keeping a queue for failed writes, and reads those day files back into the history grid and the
' departure and arrival reports. Separately, it turns history records into map text objects with
' direction icons. GPS_MDBsave and GPS_MDBsaveRetry share the retry array MDBRetry.MDB_rSTAT and
' its count MDB_rCNT: a failed save appends to them and enables Form2.TimerMDB_Retry, and the
' retry writes the queued records to the current day's file. The readers depend on the table name
' and column order that both writers create.
Imports System.Data.OleDb
Imports System.Text

Imports System.IO
Imports System.Security
Imports System.Threading
Imports System.Runtime.InteropServices


Module Module2
    'MDB書き込み時のMutex
    Private mtx As New System.Threading.Mutex
    ''' <summary>
    ''' Adds one radio button per map style reported by MpgMap1 to FlowLayoutPanel3, with the map's
    ''' current style checked. Nothing is added when the map or its style list is Nothing.
    ''' </summary>
    Public Sub ADD_MapPanel()

        If Not Form1.MpgMap1 Is Nothing Then
            'MapStyleを取得
            Dim MapStyles() As String = Form1.MpgMap1.EnumStyleName()
            'MapStyleをPanelに追加 
            If Not MapStyles Is Nothing Then
                For Each MapStyle As String In MapStyles
                    Dim NewRad As New RadioButton
                    NewRad.Text = MapStyle
                    NewRad.AutoSize = True
                    NewRad.Tag = MapStyle
                    ' Checked is set before the handler is attached, so building the panel does
                    ' not reset the map or rewrite the saved style.
                    If Form1.MpgMap1.StyleName = MapStyle Then
                        NewRad.Checked = True
                    End If
                    ' イベントを追加
                    AddHandler NewRad.CheckedChanged, AddressOf MapStyleRad_Change
                    '追加
                    Form1.FlowLayoutPanel3.Controls.Add(NewRad)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the chosen button's text as MpgMap1's style and redraws the map from scratch with
    ''' ResetMap. It then persists the style the map reports back, so the saved value is whatever
    ''' StyleName holds after the assignment.
    ''' </summary>
    Public Sub MapStyleRad_Change(ByVal sender As Object, ByVal e As EventArgs)

        Dim rb As RadioButton = CType(sender, RadioButton)

        Form1.MpgMap1.StyleName = rb.Text
        Form1.MpgMap1.ResetMap()

        My.Settings.Map_Style = Form1.MpgMap1.StyleName
        My.Settings.Save()

    End Sub
    ''' <summary>
    ''' Fills FlowLayoutPanel4 with a rotation drop-down and two check boxes, which start from
    ''' compass_Flg and Marker_Flg. Each control's handler is attached only after its initial state
    ''' is set, so building the panel changes no map state and saves no setting. The drop-down
    ''' always starts on its first item.
    ''' </summary>
    Public Sub ADD_MapStylePanel()
        Dim Combo_Angle As New ComboBox
        Combo_Angle.DropDownStyle = ComboBoxStyle.DropDownList
        Combo_Angle.Items.Add("北方向に回転")
        Combo_Angle.Items.Add("南方向に回転")
        Combo_Angle.Items.Add("東方向に回転")
        Combo_Angle.Items.Add("西方向に回転")
        Combo_Angle.SelectedIndex = 0
        ' イベントを追加
        AddHandler Combo_Angle.SelectedIndexChanged, AddressOf MapAngle_Change
        '追加
        Form1.FlowLayoutPanel4.Controls.Add(Combo_Angle)

        '可視可コンポーネントの追加
        Dim CheckBox_Compass As New CheckBox
        CheckBox_Compass.Text = "コンパス"
        CheckBox_Compass.Name = "Panel_Compass"
        If compass_Flg = True Then
            CheckBox_Compass.Checked = True
        End If
        AddHandler CheckBox_Compass.CheckedChanged, AddressOf MapCompass_Change
        Form1.FlowLayoutPanel4.Controls.Add(CheckBox_Compass)

        Dim CheckBox_Marker As New CheckBox
        CheckBox_Marker.Text = "中心マーカー"
        CheckBox_Marker.Name = "Panel_Marker"
        If Marker_Flg = True Then
            CheckBox_Marker.Checked = True
        End If
        AddHandler CheckBox_Marker.CheckedChanged, AddressOf MapMarker_Change
        Form1.FlowLayoutPanel4.Controls.Add(CheckBox_Marker)

    End Sub
    ''' <summary>
    ''' Maps the drop-down index to a rotation in degrees: 0 to 0, 1 to 180, 2 to 270, 3 to 90. It
    ''' sets that angle on MpgMap1, copies it to MpgMap2 so both views share it, repaints each, and
    ''' saves it as a Double in Map_Angle. Any other index changes nothing.
    ''' </summary>
    Public Sub MapAngle_Change(ByVal sender As Object, ByVal e As EventArgs)

        Dim Combo_Angle As ComboBox = CType(sender, ComboBox)

        Select Case Combo_Angle.SelectedIndex
            Case 0
                Form1.MpgMap1.MapAngle = 0
                Form1.MpgMap1.RePaint()
                Form1.MpgMap2.MapAngle = Form1.MpgMap1.MapAngle
                Form1.MpgMap2.RePaint()
                My.Settings.Map_Angle = 0.0
                My.Settings.Save()

            Case 1
                Form1.MpgMap1.MapAngle = 180
                Form1.MpgMap1.RePaint()
                Form1.MpgMap2.MapAngle = Form1.MpgMap1.MapAngle
                Form1.MpgMap2.RePaint()
                My.Settings.Map_Angle = 180.0
                My.Settings.Save()
            Case 2
                Form1.MpgMap1.MapAngle = 270
                Form1.MpgMap1.RePaint()
                Form1.MpgMap2.MapAngle = Form1.MpgMap1.MapAngle
                Form1.MpgMap2.RePaint()
                My.Settings.Map_Angle = 270.0
                My.Settings.Save()
            Case 3
                Form1.MpgMap1.MapAngle = 90
                Form1.MpgMap1.RePaint()
                Form1.MpgMap2.MapAngle = Form1.MpgMap1.MapAngle
                Form1.MpgMap2.RePaint()
                My.Settings.Map_Angle = 90.0
                My.Settings.Save()
        End Select

    End Sub
    ''' <summary>
    ''' Stores the check state in the shared compass_Flg, invalidates MpgMap1 so it repaints, and
    ''' saves the flag as Map_Compass. Unlike the marker handler, no map property is set here.
    ''' </summary>
    Public Sub MapCompass_Change(ByVal sender As Object, ByVal e As EventArgs)
        Dim CheckBox_Compass As CheckBox = CType(sender, CheckBox)
        compass_Flg = CheckBox_Compass.Checked
        Form1.MpgMap1.Invalidate()
        My.Settings.Map_Compass = compass_Flg
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Mirrors the check state into both Marker_Flg and MpgMap1.CenterMarker, repaints, and saves
    ''' it as Map_Marker.
    ''' </summary>
    Public Sub MapMarker_Change(ByVal sender As Object, ByVal e As EventArgs)
        Dim CheckBox_Marker As CheckBox = CType(sender, CheckBox)
        Marker_Flg = CheckBox_Marker.Checked
        Form1.MpgMap1.CenterMarker = Marker_Flg
        Form1.MpgMap1.Invalidate()
        My.Settings.Map_Marker = Marker_Flg
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Appends STAT.Foma_STAT(Index) as one row of the 移動局情報 table in GPS_Data under the
    ''' application folder, first creating the folder, file and table if missing. Any exception adds
    ''' that same record to the end of the retry queue and enables the retry timer instead of
    ''' propagating. Index must be a valid index of STAT.Foma_STAT, since the catch block reads the
    ''' same element.
    ''' </summary>
    Public Sub GPS_MDBsave(ByVal Index As Integer)


        Dim DBF_Name As String
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Try
            ' Blocks until no other caller holds mtx; the mutex is then held through file creation
            ' and the append.
            mtx.WaitOne()
            'mdbにデータ書き込み
            DBF_Name = Now.Year.ToString & Now.Month.ToString("00") & Now.Day.ToString("00")

            ' mdbファイルのパス
            If Not IO.Directory.Exists(Application.StartupPath & "\GPS_Data") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\GPS_Data")
            End If
            ' The file name is the local year followed by month and day padded to two digits, e.g.
            ' month 3 day 5 ends in 0305. Records from one day therefore share one file, and each
            ' new day starts a new file.
            If File.Exists(Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb") = False Then
                ' mdbの作成
                Dim Catalog As ADOX.Catalog
                ' The ADOX objects are created by ProgID and cast. If the class is not registered,
                ' this throws and the record goes to the retry queue.
                Catalog = CType(CreateObject("ADOX.Catalog"), ADOX.Catalog)

                ' Engine Type=5 selects the Jet 4.0 file format. Catalog.Create makes the empty
                ' .mdb and leaves an open connection on Catalog.ActiveConnection.
                Catalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb;Jet OLEDB:Engine Type=5")

                ' フィールドの追加(テーブル作成)
                Dim Columns1 As ADOX.Column
                Columns1 = CType(CreateObject("ADOX.Column"), ADOX.Column)

                Columns1.Name = "No"
                Columns1.Type = ADOX.DataTypeEnum.adInteger
                Columns1.ParentCatalog = Catalog
                ' AutoIncrement makes Jet number the rows itself, which is why the insert never
                ' sets No. The readers sort on No to get rows back in insertion order.
                Columns1.Properties("AutoIncrement").Value = True

                'テーブル作成
                Dim Table As ADOX.Table '新しいテーブル
                Table = CType(CreateObject("ADOX.Table"), ADOX.Table)

                With Table
                    .Name = "移動局情報"

                    .Columns.Append(Columns1, ADOX.DataTypeEnum.adVarWChar)
                    .Columns.Append("日付時刻", ADOX.DataTypeEnum.adDate)

                    .Columns.Append("車両番号", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("車両番号").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("状態", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("状態").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    ' Latitude, longitude, speed and course are integer columns while 高度 is text,
                    ' which is why the insert converts AS_ALT with ToString.
                    .Columns.Append("緯度", ADOX.DataTypeEnum.adInteger)
                    .Columns("緯度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("経度", ADOX.DataTypeEnum.adInteger)
                    .Columns("経度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("速度", ADOX.DataTypeEnum.adInteger)
                    .Columns("速度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("進行方向", ADOX.DataTypeEnum.adInteger)
                    .Columns("進行方向").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("到着場所", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("到着場所").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("内容", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("内容").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("住所", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("住所").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("ドライバー", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("ドライバー").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                    .Columns.Append("ステータス", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("ステータス").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                    .Columns.Append("高度", ADOX.DataTypeEnum.adVarWChar)
                    .Columns("高度").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                    .Columns.Append("処理時刻", ADOX.DataTypeEnum.adDate)
                    .Columns("処理時刻").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                    ' No is the primary key, so each auto-numbered row is unique within its day
                    ' file.
                    .Keys.Append("PrimaryKey", ADOX.KeyTypeEnum.adKeyPrimary, "No")
                End With

                '新規テーブル追加
                Catalog.Tables.Append(Table)

                ' Catalogのアクティブ接続から通常のDB接続を行う。
                Dim Catalog_Conn As ADODB.Connection
                ' Closing the catalog's own connection releases the new file before conn opens it
                ' below for the insert.
                Catalog_Conn = CType(Catalog.ActiveConnection, ADODB.Connection)
                Catalog_Conn.Close()
                Catalog_Conn = Nothing

                'メモリ上に確保したオブジェクトの解放を行う。
                'メモリリークの原因になるので、必ず解放する。特にローカル変数で使用しているオブジェクトは解放をしないと大変なことになります。
                Table = Nothing
                Columns1 = Nothing
                Catalog = Nothing
            End If

            'mdbファイルに接続
            conn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb")
            '移動局情報テーブルを操作可能にする
            Dim SQL As String = "SELECT * FROM 移動局情報"
            ' A forward-only, read-only recordset would not accept AddNew, so a keyset cursor with
            ' optimistic locking is opened and rows are appended through it.
            rs.Open(SQL, conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            'データ追加
            rs.AddNew()
            ' Fields come from the status entry at Index. 到着場所, 内容 and ドライバー are written as empty
            ' strings and ステータス is left unset. 処理時刻 records when the row was written, not when the
            ' position was reported.
            rs.Fields("日付時刻").Value = STAT.Foma_STAT(Index).AS_Time
            rs.Fields("車両番号").Value = STAT.Foma_STAT(Index).Car_No
            rs.Fields("状態").Value = STAT.Foma_STAT(Index).AS_State
            rs.Fields("緯度").Value = STAT.Foma_STAT(Index).AS_Latitude
            rs.Fields("経度").Value = STAT.Foma_STAT(Index).AS_Longitude
            rs.Fields("速度").Value = STAT.Foma_STAT(Index).AS_Speed
            rs.Fields("進行方向").Value = STAT.Foma_STAT(Index).AS_Course
            rs.Fields("到着場所").Value = ""
            rs.Fields("内容").Value = ""
            rs.Fields("住所").Value = STAT.Foma_STAT(Index).AS_jyusho
            rs.Fields("ドライバー").Value = ""
            rs.Fields("高度").Value = STAT.Foma_STAT(Index).AS_ALT.ToString
            rs.Fields("処理時刻").Value = Now
            ' Update commits the new row, and rs and conn are both closed before the mutex is
            ' released.
            rs.Update()
            rs.Close()
            conn.Close()
            conn = Nothing
            rs = Nothing
            mtx.ReleaseMutex()
        Catch ex As Exception
            ' A failure can happen partway, so either object may still be open. Each is closed
            ' only if its State says open, so Close is never called on an object that is already
            ' closed.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            If conn IsNot Nothing AndAlso conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            ' The count is raised first and the array grown to MDB_rCNT elements, so the failed
            ' record lands at the last index. For example, with two records already queued it
            ' becomes element 2 of three.
            Form2.TimerMDB_Retry.Enabled = True
            MDB_rCNT = MDB_rCNT + 1
            ReDim Preserve MDBRetry.MDB_rSTAT(MDB_rCNT - 1)
            MDBRetry.MDB_rSTAT(MDB_rCNT - 1) = STAT.Foma_STAT(Index)
            mtx.ReleaseMutex()
        End Try

    End Sub
    ''' <summary>
    ''' Writes every record in MDBRetry.MDB_rSTAT, oldest first, to today's file, creating the file
    ''' the same way GPS_MDBsave does, and then empties the queue. On failure only the records
    ''' already written are removed, so a later call resumes with the first unwritten one.
    ''' </summary>
    Public Sub GPS_MDBsaveRetry()

        Try

            '新しいMDBファイルを作成する
            Dim DBF_Name As String
            Dim conn As New ADODB.Connection
            Dim rs As New ADODB.Recordset
            ' Done counts the queued records already written.
            Dim Done As Integer = 0
            Try
                'mdbにデータ書き込み
                DBF_Name = Now.Year.ToString & Now.Month.ToString("00") & Now.Day.ToString("00")
                ' mdbファイルのパス
                If IO.Directory.Exists(Application.StartupPath & "\GPS_Data") Then
                Else
                    IO.Directory.CreateDirectory(Application.StartupPath & "\GPS_Data")
                End If

                ' A file made here has the same columns as one made by GPS_MDBsave.
                If File.Exists(Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb") = False Then
                    ' mdbの作成
                    Dim Catalog As ADOX.Catalog
                    Catalog = CType(CreateObject("ADOX.Catalog"), ADOX.Catalog)

                    Catalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb;Jet OLEDB:Engine Type=5")

                    ' フィールドの追加(テーブル作成)
                    Dim Columns1 As ADOX.Column
                    Columns1 = CType(CreateObject("ADOX.Column"), ADOX.Column)

                    Columns1.Name = "No"
                    Columns1.Type = ADOX.DataTypeEnum.adInteger
                    Columns1.ParentCatalog = Catalog
                    Columns1.Properties("AutoIncrement").Value = True

                    'テーブル作成
                    Dim Table As ADOX.Table '新しいテーブル
                    Table = CType(CreateObject("ADOX.Table"), ADOX.Table)

                    With Table
                        .Name = "移動局情報"

                        .Columns.Append(Columns1, ADOX.DataTypeEnum.adVarWChar)
                        .Columns.Append("日付時刻", ADOX.DataTypeEnum.adDate)

                        .Columns.Append("車両番号", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("車両番号").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("状態", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("状態").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("緯度", ADOX.DataTypeEnum.adInteger)
                        .Columns("緯度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("経度", ADOX.DataTypeEnum.adInteger)
                        .Columns("経度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("速度", ADOX.DataTypeEnum.adInteger)
                        .Columns("速度").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("進行方向", ADOX.DataTypeEnum.adInteger)
                        .Columns("進行方向").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("到着場所", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("到着場所").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("内容", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("内容").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("住所", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("住所").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("ドライバー", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("ドライバー").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                        .Columns.Append("ステータス", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("ステータス").Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        .Columns.Append("高度", ADOX.DataTypeEnum.adVarWChar)
                        .Columns("高度").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                        .Columns.Append("処理時刻", ADOX.DataTypeEnum.adDate)
                        .Columns("処理時刻").Attributes = ADOX.ColumnAttributesEnum.adColNullable

                        .Keys.Append("PrimaryKey", ADOX.KeyTypeEnum.adKeyPrimary, "No")
                    End With

                    '新規テーブル追加
                    Catalog.Tables.Append(Table)

                    ' Catalogのアクティブ接続から通常のDB接続を行う。
                    Dim Catalog_Conn As ADODB.Connection
                    Catalog_Conn = CType(Catalog.ActiveConnection, ADODB.Connection)
                    Catalog_Conn.Close()
                    Catalog_Conn = Nothing

                    'メモリ上に確保したオブジェクトの解放を行う。
                    'メモリリークの原因になるので、必ず解放する。特にローカル変数で使用しているオブジェクトは解放をしないと大変なことになります。
                    Table = Nothing
                    Columns1 = Nothing
                    Catalog = Nothing
                End If


                'mdbファイルに接続
                conn.Open("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb")
                '移動局情報テーブルを操作可能にする
                Dim SQL As String = "SELECT * FROM 移動局情報"
                ' Same updatable keyset cursor as in GPS_MDBsave, opened once for the whole batch.
                rs.Open(SQL, conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                'データ追加
                For i = 0 To MDB_rCNT - 1
                    ' When MDB_rCNT is 0 the loop body never runs and the method just clears an
                    ' empty queue. 処理時刻 gets the retry time, so it can be later than the record's
                    ' own time.
                    rs.AddNew()
                    rs.Fields("日付時刻").Value = MDBRetry.MDB_rSTAT(i).AS_Time
                    rs.Fields("車両番号").Value = MDBRetry.MDB_rSTAT(i).Car_No
                    rs.Fields("状態").Value = MDBRetry.MDB_rSTAT(i).AS_State
                    rs.Fields("緯度").Value = MDBRetry.MDB_rSTAT(i).AS_Latitude
                    rs.Fields("経度").Value = MDBRetry.MDB_rSTAT(i).AS_Longitude
                    rs.Fields("速度").Value = MDBRetry.MDB_rSTAT(i).AS_Speed
                    rs.Fields("進行方向").Value = MDBRetry.MDB_rSTAT(i).AS_Course
                    rs.Fields("到着場所").Value = ""
                    rs.Fields("内容").Value = ""
                    rs.Fields("住所").Value = MDBRetry.MDB_rSTAT(i).AS_jyusho
                    rs.Fields("ドライバー").Value = ""
                    rs.Fields("高度").Value = MDBRetry.MDB_rSTAT(i).AS_ALT.ToString
                    rs.Fields("処理時刻").Value = Now
                    rs.Update()
                    ' Done is set only after Update succeeds, so it never counts a failed row; if
                    ' the third of five records fails, Done is 2.
                    Done = i + 1
                Next
                rs.Close()
                conn.Close()
                conn = Nothing
                rs = Nothing

                ' The queue is cleared only after every record has been updated; on any failure the
                ' records not yet written are kept and the timer switched back on. Setting the array
                ' to Nothing is fine because ReDim Preserve in GPS_MDBsave creates a new one.
                MDBRetry.MDB_rSTAT = Nothing
                MDB_rCNT = 0

            Catch ex As Exception
                If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                If conn IsNot Nothing AndAlso conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
                ' With five queued records and Done 2, Skip(2) keeps the last three and MDB_rCNT
                ' drops from 5 to 3, so array length and count stay equal. With Done 0 the queue
                ' is left unchanged.
                If Done > 0 Then
                    MDBRetry.MDB_rSTAT = MDBRetry.MDB_rSTAT.Skip(Done).ToArray
                    MDB_rCNT -= Done
                End If
                ' Re-enabling Form2.TimerMDB_Retry arms the retry timer again, just as GPS_MDBsave
                ' does on its own failure.
                Form2.TimerMDB_Retry.Enabled = True
            End Try
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Replaces the grid contents with a single read-only cell reading データがありません, centered and
    ''' stretched to the grid's height and width. Headers are hidden and the grid is disabled;
    ''' MDB_Serch shows this when there is no data and re-enables the grid when there is.
    ''' </summary>
    Public Sub NoD_DataDisp()
        Dim dt As New DataTable()
        ' 列名
        dt.Columns.Add(" ")
        ' 行データ
        dt.Rows.Add("データがありません")
        ' グリッドに表示
        Form1.DataGridView1.DataSource = dt
        Form1.DataGridView1.Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form1.DataGridView1.Rows(0).Height = Form1.DataGridView1.Height
        Form1.DataGridView1.ColumnHeadersVisible = False
        Form1.DataGridView1.RowHeadersVisible = False
        Form1.DataGridView1.Columns(0).Width = Form1.DataGridView1.Width - 3
        Form1.DataGridView1.ReadOnly = True
        Form1.DataGridView1.CurrentCell = Nothing
        Form1.DataGridView1.Enabled = False
        Form1.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

    End Sub
    ''' <summary>
    ''' Loads one vehicle's rows from the day file chosen in DateTimePicker1 into DataGridView1,
    ''' sorted by No, and switches the view out of history mode. If the file is missing or has no
    ''' matching rows, it shows the placeholder instead. The raw result is kept in the module-level
    ''' dt, while a sorted copy is bound to the grid.
    ''' </summary>
    Public Sub MDB_Serch(ByVal Car_No As String)
        'DBFの該当データを抽出
        Dim DBF_Name As String
        DBF_Name = Form1.DateTimePicker1.Value.Year.ToString + Form1.DateTimePicker1.Value.Month.ToString("00") + Form1.DateTimePicker1.Value.Day.ToString("00")
        If File.Exists(Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb") Then
            Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb")
            Dim cmd As OleDbCommand = Con.CreateCommand()
            Dim Da As New OleDbDataAdapter(cmd)
            ' The two parameters are positional. A row matches when 車両番号 equals Car_No exactly or
            ' equals Car_No with a leading asterisk, e.g. Car_No 12 matches 12 and *12. The =
            ' operator compares literally, so the asterisk is not a wildcard.
            cmd.CommandText = "SELECT * FROM 移動局情報 WHERE 車両番号 = ? or 車両番号 = ?"
            cmd.Parameters.AddWithValue("@Car_No", Car_No)
            cmd.Parameters.AddWithValue("@Car_No2", "*" & Car_No)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            dt = Ds.Tables(0)
            '表示元のデータを読み込んだデータのフォーマットコピー
            Dim newData As DataTable = dt.Clone()
            Dim line As DataRowView
            Dim View As DataView

            View = New DataView(dt)
            '並び順
            View.Sort = "No"

            For Each line In View
                newData.ImportRow(line.Row)
            Next

            ' The branch tests dt, but newData holds the same rows, so the count is the same
            ' either way.
            If dt.Rows.Count > 0 Then
                Form1.ToolStripButton5.Text = "最新表示"
                Form1.ToolStripButton5.BackColor = Color.Transparent
                History_Disp = False
                ' GPS_DataChk(-1) is called on all three outcomes of this method, each time after
                ' History_Disp is set to False.
                Form2.GPS_DataChk(-1)
                Form1.CheckBox3.Checked = True

                Form1.DataGridView1.DataSource = newData
                Form1.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Form1.DataGridView1.ColumnHeadersVisible = True
                Form1.DataGridView1.RowHeadersVisible = True
                Form1.DataGridView1.AllowUserToResizeRows = False
                Form1.DataGridView1.AllowUserToDeleteRows = False
                ' DisplayIndex moves 状態 and 日付時刻 to the front on screen without changing their
                ' Columns indexes, so the index-based hiding below still follows table order.
                Form1.DataGridView1.Columns("状態").DisplayIndex = 0
                Form1.DataGridView1.Columns("日付時刻").DisplayIndex = 1
                ' Indexes follow the column order the writers create: 0 No, 1 日付時刻, 2 車両番号, 3 状態
                ' ... 13 高度, 14 処理時刻. Only 1, 3 and 13 stay visible, so changing the table's
                ' column order changes what is hidden.
                Form1.DataGridView1.Columns(0).Visible = False
                Form1.DataGridView1.Columns(2).Visible = False
                Form1.DataGridView1.Columns(4).Visible = False
                Form1.DataGridView1.Columns(5).Visible = False
                Form1.DataGridView1.Columns(6).Visible = False
                Form1.DataGridView1.Columns(7).Visible = False
                Form1.DataGridView1.Columns(8).Visible = False
                Form1.DataGridView1.Columns(9).Visible = False
                Form1.DataGridView1.Columns(10).Visible = False
                Form1.DataGridView1.Columns(11).Visible = False
                Form1.DataGridView1.Columns(12).Visible = False
                ' Hiding index 14 sits in its own Try with an empty catch, so a grid with fewer
                ' columns still gets the rest of the setup.
                Try
                    Form1.DataGridView1.Columns(14).Visible = False

                Catch ex As Exception

                End Try
                Form1.DataGridView1.ReadOnly = True
                ' Columns are sized to fit all cell contents, and every column is then made not
                ' sortable so the rows keep their No order.
                Form1.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                Form1.DataGridView1.TopLeftHeaderCell.Value = "No"

                Dim col As DataGridViewColumn
                For Each col In Form1.DataGridView1.Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                Form1.DataGridView1.Enabled = True
                Form1.DataGridView1.ClearSelection()
            Else
                History_Disp = False
                ' dt is set to Nothing so no earlier search result stays in the shared field when
                ' nothing was found.
                dt = Nothing
                NoD_DataDisp()
                Form1.ToolStripButton5.Text = "最新表示"
                Form1.ToolStripButton5.BackColor = Color.Transparent
                Form1.DataGridView1.ClearSelection()
                Form2.GPS_DataChk(-1)
            End If
            ''オープンしているDBの情報を閉じます
            Da.Dispose()
            cmd.Dispose()
            Con.Dispose()
        Else
            History_Disp = False
            dt = Nothing
            NoD_DataDisp()
            Form1.ToolStripButton5.Text = "最新表示"
            Form1.ToolStripButton5.BackColor = Color.Transparent
            Form1.DataGridView1.ClearSelection()
            History_Disp = False
            Form2.GPS_DataChk(-1)
        End If
    End Sub
    ''' <summary>
    ''' Builds one map text object per History entry and hands the list to MpgMap1. Each object is
    ''' colored by state, placed at the entry's converted position, and given a direction icon, the
    ''' car number as title, and time, state, speed and address as comment. ID_Kind goes into each
    ''' object's ID. Top_Index, when not empty, names the History index whose object goes last in
    ''' the list. Any exception is swallowed and the map keeps its previous custom data.
    ''' </summary>
    Public Sub Hist_Disp(ByVal ID_Kind As String, ByVal Top_Index As String)
        Try
            Dim Custom_List As New ArrayList
            For Index = 0 To History.Length - 1
                Dim AS_State As String = History(Index).State
                Dim Pen_Color As Color
                ' Select Case True takes the first Case whose Like test holds. In Like, a
                ' bracketed group matches a single character from the group, so each pattern tests
                ' only whether the state's first character is one of those listed. A state
                ' matching none gets black.
                Select Case True
                    Case AS_State Like "[出発]*"
                        Pen_Color = Color.Blue
                    Case AS_State Like "[到着]*"
                        Pen_Color = Color.Red
                    Case AS_State Like "[走行中]*"
                        Pen_Color = Color.Green
                    Case AS_State Like "[停車]*"
                        Pen_Color = Color.Black
                    Case AS_State Like "[旋回]*"
                        Pen_Color = Color.Magenta
                    Case Else
                        Pen_Color = Color.Black
                End Select
                Dim txt1 As New MpgCustom.TextObject
                txt1.Point = New MpgCommon.PointLL(History(Index).Lon, History(Index).Lat)
                '東京測地系に変換
                txt1.Point = MpgTransform.Tky2Jgd.GetInstance("latest").ToTky(txt1.Point)

                ' Rotate picks a prebuilt icon from the image list chosen by IconIndex, using the
                ' course to pick the frame.
                txt1.Icon = Rotate(History(Index).IconIndex, History(Index).Course, Pen_Color)

                txt1.Title = History(Index).Car_No
                txt1.TitleFont = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold)


                Dim AS_Comment As String
                AS_Comment = History(Index).Time.ToLongTimeString & vbCrLf
                AS_Comment = AS_Comment & History(Index).State & vbCrLf
                ' Speed is divided by 100 and shown with one decimal, e.g. 4250 gives 42.5km/h.
                AS_Comment = AS_Comment & (History(Index).Speed / 100).ToString("0.0") & "km/h" & vbCrLf
                AS_Comment = AS_Comment & History(Index).jyusho

                txt1.Comment = AS_Comment
                txt1.CommentFont = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold)
                txt1.TextColor = Pen_Color


                ' Car_IconType picks the marker style. For both balloon styles the offset moves
                ' the label right by 20 pixels plus half the measured text width, e.g. text
                ' measured at 80 pixels gives an offset of 60. Any other value leaves BallonStyle
                ' and Offset at their defaults.
                Select Case Car_IconType
                    Case 0
                        txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.Pin
                        txt1.Offset = New Point(0, 0)
                    Case 1
                        txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.Balloon
                        ' Style 1 measures only the title, in the comment font, to size the
                        ' balloon offset.
                        Dim sz As Size = TextRenderer.MeasureText(txt1.Title, txt1.CommentFont)
                        txt1.pen = New Pen(Pen_Color)
                        txt1.brush = New SolidBrush(Color.White)
                        txt1.Offset = New Point(20 + CInt(sz.Width / 2), 0)
                    Case 2
                        txt1.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.AdvBallon
                        txt1.pen = New Pen(Pen_Color)
                        txt1.brush = New SolidBrush(Color.White)
                        txt1.Title &= " (" & History(Index).Name & ")"
                        ' Style 2 sizes the balloon from its widest line. The comment lines plus
                        ' the extended title, appended as an extra array slot, are compared by
                        ' Shift_JIS byte count, where a full-width character counts as two bytes,
                        ' and the longest is then measured in pixels.
                        Dim lines() As String = AS_Comment.Split(vbCrLf)
                        ReDim Preserve lines(lines.Length)
                        lines(lines.Length - 1) = txt1.Title
                        Dim longestLine As String = ""
                        For Each l In lines
                            If Encoding.GetEncoding("Shift_JIS").GetByteCount(longestLine) < Encoding.GetEncoding("Shift_JIS").GetByteCount(l) Then
                                longestLine = l
                            End If
                        Next
                        Dim sz As Size = TextRenderer.MeasureText(longestLine, txt1.CommentFont)
                        txt1.Offset = New Point(20 + CInt(sz.Width / 2), 0)
                End Select

                ' The ID is "ID_Kind,Car_No,Index". Splitting on "," puts the index at IDs(2) only
                ' while ID_Kind and Car_No contain no comma.
                txt1.ID = ID_Kind & "," & History(Index).Car_No & "," & Index.ToString
                txt1.IconZoom = MpgCustom.MpgCustomEnum.IconZoomLevelEnum.Zoom
                txt1.OriginStyle = MpgCustom.MpgCustomEnum.OriginStyleEnum.Align_Normal

                Custom_List.Add(txt1)
            Next
            'アイコンの順番を反転して表示
            Custom_List.Reverse()
            '
            If Top_Index <> "" Then
                ' The first object whose IDs(2) equals Top_Index is moved to the end of the list. The
                ' loop exits right after RemoveAt and Add, since indexes shift once the list
                ' changes.
                For Index = 0 To Custom_List.Count - 1
                    Dim txt As MpgCustom.TextObject = CType(Custom_List(Index), MpgCustom.TextObject)
                    Dim IDs() As String = txt.ID.Split(",")
                    If IDs(2) = Top_Index Then
                        Custom_List.RemoveAt(Index)
                        Custom_List.Add(txt)
                        Exit For

                    End If
                Next
            End If

            ' The list arrives here with the last History entry first and, when Top_Index matched,
            ' that entry's object moved to the end.
            Form1.MpgMap1.SetCustomData(Custom_List, False)

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Maps a course in degrees to one of 16 icon frames, each 22.5 degrees wide and centered on a
    ''' multiple of 22.5, and returns that frame from the image list chosen by IconIndex (0 to 4).
    ''' Degree is an Integer, so the fractional bounds only split whole numbers: 100 falls in 78.76
    ''' to 101.25 and gives frame 4, and 350 gives frame 0. Values below 0 or above 360 use frame 0,
    ''' and an IconIndex outside 0 to 4 returns Nothing.
    ''' </summary>
    Public Function Rotate(ByVal IconIndex As Integer, ByVal Degree As Integer, ByVal PenColor As Color) As Image
        Dim ix As Integer = 0
        Select Case CSng(Degree)
            Case 0 To 11.25, 348.76 To 360
                ix = 0
            Case 11.26 To 33.75
                ix = 1
            Case 33.76 To 56.25
                ix = 2
            Case 56.26 To 78.75
                ix = 3
            Case 78.76 To 101.25
                ix = 4
            Case 101.26 To 123.75
                ix = 5
            Case 123.76 To 146.25
                ix = 6
            Case 146.26 To 168.75
                ix = 7
            Case 168.76 To 191.25
                ix = 8
            Case 191.26 To 213.75
                ix = 9
            Case 213.76 To 236.25
                ix = 10
            Case 236.26 To 258.75
                ix = 11
            Case 258.76 To 281.25
                ix = 12
            Case 281.26 To 303.75
                ix = 13
            Case 303.76 To 326.25
                ix = 14
            Case 326.26 To 348.75
                ix = 15
            Case Else
                ix = 0
        End Select
        Rotate = Nothing

        Select Case IconIndex
            Case 0
                Rotate = Form1.ImageList_Cyan.Images(ix)

            Case 1
                Rotate = Form1.ImageList_Blue.Images(ix)

            Case 2
                Rotate = Form1.ImageList_Purple.Images(ix)

            Case 3
                Rotate = Form1.ImageList_Green.Images(ix)

            Case 4
                Rotate = Form1.ImageList_Gold.Images(ix)

        End Select
    End Function
    ''' <summary>
    ''' Converts degrees to radians, e.g. 180 gives Math.PI and 90 gives Math.PI / 2.
    ''' </summary>
    Public Function ToRadian(ByVal Degrees As Double) As Double
        Return Math.PI / 180.0 * Degrees
    End Function
    Public Sub HistoryMapObjyect_Release()

    End Sub
    Public Sub MapObjyect_Release()
    End Sub
    ''' <summary>
    ''' Fills ListView2 with one item per departure that is followed by an arrival, for one vehicle
    ''' on the day chosen in DateTimePicker2. The SQL keeps only states starting with 出発 or 到着,
    ''' using the same exact-or-asterisk match on 車両番号 as MDB_Serch, and rows are walked in No
    ''' order. The result table is kept in dtRep; a missing file clears the list and sets dtRep to
    ''' Nothing.
    ''' </summary>
    Public Sub MDB_SerchReport(ByVal Car_No As String)
        'DBFの該当データを抽出
        Dim DBF_Name As String
        DBF_Name = Form1.DateTimePicker2.Value.Year.ToString + Form1.DateTimePicker2.Value.Month.ToString("00") + Form1.DateTimePicker2.Value.Day.ToString("00")
        If File.Exists(Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb") Then
            Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb")
            Dim cmd As OleDbCommand = Con.CreateCommand()
            Dim Da As New OleDbDataAdapter(cmd)
            cmd.CommandText = "SELECT * FROM 移動局情報 WHERE (車両番号 = ? or 車両番号 = ?) and (状態 LIKE '出発%' or 状態 LIKE '到着%')"
            cmd.Parameters.AddWithValue("@Car_No", Car_No)
            cmd.Parameters.AddWithValue("@Car_No2", "*" & Car_No)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            dtRep = Ds.Tables(0)

            Dim line As DataRowView
            Dim View As DataView

            View = New DataView(dtRep)
            '並び順
            View.Sort = "No"

            Form1.ListView2.Items.Clear()
            Dim Item As ListViewItem = Nothing
            For Each line In View
                If line("状態") IsNot Nothing Then
                    ' A departure starts a new pending item with the date and departure time. A
                    ' later departure before any arrival replaces it, so only the last departure
                    ' before an arrival gets paired.
                    If InStr(line("状態").ToString, "出発", CompareMethod.Text) Then
                        Item = New ListViewItem()
                        Item.Text = Form1.DateTimePicker2.Value.ToString("MM/dd")
                        Item.SubItems.Add(CDate(line("日付時刻")).ToString("HH:mm:ss"))
                    ElseIf InStr(line("状態").ToString, "到着", CompareMethod.Text) Then
                        ' An arrival with no pending departure is skipped, e.g. when the day's
                        ' first matching row is an arrival.
                        If IsNothing(Item) Then Continue For
                        Item.SubItems.Add(CDate(line("日付時刻")).ToString("HH:mm:ss"))
                        ' The duration comes from the two HH:mm:ss texts, which parse as times on
                        ' the same day; e.g. 08:15:00 to 09:40:30 gives 01:25:30.
                        Dim DateTime1 As DateTime = DateTime.Parse(Item.SubItems(1).Text)
                        Dim DateTime2 As DateTime = DateTime.Parse(Item.SubItems(2).Text)
                        Dim TimeSpan1 As TimeSpan = DateTime2 - DateTime1
                        Item.SubItems.Add(TimeSpan1.Hours.ToString("00") & ":" & TimeSpan1.Minutes.ToString("00") & ":" & TimeSpan1.Seconds.ToString("00"))
                        Item.SubItems.Add(line("住所").ToString)
                        Form1.ListView2.Items.Add(Item)
                        ' Clearing Item ends the pair, so a second arrival in a row is skipped by
                        ' the check above.
                        Item = Nothing
                    End If

                End If
            Next
            ''オープンしているDBの情報を閉じます
            Da.Dispose()
            cmd.Dispose()
            Con.Dispose()
        Else
            dtRep = Nothing
            Form1.ListView2.Items.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Fills Form4.ListView1 with a stop-by-stop log for one vehicle on the DateTimePicker2 day.
    ''' The first row holds the first departure time; each later row is created by an arrival and
    ''' completed by the next departure. Columns are 0 date, 1 arrival, 2 departure, 3 stay, 4
    ''' travel since the previous departure, 5 address and 6 car name, and every row starts checked.
    ''' i counts rows added, so Items(i - 1) is always the latest row.
    ''' </summary>
    Public Sub MDB_SerchReportF4(ByVal Car_No As String)
        'DBFの該当データを抽出
        Dim DBF_Name As String
        DBF_Name = Form1.DateTimePicker2.Value.Year.ToString + Form1.DateTimePicker2.Value.Month.ToString("00") + Form1.DateTimePicker2.Value.Day.ToString("00")
        Dim i As Integer
        Dim CarNam As String = ""
        ' CarNam stays empty when Car_No is not in Sinet.CarList.
        For Each Car As GroUpClass.Car In Sinet.CarList
            If Car.Car_No = Car_No Then
                CarNam = Car.Name
                Exit For
            End If
        Next
        If File.Exists(Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb") Then
            Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\GPS_Data\" & DBF_Name & ".mdb")
            Dim cmd As OleDbCommand = Con.CreateCommand()
            Dim Da As New OleDbDataAdapter(cmd)
            cmd.CommandText = "SELECT * FROM 移動局情報 WHERE (車両番号 = ? or 車両番号 = ?) and (状態 LIKE '出発%' or 状態 LIKE '到着%')"
            cmd.Parameters.AddWithValue("@Car_No", Car_No)
            cmd.Parameters.AddWithValue("@Car_No2", "*" & Car_No)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            dtRep = Ds.Tables(0)

            Dim line As DataRowView
            Dim View As DataView

            View = New DataView(dtRep)
            '並び順
            View.Sort = "No"

            Form4.ListView1.Items.Clear()

            Dim Item As ListViewItem = Nothing
            Dim Item2 As ListViewItem = Nothing
            Dim SyucchaOK As Boolean = False
            Dim TouchaOK As Boolean = False
            Dim Toutyadate As Date

            For Each line In View
                If line("状態") IsNot Nothing Then
                    If InStr(line("状態").ToString, "出発", CompareMethod.Text) Then
                        ' Only the day's first departure makes a row of its own, with its time in
                        ' column 2 so the first arrival can compute travel time from it.
                        If SyucchaOK = False Then
                            SyucchaOK = True

                            Item = New ListViewItem()

                            Item.Text = Form1.DateTimePicker2.Value.ToString("MM/dd")
                            Item.SubItems.Add("")
                            Item.SubItems.Add(CDate(line("日付時刻")).ToString("HH:mm:ss"))
                            Item.SubItems.Add("")
                            Item.SubItems.Add("")
                            Item.SubItems.Add("")
                            Item.SubItems.Add(CarNam)
                            Item.Checked = True
                            Form4.ListView1.Items.Add(Item)
                            Item = Nothing
                            i = i + 1
                        Else
                            ' Toutyadate keeps its default value until an arrival has been read,
                            ' so any later departure seen before the first arrival is skipped.
                            If Not Toutyadate = Nothing Then
                                Item = Form4.ListView1.Items(i - 1)
                                ' A later departure writes its time into the latest row and sets
                                ' stay as that departure minus the row's arrival in column 1; e.g.
                                ' arrival 08:30:00 and departure 09:00:00 give 00:30:00. Item
                                ' stays pointed at this row, which lets the next arrival be
                                ' recorded.
                                Item.SubItems(2).Text = CDate(line("日付時刻")).ToString("HH:mm:ss")

                                Dim DateTime1 As DateTime = DateTime.Parse(Item.SubItems(1).Text)
                                Dim DateTime2 As DateTime = DateTime.Parse(Item.SubItems(2).Text)
                                Dim TimeSpan1 As TimeSpan = DateTime2 - DateTime1
                                Item.SubItems(3).Text = (TimeSpan1.Hours.ToString("00") & ":" & TimeSpan1.Minutes.ToString("00") & ":" & TimeSpan1.Seconds.ToString("00"))
                            Else
                                Continue For
                            End If

                        End If
                    ElseIf InStr(line("状態").ToString, "到着", CompareMethod.Text) Then
                        ' Arrivals before the first departure are ignored. After that, each
                        ' arrival updates Toutyadate even if no row is added for it.
                        If SyucchaOK = False Then Continue For
                        Toutyadate = CDate(line("日付時刻"))
                        ' The first arrival always adds a row. Later ones need Item to be set,
                        ' which happens only when a departure has completed the latest row since
                        ' the previous arrival, so back-to-back arrivals add only one row.
                        If TouchaOK = False Then
                            TouchaOK = True
                            Item = New ListViewItem()
                            Form4.ListView1.Items.Add(Item)
                            Item.Text = Form1.DateTimePicker2.Value.ToString("MM/dd")
                            Item.SubItems.Add(Toutyadate.ToString("HH:mm:ss"))
                            Item.SubItems.Add("")
                            Item.SubItems.Add("")
                            ' Travel time is this arrival minus the previous row's departure in
                            ' column 2; e.g. a departure at 08:00:00 then an arrival at 08:30:00
                            ' gives 00:30:00 in column 4. For the list's first row the column
                            ' stays empty.
                            If Item.Index > 0 Then
                                Item2 = Form4.ListView1.Items(Item.Index - 1)

                                Dim DateTime1 As DateTime = DateTime.Parse(Item2.SubItems(2).Text)
                                Dim DateTime2 As DateTime = DateTime.Parse(Item.SubItems(1).Text)
                                Dim TimeSpan1 As TimeSpan = DateTime2 - DateTime1
                                Item.SubItems.Add(TimeSpan1.Hours.ToString("00") & ":" & TimeSpan1.Minutes.ToString("00") & ":" & TimeSpan1.Seconds.ToString("00"))
                            Else
                                Item.SubItems.Add("")
                            End If
                            Item.SubItems.Add(line("住所").ToString)
                            Item.SubItems.Add(CarNam)
                            Item.Checked = True
                            ' Item is cleared after each arrival row so that another arrival with
                            ' no departure in between is skipped below.
                            Item = Nothing

                            i = i + 1
                        Else

                            If IsNothing(Item) Then Continue For

                            ' This branch builds the row exactly as the first-arrival branch does.
                            Item = New ListViewItem()
                            Form4.ListView1.Items.Add(Item)
                            Item.Text = Form1.DateTimePicker2.Value.ToString("MM/dd")
                            Item.SubItems.Add(Toutyadate.ToString("HH:mm:ss"))
                            Item.SubItems.Add("")
                            Item.SubItems.Add("")
                            If Item.Index > 0 Then
                                Item2 = Form4.ListView1.Items(Item.Index - 1)

                                Dim DateTime1 As DateTime = DateTime.Parse(Item2.SubItems(2).Text)
                                Dim DateTime2 As DateTime = DateTime.Parse(Item.SubItems(1).Text)
                                Dim TimeSpan1 As TimeSpan = DateTime2 - DateTime1
                                Item.SubItems.Add(TimeSpan1.Hours.ToString("00") & ":" & TimeSpan1.Minutes.ToString("00") & ":" & TimeSpan1.Seconds.ToString("00"))
                            Else
                                Item.SubItems.Add("")
                            End If
                            Item.SubItems.Add(line("住所").ToString)
                            Item.SubItems.Add(CarNam)
                            Item.Checked = True
                            Item = Nothing

                            i = i + 1
                        End If

                    End If

                End If
            Next
            ''オープンしているDBの情報を閉じます
            Da.Dispose()
            cmd.Dispose()
            Con.Dispose()
        Else
            ' Unlike MDB_SerchReport, a missing file leaves Form4.ListView1 as it was and only
            ' clears dtRep.
            dtRep = Nothing
        End If
    End Sub


End Module
