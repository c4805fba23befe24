' Runs the main window of a DirectShow capture tool: it builds and runs a capture graph with a
' sample grabber for a device and resolution, grabs frames by hand or on a timer, stamps text onto
' them and saves them as BMP, JPG or PNG, optionally in date folders. Settings are numbered
' profiles cached in the InitValue table, one ini file each; load_profile copies a profile into
' the controls, save_profile2InitValue copies them back and save_profile writes the file. The
' markers _init_flag and _file_flag in each profile drive Save and delete, while
' flag_profile_combo and flag_change_panel mute change events during programmatic updates.
Imports DirectShowUtility
Imports DirectShowDefine

''' <summary>
''' The window's fields hold this state. bmp_start keeps a copy of the first good frame of each
''' interval run, and init_flag says the next frame is that first one. interval_led flips on every
''' interval tick to blink the status lamp. mGrp and mSmp hold the running capture graph and its
''' sample grabber and stay Nothing while no camera is connected. frm_pic is the monitor window,
''' which renders through the same mGrp.
''' </summary>
Public Class Frm_View

    ''' <summary>初期値</summary>
    Private bmp_start As System.Drawing.Bitmap
    ''' <summary>初期値</summary>
    Private init_flag As Boolean = True
    ''' <summary>インターバルLEDカラー用(点灯中か？)</summary>
    Private interval_led As Boolean = True


    '' >> DirectShow >>
    ''' <summary>DirectShowのインターフェース</summary>
    Private mGrp As DirectShowDefine.IGraphBuilder
    ''' <summary>DirectShowのインターフェース</summary>
    Private mSmp As DirectShowDefine.ISampleGrabber
    '' << DirectShow <<

    Private frm_pic As FrmPic = New FrmPic

    ''' <summary>
    ''' アプリケーション終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm_View_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing during interval capture asks for confirmation first; answering No cancels the
        ' close before the monitor window is closed or anything is persisted.
        Dim mes As String
        Dim cancel_close As Boolean

        If CheckBox12.Checked Then
            mes = "インターバルキャプチャ中ですが、終了してもよろしいですか？"

            cancel_close = System.Windows.Forms.MessageBox.Show(mes, ApplicationName, MessageBoxButtons.YesNo) _
                     = DialogResult.No

            If cancel_close Then
                '途中で中止した場合は処理取り消し(キャンセル)
                e.Cancel = True
                Exit Sub
            End If
        End If

        frm_pic.Close()

        ' CheckBox15 is checked only when a profile number came from the command line, so only a
        ' normally started session records its current profile in <name>.ini as the one to open
        ' next time.
        If Not CheckBox15.Checked Then
            Dim field As String = "profile.no.int"
            Dim filepath As String = IO.Path.Combine(ApplicationPath, ApplicationName & ".ini")
            Dim ht As New Hashtable

            ht(field) = ApplicationCurrentProfile
            write_ini_file(filepath, ht)
        End If
    End Sub

    ''' <summary>
    ''' 次回に起動時に動作させる動作を実施する
    ''' </summary>
    ''' <remarks>パラメーターが反映されたプロファイル番号を参照してthis.Loadとか</remarks>
    Public Sub do_start_event()
        ' Maps the profile's start options onto the controls a user would click: interval
        ' (CheckBox14), capture (CheckBox8) and power (CheckBox9) all need the camera, so each of
        ' them sets flag_power, while monitor (CheckBox7) only shows the preview. The steps run in
        ' the order power, monitor, interval, snapshot, because interval capture and snapshots
        ' need a running graph.
        Dim flag_power As Boolean = False
        Dim flag_monitor As Boolean = False
        Dim flag_snap As Boolean = False
        Dim flag_interval As Boolean = False

        If CheckBox14.Checked Then
            '起動時のスナップにインターバルを設定している場合
            flag_power = True
            flag_interval = True
        End If

        If CheckBox8.Checked Then
            flag_power = True
            flag_snap = True
        End If

        If CheckBox7.Checked Then
            flag_monitor = True
        End If

        If CheckBox9.Checked Then
            flag_power = True
        End If

        ' Checking CheckBox10 runs CheckBox10_CheckedChanged, which connects the device; the loop
        ' then waits with 500 ms sleeps on the UI thread and leaves as soon as CameraRunning is
        ' True.
        If flag_power Then
            CheckBox10.Checked = True
            'チェックボックスを入れるだけでは即時反映されないため監視
            Dim i As Integer = 10
            While i > 0
                System.Threading.Thread.Sleep(500)
                i -= 10
                If CameraRunning Then
                    Exit While
                End If
            End While
        End If

        If flag_monitor Then
            'モニタの方が応答が早い前提
            If Not CheckBox11.Checked Then
                'trueにするとモニタへの応答時間，すごく長い
                CheckBox11.Checked = True
            End If
        End If

        If flag_interval Then
            CheckBox12.Checked = True
        End If

        ' Snap handles CheckedChanged, so flipping CheckBox13 in either direction takes exactly
        ' one picture; Button12 uses the same toggle.
        If flag_snap Then
            CheckBox13.Checked = Not CheckBox13.Checked
        End If

    End Sub
    ''' <summary>
    ''' Startup order matters here. Profiles are read first so set_exec_parameter can check the
    ''' requested number against InitValue. The combo is then filled with flag_profile_combo False,
    ''' so filling it loads nothing. After that, select_profile sets SelectedIndex, whose handler
    ''' loads the profile into the controls before do_start_event reads them.
    ''' </summary>
    Private Sub Frm_View_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                 Handles MyBase.Load
        frm_pic = New FrmPic
        frm_pic.p_frm = Me

        Panel_config.Visible = False
        Panel_config.Enabled = False

        ' Shrinking the client area to Panel2's bottom edge hides the configuration panel below
        ' it; ResizeWindow later adds or removes exactly that panel's height.
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Panel2.Bottom)
        Me.MinimumSize = Me.Size
        ' Item order matters: index 0 is BMP, and load_profile selects by the stored text, which
        ' has to be one of these three strings for a format to be selected.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("BMP")
        ComboBox1.Items.Add("JPG")
        ComboBox1.Items.Add("PNG")
        ComboBox1.SelectedIndex = 0
        Label10.Text = TrackBar1.Value

        '設定の読み込み
        Call read_all_profile(InitValue)

        'このアプリケーションから呼び出された時は指定されたプロファイル番号とスタートイベントの動作
        Call set_exec_parameter(ApplicationCurrentProfile, _
                                ApplicationStartEventEnabled)

        flag_profile_combo = False
        Call MakeProfileList(ComboBox2, InitValue, ApplicationCurrentProfile)
        flag_profile_combo = True
        Call select_profile(ApplicationCurrentProfile)

        If ApplicationStartEventEnabled Then
            Call do_start_event()
        End If


        'デバッグ用にTraceテキスト出力追加
        System.Diagnostics.Trace.Listeners.Add(New System.Diagnostics.TextWriterTraceListener(Console.Out))

    End Sub

    ''' <summary>
    ''' パラメータのパース
    ''' </summary>
    ''' <param name="no">[out]プロファイル番号</param>
    ''' <param name="flag">[out]スタートイベントを動作させるか</param>
    Public Sub set_exec_parameter(ByRef no As Integer, ByRef flag As Boolean)
        ' Argument 0 is the program path, so args(1) is a profile number and args(2) a start flag.
        ' For example, arguments "3 0" select profile 3 if it was loaded and turn start actions
        ' off. A first argument that does not parse leaves arg_no at 0, because TryParse writes 0
        ' on failure.
        Dim args() As String
        Dim arg_no As Integer = 0

        args = Environment.GetCommandLineArgs
        If args.Length > 1 Then
            Integer.TryParse(args(1), arg_no)
            ' Marks a command-line start so FormClosing does not overwrite the remembered profile
            ' number.
            CheckBox15.Checked = True
        Else
            Dim key As String = "profile.no.int"
            Dim filepath As String = IO.Path.Combine(ApplicationPath, ApplicationName & ".ini")

            ' Without arguments, the last used number comes from <name>.ini; on first run that
            ' file is created holding 0.
            If IO.File.Exists(filepath) Then
                arg_no = read_ini_int(filepath, key)
            Else
                Dim ht As New Hashtable

                arg_no = 0
                ht(key) = arg_no

                write_ini_file(filepath, ht)
            End If
        End If

        ' A requested number with no loaded profile falls back to profile 0.
        If Not InitValue.ContainsKey(arg_no) Then
            arg_no = 0
        End If
        ApplicationCurrentProfile = arg_no

        ' Start actions default to enabled. Only a second argument that parses to exactly 0 turns
        ' them off; a non-number or any other value, such as 5, becomes 1.
        Dim arg_flag As Integer = 1
        If args.Length > 2 Then
            If Integer.TryParse(args(2), arg_flag) Then
                If arg_flag <> 0 Then
                    arg_flag = 1
                End If
            Else
                arg_flag = 1
            End If
        End If

        If arg_flag = 0 Then
            'スタートイベントを動作しない
            ApplicationStartEventEnabled = False
        Else
            ApplicationStartEventEnabled = True
        End If

    End Sub

    ''' <summary>
    ''' プロファイル情報の取得
    ''' </summary>
    ''' <returns>各プロファイルに必要なキー(初期値・リムーブは除く)</returns>
    ''' <remarks></remarks>
    Public Function get_config_keys() As String()
        ' Returns 26 keys, indices 0 to 25, which are the fields read from each profile file; the
        ' suffix .str, .int or .bool names the stored type. The internal markers _init_flag and
        ' _file_flag are not listed, so they are never read back from a file. A new setting
        ' belongs here and in init_profile, load_profile and save_profile2InitValue, with the
        ' array bound raised to match.
        Dim key_list(25) As String

        key_list(0) = "device.name.str"
        key_list(1) = "device.size.str"
        key_list(2) = "image.path.str"
        key_list(3) = "image.format.str"
        key_list(4) = "image.header.str"
        key_list(5) = "image.quality.int"
        key_list(6) = "compose.camera_name.str"
        key_list(7) = "compose.place_name.str"
        key_list(8) = "compose.timestamp_disp.bool"
        key_list(9) = "compose.camera_disp.bool"
        key_list(10) = "compose.place_disp.bool"
        key_list(11) = "compose.timestamp_font.str"
        key_list(12) = "compose.camera_font.str"
        key_list(13) = "compose.place_font.str"
        key_list(14) = "compose.timestamp_pos.int"
        key_list(15) = "compose.camera_pos.int"
        key_list(16) = "compose.place_pos.int"
        key_list(17) = "start.power.bool"
        key_list(18) = "start.monitor.bool"
        key_list(19) = "start.capture.bool"
        key_list(20) = "start.interval.bool"
        key_list(21) = "capture.close.int"
        key_list(22) = "capture.interval.int"
        key_list(23) = "capture.dirhour.bool"
        key_list(24) = "capture.dirmin.bool"
        key_list(25) = "capture.dirsec.bool"

        Return key_list
    End Function

    ''' <summary>
    ''' 指定されたディレクトリ内に存在する設定ファイル(アプリケーション名_n.ini)を順次読み込む
    ''' </summary>
    ''' <param name="ht">[in,out]プロファイル情報</param>
    ''' <remarks></remarks>
    Public Sub read_all_profile(ByRef ht As Hashtable)
        ' Each <name>_N.ini beside the program becomes InitValue entry N, holding its own
        ' Hashtable of key to value. ht is created only when a first file loads, so it stays as
        ' passed if none does.
        Dim files() As String
        Dim no As Integer
        Dim init_temp As Hashtable
        Dim labels() As String

        files = IO.Directory.GetFiles(ApplicationPath, ApplicationName & "_*.ini")
        If files Is Nothing OrElse files.Length = 0 Then
            Exit Sub
        End If
        Array.Sort(files)
        Dim i As Integer
        For i = 0 To files.GetUpperBound(0)
            Dim file_name As String = System.IO.Path.GetFileName(files(i))
            ' The number is the text after the first underscore and before the first dot, so
            ' "<name>_12.ini" gives "12". A file whose part does not parse as an integer, or whose
            ' read_ini_file call returns False, is skipped.
            Dim num As String = file_name.Substring(0, file_name.IndexOf("."))
            num = num.Substring(num.IndexOf("_") + 1)
            If Integer.TryParse(num, no) Then
                init_temp = New Hashtable
                labels = get_config_keys()
                If read_ini_file(files(i), labels, init_temp) Then
                    If ht Is Nothing Then
                        ht = New Hashtable
                    End If
                    ht.Item(no) = init_temp
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' プロファイル一覧をコンボボックスに展開
    ''' </summary>
    ''' <param name="cb">コンボボックス</param>
    ''' <param name="ht">複数のプロファイル情報が含まれている(キー:プロファイル番号)</param>
    ''' <param name="no">選択するプロファイル番号</param>
    ''' <remarks></remarks>
    Public Sub MakeProfileList(ByRef cb As ComboBox, ByVal ht As System.Collections.Hashtable, ByVal no As Integer)
        ' Lists the profile numbers in ascending order. With no profiles it adds a single 0, so
        ' that profile 0 can still be selected and then created by ComboBox2_SelectedIndexChanged.
        cb.Items.Clear()
        If ht Is Nothing OrElse ht.Count = 0 Then
            cb.Items.Add(0)
            Exit Sub
        End If
        ' The array starts one larger than the key count and is trimmed to the count after
        ' filling. Keys pass through String back into Integer, and the numeric sort keeps 10 after
        ' 2 in the list.
        Dim ary_no(ht.Count) As Integer
        Dim idx As Integer
        For Each key As String In ht.Keys
            ary_no(idx) = key
            idx += 1
        Next

        If idx > 0 Then
            'アイテム番号でソート
            ReDim Preserve ary_no(idx - 1)
            Array.Sort(ary_no)

            For i As Integer = 0 To ary_no.GetUpperBound(0)
                cb.Items.Add(ary_no(i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' コンボボックスに展開された番号のプロファイル情報を選択する
    ''' </summary>
    ''' <param name="no">プロファイル番号</param>
    ''' <remarks>起動直後の処理</remarks>
    Public Sub select_profile(ByVal no As Integer)
        ' Setting SelectedIndex fires ComboBox2_SelectedIndexChanged, which loads the profile. If
        ' no item equals no, the selection stays as it was and nothing is loaded.
        If ComboBox2.Items.Count <= 0 Then
            Exit Sub
        End If
        For i As Integer = 0 To ComboBox2.Items.Count - 1
            If CInt(ComboBox2.Items.Item(i)) = no Then
                ComboBox2.SelectedIndex = i
                Exit Sub
            End If
        Next

    End Sub


    ''' <summary>
    ''' Stops and releases the capture graph once the window is gone.
    ''' </summary>
    Private Sub Frm_View_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ReleaseGraph()
    End Sub

    ''' <summary>
    ''' Unchecking CheckBox10 first runs its handler, which releases the current graph, so the
    ''' device dialog never opens while a graph is running.
    ''' </summary>
    Private Sub Btn_Device_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Device.Click
        If CheckBox10.Checked Then
            CheckBox10.Checked = False
        End If
        SelectDevice()

    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        CheckBox13.Checked = Not CheckBox13.Checked

    End Sub
    ''' <summary>
    ''' Bound to CheckBox13.CheckedChanged rather than to a click, so any toggle of that box snaps
    ''' once. Nothing happens until both the graph and the sample grabber exist.
    ''' </summary>
    Private Sub Btn_Snap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        If mGrp Is Nothing Then Exit Sub
        If mSmp Is Nothing Then Exit Sub
        Snap()
    End Sub
    ''' <summary>
    ''' DirectShowのキャプチャデバイス選択画面生成
    ''' </summary>
    Private Sub SelectDevice()
        ' Only fills the name and resolution boxes. The device is opened later, when CheckBox10 is
        ' checked and these texts go to connect_device; Cancel leaves both boxes unchanged.
        Dim dlg As Dlg_CaptureDevice
        dlg = New Dlg_CaptureDevice

        If dlg.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Me.TextBox5.Text = dlg.CameraName
        Me.TextBox7.Text = dlg.CameraResolution

    End Sub
    ''' <summary>
    ''' カメラのデバイスを廃棄する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReleaseGraph()
        ' The graph object also serves as its IMediaControl, so it is stopped through that cast
        ' before ReleaseInstance. Without a graph the call does nothing, so repeated calls have no
        ' effect.
        If mGrp Is Nothing Then Exit Sub
        Dim ctrl As DirectShowDefine.IMediaControl
        ctrl = mGrp
        ctrl.Stop()
        ctrl = Nothing
        ReleaseInstance(mGrp)
    End Sub
    ''' <summary>
    ''' キャプチャグラフを作成する（失敗したときは graph を Nothing にする）
    ''' </summary>
    Private Sub CreateGraph(ByRef graph As DirectShowDefine.IGraphBuilder, ByVal pin As DirectShowDefine.IPin)
        ' mSmp and mGrp are set only when BuildCaptureGraph returns normally. On an exception the
        ' graph is released through ReleaseInstance, and connect_device tests for Nothing
        ' afterwards.
        Try
            mSmp = BuildCaptureGraph(graph, pin)
            mGrp = graph
        Catch ex As Exception
            ReleaseInstance(graph)
        End Try
    End Sub

    ''' <summary>
    ''' モニタ画面の大きさに合わせて映像の表示を変更する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ViewSizeChange()

        ' A zero width or height is raised to 1 before rendering is bound to the picture box, so a
        ' 0x240 box becomes 1x240 and the renderer never gets an empty area. The video keeps its
        ' aspect ratio inside that box.
        If mGrp Is Nothing Then Exit Sub

        Dim sz_w As Integer
        Dim sz_h As Integer
        sz_w = frm_pic.Pic_View.Size.Width
        sz_h = frm_pic.Pic_View.Size.Height
        If frm_pic.Pic_View.Size.Width = 0 Then
            sz_w = 1
        End If
        If frm_pic.Pic_View.Size.Height = 0 Then
            sz_h = 1
        End If

        frm_pic.Pic_View.Size = New Size(sz_w, sz_h)
        SetVideoRenderer(mGrp, frm_pic.Pic_View, RendererScale.KeepAspect)


    End Sub
    ''' <summary>
    ''' スナップ(DirectShowのイメージ(BMP形式)を取得)
    ''' </summary>
    ''' <returns>BMPイメージ</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function snap_image(ByRef timestamp As String, ByRef fname As String, ByRef d As Date) As System.Drawing.Bitmap

        'キャプチャーしていない無い場合
        If mGrp Is Nothing Then Return Nothing
        ' GetCurrentBuffer is called twice: first with a null pointer to learn the byte count,
        ' then with a buffer of that size. A nonzero HRESULT from either call throws a
        ' DirectShowException that names the capture time. Any failure shows a message box and
        ' returns Nothing, so callers test for Nothing; the unmanaged buffer is freed in Finally
        ' in every case.
        If mSmp Is Nothing Then Return Nothing

        Dim bmp As System.Drawing.Bitmap = Nothing
        Dim buff As System.IntPtr
        Try
            ' d is read once before grabbing, so the file name, the stamped timestamp, any date
            ' folders and the error text all share this one moment.
            d = Now
            Dim pSize As Integer
            Dim hr As Integer

            pSize = 0
            hr = mSmp.GetCurrentBuffer(pSize, Nothing)
            If hr <> 0 Then
                Throw New DirectShowException(hr, "画像サイズが取得できません。" & _
                                              d.ToString)
            End If
            buff = System.Runtime.InteropServices.Marshal.AllocHGlobal(pSize)
            hr = mSmp.GetCurrentBuffer(pSize, buff)
            If hr <> 0 Then
                Throw New DirectShowException(hr, "イメージが取得できません。" & _
                                              d.ToString)
            End If

            'サイズ取得(qVGAの場合 320x240)
            Dim sz As System.Drawing.Size
            ' The frame size comes from the graph's connected format, not from pSize, and
            ' CopyFrame reads the buffer with this size; a 320x240 frame at 3 bytes per pixel is
            ' 320 * 240 * 3 = 230400 bytes.
            sz = GetVideoSize(mGrp)

            'キャプチャーBuffer(3byte per Pixel)
            bmp = CopyFrame(buff, sz)
            ' Rows in the grabbed buffer run bottom-up, as in Windows DIBs, so the bitmap is
            ' flipped vertically to stand upright.
            bmp.RotateFlip(System.Drawing.RotateFlipType.RotateNoneFlipY)
            fname = date2fname(d)
            timestamp = date2timestamp(d)
        Catch ex As System.Exception
            MsgBox(ex.Message)
        Finally
            System.Runtime.InteropServices.Marshal.FreeHGlobal(buff)
        End Try
        Return bmp
    End Function


    ''' <summary>
    ''' 日付を表す文字列に変換
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>ファイル名文字列</returns>
    ''' <remarks></remarks>
    Public Function date2fname(ByVal d As Date) As String
        ' Builds a 17-digit name without separators that sorts in time order, running from year to
        ' millisecond; 09:05:07.042 ends it in "090507042". Two captures in the same millisecond
        ' get the same name.
        Dim s As String = ""
        s = String.Format("{0:D4}{1:D2}{2:D2}{3:D2}{4:D2}{5:D2}{6:D3}", _
                          d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second, d.Millisecond)
        Return s

    End Function

    ''' <summary>
    ''' 日付を表す文字列に変換
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>ファイル名文字列</returns>
    ''' <remarks></remarks>
    Public Function date2timestamp(ByVal d As Date) As String
        ' Same fields as date2fname but with separators, so the time part reads "09:05:07.042";
        ' this is the text stamped onto the image.
        Dim s As String = ""
        s = String.Format("{0:D4}/{1:D2}/{2:D2} {3:D2}:{4:D2}:{5:D2}.{6:D3}", _
                          d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second, d.Millisecond)
        Return s

    End Function

    ''' <summary>
    ''' 日付を表す文字列に変換(yyyymmdd)
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function date2yyyymmdd(ByVal d As Date) As String
        ' Eight digits for year, month and day. create_date_directory and save_image both use it
        ' for the day folder, so they build the same path.
        Dim s As String = ""
        s = String.Format("{0:D4}{1:D2}{2:D2}", _
                          d.Year, d.Month, d.Day)
        Return s

    End Function

    ''' <summary>
    ''' 日付を表す文字列に変換(時分秒)
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function date2hhmmss(ByVal d As Date) As String
        ' Six digits for hour, minute and second, so 09:05:07 gives "090507".
        Dim s As String = ""
        s = String.Format("{0:D2}{1:D2}{2:D2}", _
                          d.Hour, d.Minute, d.Second)
        Return s

    End Function

    ''' <summary>
    ''' 日付を表す文字列に変換(時)
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function date2hh(ByVal d As Date) As String
        ' Two digits, zero padded, so hour 9 gives "09". date2hh, date2mm and date2ss are joined
        ' in that order to name the time subfolder.
        Dim s As String = ""
        s = String.Format("{0:D2}", _
                          d.Hour)
        Return s

    End Function


    ''' <summary>
    ''' 日付を表す文字列に変換(分)
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function date2mm(ByVal d As Date) As String
        Dim s As String = ""
        s = String.Format("{0:D2}", _
                          d.Minute)
        Return s

    End Function

    ''' <summary>
    ''' 日付を表す文字列に変換(秒)
    ''' </summary>
    ''' <param name="d">日付情報</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function date2ss(ByVal d As Date) As String
        Dim s As String = ""
        s = String.Format("{0:D2}", _
                          d.Second)
        Return s

    End Function

    ''' <summary>
    ''' ディレクトリの存在を確認し，存在しない場合は作成する
    ''' </summary>
    ''' <param name="path">ディレクトリパス</param>
    ''' <returns>[True]指定したディレクトリが存在する[False]指定したディレクトリが存在しない</returns>
    ''' <remarks></remarks>
    Public Function create_path_directory(ByVal path As String) As Boolean
        Try
            If Not IO.Directory.Exists(path) Then
                ' CreateDirectory also creates missing parents; an empty, invalid or inaccessible
                ' path throws, which gives False.
                IO.Directory.CreateDirectory(path)
            End If
        Catch ex As Exception
        End Try
        ' Returns whether the directory exists afterwards: an existing directory gives True, and
        ' any creation error shows only as False.
        Return IO.Directory.Exists(path)
    End Function

    ''' <summary>
    ''' 日付をもとに保存用ディレクトリを作成する
    ''' </summary>
    ''' <param name="path">親ディレクトリパス</param>
    ''' <param name="new_date">保存ディレクトリの基となる日付</param>
    ''' <returns>ディレクトリ作成の成否</returns>
    ''' <remarks></remarks>
    Public Function create_date_directory(ByVal path As String, ByVal new_date As Date, Optional ByVal hh_flag As Boolean = False, Optional ByVal mm_flag As Boolean = False, Optional ByVal ss_flag As Boolean = False) As Boolean
        ' Creates path\yyyymmdd\T, where T joins the selected two-digit hour, minute and second in
        ' that order; with hour and minute selected at 09:05, T is "0905". With no flag set, T is
        ' empty and Path.Combine returns the day folder itself. save_image rebuilds the same path
        ' from the same date and flags, so the two have to stay in step.
        If Not create_path_directory(path) Then
            Return False
        End If

        Dim d_dir As String = ""
        Dim t_dir As String = ""
        d_dir = date2yyyymmdd(new_date)
        If hh_flag Then
            t_dir = t_dir & date2hh(new_date)
        End If
        If mm_flag Then
            t_dir = t_dir & date2mm(new_date)
        End If
        If ss_flag Then
            t_dir = t_dir & date2ss(new_date)
        End If
        d_dir = IO.Path.Combine(path, d_dir)
        t_dir = IO.Path.Combine(d_dir, t_dir)
        ' Unlike create_path_directory, exceptions from these two CreateDirectory calls are not
        ' caught and go to the caller.
        If Not IO.Directory.Exists(d_dir) Then
            IO.Directory.CreateDirectory(d_dir)
        End If
        If Not IO.Directory.Exists(t_dir) Then
            IO.Directory.CreateDirectory(t_dir)
        End If

        Return IO.Directory.Exists(t_dir)
    End Function


    ''' <summary>
    ''' Turns a display checkbox and four radio buttons into a position code: 0 when flag is False,
    ''' otherwise the number 1 to 4 of the first checked button, or 0 if none is checked. For
    ''' example, (True, False, True, False, False) gives 2, and (True, False, False, True, False)
    ''' gives 3.
    ''' </summary>
    Public Function string_position(ByVal flag As Boolean, ByVal p1 As Boolean, ByVal p2 As Boolean, ByVal p3 As Boolean, ByVal p4 As Boolean) As Integer
        Dim pos As Integer = 0
        If Not flag Then
            Return pos
        End If

        If p1 Then
            Return 1
        End If
        If p2 Then
            Return 2
        End If
        If p3 Then
            Return 3
        End If
        If p4 Then
            Return 4
        End If

        Return pos
    End Function
    ''' <summary>
    ''' 指定された位置でラジオボタンを設定する
    ''' </summary>
    ''' <param name="pos">位置[1:左上,2:左下,3:右上,4:右下]</param>
    ''' <remarks></remarks>
    Public Sub set_radio_position(ByVal pos As Integer, ByRef b1 As RadioButton, ByRef b2 As RadioButton, ByRef b3 As RadioButton, ByRef b4 As RadioButton)
        ' Reverses string_position. Any value other than 1 to 4, including 0, leaves all four
        ' buttons as they are.
        If pos = 1 Then
            b1.Checked = True
        End If
        If pos = 2 Then
            b2.Checked = True
        End If
        If pos = 3 Then
            b3.Checked = True
        End If
        If pos = 4 Then
            b4.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' 時刻の表示位置を選択されたラジオボタンから取得する
    ''' </summary>
    ''' <returns>位置[0:無効(オプション無し)，1:左上,2:左下,3:右上,4:右下]</returns>
    ''' <remarks></remarks>
    Public Function get_timestamp_pos() As Integer
        ' CheckBox4 turns the timestamp on or off; while it is off the result is 0, whatever radio
        ' button is set.
        Return string_position(CheckBox4.Checked, _
                               RadioButton5.Checked, _
                               RadioButton6.Checked, _
                               RadioButton7.Checked, _
                               RadioButton8.Checked)
    End Function
    ''' <summary>
    ''' カメラ名の表示位置を選択されたラジオボタンから取得する
    ''' </summary>
    ''' <returns>位置[0:無効(オプション無し)，1:左上,2:左下,3:右上,4:右下]</returns>
    ''' <remarks></remarks>
    Public Function get_camera_pos() As Integer
        ' CheckBox5 and RadioButton1 to 4 are the camera name's pair, the same ones that
        ' load_profile and save_profile2InitValue use for that key.
        Return string_position(CheckBox5.Checked, _
                               RadioButton1.Checked, _
                               RadioButton2.Checked, _
                               RadioButton3.Checked, _
                               RadioButton4.Checked)
    End Function
    ''' <summary>
    ''' 場所の表示位置を選択されたラジオボタンから取得する
    ''' </summary>
    ''' <returns>位置[0:無効(オプション無し)，1:左上,2:左下,3:右上,4:右下]</returns>
    ''' <remarks></remarks>
    Public Function get_place_pos() As Integer
        ' CheckBox6 and RadioButton9 to 12 are the place text's pair, matching load_profile and
        ' save_profile2InitValue.
        Return string_position(CheckBox6.Checked, _
                               RadioButton9.Checked, _
                               RadioButton10.Checked, _
                               RadioButton11.Checked, _
                               RadioButton12.Checked)
    End Function


    Private Sub Snap()

        ' A manual snapshot. The header in TextBox4 is put in front of the timestamp name, and the
        ' three texts are stamped at their chosen corners. The result is shown in a new Frm_Image
        ' window and saved flat into TextBox1's folder, with no date subfolders.
        Dim timestamp As String = ""
        Dim fname As String = ""
        Dim d As Date
        Dim bmp As System.Drawing.Bitmap = snap_image(timestamp, fname, d)
        fname = Me.TextBox4.Text & fname

        If Not bmp Is Nothing Then

            Dim str_camera As String = TextBox2.Text
            Dim str_place As String = TextBox3.Text
            Dim pos_timestamp As Integer = get_timestamp_pos()
            Dim pos_camera As Integer = get_camera_pos()
            Dim pos_place As Integer = get_place_pos()

            'イメージへのコンポーネント合成
            compose_string(bmp, timestamp, str_camera, str_place, pos_timestamp, pos_camera, pos_place, New BorderStruct, New BorderStruct, New BorderStruct)

            'モニタにイメージを新規表示
            Dim d_form As Frm_Image
            d_form = New Frm_Image
            d_form.Text = fname
            d_form.DrawRGB24(bmp)

            'イメージ保存
            Dim path As String = Me.TextBox1.Text
            ' The folder is created if it is missing, but save_image's result is not checked here;
            ' a failed save only raises DropFrameCounter.
            create_path_directory(path)
            Dim img_format As String = "JPG"
            ' Quality is the text of Label10, which mirrors TrackBar1; save_image uses it only for
            ' JPG.
            Dim img_quality As String = Me.Label10.Text
            If ComboBox1.SelectedIndex >= 0 Then
                img_format = ComboBox1.SelectedItem
            End If
            save_image(bmp, path, Nothing, False, fname, img_format, img_quality)
            'イメージの解放
            bmp.Dispose()

            'モニタウィンドウを自動的に閉じるか
            If Convert.ToInt32(Me.NumericUpDown2.Value) > 0 Then
                ' NumericUpDown2 counts seconds and the form's timer counts milliseconds, so 5
                ' becomes 5000; a value of 0 keeps the window open.
                d_form.Timer1.Interval = Convert.ToInt32(NumericUpDown2.Value) * 1000
                d_form.Timer1.Start()
            End If
        Else
            System.Windows.Forms.MessageBox.Show("イメージを取得できませんでした")
        End If

    End Sub

    ''' <summary>
    ''' インターバルキャプチャ制御用LEDカラーを設定する
    ''' </summary>
    ''' <param name="color"></param>
    ''' <remarks></remarks>
    Public Sub set_interval_led(ByVal color As Color)
        Label19.BackColor = color
    End Sub
    ''' <summary>
    ''' インターバルキャプチャ用
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Snap_interval()

        ' Called on every Timer1 tick. Unlike Snap it opens no window. When hour or minute folders
        ' are enabled, it saves into date folders built from the same capture time d.
        Dim timestamp As String = ""
        Dim fname As String = ""
        Dim d As Date
        Dim bmp As System.Drawing.Bitmap = snap_image(timestamp, fname, d)
        fname = Me.TextBox4.Text & fname

        ' Flipped on every tick, whether the grab works or not. So the lamp alternates light green
        ' and light yellow while frames arrive, and red and light gray while they fail.
        interval_led = Not interval_led

        If Not bmp Is Nothing Then

            Call set_interval_led(get_interval_color("on", interval_led))

            ' The first good frame after interval capture is switched on is copied into bmp_start
            ' as a reference for diff_image. A copy is taken because bmp is stamped and disposed
            ' below.
            If init_flag Then
                bmp_start = New Bitmap(bmp)
                init_flag = False
            End If

            Dim str_camera As String = TextBox2.Text
            Dim str_place As String = TextBox3.Text
            Dim pos_timestamp As Integer = get_timestamp_pos()
            Dim pos_camera As Integer = get_camera_pos()
            Dim pos_place As Integer = get_place_pos()

            'イメージへのコンポーネント合成
            compose_string(bmp, timestamp, str_camera, str_place, pos_timestamp, pos_camera, pos_place, New BorderStruct, New BorderStruct, New BorderStruct)

            Dim img_format As String = "JPG"
            If ComboBox1.SelectedIndex >= 0 Then
                img_format = ComboBox1.SelectedItem
            End If
            Dim img_quality As String = Me.Label10.Text

            Dim path As String = Me.TextBox1.Text
            ' An empty folder setting saves nothing. Date folders are used only when CheckBox1
            ' (hour) or CheckBox2 (minute) is on; CheckBox3 (second) on its own still saves flat.
            ' If folder creation returns False, the frame is not saved and DropFrameCounter is not
            ' raised.
            If path <> "" Then
                If CheckBox1.Checked Or CheckBox2.Checked Then
                    If create_date_directory(path, d, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked) Then
                        save_image(bmp, path, d, True, fname, img_format, img_quality, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked)
                    End If
                Else
                    save_image(bmp, path, Nothing, False, fname, img_format, img_quality)
                End If
            End If

            'イメージの解放
            bmp.Dispose()
        Else
            Call set_interval_led(get_interval_color("error", interval_led))

        End If

    End Sub

    ''' <summary>
    ''' 近い色なら等しい
    ''' </summary>
    ''' <param name="i_src"></param>
    ''' <param name="i_dis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function is_near_color(ByVal i_src As System.Drawing.Color, ByVal i_dis As System.Drawing.Color) As Boolean
        ' Two colours count as near when each of R, G and B differs by at most 20; alpha is
        ' ignored. So (100,100,100) and (120,80,100) are near, while (100,100,100) and
        ' (121,100,100) are not.
        Dim flag As Boolean = False

        Dim error_count As Integer = 0
        Dim margin_rgb As Integer = 20
        If Math.Abs(CInt(i_src.R) - CInt(i_dis.R)) > margin_rgb Then
            error_count += 1
        End If
        If Math.Abs(CInt(i_src.G) - CInt(i_dis.G)) > margin_rgb Then
            error_count += 1
        End If
        If Math.Abs(CInt(i_src.B) - CInt(i_dis.B)) > margin_rgb Then
            error_count += 1
        End If
        If error_count = 0 Then
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function
    ''' <summary>
    ''' 近い値なら等しい
    ''' </summary>
    ''' <param name="i_src"></param>
    ''' <param name="i_dis"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function is_near_color(ByVal i_src As Integer, ByVal i_dis As Integer) As Boolean
        ' This Integer overload counts two values as near when they differ by less than 1000, so 0
        ' and 999 are near while 0 and 1000 are not.
        Dim flag As Boolean = False

        If Math.Abs(i_src - i_dis) < 1000 Then
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function

    ''' <summary>
    ''' 基準イメージとの差分を求める
    ''' </summary>
    ''' <param name="bmp_start">[in]基準イメージ</param>
    ''' <param name="bmp">[in,out]対象イメージ，透明色で埋める</param>
    ''' <remarks></remarks>
    Public Sub diff_image(ByVal bmp_start As Bitmap, ByRef bmp As Bitmap)
        ' Walks the reference bitmap's size, so bmp has to be at least that large. Every pixel
        ' near its reference pixel becomes transparent, which leaves only the pixels that changed;
        ' a 640x480 frame takes 307200 GetPixel pairs.
        For y As Integer = 0 To bmp_start.Height - 1
            For x As Integer = 0 To bmp_start.Width - 1
                Dim c_start As Color
                Dim c As Color
                c_start = bmp_start.GetPixel(x, y)
                c = bmp.GetPixel(x, y)
                If is_near_color(c_start, c) Then
                    bmp.SetPixel(x, y, Color.Transparent)
                Else
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' イメージを保存
    ''' </summary>
    ''' <param name="bmp"></param>
    ''' <param name="path"></param>
    ''' <param name="day">[in]日付(flag=Trueの時，日付ディレクトリ作成用)</param>
    ''' <param name="flag">[in]True:日付ディレクトリを作成して保存する</param>
    ''' <param name="fname">[in]ファイル名(拡張子を除く)</param>
    ''' <param name="img_format"></param>
    ''' <param name="img_quality"></param>
    ''' <param name="hh_flag">[in]パス作成用設定(False:年月日で設定/True:時でディレクトリ作成)</param>
    ''' <param name="mm_flag">[in]パス作成用設定(False:年月日で設定/True:分でディレクトリ作成)</param>
    ''' <param name="ss_flag">[in]パス作成用設定(False:年月日で設定/True:秒でディレクトリ作成)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function save_image(ByVal bmp As System.Drawing.Bitmap, ByVal path As String, ByVal day As Date, ByVal flag As Boolean, ByVal fname As String, Optional ByVal img_format As String = "JPG", Optional ByVal img_quality As String = "", Optional ByVal hh_flag As Boolean = False, Optional ByVal mm_flag As Boolean = False, Optional ByVal ss_flag As Boolean = False) As Boolean
        ' Returns True only when the file was written. Any exception, whether from the folder, the
        ' codec or the disk, is swallowed and counted in DropFrameCounter, and the result is
        ' False.
        Dim save_flag As Boolean = False
        Try

            '拡張子
            Dim ext As String
            Dim codec As System.Drawing.Imaging.ImageCodecInfo
            Dim ep As System.Drawing.Imaging.EncoderParameter
            Dim eps As System.Drawing.Imaging.EncoderParameters
            Dim format As System.Drawing.Imaging.ImageFormat

            codec = Nothing
            ep = Nothing
            eps = Nothing
            format = Nothing
            ext = ""
            ' Matching ignores case. format stays Nothing only for JPG, which is saved through the
            ' encoder with a quality parameter. BMP and PNG use the plain ImageFormat overload,
            ' and any other text falls back to PNG.
            Select Case img_format.ToUpper
                Case "JPG"
                    codec = GetEncoderInfo("image/jpeg")
                    Dim enco As System.Drawing.Imaging.Encoder
                    Dim qty As Integer

                    enco = System.Drawing.Imaging.Encoder.Quality
                    eps = New System.Drawing.Imaging.EncoderParameters(1)
                    ' Quality text that is not an integer, including the empty default, uses
                    ' DF_JPEG_DEFAULT_QUALITY, while "85" gives quality 85.
                    If Not Integer.TryParse(img_quality, qty) Then
                        qty = DF_JPEG_DEFAULT_QUALITY
                    End If
                    ep = New System.Drawing.Imaging.EncoderParameter(enco, qty)
                    eps.Param(0) = ep
                    ext = ".jpg"
                Case "BMP"
                    format = System.Drawing.Imaging.ImageFormat.Bmp
                    ext = ".bmp"
                Case "PNG"
                    format = System.Drawing.Imaging.ImageFormat.Png
                    ext = ".png"
                Case Else
                    format = System.Drawing.Imaging.ImageFormat.Png
                    ext = ".png"
            End Select

            ' Rebuilds the folder that create_date_directory made: path\yyyymmdd\ plus the
            ' selected hour, minute and second digits. day is used only when flag is True, and
            ' nothing is created here, so the folder has to exist already.
            If flag Then
                Dim add As String = ""
                add = date2yyyymmdd(day)
                path = IO.Path.Combine(path, add)
                add = ""
                If hh_flag Then
                    add = add & date2hh(day)
                End If
                If mm_flag Then
                    add = add & date2mm(day)
                End If
                If ss_flag Then
                    add = add & date2ss(day)
                End If
                path = IO.Path.Combine(path, add)
            End If

            Dim fpath As String
            ' fname carries no extension; the extension chosen above is appended after combining,
            ' which gives the header, then the 17 digits, then ".jpg".
            fpath = IO.Path.Combine(path, fname) & ext
            If format Is Nothing Then
                bmp.Save(fpath, codec, eps)
            Else
                bmp.Save(fpath, format)
            End If


            save_flag = True

        Catch ex As System.Exception
            '保存失敗
            DropFrameCounter += 1
        End Try

        Return save_flag
    End Function

    ''' <summary>
    ''' Searches the installed encoders in order for the given MIME type and returns Nothing when
    ''' none matches.
    ''' </summary>
    Private Shared Function GetEncoderInfo(ByVal mimeType As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim j As Integer
        Dim encoders As System.Drawing.Imaging.ImageCodecInfo()
        encoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' インターバルキャプチャ起動制御用LED色取得
    ''' </summary>
    ''' <param name="condition">状況:[on]動作中[off]停止中[error]エラー</param>
    ''' <param name="flag"></param>
    ''' <returns>色</returns>
    ''' <remarks></remarks>
    Public Function get_interval_color(ByVal condition As String, Optional ByVal flag As Boolean = True) As System.Drawing.Color

        ' condition is not case sensitive. "on" gives light green when flag is True and light
        ' yellow otherwise, and "error" gives red or light gray. "off" and any other text give
        ' light gray, and since flag defaults to True, get_interval_color("on") is light green.
        Dim led_color As System.Drawing.Color = Color.LightGray

        Select Case condition.ToUpper
            Case "ON"
                led_color = Color.LightYellow
                If flag Then
                    led_color = Color.LightGreen
                End If
            Case "OFF"
                led_color = Color.LightGray
            Case "ERROR"
                led_color = Color.LightGray
                If flag Then
                    led_color = Color.Red
                End If
            Case Else
        End Select

        Return led_color

    End Function

    ''' <summary>
    ''' インターバルキャプチャoＮ・ＯＦＦ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IntervalSnap(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged

        '強制的にオフに
        If Not CameraRunning Then
            ' Interval capture needs a running camera. Setting Checked here raises this same
            ' handler again, and that inner run takes the stop path below.
            CheckBox12.Checked = False
        End If

        'インターバル稼働制御のLEDカラー設定
        Dim led_color As System.Drawing.Color
        led_color = get_interval_color("off")

        Label19.BackColor = led_color


        ' Timer1 runs exactly while CheckBox12 is checked. NumericUpDown1 gives the period in
        ' milliseconds, and init_profile's default of 1000 means one frame per second. init_flag
        ' is reset so the next good frame becomes the new bmp_start.
        Timer1.Enabled = CheckBox12.Checked
        If Timer1.Enabled Then
            '初回サンプルに使用する
            init_flag = True

            Timer1.Interval = Convert.ToInt32(NumericUpDown1.Value)
            Timer1.Start()
        Else
            Timer1.Stop()
        End If

    End Sub


    ''' <summary>
    ''' Each tick runs one interval capture.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Snap_interval()
    End Sub

    ''' <summary>
    ''' Opens the save folder in the shell, and only when it exists.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dir_path As String = ""
        dir_path = Me.TextBox1.Text

        If IO.Directory.Exists(dir_path) Then
            System.Diagnostics.Process.Start(dir_path)
        End If
    End Sub

    ''' <summary>
    ''' Only JPG has a quality setting, so the quality labels and TrackBar1 are enabled for it
    ''' alone. The handler is not gated by flag_change_panel, so load_profile's format change also
    ''' enables Save; ComboBox2_SelectedIndexChanged sets the button state again afterwards.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex >= 0 Then
            Dim value As Boolean
            value = False

            If CType(ComboBox1.SelectedItem, String) = "JPG" Then
                value = True
            End If
            Label7.Enabled = value
            Label8.Enabled = value
            Label9.Enabled = value
            Label10.Enabled = value
            TrackBar1.Enabled = value

            Call enable_save()
        End If

    End Sub

    ''' <summary>
    ''' Label10 mirrors TrackBar1 and is the quality text the save code reads. Its TextChanged also
    ''' marks the profile as changed through SettingChanged.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Me.Label10.Text = Me.TrackBar1.Value.ToString
    End Sub

    ''' <summary>
    ''' Label7 and Label8 step the quality down or up by one and stop at the track bar's limits.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

        If Me.TrackBar1.Value > Me.TrackBar1.Minimum Then
            Me.TrackBar1.Value -= 1
            Me.Label10.Text = Me.TrackBar1.Value.ToString
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

        If Me.TrackBar1.Value < Me.TrackBar1.Maximum Then
            Me.TrackBar1.Value += 1
            Me.Label10.Text = Me.TrackBar1.Value.ToString
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the current folder; Cancel keeps the old path.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.FolderBrowserDialog1.SelectedPath = Me.TextBox1.Text
        If Me.FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Visible and Enabled are toggled together so they stay equal. Showing the panel disables
    ''' Save, and ResizeWindow then grows or shrinks the window by the panel's height.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Panel_config.Visible = Not Panel_config.Visible
        Panel_config.Enabled = Not Panel_config.Enabled
        If Panel_config.Visible Then
            Me.Button4.Text = "設定非表示"
            disable_save()
        Else
            Me.Button4.Text = "設定表示"
        End If

        Call ResizeWindow()
    End Sub

    ''' <summary>
    ''' キャプチャボタンの表示状況からウィンドウサイズを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeWindow()
        ' Applies a height change, not an absolute size: with a 200-pixel panel, showing it adds
        ' 200 and hiding it subtracts 200. It has to run once per visibility change, after Visible
        ' is updated, or the window height drifts.
        Dim d As Integer = 0
        d = Panel_config.Size.Height
        If Not Panel_config.Visible Then
            d = -d
        End If
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height + d)
    End Sub

    ''' <summary>
    ''' Builds the monitor title as name(resolution), for example "Cam(640x480)", with fixed
    ''' fallback texts when either box is empty.
    ''' </summary>
    Public Function get_camera_text() As String
        Dim s As String = ""
        If TextBox5.Text <> "" Then
            s = s & TextBox5.Text
        Else
            s = s & "カメラ名なし"
        End If
        If TextBox7.Text <> "" Then
            s = s & "(" & TextBox7.Text & ")"
        Else
            s = s & "(未指定)"
        End If

        Return s

    End Function

    ''' <summary>
    ''' Button10 and CheckBox11 both control the monitor: the button flips the box, and the box's
    ''' handler does the work.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        CheckBox11.Checked = Not CheckBox11.Checked

    End Sub

    ''' <summary>
    ''' The caption names what the next click does, so while the monitor is visible it offers to
    ''' hide it. The title is refreshed each time, so a newly chosen device shows up in it.
    ''' </summary>
    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        Dim txt As String = "モニタ表示"
        If CheckBox11.Checked Then
            txt = "モニタ非表示"
        End If

        CheckBox11.Text = txt
        Button10.Text = txt

        frm_pic.Visible = CheckBox11.Checked
        frm_pic.Text = get_camera_text()

    End Sub

    ''' <summary>
    ''' One handler serves Button7, Button8 and Button9, told apart by control name; each edits the
    ''' ComposeString entry for the timestamp, camera or place text. The dialog opens with the
    ''' stored font and colour, and only OK stores the new pair and enables Save. An unknown button
    ''' name leaves key empty, so the dialog still opens but nothing is stored.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click, Button8.Click, Button9.Click
        FontDialog1.ShowColor = True
        FontDialog1.ShowEffects = True
        FontDialog1.ShowHelp = False
        FontDialog1.ShowApply = False

        Dim btn As System.Windows.Forms.Button
        btn = sender

        Dim fnt As System.Drawing.Font = Nothing
        Dim fnt_color As Color = Nothing
        Dim key As String = ""
        With btn
            Select Case .Name
                Case "Button7"
                    key = "timestamp"
                Case "Button8"
                    key = "camera"
                Case "Button9"
                    key = "place"
                Case Else
            End Select

        End With

        If key <> "" Then
            Dim init As ComposeStringStruct
            init = ComposeString(key)
            fnt = init.font
            fnt_color = init.color

        End If
        If Not fnt Is Nothing Then
            FontDialog1.Font = fnt
            FontDialog1.Color = fnt_color
        End If

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            fnt = FontDialog1.Font
            fnt_color = FontDialog1.Color
            If key <> "" Then
                'フォントが設定された場合は保存する
                Dim tmp As ComposeStringStruct
                tmp.font = fnt
                tmp.color = fnt_color
                ComposeString(key) = tmp

                Call enable_save()
            End If
        End If

    End Sub

    ''' <summary>
    ''' This box is the camera's power switch. Checking it calls connect_device with the chosen name
    ''' and resolution; on failure the box is unchecked, which re-enters this handler through the
    ''' release path. Unchecking releases the graph. The lamp, the snap and interval controls and
    ''' CameraRunning then follow the box's final state.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged

        ' frm_pic renders through mGrp, so it gets the current graph here and the possibly new one
        ' at the end of this handler.
        frm_pic.mGrp = Me.mGrp

        Dim flag As Boolean = False
        If CheckBox10.Checked Then
            'キャプチャ開始のチェック在り
            Dim cam_name As String
            Dim cam_sz As String
            cam_name = TextBox5.Text
            cam_sz = TextBox7.Text
            If cam_name <> "" And cam_sz <> "" Then
                Dim err_str As String
                err_str = ""
                flag = connect_device(cam_name, cam_sz, err_str)
                If Not flag Then
                    'デバイス選択不正
                    Me.frm_pic.mGrp = Nothing
                    Me.CheckBox10.Checked = False
                    CameraRunning = False
                    Exit Sub
                End If
            Else
                Me.CheckBox10.Checked = False
                'デバイス未選択
            End If
        Else
            ReleaseGraph()
            Me.frm_pic.mGrp = Nothing
            'キャプチャ終了
        End If

        flag = False
        Dim led_color As System.Drawing.Color = Color.LightGray
        If Me.CheckBox10.Checked Then
            led_color = Color.LawnGreen
        End If
        Me.Label18.BackColor = led_color

        If Me.CheckBox10.Checked Then
            flag = True
        End If

        Me.Button12.Enabled = flag
        Me.CheckBox12.Enabled = flag
        Me.Label19.Enabled = flag
        Me.CheckBox12.Checked = flag
        If flag Then
            '連続でキャプチャ開始しようとすると落ちる
            'よって少し待ちを入れてみる
            System.Threading.Thread.Sleep(3000)
        End If

        ' CameraRunning is the flag that do_start_event and IntervalSnap read to learn whether the
        ' graph is running.
        CameraRunning = flag

        Me.frm_pic.mGrp = Me.mGrp
    End Sub

    ''' <summary>
    ''' 詳細設定<-->簡易設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        ' The button's own text holds the state. While it shows the first label the advanced
        ' controls are hidden; a click swaps the label and shows them, including the profile combo
        ' and the add and delete buttons.
        Dim btn_text As String
        btn_text = "詳細設定"
        Dim is_visible As Boolean = False
        If Button13.Text = btn_text Then
            btn_text = "簡易設定"
            is_visible = True
        End If
        CheckBox15.Visible = is_visible
        Button13.Text = btn_text
        Label15.Visible = is_visible
        TextBox6.Visible = is_visible
        Label17.Visible = is_visible
        TextBox8.Visible = is_visible
        ComboBox2.Enabled = is_visible

        Button1.Visible = is_visible
        Button5.Visible = is_visible

    End Sub

    ''' <summary>
    ''' 保存ボタン可
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub enable_save()
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' 保存ボタン不可
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub disable_save()
        Button6.Enabled = False
    End Sub
    ''' <summary>
    ''' テキスト変更時にメモリ上の設定をアクティブに設定する＆保存ボタン可
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SettingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox4.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged, RadioButton9.CheckedChanged, RadioButton12.CheckedChanged, RadioButton11.CheckedChanged, RadioButton10.CheckedChanged, RadioButton8.CheckedChanged, RadioButton7.CheckedChanged, RadioButton6.CheckedChanged, RadioButton5.CheckedChanged, RadioButton4.CheckedChanged, RadioButton3.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, NumericUpDown2.ValueChanged, NumericUpDown1.ValueChanged, CheckBox9.CheckedChanged, CheckBox8.CheckedChanged, CheckBox7.CheckedChanged, CheckBox6.CheckedChanged, CheckBox5.CheckedChanged, CheckBox4.CheckedChanged, CheckBox3.CheckedChanged, CheckBox2.CheckedChanged, CheckBox14.CheckedChanged, CheckBox1.CheckedChanged, TextBox7.TextChanged, TextBox5.TextChanged, Label10.TextChanged

        ' Wired to every control that belongs to a profile. While flag_change_panel is False, as
        ' during load_profile, it returns at once. Otherwise it marks the cached current profile
        ' with _init_flag, meaning it differs from its file, which ComboBox2_SelectedIndexChanged
        ' checks before switching.
        If Not flag_change_panel Then
            Exit Sub
        End If

        Dim init As Hashtable

        ' Indexing a profile that is not cached gives Nothing; in that case only Save is enabled.
        init = InitValue(ApplicationCurrentProfile)
        If Not init Is Nothing Then
            '起動直後ならオリジナルの設定の状態を記録する
            init("_init_flag") = True
            InitValue.Item(ApplicationCurrentProfile) = init
        End If

        Call enable_save()

    End Sub

    ''' <summary>
    ''' フォントと色を表す文字列に変換
    ''' </summary>
    ''' <param name="font">フォント</param>
    ''' <param name="color">色</param>
    ''' <returns>文字列</returns>
    ''' <remarks>ini保存用</remarks>
    Public Function font2str(ByVal font As System.Drawing.Font, ByVal color As System.Drawing.Color) As String
        ' Writes comma-separated name:value pairs that str2font reads back. The size uses exponent
        ' notation and the colour a signed ARGB integer, so a 12-point white font holds
        ' "size:1.200000E+001" and "color:-1".
        Dim str As String = ""
        str = str & String.Format("name:{0:S}", font.Name)
        str = str & String.Format(",size:{0:E}", font.Size)
        str = str & String.Format(",bold:{0:D}", bool2int(font.Bold))
        str = str & String.Format(",italic:{0:D}", bool2int(font.Italic))
        str = str & String.Format(",strikeout:{0:D}", bool2int(font.Strikeout))
        str = str & String.Format(",underline:{0:D}", bool2int(font.Underline))
        str = str & String.Format(",color:{0:G}", color.ToArgb)

        Return str
    End Function
    ''' <summary>
    ''' 文字列をフォント及びカラーに変換
    ''' </summary>
    ''' <param name="str">[in]文字列</param>
    ''' <param name="font">[out]フォント</param>
    ''' <param name="color">[out]カラー</param>
    ''' <remarks></remarks>
    Public Sub str2font(ByVal str As String, ByRef font As System.Drawing.Font, ByRef color As Color)

        ' Parses the format that font2str writes. A pair that does not split on ':' into exactly
        ' two parts is dropped, and a missing key reads as Nothing, which CInt turns into 0. Style
        ' bits are added up, so bold plus underline gives 1 + 4 = 5. CSng reads back the exponent
        ' form of the size.
        Dim ht As New Hashtable

        Dim desc As String() = Split(str, ",")
        If desc Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To desc.GetUpperBound(0)
            Dim value As String() = Split(desc(i), ":")
            If value.Length = 2 Then
                ht(value(0)) = value(1)
            End If
        Next i

        Dim fntstyle As Integer = 0
        If int2bool(CInt(ht("bold"))) Then
            fntstyle = fntstyle + FontStyle.Bold '1
        End If
        If int2bool(CInt(ht("italic"))) Then
            fntstyle = fntstyle + FontStyle.Italic '2
        End If
        If int2bool(CInt(ht("strikeout"))) Then
            fntstyle = fntstyle + FontStyle.Strikeout '8
        End If
        If int2bool(CInt(ht("underline"))) Then
            fntstyle = fntstyle + FontStyle.Underline '4
        End If
        font = New Font(CStr(ht("name")), CSng(ht("size")), CType(fntstyle, FontStyle), GraphicsUnit.Point)

        color = System.Drawing.Color.FromArgb(CInt(ht("color")))

    End Sub

    ''' <summary>
    ''' 文字列をComposeStringStructに変換
    ''' </summary>
    ''' <param name="str">[in]文字列</param>
    ''' <returns>ComposeStringStruct</returns>
    ''' <remarks></remarks>
    Public Function str2ComposeStringStruct(ByVal str As String) As ComposeStringStruct
        ' Wraps str2font into the struct stored in ComposeString; an exception from a malformed
        ' string goes to the caller.
        Dim c As Color
        Dim f As Font
        Dim s As ComposeStringStruct

        '初期化
        s = New ComposeStringStruct
        f = Nothing
        str2font(str, f, c)
        s.font = f
        s.color = c

        Return s
    End Function

    ''' <summary>
    ''' ComposeStringStructを文字列に変換
    ''' </summary>
    ''' <param name="compose">[in]文字列描画構造体</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Function ComposeStringStruct2str(ByVal compose As ComposeStringStruct) As String
        Dim str As String = font2str(compose.font, compose.color)
        Return str
    End Function

    ''' <summary>
    ''' 文字列描画構造体の初期値を設定する
    ''' </summary>
    ''' <param name="ht">[in/out]初期値を設定するハッシュテーブル(Nothingの場合は生成する)</param>
    ''' <remarks></remarks>
    Public Sub init_compose_string(ByRef ht As Hashtable)

        ' Fills the three ComposeString keys used by compose_string and the font buttons, all with
        ' white 12-point regular fonts; any existing entries for those keys are replaced.
        If ht Is Nothing Then
            ht = New Hashtable
        End If

        Dim tmp As ComposeStringStruct
        tmp.font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Point)
        tmp.color = Color.White
        ht("timestamp") = tmp
        tmp.font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point)
        tmp.color = Color.White
        ht("camera") = tmp
        tmp.font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point)
        tmp.color = Color.White
        ht("place") = tmp
    End Sub

    Public Function init_profile() As Hashtable
        ' The default profile, used for profile 0 on first run and for every profile added with
        ' Button1. Fonts are stored as font2str strings. The positions come out as 2 for
        ' timestamp, 3 for camera and 4 for place, so the three texts start in different corners.
        ' _init_flag marks the table as not yet written to a file, which enables Save once it is
        ' selected.
        Dim ht_str As New Hashtable
        init_compose_string(ht_str)

        Dim ht As New Hashtable
        ht("device.name.str") = ""
        ht("device.size.str") = ""
        ht("image.path.str") = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), ApplicationShortName)
        ht("image.format.str") = "JPG"
        ht("image.header.str") = ""
        ht("image.quality.int") = DF_JPEG_DEFAULT_QUALITY
        ht("compose.camera_name.str") = ""
        ht("compose.place_name.str") = ""
        ht("compose.timestamp_disp.bool") = True
        ht("compose.camera_disp.bool") = True
        ht("compose.place_disp.bool") = True
        ht("compose.timestamp_font.str") = ComposeStringStruct2str(ht_str.Item("timestamp"))
        ht("compose.camera_font.str") = ComposeStringStruct2str(ht_str.Item("camera"))
        ht("compose.place_font.str") = ComposeStringStruct2str(ht_str.Item("place"))
        ht("compose.timestamp_pos.int") = string_position(True, False, True, False, False)
        ht("compose.camera_pos.int") = string_position(True, False, False, True, False)
        ht("compose.place_pos.int") = string_position(True, False, False, False, True)
        ht("start.power.bool") = False
        ht("start.monitor.bool") = False
        ht("start.capture.bool") = False
        ht("start.interval.bool") = False
        ht("capture.close.int") = 5
        ht("capture.interval.int") = 1000
        ht("capture.dirhour.bool") = True
        ht("capture.dirmin.bool") = False
        ht("capture.dirsec.bool") = False
        ht("_init_flag") = True

        Return ht
    End Function

    ''' <summary>
    ''' Copies one cached profile into the controls and into ComposeString, and returns False if the
    ''' number is not in InitValue. Each assignment raises the control's change event, so callers
    ''' clear flag_change_panel first. Values convert late from Object, so a stored quality outside
    ''' TrackBar1's range, or an interval outside NumericUpDown1's range, throws.
    ''' </summary>
    Public Function load_profile(ByVal no As Integer) As Boolean

        If ComposeString Is Nothing Then
            ComposeString = New Hashtable
        End If
        If Not InitValue.ContainsKey(no) Then
            Return False
        End If
        Dim init As Hashtable = InitValue(no)

        Me.TextBox5.Text = init("device.name.str")
        Me.TextBox7.Text = init("device.size.str")
        Me.TextBox1.Text = init("image.path.str")
        Me.ComboBox1.SelectedItem = CStr(init("image.format.str"))
        Me.TextBox4.Text = init("image.header.str")
        Me.TrackBar1.Value = init("image.quality.int")
        Me.Label10.Text = init("image.quality.int")
        Me.TextBox2.Text = init("compose.camera_name.str")
        Me.TextBox3.Text = init("compose.place_name.str")
        Me.CheckBox4.Checked = init("compose.timestamp_disp.bool")
        Me.CheckBox5.Checked = init("compose.camera_disp.bool")
        Me.CheckBox6.Checked = init("compose.place_disp.bool")
        ComposeString("timestamp") = str2ComposeStringStruct(init("compose.timestamp_font.str"))
        ComposeString("camera") = str2ComposeStringStruct(init("compose.camera_font.str"))
        ComposeString("place") = str2ComposeStringStruct(init("compose.place_font.str"))
        set_radio_position(init("compose.timestamp_pos.int"), RadioButton5, RadioButton6, RadioButton7, RadioButton8)
        set_radio_position(init("compose.camera_pos.int"), RadioButton1, RadioButton2, RadioButton3, RadioButton4)
        set_radio_position(init("compose.place_pos.int"), RadioButton9, RadioButton10, RadioButton11, RadioButton12)
        Me.CheckBox9.Checked = init("start.power.bool")
        Me.CheckBox7.Checked = init("start.monitor.bool")
        Me.CheckBox8.Checked = init("start.capture.bool")
        Me.CheckBox14.Checked = init("start.interval.bool")
        Me.NumericUpDown2.Value = CInt(init("capture.close.int"))
        Me.NumericUpDown1.Value = CInt(init("capture.interval.int"))
        Me.CheckBox1.Checked = init("capture.dirhour.bool")
        Me.CheckBox2.Checked = init("capture.dirmin.bool")
        Me.CheckBox3.Checked = init("capture.dirsec.bool")

        Return True

    End Function

    ''' <summary>
    ''' 画面に保存している構成情報を更新する
    ''' </summary>
    ''' <param name="no">プロファイル番号</param>
    ''' <remarks></remarks>
    Public Sub save_profile2InitValue(ByVal no As Integer)

        ' Does the reverse of load_profile: it reads every profile control back into the cached
        ' table for no, and creates a table marked _init_flag if none exists. The file is not
        ' touched. Positions are read with flag True, so they stay 1 to 4 even when a text is
        ' switched off; the on/off state is stored in its own key.
        If ComposeString Is Nothing Then
            init_compose_string(ComposeString)
        End If

        Dim init As Hashtable
        init = InitValue(no)
        If init Is Nothing Then
            init = New Hashtable
            init("_init_flag") = True
        End If
        init("device.name.str") = Me.TextBox5.Text
        init("device.size.str") = Me.TextBox7.Text
        init("image.path.str") = Me.TextBox1.Text
        init("image.format.str") = Me.ComboBox1.SelectedItem
        init("image.header.str") = Me.TextBox4.Text
        init("image.quality.int") = Me.TrackBar1.Value
        init("compose.camera_name.str") = Me.TextBox2.Text
        init("compose.place_name.str") = Me.TextBox3.Text
        init("compose.timestamp_disp.bool") = Me.CheckBox4.Checked
        init("compose.camera_disp.bool") = Me.CheckBox5.Checked
        init("compose.place_disp.bool") = Me.CheckBox6.Checked
        init("compose.timestamp_font.str") = ComposeStringStruct2str(ComposeString("timestamp"))
        init("compose.camera_font.str") = ComposeStringStruct2str(ComposeString("camera"))
        init("compose.place_font.str") = ComposeStringStruct2str(ComposeString("place"))
        init("compose.timestamp_pos.int") = string_position(True, RadioButton5.Checked, RadioButton6.Checked, RadioButton7.Checked, RadioButton8.Checked)
        init("compose.camera_pos.int") = string_position(True, RadioButton1.Checked, RadioButton2.Checked, RadioButton3.Checked, RadioButton4.Checked)
        init("compose.place_pos.int") = string_position(True, RadioButton9.Checked, RadioButton10.Checked, RadioButton11.Checked, RadioButton12.Checked)
        init("start.power.bool") = Me.CheckBox9.Checked
        init("start.monitor.bool") = Me.CheckBox7.Checked
        init("start.capture.bool") = Me.CheckBox8.Checked
        init("start.interval.bool") = Me.CheckBox14.Checked
        init("capture.close.int") = Me.NumericUpDown2.Value
        init("capture.interval.int") = Me.NumericUpDown1.Value
        init("capture.dirhour.bool") = Me.CheckBox1.Checked
        init("capture.dirmin.bool") = Me.CheckBox2.Checked
        init("capture.dirsec.bool") = Me.CheckBox3.Checked
        InitValue(no) = init

    End Sub
    ''' <summary>
    ''' 現在の表示コンポーネントの内容からプロファイルファイルを生成/設定更新する
    ''' </summary>
    ''' <param name="no">プロファイル番号</param>
    ''' <returns>True:正常/False:異常</returns>
    ''' <remarks></remarks>
    Public Function save_profile(ByVal no As Integer) As Boolean
        ' Refreshes the cache from the controls, then writes <name>_no.ini. Only a successful
        ' write marks the profile with _file_flag, which Button5 reads to know a file exists, and
        ' clears _init_flag, which ends the modified state.
        Call save_profile2InitValue(no)

        Dim init As Hashtable
        init = InitValue(no)
        Dim filepath As String
        filepath = IO.Path.Combine(ApplicationPath, String.Format("{0:S}_{1:D}.ini", ApplicationName, no))

        Dim flag As Boolean
        flag = write_ini_file(filepath, init)
        If flag Then
            init("_file_flag") = True
            If init.ContainsKey("_init_flag") Then
                init.Remove("_init_flag")
            End If
            InitValue(no) = init
        End If

        Return flag
    End Function

    ''' <summary>
    ''' 指定されたプロファイルの情報をファイル及び初期化ファイルから削除
    ''' </summary>
    ''' <param name="no">プロファイル番号</param>
    ''' <returns>True:正常/False:異常</returns>
    ''' <remarks></remarks>
    Public Function delete_profile(ByVal no As Integer) As Boolean
        ' Returns False when the file is already absent; otherwise it returns True only if the
        ' file is gone after Delete. An exception from Delete goes to the caller, and the cache is
        ' not changed here.
        Dim file As String
        file = IO.Path.Combine(ApplicationPath, String.Format("{0:S}_{1:D}.ini", ApplicationName, no))

        If Not IO.File.Exists(file) Then
            Return False
        End If
        IO.File.Delete(file)

        Return Not IO.File.Exists(file)

    End Function


    ''' <summary>
    ''' Switches profiles. When the profile being left carries _init_flag, the user picks Yes to
    ''' write it to its file, No to keep the control values only in the cache, or Cancel to drop the
    ''' marker and keep the cache as it was. A failed save puts the old selection back with
    ''' flag_profile_combo cleared, so that change does not re-enter this handler.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Not flag_profile_combo Then
            Exit Sub
        End If

        Dim no As Integer
        ' no is the profile being entered, while ApplicationCurrentProfile still holds the one
        ' being left until it is reassigned below.
        no = ComboBox2.SelectedItem

        Dim init As Hashtable

        init = InitValue(ApplicationCurrentProfile)
        If Not init Is Nothing Then
            If no <> ApplicationCurrentProfile Then
                '別のプロファイルを選択した時

                If init.ContainsKey("_init_flag") Then

                    'プロファイル番号を切り替える際に，変更された設定保存について確認する
                    Dim mes As String
                    mes = "プロファイル番号[" & ApplicationCurrentProfile & "]の設定が変更されています。設定をファイルに保存しますか？"
                    mes = mes & vbCrLf & "(1)保存する場合は「はい(Y)」"
                    mes = mes & vbCrLf & "(2)保存せずキャッシュに反映する時は「いいえ(N)」"
                    mes = mes & vbCrLf & "(3)キャッシュの情報に戻したい場合は「キャンセル」"
                    mes = mes & vbCrLf & "のどれかをクリックしてください。なお、いったん(2)でキャッシュに反映した後に"
                    mes = mes & vbCrLf & "プロファイル番号を変更して(3)を選択した場合は「保存」ボタンが無効になります。ご容赦ください。"

                    Dim dlg_result As DialogResult
                    dlg_result = MessageBox.Show(mes, ApplicationName, _
                                                 MessageBoxButtons.YesNoCancel)
                    Select Case dlg_result
                        Case Windows.Forms.DialogResult.Yes
                            'INIファイルに保存してから作者をコンボ
                            If Not save_profile(ApplicationCurrentProfile) Then
                                '保存中に異常があればやめる
                                flag_profile_combo = False
                                ComboBox2.SelectedItem = ApplicationCurrentProfile
                                System.Windows.Forms.MessageBox.Show("設定を保存できませんでした", ApplicationName)
                                flag_profile_combo = True
                                Exit Sub
                            End If
                        Case Windows.Forms.DialogResult.No
                            'キャッシュの情報にクリアしてコンボ
                            save_profile2InitValue(ApplicationCurrentProfile)
                        Case Else
                            'キャッシュの情報に戻してコンボ
                            init.Remove("_init_flag")
                            InitValue(ApplicationCurrentProfile) = init
                    End Select
                End If
            End If
        End If

        ' While this is False, SettingChanged ignores the change events raised by load_profile, so
        ' loading does not mark the profile as modified.
        flag_change_panel = False
        ' A missing profile 0 is created from defaults, shown and written at once, so a first run
        ' leaves <name>_0.ini behind. Any other missing number falls back to profile 0.
        If Not load_profile(no) Then
            If no = 0 Then
                InitValue(no) = init_profile()
                load_profile(no)
                save_profile(no)
            Else
                MessageBox.Show("指定されたプロファイル(" & no & ")を読み込めなかったのでデフォルトプロファイルを読み込みました", ApplicationName)
                no = 0
                load_profile(no)
            End If
        End If

        ApplicationCurrentProfile = no
        flag_change_panel = True

        ' Save is enabled only when the profile now shown has unsaved changes, which includes
        ' fresh defaults from init_profile.
        init = InitValue(no)
        If init.ContainsKey("_init_flag") Then
            enable_save()
        Else
            disable_save()
        End If

        ' Turning interval capture off and on again restarts Timer1 with the new profile's period
        ' and resets bmp_start.
        If CheckBox12.Checked Then
            '切り替え時にスナップをとめるべき
            CheckBox12.Checked = False
            CheckBox12.Checked = True
        Else
            'とめているなら…何とも無い
        End If

    End Sub

    ''' <summary>
    ''' On success save_profile has already set _file_flag and removed _init_flag; repeating that
    ''' here leaves the same state and greys out Save. On failure Save stays enabled, so the user
    ''' can retry.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        If Not save_profile(ApplicationCurrentProfile) Then
            System.Windows.Forms.MessageBox.Show("プロファイル番号(" & ApplicationCurrentProfile & ")の設定情報を書き込めませんでした", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            '保存が成功したならもいちどInitValueを更新
            Dim init As Hashtable
            init = InitValue(ApplicationCurrentProfile)
            init("_file_flag") = True
            init.Remove("_init_flag")

            InitValue(ApplicationCurrentProfile) = init

            Call disable_save()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current profile after confirmation, and refuses profile 0 or any lower number. A
    ''' file is deleted only for a profile marked _file_flag; a profile that was never saved is only
    ''' dropped from the cache.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim mes As String
        If 0 >= ApplicationCurrentProfile Then
            mes = "プロファイル番号0は削除できません"
            System.Windows.Forms.MessageBox.Show(mes, ApplicationName)
            Exit Sub
        End If

        mes = "プロファイル番号(" & ApplicationCurrentProfile & ")の設定情報を削除してもよろしいですか？" & vbCrLf & "本操作はやり直しできませんのでご注意ください"
        If System.Windows.Forms.MessageBox.Show(mes, _
                                                ApplicationName, _
                                                MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Information) _
            <> Windows.Forms.DialogResult.Yes Then
            'YES以外は無視
            Exit Sub
        End If

        Dim init As Hashtable
        init = InitValue(ApplicationCurrentProfile)
        If init.ContainsKey("_file_flag") Then
            If Not delete_profile(ApplicationCurrentProfile) Then
                '削除の失敗
                mes = "プロファイルファイルを削除できません(存在しないか、削除する権限がありません)"
                System.Windows.Forms.MessageBox.Show(mes, ApplicationName)
                Exit Sub
            End If
        Else
            'ファイルに無い
        End If

        'プロファイル総数を更新
        InitValue.Remove(ApplicationCurrentProfile)

        ' Removing the item and selecting the one before it fires ComboBox2_SelectedIndexChanged,
        ' which loads that profile. Since the cache entry is already gone, that handler asks
        ' nothing about the deleted profile.
        Dim cb_idx As Integer
        cb_idx = ComboBox2.SelectedIndex
        ComboBox2.Items.RemoveAt(cb_idx)
        If cb_idx > 0 Then
            '先頭にいない時は一個前に戻る
            ComboBox2.SelectedIndex = cb_idx - 1
        End If

    End Sub

    ''' <summary>
    ''' The new profile number is one more than the largest listed, so 0, 1 and 3 give 4; a gap is
    ''' never reused, and numbers stay unique. An empty list does nothing. Selecting the added item
    ''' loads the default profile, which lives only in the cache until saved.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim max_no As Integer = -1
        Dim new_no As Integer
        Dim init As Hashtable

        For i As Integer = 0 To ComboBox2.Items.Count - 1
            Dim item_no As Integer = ComboBox2.Items(i)
            If item_no > max_no Then
                max_no = item_no
            End If
        Next
        If max_no < 0 Then
            Exit Sub
        End If
        new_no = max_no + 1

        init = init_profile()
        InitValue(new_no) = init
        Dim idx As Integer
        idx = ComboBox2.Items.Add(new_no)
        If idx >= 0 Then
            ComboBox2.SelectedIndex = idx
        End If

    End Sub

    ''' <summary>
    ''' Shows the program name and version taken from the application settings.
    ''' </summary>
    Private Sub Label20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label20.Click
        Dim mes As String = ""
        mes = ApplicationName & " Version" & ApplicationVersion
        mes = mes & vbCrLf
        mes = mes & vbCrLf & "Copyright(C)2008 SAMPLE WORKS,INC"

        System.Windows.Forms.MessageBox.Show(mes, ApplicationName)

    End Sub

    ''' <summary>
    ''' A camera name may carry an index after '#': "Cam#1" becomes the name "Cam" with skip 1, and
    ''' both are passed to AddFilter. With no '#' or with more than one, both values stay as given,
    ''' and a non-numeric index throws on conversion.
    ''' </summary>
    Public Sub check_camera_name(ByRef camera_name As String, ByRef skip As Integer)
        Dim params() As String
        params = Split(camera_name, "#")
        If params.Length = 2 Then
            camera_name = params(0)
            skip = params(1)
        End If
    End Sub
    ''' <summary>
    ''' Opens the named device. It adds the device's capture filter to a new graph, finds the pin
    ''' named by the given text and selects the media format whose size text equals resolution.
    ''' CreateGraph then attaches the sample grabber, and the graph is run. A failure releases the
    ''' graph and returns False, with a reason left in mes in most cases. On success mGrp and mSmp
    ''' hold the running graph.
    ''' </summary>
    Public Function connect_device(ByVal camera_name As String, ByVal resolution As String, ByRef mes As String) As Boolean
        Dim connected_flag As Boolean
        Dim mgr As DirectShowDefine.IGraphBuilder = CreateNewGraph()
        Dim ctrl As DirectShowDefine.IMediaControl
        Dim inp_pin As DirectShowDefine.IPin
        Dim mt As AMMediaType
        Dim skip As Integer
        Dim dev As IBaseFilter = Nothing

        Try
            ' Failures while adding the device leave dev as Nothing and their reason in mes, and
            ' end in the check below.
            check_camera_name(camera_name, skip)
            dev = AddFilter(mgr, GUIDString.FilterCategory.CLSID_VideoInputDeviceCategory, camera_name, skip, "")
            If dev Is Nothing Then
                Throw New Exception("選択したデバイスは使用できません。")
            End If
        Catch ex As Exception
            mes = ex.Message
        End Try
        If mgr Is Nothing OrElse dev Is Nothing Then
            ReleaseInstance(mgr)
            Exit Function
        End If

        inp_pin = FindPin(dev, "キャプチャ")
        If inp_pin Is Nothing Then
            mes = "出力ピンが見つかりません"
            connected_flag = False
            ReleaseInstance(mgr)
            Exit Function
        End If

        'フォーマット設定
        mt = Nothing
        Dim format_index As Integer = -1
        Dim index As Integer = 0
        Try
            Dim finfo As Collection
            Dim sz As String
            Dim item As FORMATINFORMATION
            ' Formats are numbered in the order EnumFormat yields them, and format_index is the
            ' position of the first size that matches. The media type from GetFormat is freed in
            ' Finally whether or not SetFormat succeeds.
            finfo = EnumFormat(inp_pin)
            For Each item In finfo
                sz = String.Format("{0}x{1}", _
                                   item.Size.Width, _
                                   item.Size.Height)

                ' The resolution must match "WxH" exactly, e.g. "640x480"; format_index keeps -1
                ' when no format matches.
                If sz = resolution Then
                    format_index = index
                    Exit For
                End If
                index += 1
            Next

            mt = GetFormat(inp_pin, format_index)
            SetFormat(inp_pin, mt)
        Catch ex As Exception
            MsgBox("フォーマットの列挙中に問題が発生しました。" & vbCrLf & _
                   "理由：" & ex.Message)
        Finally
            If Not mt Is Nothing Then
                DeleteMediaType(mt)
            End If
        End Try
        If format_index < 0 Then
            mes = "フォーマットを取得できませんでした"
            connected_flag = False
            ReleaseInstance(mgr)
            Exit Function
        End If

        'Renderer生成
        CreateGraph(mgr, inp_pin)
        ' mgr is tested after CreateGraph, whose failure path releases it through ReleaseInstance;
        ' this branch returns False.
        If mgr Is Nothing Then
            GoTo Exit_Proc
        End If

        ctrl = mgr
        Dim hr As Integer
        hr = ctrl.Run
        ctrl = Nothing
        ' S_OK (0) and S_FALSE (1, still starting) both mean the graph runs.
        If hr < 0 Then
            System.Windows.Forms.MessageBox.Show("カメラのONに失敗しました", ApplicationName)
            ReleaseGraph()
            connected_flag = False
            Exit Function
        End If
        connected_flag = True
Exit_Proc:
        Return connected_flag
    End Function

End Class
