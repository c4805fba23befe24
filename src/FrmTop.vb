' Runs a DirectShow camera from the main window: on load it creates the monitor and statistics
' forms, loads every ApplicationName_N.ini profile into InitValue, picks the active profile from
' the command line or the main ini file, and can replay a start sequence by setting checkboxes.
' Snapshots run Snap, which pulls the current frame through mSmp, rotates and flips it, draws the
' text overlays, shows it in a Frm_Image and saves it. mGrp and mSmp are set together by
' CreateGraph and torn down by ReleaseGraph, and the capture methods return early while either is
' Nothing. On close the profile number is written back to the main ini unless it came from the
' command line.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Partial Public Class FrmTop
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label28 As System.Windows.Forms.Label


    ''' <summary>
    ''' While CheckBox12 is checked the user must confirm the exit; answering No cancels the close
    ''' and returns before frmMon is disposed or anything is written.
    ''' </summary>
    Private Sub FrmTop_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.CheckBox12.Checked Then
            Dim s As String
            s = "インターバルキャプチャ中ですが、終了してもよろしいですか？"
            If System.Windows.Forms.MessageBox.Show(s, ApplicationName, Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        frmMon.Dispose()

        ' set_exec_parameter checks CheckBox15 whenever a profile number was passed on the command
        ' line, so a one-off number given that way does not replace the remembered
        ' profile.profile.no.int value.
        If Me.CheckBox15.Checked = False Then
            Dim key As String = "profile.no.int"
            Dim fname As String = System.IO.Path.Combine(ApplicationPath, ApplicationName & ".ini")
            Dim ht As Hashtable = New Hashtable
            ht(key) = ApplicationCurrentProfile
            lib_common.write_ini_file(fname, ht)
        End If
    End Sub

    ''' <summary>
    ''' Runs only once closing was not cancelled, stopping and releasing the capture graph after the
    ''' window is gone.
    ''' </summary>
    Private Sub FrmTop_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ReleaseGraph()
    End Sub

    ''' <summary>
    ''' Turns the start checkboxes into actions: CheckBox14 means power and capture, CheckBox8 power
    ''' and interval, CheckBox7 monitor, CheckBox9 power alone. The actions run in a fixed order so
    ''' the camera is started before monitoring, capture or a snapshot.
    ''' </summary>
    Public Sub do_start_event()
        Dim power As Boolean = False
        Dim monitor As Boolean = False
        Dim capture As Boolean = False
        Dim interval As Boolean = False

        If Me.CheckBox14.Checked Then
            power = True
            capture = True
        End If

        If Me.CheckBox8.Checked Then
            power = True
            interval = True
        End If

        If Me.CheckBox7.Checked Then
            monitor = True
        End If

        If Me.CheckBox9.Checked Then
            power = True
        End If

        ' Waits on the calling thread in 500 ms steps, at most 10 of them (5 s), until
        ' CameraRunning is set. The first check comes after the first sleep, so the wait is at
        ' least 500 ms, and the later steps run even if the camera never reported running.
        If power Then
            Me.CheckBox10.Checked = True
            Dim i As Integer = 10
            Do While i > 0
                Threading.Thread.Sleep(500)
                i -= 1
                If CameraRunning Then
                    Exit Do
                End If
            Loop
        End If

        If monitor Then
            If Me.CheckBox11.Checked = False Then Me.CheckBox11.Checked = True
        End If

        If capture Then
            Me.CheckBox12.Checked = True
        End If

        If interval Then
            ' Toggling instead of setting True means CheckedChanged fires whatever the current
            ' state is, so Btn_Snap_Click always runs and one snapshot is taken.
            Me.CheckBox13.Checked = Not Me.CheckBox13.Checked
        End If
    End Sub

    Private Sub FrmTop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' frmMon must exist before label_time is taken from it and before Timer2 starts.
        frmMon = New FrmMonitor
        FrmMonitor.p_form = Me
        _form = Me

        frmStat = New FrmStatistics

        '===========================================================
        ' デザイン時のパネルの表示・有効を削除
        '===========================================================
        Me.Panel_config.Visible = False
        Me.Panel_config.Enabled = False

        '===========================================================
        ' フォームサイズを縮小
        '===========================================================
        Me.ClientSize = New Size(Me.Size.Width, Me.Panel2.Bottom)
        Me.MinimumSize = Me.Size

        '===========================================================
        ' 時間表示LABELオブジェクトの取得
        '===========================================================
        label_time = frmMon.Label35
        Me.Timer2.Start()

        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("BMP")
        Me.ComboBox1.Items.Add("JPG")
        Me.ComboBox1.Items.Add("PNG")
        Me.ComboBox1.SelectedIndex = 0

        ' Label10 mirrors the track bar; set_image_format_quality later reads the quality from
        ' this label's text.
        Me.Label10.Text = CStr(Me.TrackBar1.Value)

        '===========================================================
        ' PROFILEコンボを設定
        '===========================================================
        read_all_profile(InitValue)

        Me.set_exec_parameter(ApplicationCurrentProfile, ApplicationStartEventEnabled)

        ' flag_profile_combo is False only while ComboBox2 is refilled. select_profile runs after
        ' it is set back to True, so the selection change is made with the flag on.
        flag_profile_combo = False
        Me.MakeProfileList(Me.ComboBox2, InitValue, ApplicationCurrentProfile)
        flag_profile_combo = True
        select_profile(ApplicationCurrentProfile)

        If ApplicationStartEventEnabled = True Then
            do_start_event()
        End If

        System.Diagnostics.Trace.Listeners.Add(New System.Diagnostics.TextWriterTraceListener(Console.Out))
    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   プロファイルの番号などの起動パラメータを設定
    '   プログラムの実行時のパラメータ
    '       1番目：変数
    '           プロファイルの番号（整数の形式の文字列）
    '           ファイル名の末尾の数字を意味する
    '       2番目：変数 
    '           ０はスタートイベントを発生させない
    '           ０以外はスタートイベントを発生させる
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub set_exec_parameter(ByRef no As Integer, ByRef flag As Boolean)

        ' Results go to ApplicationCurrentProfile and ApplicationStartEventEnabled. args(0) is the
        ' executable, so args(1) is the profile number and args(2) the start switch. For example,
        ' "3 0" selects profile 3 if it was loaded and disables the start event.
        Dim args() As String
        args = System.Environment.GetCommandLineArgs()
        Dim val As Integer

        val = 0

        If args.Length > 1 Then
            ' TryParse leaves val at 0 on failure, so a non-numeric first argument selects profile
            ' 0; either way CheckBox15 marks the profile as given on the command line.
            Integer.TryParse(args(1), val)
            Me.CheckBox15.Checked = True
        Else
            '===============================================
            ' プロファイル確認（複数のプロファイルが無い場合は、最後に実行したプロファイル）
            ' profile.no.int
            '===============================================
            Dim key As String = "profile.no.int"
            Dim fname As String = System.IO.Path.Combine(ApplicationPath, ApplicationName & ".ini")
            ' With no arguments the last saved number is read; a missing ini file is created
            ' holding 0, so the next start finds it.
            If System.IO.File.Exists(fname) Then
                val = lib_common.read_ini_int(fname, key)
            Else
                val = 0
                Dim ht As Hashtable = New Hashtable
                ht(key) = val
                lib_common.write_ini_file(fname, ht)
            End If
        End If

        ' InitValue is keyed by the Integer profile numbers from read_all_profile, so any number
        ' without a loaded file, from an argument or the ini, falls back to 0.
        If InitValue.ContainsKey(val) = False Then
            ' 該当するプロファイルが無い場合は、番号「０」を表示
            val = 0
        End If
        ApplicationCurrentProfile = val

        Dim flg As Integer = 1
        If args.Length > 2 Then
            If Integer.TryParse(args(2), flg) Then
                If flg <> 0 Then
                    flg = 1
                End If
            Else
                flg = 1
            End If
        End If
        If flg = 0 Then
            ApplicationStartEventEnabled = False
        Else
            ApplicationStartEventEnabled = True
        End If
    End Sub

    Public Function get_config_keys() As String()
        ' This same array is handed to lib_common.read_ini_file for every profile file, as the
        ' list of keys to read into that profile's table.
        Dim conf As String() = { _
                "device.name.str", _
                "device.size.str", _
                "image.path.str", _
                "image.format.str", _
                "image.header.str", _
                "image.quality.int", _
                "image.rotate.int", _
                "image.updown.bool", _
                "image.leftright.bool", _
                "compose.camera_name.str", _
                "compose.place_name.str", _
                "compose.timestamp_disp.bool", _
                "compose.camera_disp.bool", _
                "compose.place_disp.bool", _
                "compose.timestamp_font.str", _
                "compose.camera_font.str", _
                "compose.place_font.str", _
                "compose.timestamp_pos.int", _
                "compose.camera_pos.int", _
                "compose.place_pos.int", _
                "compose.timestamp_border.bool", _
                "compose.camera_border.bool", _
                "compose.place_border.bool", _
                "compose.timestamp_border_color.str", _
                "compose.camera_border_color.str", _
                "compose.place_border_color.str", _
                "compose.timestamp_border_width.int", _
                "compose.camera_border_width.int", _
                "compose.place_border_width.int", _
                "start.power.bool", _
                "start.monitor.bool", _
                "start.capture.bool", _
                "start.interval.bool", _
                "capture.close.int", _
                "capture.interval.int", _
                "capture.dirhour.bool", _
                "capture.dirmin.bool", _
                "capture.dirsec.bool"}
        Return conf
    End Function

    Public Sub read_all_profile(ByRef ht As Hashtable)
        ' Profile files are matched as ApplicationName_*.ini in ApplicationPath. When none match
        ' the method returns at once and ht is left as it was, possibly Nothing.
        Dim fn As String() = System.IO.Directory.GetFiles(ApplicationPath, ApplicationName & "_*.ini")
        Dim flg As Integer
        If fn Is Nothing OrElse fn.Length = 0 Then
            flg = 0
        Else
            flg = 1
        End If
        If flg = 0 Then
            Exit Sub
        End If

        ' ソート
        Array.Sort(fn)

        For cnt As Integer = 0 To fn.GetUpperBound(0)
            Dim fname As String = System.IO.Path.GetFileName(fn(cnt))
            ' The number is the text between the first "_" and the first "."; "App_3.ini" gives
            ' "App_3" and then "3". A file whose middle part is not an integer is skipped.
            Dim name As String = fname.Substring(0, fname.IndexOf("."))
            name = name.Substring(name.IndexOf("_") + 1)

            Dim profile_no As Integer
            If Integer.TryParse(name, profile_no) Then
                Dim no_ht As Hashtable = New Hashtable
                Dim key As String() = Me.get_config_keys()

                ' A table is stored only when the read succeeds, tagged with _file_flag = True. ht
                ' is passed ByRef, so a table created here on first use reaches the caller.
                If lib_common.read_ini_file(fn(cnt), key, no_ht) Then
                    no_ht.Item("_file_flag") = True
                    If ht Is Nothing Then
                        ht = New Hashtable
                    End If
                    ht.Item(profile_no) = no_ht
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills the combo with the stored profile numbers in ascending order; with no table or an
    ''' empty one it holds the single entry 0.
    ''' </summary>
    Public Sub MakeProfileList(ByRef cb As ComboBox, ByVal ht As Hashtable, ByVal no As Integer)
        cb.Items.Clear()

        Dim flag As Integer

        If ht Is Nothing OrElse ht.Count = 0 Then
            flag = 0
        Else
            flag = 1
        End If
        If flag = 0 Then
            ' 記録されたプロファイルが無い場合は、そのままデフォルト値を保管する
            cb.Items.Add(0)
            Exit Sub
        End If

        ' 記録された番号を取得
        Dim no_list As Integer() = New Integer(ht.Count) {}
        Dim cnt As Integer = 0
        Dim key As String
        For Each key In ht.Keys
            no_list(cnt) = CInt(key)
            cnt += 1
        Next

        ' ソート
        If cnt > 0 Then
            ReDim Preserve no_list(cnt - 1)
        Else
            Exit Sub
        End If

        ' Sorting numerically here puts 2 before 10, unlike the file-name sort in
        ' read_all_profile.
        Array.Sort(no_list)

        For cnt = 0 To no_list.GetUpperBound(0)
            cb.Items.Add(no_list(cnt))
        Next
    End Sub


    ''' <summary>
    ''' Selects the first combo entry equal to no. When nothing matches, or the combo is empty, the
    ''' selection is left as it was.
    ''' </summary>
    Public Sub select_profile(ByVal no As Integer)
        If Me.ComboBox2.Items.Count <= 0 Then
            Exit Sub
        End If

        Dim cnt As Integer
        For cnt = 0 To Me.ComboBox2.Items.Count - 1
            If CInt(Me.ComboBox2.Items(cnt)) = no Then
                Me.ComboBox2.SelectedIndex = cnt
                Exit Sub
            End If
        Next
    End Sub


    ' ------------------------------------------------------------------------
    ' 【 カメラの選択ボタン 】
    ' ------------------------------------------------------------------------
    Private Sub Btn_Device_Click(sender As Object, e As EventArgs) Handles Btn_Device.Click

        ' Returns without touching the camera when the device dialog is cancelled.
        If Not SelectDevice(Me.TextBox5, Me.TextBox7) Then Exit Sub

        Dim run_flag As Boolean = False
        Dim capture_flag As Boolean = False

        ' CheckBox12 is read before CheckBox10 is cleared so that the capture state can be
        ' restored once the camera is switched back on with the new device.
        If Me.CheckBox10.Checked Then
            capture_flag = Me.CheckBox12.Checked

            ' カメラの処理を終了させる
            run_flag = True
            Me.CheckBox10.Checked = False
        End If

        enable_save()
        If frmMon Is Nothing = False Then
            frmMon.Text = get_camera_text()
        End If

        If run_flag Then
            Me.CheckBox10.Checked = True
            Me.CheckBox12.Checked = capture_flag
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   スナップが押されたとき
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Btn_Snap_Click handles CheckBox13.CheckedChanged, so every click, whether it checks or
        ' unchecks the box, leads to one Snap call.
        Me.CheckBox13.Checked = Not Me.CheckBox13.Checked
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   スナップのチェックが変更されて時の処理
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Btn_Snap_Click(sender As Object, e As EventArgs) Handles CheckBox13.CheckedChanged
        ' Nothing is taken until CreateGraph has set both mGrp and mSmp.
        If mGrp Is Nothing Then Exit Sub
        If mSmp Is Nothing Then Exit Sub
        Snap()
    End Sub


#Region "カメラの選択／起動"
    Public Function SelectDevice(ByRef CameraName As TextBox, ByRef CameraResolution As TextBox) As Boolean

        ' The dialog opens with the current text box values. They are overwritten only on OK, and
        ' any other result returns False without changing them.
        Dim dev As New Dlg_CaptureDevice
        dev.CameraName = CameraName.Text
        dev.CameraResolution = CameraResolution.Text
        If Not (dev.ShowDialog = DialogResult.OK) Then
            dev.Dispose()
            Return False
        End If
        CameraName.Text = dev.CameraName
        CameraResolution.Text = dev.CameraResolution
        dev.Dispose()
        dev = Nothing

        Return True
    End Function
#End Region

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   カメラのデバイスを廃棄する
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ReleaseGraph()
        If mGrp Is Nothing Then Exit Sub
        ' The graph is stopped through its IMediaControl interface before the COM object is
        ' released.
        With CType(mGrp, DirectShowDefine.IMediaControl)
            .Stop()
        End With
        DirectShowUtility.ReleaseInstance(Of DirectShowDefine.IGraphBuilder)(mGrp)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   キャプチャグラフを作成する（失敗したときは graph を Nothing にする）
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CreateGraph(ByRef graph As DirectShowDefine.IGraphBuilder, ByVal pin As DirectShowDefine.IPin)
        Try
            ' mSmp and mGrp are assigned only when BuildCaptureGraph returns; if it throws,
            ' neither changes, graph goes to ReleaseInstance and the exception is not passed on.
            mSmp = DirectShowUtility.BuildCaptureGraph(graph, pin)
            mGrp = graph
        Catch ex As Exception
            DirectShowUtility.ReleaseInstance(graph)
        End Try
    End Sub


#Region "最大・最小化の検地"


    Public Sub ViewSizeChange()
        If mGrp Is Nothing Then
            Exit Sub
        End If

        Dim w As Integer
        Dim h As Integer
        w = frmMon.Pic_View.Size.Width
        h = frmMon.Pic_View.Size.Height
        ' A zero width or height, as a collapsed picture box can have, is raised to 1 before the
        ' renderer is fitted to the box with aspect ratio kept.
        If frmMon.Pic_View.Size.Width = 0 Then
            w = 1
        End If
        If frmMon.Pic_View.Size.Height = 0 Then
            h = 1
        End If
        frmMon.Pic_View.Size = New Size(w, h)
        DirectShowUtility.SetVideoRenderer(mGrp, frmMon.Pic_View, DirectShowUtility.RendererScale.KeepAspect)
    End Sub
#End Region


#Region "イメージの取得"
    Public Function snap_image(ByRef timestamp As String, ByRef fname As String, ByRef d As Date) As Bitmap
        If mGrp Is Nothing Then Return Nothing
        If mSmp Is Nothing Then Return Nothing

        Dim hr As Integer
        Dim buffer As IntPtr
        Dim size As Integer
        Dim result As Bitmap = Nothing

        Try
            ' d is taken before the frame is fetched and is passed back ByRef, so the file name
            ' and overlay timestamp carry the moment of the request.
            d = DateAndTime.Now

            size = 0
            ' The first call, with size 0 and a null pointer, only asks for the byte count; the
            ' second fills a buffer of exactly that size. Any nonzero HRESULT becomes a
            ' DirectShowException, which the Catch below shows in a message box, and Nothing is
            ' returned.
            hr = mSmp.GetCurrentBuffer(size, IntPtr.Zero)
            If hr <> 0 Then
                Throw New DirectShowUtility.DirectShowException(hr, "画像サイズが取得できません。" & d.ToString)
            End If

            buffer = Marshal.AllocHGlobal(size)
            hr = mSmp.GetCurrentBuffer(size, buffer)
            If hr <> 0 Then
                Throw New DirectShowUtility.DirectShowException(hr, "イメージが取得できません。" & d.ToString)
            End If

            ' Callback内でBitmapオブジェクトを生成する場合は、必ずコピーすること
            ' GetCurrentBufferの戻りはMarshal.AllocHGlobal()したメモリをそのまま返す

            Dim wh As System.Drawing.Size
            ' The width and height come from the graph and tell CopyFrame how to lay out the raw
            ' buffer as a bitmap.
            wh = DirectShowUtility.GetVideoSize(mGrp)
            ' The DIB rows come bottom-up, so the FlipY that follows turns the picture upright.
            ' The picture is copied out of the buffer, which is freed below.
            result = DirectShowUtility.CopyFrame(buffer, wh)
            result.RotateFlip(RotateFlipType.RotateNoneFlipY)

            ' Both strings come from the same d, so the saved file name and the drawn timestamp
            ' always agree.
            fname = date2fname(d)
            timestamp = date2timestamp(d)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' ビットマップをコピーしたら直ちに解放
            Marshal.FreeHGlobal(buffer)
        End Try

        Return result
    End Function

    Public Function date2fname(ByVal d As Date) As String
        Dim ret As String = ""
        ' Gives 17 digits with no separators, so names sort in time order; hour 9, minute 5,
        ' second 3 and millisecond 7 contribute 090503007. Hour is the 24-hour value.
        ret = String.Format("{0:D4}{1:D2}{2:D2}{3:D2}{4:D2}{5:D2}{6:D3}", d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second, d.Millisecond)
        Return ret
    End Function

    Public Function date2timestamp(ByVal d As Date) As String
        Dim ret As String = ""
        ' Same fields as date2fname with "/", " ", ":" and "." between them, used as the overlay
        ' text; milliseconds keep three digits.
        ret = String.Format("{0:D4}/{1:D2}/{2:D2} {3:D2}:{4:D2}:{5:D2}.{6:D3}", d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second, d.Millisecond)
        Return ret
    End Function

    Public Function date2yyyymmdd(ByVal d As Date) As String
        Dim ret As String = ""
        ' Eight digits, used as the name of the day folder in create_date_directory.
        ret = String.Format("{0:D4}{1:D2}{2:D2}", d.Year, d.Month, d.Day)
        Return ret
    End Function

    Public Function date2hhmmss(ByVal d As Date) As String
        Dim ret As String = ""
        ret = String.Format("{0:D2}{1:D2}{2:D2}", d.Hour, d.Minute, d.Second)
        Return ret
    End Function

    Public Function date2hh(ByVal d As Date) As String
        Dim ret As String = ""
        ' Each of these zero-pads one field to two digits, so 9 gives "09".
        ret = String.Format("{0:D2}", d.Hour)
        Return ret
    End Function
    Public Function date2mm(ByVal d As Date) As String
        Dim ret As String = ""
        ret = String.Format("{0:D2}", d.Minute)
        Return ret
    End Function
    Public Function date2ss(ByVal d As Date) As String
        Dim ret As String = ""
        ret = String.Format("{0:D2}", d.Second)
        Return ret
    End Function

    Public Function create_path_directory(ByVal path As String) As Boolean
        ' An empty or invalid path makes CreateDirectory throw, which gives False.
        Try
            ' Returns whether the folder exists after the attempt, so a folder that was already
            ' there also gives True and every exception is swallowed.
            If System.IO.Directory.Exists(path) = False Then
                System.IO.Directory.CreateDirectory(path)
            End If
        Catch ex As Exception
        End Try
        Return System.IO.Directory.Exists(path)
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   ディレクトリの作成
    '      path     ： 基本となるディレクトリのパス
    '      new_date ： 新しく作成する日付
    '      分類する方法（オプション：デフォルト False）
    '        hh_flag ： 時の単位で分類する
    '        mm_flag ： 分の単位で分類する
    '        ss_flag ： 秒の単位で分類する
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Function create_date_directory(ByVal path As String, _
                                          ByVal new_date As Date, _
                                          Optional ByVal hh_flag As Boolean = False, _
                                          Optional ByVal mm_flag As Boolean = False, _
                                          Optional ByVal ss_flag As Boolean = False) As Boolean

        ' The base path must exist or be creatable; otherwise False is returned before any date
        ' folder is attempted.
        If (Me.create_path_directory(path) = False) Then
            Return False
        End If

        Dim tmp_path As String = ""
        Dim tmp_child As String = ""

        ' Yyyymmddフォルダの作成
        tmp_path = Me.date2yyyymmdd(new_date)

        ' （必要に応じて）hhフォルダの作成
        If hh_flag Then
            ' The chosen parts are joined into one folder name, not nested: with hh_flag and
            ' mm_flag at 09:05 the result is path\yyyymmdd\0905.
            tmp_child = tmp_child & Me.date2hh(new_date)
        End If

        ' （必要に応じて）mmフォルダの作成
        If mm_flag Then
            tmp_child = tmp_child & Me.date2mm(new_date)
        End If

        ' （必要に応じて）ssフォルダの作成
        If ss_flag Then
            tmp_child = tmp_child & Me.date2ss(new_date)
        End If

        tmp_path = System.IO.Path.Combine(path, tmp_path)
        ' With no flags tmp_child is empty and Path.Combine returns tmp_path, so the day folder
        ' itself is the result.
        tmp_child = System.IO.Path.Combine(tmp_path, tmp_child)

        ' 日フォルダの作成
        If System.IO.Directory.Exists(tmp_path) = False Then
            ' Unlike create_path_directory, a CreateDirectory exception here is not caught and
            ' reaches the caller.
            System.IO.Directory.CreateDirectory(tmp_path)
        End If

        ' フォルダが作成されている場合の判定
        If System.IO.Directory.Exists(tmp_child) = False Then
            System.IO.Directory.CreateDirectory(tmp_child)
        End If

        Return System.IO.Directory.Exists(tmp_child)
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   文字列の位置を取得する
    '   p1.．．TopLeft
    '   p2.．．BottomLeft
    '   p3.．．TopRight
    '   p4.．．BottomRight
    '   p5.．．Center
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function string_position(ByVal flag As Boolean, ByVal p1 As Boolean, ByVal p2 As Boolean, ByVal p3 As Boolean, ByVal p4 As Boolean, ByVal p5 As Boolean) As Integer
        ' Returns 0 when the overlay is switched off, otherwise the number of the first checked
        ' button in p1..p5 order, and 0 when none is checked.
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
        If p5 Then
            Return 5
        End If
        Return pos
    End Function

    Public Sub set_radio_position(ByVal pos As Integer, ByRef b1 As RadioButton, ByRef b2 As RadioButton, ByRef b3 As RadioButton, ByRef b4 As RadioButton, ByRef b5 As RadioButton)
        ' The inverse of string_position; a pos outside 1..5, such as 0, changes no button.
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
        If pos = 5 Then
            b5.Checked = True
        End If
    End Sub

    ' RadioButton16, RadioButton17, RadioButton18, RadioButton19
    Public Sub set_rotate_value(ByVal pos As Integer)
        ' Values 0..3 select the matching button and any other value changes nothing;
        ' get_rotate_value maps the buttons back the same way.
        If pos = 0 Then
            Me.RadioButton16.Checked = True
        End If
        If pos = 1 Then
            Me.RadioButton17.Checked = True
        End If
        If pos = 2 Then
            Me.RadioButton18.Checked = True
        End If
        If pos = 3 Then
            Me.RadioButton19.Checked = True
        End If
    End Sub

    Public Function border_info(ByVal flag As Boolean, ByVal argb As String, ByVal width As Integer) As BorderStruct
        Dim br As BorderStruct
        ' TryParse sets int_color to 0 on failure, which would be fully transparent, so black is
        ' put back. The label holds a signed ARGB number: "-65536" is 0xFFFF0000, opaque red.
        Dim int_color As Integer = Color.Black.ToArgb()
        If Integer.TryParse(argb, int_color) = False Then int_color = Color.Black.ToArgb()

        br.flag = flag
        br.color = Color.FromArgb(int_color)
        br.width = width

        Return br
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   画面の設定を取得し、イメージファイル、サムネイルファイルに
    '   合成する関数群
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function get_timestamp_pos() As Integer
        ' The enable checkbox and five radio buttons of each overlay feed string_position in the
        ' order TopLeft, BottomLeft, TopRight, BottomRight, Center.
        Return string_position(Me.CheckBox4.Checked, Me.RadioButton5.Checked, Me.RadioButton6.Checked, Me.RadioButton7.Checked, Me.RadioButton8.Checked, Me.RadioButton13.Checked)
    End Function
    Public Function get_camera_pos() As Integer
        Return string_position(Me.CheckBox5.Checked, Me.RadioButton1.Checked, Me.RadioButton2.Checked, Me.RadioButton3.Checked, Me.RadioButton4.Checked, Me.RadioButton14.Checked)
    End Function
    Public Function get_place_pos() As Integer
        Return string_position(Me.CheckBox6.Checked, Me.RadioButton9.Checked, Me.RadioButton10.Checked, Me.RadioButton11.Checked, Me.RadioButton12.Checked, Me.RadioButton15.Checked)
    End Function

    Public Function get_timestamp_border() As BorderStruct
        ' Width comes from the NumericUpDown; color from the label text, parsed by border_info.
        Return border_info(Me.CheckBox16.Checked, Me.Label22.Text, CInt(Me.NumericUpDown3.Value))
    End Function
    Public Function get_camera_border() As BorderStruct
        Return border_info(Me.CheckBox21.Checked, Me.Label23.Text, CInt(Me.NumericUpDown4.Value))
    End Function
    Public Function get_place_border() As BorderStruct
        Return border_info(Me.CheckBox22.Checked, Me.Label24.Text, CInt(Me.NumericUpDown5.Value))
    End Function

    Public Function get_rotate_value() As Integer
        If Me.RadioButton16.Checked Then
            Return 0
        End If
        If Me.RadioButton17.Checked Then
            Return 1
        End If
        If Me.RadioButton18.Checked Then
            Return 2
        End If
        If Me.RadioButton19.Checked Then
            Return 3
        End If
        Return 0
    End Function

    Public Sub set_interval_led(ByVal color As System.Drawing.Color)
        Me.Label19.BackColor = color
    End Sub

    Public Sub compose_image(ByRef bmp As Bitmap, ByVal timestamp As String)
        ' Reads every overlay setting from the form and passes it to compose_string, which draws
        ' onto bmp in place.
        Dim camera_name As String = Me.TextBox2.Text
        Dim place_name As String = Me.TextBox3.Text

        Dim ts_pos As Integer = Me.get_timestamp_pos()
        Dim c_pos As Integer = Me.get_camera_pos()
        Dim p_pos As Integer = Me.get_place_pos()

        Dim ts_brd As BorderStruct = Me.get_timestamp_border()
        Dim c_brd As BorderStruct = Me.get_camera_border()
        Dim p_brd As BorderStruct = Me.get_place_border()

        compose_string(bmp, timestamp, camera_name, place_name, ts_pos, c_pos, p_pos, ts_brd, c_brd, p_brd)
    End Sub

    ' Me.RadioButton16, Me.RadioButton17, Me.RadioButton18, Me.RadioButton19

    Public Sub trans_image(ByRef bmp As Bitmap)
        ' Turns the rotation index and the two mirror boxes into one RotateFlipType. Index k
        ' rotates k × 90 degrees clockwise, and mirroring both ways adds 180 degrees: index 1 with
        ' both checked gives Rotate270FlipNone. Rotate270FlipY is the same GDI+ value as
        ' Rotate90FlipX, so index 1 with only the left-right box gives a 90-degree turn and a
        ' horizontal mirror. An index outside 0..3 leaves RotateNoneFlipNone.
        Dim rotate As Integer = get_rotate_value()
        Dim ud As Boolean = Me.CheckBox24.Checked   ' Me.CheckBox24, Me.CheckBox23
        Dim lr As Boolean = Me.CheckBox23.Checked

        Dim t As RotateFlipType = RotateFlipType.RotateNoneFlipNone

        Select Case rotate
            Case 0
                If ud And lr Then
                    t = RotateFlipType.Rotate180FlipNone
                Else
                    If ud Then
                        t = RotateFlipType.RotateNoneFlipY
                    Else
                        If lr Then
                            t = RotateFlipType.RotateNoneFlipX
                        Else
                            t = RotateFlipType.RotateNoneFlipNone
                        End If
                    End If
                End If
            Case 1
                If ud And lr Then
                    t = RotateFlipType.Rotate270FlipNone
                Else
                    If ud Then
                        t = RotateFlipType.Rotate90FlipY
                    Else
                        If lr Then
                            t = RotateFlipType.Rotate270FlipY
                        Else
                            t = RotateFlipType.Rotate90FlipNone
                        End If
                    End If
                End If
            Case 2
                If ud And lr Then
                    t = RotateFlipType.RotateNoneFlipNone
                Else
                    If ud Then
                        t = RotateFlipType.Rotate180FlipY
                    Else
                        If lr Then
                            t = RotateFlipType.Rotate180FlipX
                        Else
                            t = RotateFlipType.Rotate180FlipNone
                        End If
                    End If
                End If
            Case 3
                If ud And lr Then
                    t = RotateFlipType.Rotate90FlipNone
                Else
                    If ud Then
                        t = RotateFlipType.Rotate270FlipY
                    Else
                        If lr Then
                            t = RotateFlipType.Rotate90FlipY
                        Else
                            t = RotateFlipType.Rotate270FlipNone
                        End If
                    End If
                End If
        End Select

        bmp.RotateFlip(t)
    End Sub

    Public Sub Snap()
        Dim fname As String = ""
        Dim timestamp As String = ""
        Dim d As Date = Nothing
        ' fname, timestamp and d are filled by snap_image only when a frame is captured.
        Dim bmp As Bitmap = snap_image(timestamp, fname, d)

        ' TextBox4 supplies a prefix that goes straight in front of the digit string from
        ' date2fname, with no separator.
        Dim save_fname As String = Me.TextBox4.Text & fname

        Dim frm As Frm_Image

        If Not (bmp Is Nothing) Then
            ' 編集
            trans_image(bmp)
            compose_image(bmp, timestamp)

            frm = New Frm_Image
            frm.Text = save_fname
            frm.DrawRGB24(bmp)

            Dim path As String = Me.TextBox1.Text

            Call create_path_directory(path)

            Dim image_format As String = ""
            Dim image_quality As String = ""
            set_image_format_quality(image_format, image_quality)

            ' The bitmap is disposed right after it is displayed and saved.
            save_image(bmp, path, Nothing, False, save_fname, image_format, image_quality, False, False, False)

            bmp.Dispose()

            ' NumericUpDown2 is in seconds, so 5 gives a 5000 ms interval; 0 leaves the preview's
            ' timer stopped.
            If CInt(Me.NumericUpDown2.Value) > 0 Then
                frm.Timer1.Interval = CInt(Me.NumericUpDown2.Value) * 1000
                frm.Timer1.Start()
            End If
        Else
            MessageBox.Show("イメージを取得できませんでした")
        End If
    End Sub

    Public Sub set_image_format_quality(ByRef image_format As String, ByRef image_quality As String)
        ' "JPG" remains only if ComboBox1 has no selection; Load selects index 0, "BMP". Quality
        ' is the text of Label10, which mirrors TrackBar1.
        image_format = "JPG"
        image_quality = Me.Label10.Text
        If Me.ComboBox1.SelectedIndex >= 0 Then
            image_format = CStr(Me.ComboBox1.SelectedItem)
        End If
    End Sub

#End Region

End Class
