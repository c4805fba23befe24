' Runs timed frame capture and the settings panel around it. Checking CheckBox12 while the camera
' runs resets the counters in Snap_interval and starts Timer1. Each tick then grabs a frame,
' converts it, overlays text and saves it through save_image, optionally under date, hour, minute
' and second folders, and passes complete and drop counts to frmStat. The remaining handlers drive
' the option panel: each edit goes through SettingChanged, which flags the current profile and
' enables the save button. Overlay fonts are stored in the profile as "key:value" strings by
' font2str and read back by str2font.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports WebCameraSnap.DirectShowDefine
Imports System.IO

Partial Public Class FrmTop
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Used only as the anchor for placing the monitor window: its bottom and left edges become the
    ''' monitor's top and left.
    ''' </summary>
    Private _form As FrmTop
    ''' <summary>
    ''' Independent copy of the first frame captured after interval snapping starts, taken before
    ''' any conversion or text overlay is applied.
    ''' </summary>
    Private bmp_start As Bitmap
    ''' <summary>
    ''' Set True by IntervalSnap when the timer starts and cleared once bmp_start has been filled,
    ''' so each start produces exactly one reference frame.
    ''' </summary>
    Private init_flag As Boolean
    ''' <summary>
    ''' Flips on every successful save, so the indicator alternates between LightGreen and
    ''' LightYellow. It is also passed for error colouring, where True gives Red and False gives
    ''' LightGray.
    ''' </summary>
    Private interval_led As Boolean
    ''' <summary>
    ''' Rewritten with the current date and time on every Timer2 tick.
    ''' </summary>
    Private label_time As Label
    ''' <summary>
    ''' Both interfaces are handed to frmMon in the CheckBox10 handler before and after each connect
    ''' or release.
    ''' </summary>
    Dim mGrp As IGraphBuilder
    Dim mSmp As ISampleGrabber


    ''' <summary>
    ''' Its Visible property follows CheckBox11, and its title comes from get_camera_text.
    ''' </summary>
    Dim frmMon As FrmMonitor

    ''' <summary>
    ''' Receives the wait time, complete and drop counts, drive letter and timer start/stop from
    ''' this form.
    ''' </summary>
    Friend frmStat As FrmStatistics

    Friend WithEvents Panel_config As System.Windows.Forms.Panel

    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Runs once per timer tick. Called with reset_counters True, it only resets the static
    ''' counters and the reference time, and captures nothing.
    ''' </summary>
    Private Sub Snap_interval(Optional ByVal reset_counters As Boolean = False)

        Dim timestamp As String = ""
        Dim fname As String = ""
        Dim day As Date = Nothing
        ' Read once, so the elapsed wait time and the new reference time both use the same
        ' instant.
        Dim n As Date = System.DateTime.Now

        ' Pause中フラグ
        Static pause_flag As Boolean = False
        ' Static locals keep their values across timer ticks; only a call with reset_counters True
        ' clears them.
        Static drop_sum As Integer = 0
        Static complete_sum As Integer = 0
        Static datum As Date = System.DateTime.Now

        If reset_counters = True Then
            datum = n
            pause_flag = False
            drop_sum = 0
            complete_sum = 0
            frmStat.complete_sum = complete_sum
            frmStat.drop_sum = drop_sum
        Else
            ' Time since the previous tick, or since the reset. With a 1000 ms interval this is
            ' about one second; a larger value shows ticks are arriving late.
            frmStat.wait_time = n - datum
            datum = n
            ' pause_flag is still True only when this call began before an earlier call reached
            ' its end. Such a tick captures nothing and counts as a drop.
            If pause_flag = True Then
                drop_sum += 1
                frmStat.drop_sum = drop_sum
                ' The error colour depends on the current interval_led. It shows Red when the last
                ' successful save left the flag True, and LightGray otherwise.
                set_interval_led(get_interval_color("error", Me.interval_led))
            Else
                pause_flag = True

                ' timestamp, fname and day are handed to snap_image and then used for the text
                ' overlay, the file name and the date folders.
                Dim bmp As Bitmap = snap_image(timestamp, fname, day)

                ' The text in TextBox4 is prefixed to the name, so the prefix "cam1_" gives
                ' "cam1_" followed by the name snap_image produced.
                fname = TextBox4.Text & fname
                Dim save_flag As Boolean = False
                ' A missing frame skips everything below, leaves save_flag False and so counts as
                ' a drop.
                If bmp Is Nothing = False Then

                    ' 初期画面として保存
                    If True = Me.init_flag Then
                        ' Cloned before trans_image and compose_image work on bmp, and independent
                        ' of it, so the Dispose below does not affect the reference frame.
                        Me.bmp_start = CType(bmp.Clone(), Bitmap)
                        Me.init_flag = False

                    Else
                    End If

                    ' 画像変換
                    trans_image(bmp)

                    ' 文字列を合成
                    compose_image(bmp, timestamp)

                    ' 拡張子と圧縮率指定を取得する
                    Dim extension As String = ""
                    Dim quality As String = ""
                    ' The value placed in extension is passed to save_image as img_format, where
                    ' it is matched against JPG, BMP or PNG; quality becomes img_quality.
                    set_image_format_quality(extension, quality)

                    ' 指定されたパスに出目を入れるか否か
                    Dim path As String = TextBox1.Text

                    ' An empty save path skips saving; it and a failed save count as a drop below.
                    If path <> "" Then
                        ' CheckBox1, CheckBox2 and CheckBox3 act as the hour, minute and second
                        ' folder flags. Date folders are used only when hour or minute is checked,
                        ' so checking seconds alone saves straight into path.
                        If CheckBox1.Checked = True Or CheckBox2.Checked = True Then
                            ' If the directories cannot be created, nothing is saved and the tick
                            ' counts as a drop.
                            If create_date_directory(path, day, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked) = True Then
                                save_flag = save_image(bmp, path, day, True, fname, extension, quality, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked)
                            Else
                                ' 3
                            End If
                        Else
                            ' No date folders are built, so day is passed as Nothing and ignored
                            ' by save_image.
                            save_flag = save_image(bmp, path, Nothing, False, fname, extension, quality)
                        End If
                    Else
                        ' 2
                    End If

                    ' Released after the save attempt.
                    bmp.Dispose()
                Else
                    ' 1
                End If

                ' Example: with interval_led False, a success flips it to True and shows
                ' LightGreen; the next success flips it back and shows LightYellow.
                If save_flag Then
                    interval_led = Not interval_led
                    set_interval_led(get_interval_color("on", interval_led))
                    complete_sum += 1
                Else
                    set_interval_led(get_interval_color("error", Me.interval_led))
                    drop_sum += 1
                End If

                ' Both totals are pushed on every captured tick, whether it succeeded or not.
                frmStat.complete_sum = complete_sum
                frmStat.drop_sum = drop_sum

                ' Cleared only at the end of a full capture pass, which lets the next tick capture
                ' again.
                pause_flag = False
            End If

        End If

    End Sub

    'ピクセルの比較(許容誤差あり)
    Function is_near_color(ByVal i_src As Color, ByVal i_dis As Color) As Boolean
        ' True when no channel differs by more than 20. For example, (100,100,100) against
        ' (120,80,100) is near, but against (100,100,121) it is not.
        Dim flag As Boolean = False


        Dim cnt As Integer = 0
        Const DEF_MARGIN_RGB As Integer = 20

        If Math.Abs(CInt(i_src.R) - CInt(i_dis.R)) > DEF_MARGIN_RGB Then
            cnt += 1
        End If

        If Math.Abs(CInt(i_src.G) - CInt(i_dis.G)) > DEF_MARGIN_RGB Then
            cnt += 1
        End If

        If Math.Abs(CInt(i_src.B) - CInt(i_dis.B)) > DEF_MARGIN_RGB Then
            cnt += 1
        End If

        If cnt = 0 Then
            flag = True
        End If

        Return flag

    End Function

    'ピクセルの差異を比較する
    Function is_near_color(ByVal i_src As Integer, ByVal i_dis As Integer) As Boolean
        ' True when the two integers differ by less than 1000. For example, 5000 and 5999 are
        ' near, but 5000 and 6000 are not.
        Dim flag As Boolean = False

        If Math.Abs(i_src - i_dis) < 1000 Then
            flag = True
        End If

        Return flag

    End Function

    ''' <summary>
    ''' Makes every pixel of bmp that is within the per-channel tolerance of bmp_start transparent,
    ''' leaving only changed pixels. The loops use bmp_start's size, so bmp must be at least as
    ''' large. GetPixel and SetPixel run once per pixel.
    ''' </summary>
    Sub diff_image(ByVal bmp_start As Bitmap, ByRef bmp As Bitmap)
        Dim color_src As Color
        Dim color_dis As Color

        For y As Integer = 0 To bmp_start.Height - 1
            For x As Integer = 0 To bmp_start.Width - 1

                '色取得
                color_src = bmp_start.GetPixel(x, y)
                color_dis = bmp.GetPixel(x, y)

                If Me.is_near_color(color_src, color_dis) Then
                    bmp.SetPixel(x, y, Color.Transparent)

                Else
                End If

            Next

        Next

    End Sub

    ''' <summary>
    ''' Returns True only when the file was written. The target is path\fname plus an extension;
    ''' with flag True it becomes path\&lt;date&gt;\&lt;hour&gt;&lt;minute&gt;&lt;second&gt;\fname,
    ''' with only the selected time parts in the last folder.
    ''' </summary>
    Function save_image(ByVal bmp As Bitmap, _
                        ByVal path As String, _
                        ByVal day As Date, _
                        ByVal flag As Boolean, _
                        ByVal fname As String, _
                        Optional ByVal img_format As String = "JPG", _
                        Optional ByVal img_quality As String = "", _
                        Optional ByVal hh_flag As Boolean = False, _
                        Optional ByVal mm_flag As Boolean = False, _
                        Optional ByVal ss_flag As Boolean = False) As Boolean

        ' 戻り値
        Dim result As Boolean = False

        Dim extension As String
        Dim i_frmt As ImageFormat

        Try

            Dim iciJpg As ImageCodecInfo = Nothing
            ' Create an Encoder object based on the GUID
            Dim myEncoderParameter As EncoderParameter = Nothing
            Dim myEncoderParameters As EncoderParameters = Nothing
            i_frmt = Nothing

            extension = ""

            ' Case-insensitive. JPG leaves i_frmt as Nothing, which later selects the
            ' encoder-based Save. Any unknown format falls back to PNG.
            Select Case img_format.ToUpper

                Case "JPG"

                    iciJpg = GetEncoderInfo("image/jpeg")
                    ' for the Quality parameter category.
                    Dim myEncoder As Encoder = Encoder.Quality

                    myEncoderParameters = New EncoderParameters(1)

                    ' パラメータ設定されていなければデフォルトとする
                    Dim quality As Integer
                    ' An empty or non-numeric quality uses DF_JPEG_DEFAULT_QUALITY: "85" gives 85,
                    ' and "" gives the default.
                    If Int32.TryParse(img_quality, quality) = False Then
                        quality = DF_JPEG_DEFAULT_QUALITY
                    Else
                    End If
                    ' Create an EncoderParameter object.
                    myEncoderParameter = New EncoderParameter(myEncoder, quality)

                    myEncoderParameters.Param(0) = myEncoderParameter

                    extension = ".jpg"

                Case "BMP"
                    i_frmt = ImageFormat.Bmp
                    extension = ".bmp"

                Case "PNG"
                    i_frmt = ImageFormat.Png
                    extension = ".png"

                Case Else
                    i_frmt = ImageFormat.Png
                    extension = ".png"

            End Select


            ' Builds the date folder from day, then a second folder made of the selected hour,
            ' minute and second parts. If none is selected, t_str is empty and Path.Combine
            ' returns path unchanged.
            If flag = True Then

                Dim t_str As String = ""

                ' 日付ディレクトリ直下に保存する
                t_str = date2yyyymmdd(day)
                path = System.IO.Path.Combine(path, t_str)

                t_str = ""

                If hh_flag = True Then
                    t_str += date2hh(day)
                End If

                If mm_flag = True Then
                    t_str += date2mm(day)
                End If

                If ss_flag = True Then
                    t_str += date2ss(day)
                End If

                path = System.IO.Path.Combine(path, t_str)

            Else
            End If

            ' The extension is appended after combining, so "C:\img" with "cam1_x" and ".jpg"
            ' gives "C:\img\cam1_x.jpg".
            Dim i_path As String = System.IO.Path.Combine(path, fname) + extension

            ' 圧縮率の指定がある場合
            If i_frmt Is Nothing = True Then
                bmp.Save(i_path, iciJpg, myEncoderParameters)
            Else
                bmp.Save(i_path, i_frmt)
            End If

            result = True

        Catch ex As Exception
            DropFrameCounter += 1

        End Try

        Return result
    End Function


    ''' <summary>
    ''' Linear search through the installed encoders; returns the first one whose MimeType equals
    ''' the argument, or Nothing when none matches.
    ''' </summary>
    Private Shared Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo

        Dim j As Integer
        Dim encoders As ImageCodecInfo()
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j

        Return Nothing

    End Function

    ''' <summary>
    ''' Results: ON with True gives LightGreen, ON with False gives LightYellow, ERROR with True
    ''' gives Red, and ERROR with False, OFF or any other condition gives LightGray. The condition
    ''' is compared case-insensitively.
    ''' </summary>
    Function get_interval_color(ByVal condition As String, Optional ByVal flag As Boolean = True) As Color
        Dim back_color As Color = Color.LightGray
        Select Case condition.ToUpper()

            Case "ON"
                back_color = Color.LightYellow

                If flag = True Then
                    back_color = Color.LightGreen
                End If

            Case "OFF"
                back_color = Color.LightGray
            Case "ERROR"
                back_color = Color.LightGray
                If flag = True Then
                    back_color = Color.Red
                End If

            Case Else
        End Select

        Return back_color
    End Function

    Private Sub IntervalSnap(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged

        ' キャプチャ中でなければインターバルスナップの対象としない
        If CameraRunning = False Then
            ' Changing Checked here raises this handler again with Checked False. The outer call
            ' then carries on with the box unchecked and stops the timer.
            CheckBox12.Checked = False
        Else
        End If

        Dim back_color As Color = get_interval_color("off")

        Me.Label19.BackColor = back_color

        Dim image_path As String = ""

        ' The selected profile number picks its settings table from InitValue.
        Dim profile_no As Integer = CInt(Me.ComboBox2.SelectedItem)

        Dim ht As Hashtable = CType(InitValue(profile_no), Hashtable)

        image_path = CStr(ht.Item("image.path.str"))

        ' The first character of the saved image path is used as the drive name, so
        ' "C:\Pictures\..." gives "C".
        frmStat.drive_name = image_path.Substring(0, 1)

        Me.Timer1.Enabled = Me.CheckBox12.Checked
        If Me.Timer1.Enabled = True Then
            ' Set before the counter reset and timer start, so the first frame captured after
            ' every start becomes bmp_start.
            init_flag = True
            Snap_interval(True)
            ' The NumericUpDown1 value is used as milliseconds: 1000 gives one tick per second.
            Me.Timer1.Interval = CInt(Me.NumericUpDown1.Value)
            Me.Timer1.Start()

            frmStat.timer_start(Now)
        Else
            frmStat.timer_stop()
            Me.Timer1.Stop()
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Snap_interval()
    End Sub


    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Me.label_time.Text = System.DateTime.Now.ToString()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim iPath As String = TextBox1.Text
        If System.IO.Directory.Exists(iPath) Then
            ' The folder is opened in the shell only if it exists; otherwise the click does
            ' nothing.
            System.Diagnostics.Process.Start(iPath)
        End If

    End Sub

    ''' <summary>
    ''' 画像形式を変更した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' Runs only when an item is selected. The quality labels and track bar are enabled only
        ' for JPG, because only the JPG branch of save_image uses a quality.
        If ComboBox1.SelectedIndex >= 0 Then
            Dim ena As Boolean = False
            If CStr(ComboBox1.SelectedItem) = "JPG" Then
                ena = True
            End If
            Label7.Enabled = ena
            Label8.Enabled = ena
            Label9.Enabled = ena
            Label10.Enabled = ena
            TrackBar1.Enabled = ena
            enable_save()
        End If


    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Label10.TextChanged is in SettingChanged's handler list, so changing the quality here
        ' also enables saving.
        Me.Label10.Text = Me.TrackBar1.Value.ToString
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        ' Steps the quality down by one, never below the minimum. Setting Value from code does not
        ' raise Scroll, so Label10 is updated directly here.
        If Me.TrackBar1.Value > Me.TrackBar1.Minimum Then
            Me.TrackBar1.Value -= 1
            Me.Label10.Text = Me.TrackBar1.Value.ToString
        Else
            ' これ以上の操作は禁止
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        ' Steps the quality up by one, never above the maximum.
        If Me.TrackBar1.Value < Me.TrackBar1.Maximum Then
            Me.TrackBar1.Value += 1
            Me.Label10.Text = Me.TrackBar1.Value.ToString
        Else
            ' これ以上の操作は禁止
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The dialog opens at the current save path, and the text box changes only when the user
        ' confirms.
        Me.FolderBrowserDialog1.SelectedPath = Me.TextBox1.Text

        'フォルダを選択するダイアログを表示する
        If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Me.TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' 設定表示・非表示切り替え
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' | ---------------- |
    ''' |                  |
    ''' |        main      |
    ''' |                  |
    ''' | ---------------- |
    ''' |       option     |
    ''' | ---------------- |
    ''' </remarks>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Visible and Enabled are flipped together, so the panel is never shown while disabled or
        ' hidden while enabled.
        Me.Panel_config.Visible = Not Me.Panel_config.Visible
        Me.Panel_config.Enabled = Not Me.Panel_config.Enabled

        If Me.Panel_config.Visible Then
            Me.Button4.Text = "設定非表示"
        Else
            Me.Button4.Text = "設定表示"
        End If

        ' Must run after Visible has changed, because ResizeWindow uses it to decide whether to
        ' grow or shrink the window.
        ResizeWindow()

    End Sub

    Private Sub ResizeWindow()

        Dim val As Integer = 0

        val = Me.Panel_config.Size.Height

        If Me.Panel_config.Visible = False Then
            ' For a 200-pixel panel, showing it adds 200 to the client height and hiding it
            ' removes 200.
            val = -val
        End If

        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + val)

    End Sub

    Public Function get_camera_text() As String

        Dim text As String = ""

        ' For example, name "Cam" and size "640x480" give "Cam(640x480)". An empty field is
        ' replaced by its placeholder text.
        If TextBox5.Text <> "" Then
            text = text & Me.TextBox5.Text
        Else
            text = text & "カメラ名なし"
        End If

        If Me.TextBox7.Text <> "" Then
            text = text & "(" & Me.TextBox7.Text & ")"
        Else
            text = text & "(未指定)"
        End If

        Return text

    End Function

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Toggling CheckBox11 runs its CheckedChanged handler, which does the actual show or hide.
        CheckBox11.Checked = Not (CheckBox11.Checked)
    End Sub

    Public Sub set_monitor_flag(ByVal flag As Boolean)
        Me.CheckBox11.Checked = flag
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged

        ' The same caption is written to both the check box and Button10 so that they always
        ' match.
        Dim text As String = "モニタ表示"

        If Me.CheckBox11.Checked = True Then
            text = "モニタ非表示"
        Else
        End If

        Me.CheckBox11.Text = text
        Me.Button10.Text = text

        frmMon.Visible = Me.CheckBox11.Checked
        frmMon.Text = get_camera_text()
        If frmMon.Visible = True Then
            frmMon.WindowState = FormWindowState.Normal
        End If

        ' 親フォームの下端に表示する
        FrmMonitor.Form.Top = _form.Bottom
        FrmMonitor.Form.Left = _form.Left


    End Sub

    ''' <summary>
    ''' One handler serves three buttons; the button's Name selects the ComposeString entry:
    ''' timestamp, camera or place.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click, Button8.Click, Button9.Click
        With Me.FontDialog1
            .ShowColor = True
            .ShowEffects = True
            .ShowHelp = False
            .ShowApply = False
        End With

        Dim btn As Button = CType(sender, Button)

        Dim font As Font = Nothing
        Dim color As Color
        Dim type As String = ""

        Select Case btn.Name
            Case "Button7"
                type = "timestamp"
            Case "Button8"
                type = "camera"
            Case "Button9"
                type = "place"
        End Select

        If type <> "" Then
            Dim strc As ComposeStringStruct = CType(ComposeString.Item(type), ComposeStringStruct)
            font = strc.font
            color = strc.color
        Else
        End If

        ' The dialog starts from the stored font and colour when an entry exists.
        If font Is Nothing = False Then
            Me.FontDialog1.Font = font
            Me.FontDialog1.Color = color
        Else
        End If


        If (Me.FontDialog1.ShowDialog() = DialogResult.OK) Then
            font = Me.FontDialog1.Font
            color = Me.FontDialog1.Color

            If type <> "" Then

                Dim strc As ComposeStringStruct
                strc.font = font
                strc.color = color

                ' The chosen font and colour replace the stored entry only on OK, and only then is
                ' saving enabled.
                ComposeString(type) = strc

                enable_save()
            End If
        End If
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        ' frmMon is given the current interfaces before connecting, and again at the end, after
        ' connect_device or ReleaseGraph has run.
        frmMon.mGrp = mGrp
        frmMon.mSmp = mSmp

        Dim flag_start As Boolean = False

        If Me.CheckBox10.Checked = True Then

            Dim device_name As String = Me.TextBox5.Text
            Dim device_size As String = Me.TextBox7.Text

            ' Connecting needs both a device name and a size; if either is empty, the box is
            ' simply unchecked.
            If device_name <> "" And device_size <> "" Then

                Dim err_str As String = ""
                flag_start = connect_device(device_name, device_size, err_str)

                If flag_start = False Then
                    frmMon.mGrp = Nothing
                    frmMon.mSmp = mSmp
                    ' Unchecking raises this handler again, and its else branch releases the
                    ' graph; Exit Sub then stops the outer call.
                    Me.CheckBox10.Checked = False
                    CameraRunning = False
                    Exit Sub
                End If

            Else
                ' Raises this handler again with Checked False. The outer call then continues and
                ' sets every control for the disconnected state.
                Me.CheckBox10.Checked = False
            End If
        Else
            ReleaseGraph()
            frmMon.mGrp = Nothing
            frmMon.mSmp = mSmp
        End If

        Dim flag_interval As Boolean = False

        Dim back_color As Color = Color.LightGray

        If Me.CheckBox10.Checked Then
            back_color = Color.LawnGreen
        End If

        Me.Label18.BackColor = back_color

        If Me.CheckBox10.Checked = True Then
            flag_interval = True
        End If

        Me.Button12.Enabled = flag_interval
        Me.CheckBox12.Enabled = flag_interval
        Me.Label19.Enabled = flag_interval

        Me.frmMon.Button12.Enabled = flag_interval

        ' Setting CheckBox12 raises IntervalSnap. CameraRunning is assigned only further down, so
        ' IntervalSnap sees the value it had before this call.
        Me.CheckBox12.Checked = flag_interval

        If flag_interval = True Then
            ' Blocks the UI thread for 3000 ms after a successful connect, before CameraRunning is
            ' set.
            Threading.Thread.Sleep(3000)
        End If

        CameraRunning = flag_interval

        frmMon.mGrp = mGrp
        frmMon.mSmp = mSmp


    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim text As String = "詳細設定"
        Dim flag As Boolean = False

        ' The button's own caption is the only state: "詳細設定" switches to the detailed view, and
        ' any other caption switches back to the simple one.
        If Me.Button13.Text = text Then
            text = "簡易設定"
            flag = True
        End If

        Me.CheckBox15.Visible = flag
        Me.Button13.Text = text
        Me.Label15.Visible = flag
        Me.TextBox6.Visible = flag
        Me.Label17.Visible = flag
        Me.TextBox8.Visible = flag
        Me.ComboBox2.Enabled = flag
        Me.Button1.Visible = flag
        Me.Button5.Visible = flag
    End Sub

    Public Sub enable_save()
        Me.Button6.Enabled = True
    End Sub

    Public Sub disable_save()
        Me.Button6.Enabled = False

    End Sub

    Private Sub SettingChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles NumericUpDown3.ValueChanged, _
        NumericUpDown4.ValueChanged, _
        NumericUpDown5.ValueChanged, _
        NumericUpDown1.ValueChanged, _
        NumericUpDown2.ValueChanged, _
        CheckBox16.CheckedChanged, _
        CheckBox22.CheckedChanged, _
        CheckBox21.CheckedChanged, _
        RadioButton16.CheckedChanged, _
        RadioButton17.CheckedChanged, _
        RadioButton18.CheckedChanged, _
        RadioButton19.CheckedChanged, _
        CheckBox24.CheckedChanged, _
        CheckBox23.CheckedChanged, _
        TextBox7.TextChanged, _
        CheckBox9.CheckedChanged, _
        CheckBox8.CheckedChanged, _
        RadioButton9.CheckedChanged, _
        RadioButton10.CheckedChanged, _
        RadioButton11.CheckedChanged, _
        RadioButton12.CheckedChanged, _
        RadioButton2.CheckedChanged, _
        RadioButton3.CheckedChanged, _
        RadioButton4.CheckedChanged, _
        RadioButton8.CheckedChanged, _
        RadioButton7.CheckedChanged, _
        RadioButton6.CheckedChanged, _
        RadioButton5.CheckedChanged, _
        RadioButton1.CheckedChanged, _
        TextBox4.TextChanged, _
        CheckBox6.CheckedChanged, _
        CheckBox5.CheckedChanged, _
        CheckBox4.CheckedChanged, _
        Label10.TextChanged, _
        CheckBox3.CheckedChanged, _
        CheckBox2.CheckedChanged, _
        TextBox3.TextChanged, _
        CheckBox1.CheckedChanged, _
        TextBox1.TextChanged, _
        TextBox2.TextChanged, _
        CheckBox7.CheckedChanged, _
        CheckBox14.CheckedChanged, _
        TextBox5.TextChanged

        ' When flag_change_panel is False, control changes are ignored entirely: the profile is
        ' not marked and saving stays disabled.
        If flag_change_panel = False Then
            Exit Sub
        End If

        ' Compares the exact type name, so only controls whose runtime type is CheckBox itself
        ' reach this check.
        If sender.GetType().Name = "CheckBox" Then
            Dim cb As CheckBox = CType(sender, CheckBox)
            If cb.Name = "CheckBox8" Or cb.Name = "CheckBox14" Then
                If cb.Checked = True Then
                    ' Checking CheckBox8 or CheckBox14 forces CheckBox9 on. That change raises
                    ' this handler again.
                    Me.CheckBox9.Checked = True
                End If
            End If

        Else
        End If

        Dim ht As Hashtable
        ht = CType(InitValue(ApplicationCurrentProfile), Hashtable)

        If ht Is Nothing = False Then
            ' Sets the current profile's "_init_flag" and writes the table back, which marks the
            ' profile as changed. A profile with no table is skipped.
            ht.Item("_init_flag") = True
            InitValue(ApplicationCurrentProfile) = ht
        Else
        End If

        enable_save()
    End Sub

    Public Function font2str(ByVal font As Font, ByVal color As Color) As String
        Dim str As String = ""

        ' Arial 12 regular in White gives
        ' "name:Arial,size:1.200000E+001,bold:0,italic:0,strikeout:0,underline:0,color:-1". The
        ' size uses exponent format, and the colour is the signed ARGB integer.
        str += String.Format("name:{0:S}", font.Name)
        str += String.Format(",size:{0:E}", font.Size)
        str += String.Format(",bold:{0:D}", lib_common.bool2int(font.Bold))
        str += String.Format(",italic:{0:D}", lib_common.bool2int(font.Italic))
        str += String.Format(",strikeout:{0:D}", lib_common.bool2int(font.Strikeout))
        str += String.Format(",underline:{0:D}", lib_common.bool2int(font.Underline))
        str += String.Format(",color:{0:G}", color.ToArgb)

        Return str

    End Function

    Public Sub str2font(ByVal str As String, ByRef font As Font, ByRef color As Color)

        Dim ht As New Hashtable
        Dim pairs(), pair() As String

        ' Splits the string on commas, then each part on its colon. Parts that do not split into
        ' exactly two pieces are ignored, and a repeated key keeps its last value.
        pairs = Split(str, ",")

        If pairs Is Nothing = True Then
            Exit Sub
        Else
        End If

        For cnt As Integer = 0 To pairs.GetUpperBound(0)

            pair = Split(pairs(cnt), ":")

            If pair.Length = 2 Then
                ht.Item(pair(0)) = pair(1)
            End If

        Next

        ' The bit values match FontStyle: Bold 1, Italic 2, Underline 4, Strikeout 8. For example,
        ' bold:1 with underline:1 gives 5, which is Bold plus Underline.
        Dim style As Integer = 0

        ' A missing key gives Nothing, which CInt turns into 0, so an absent flag means that style
        ' is off.
        If lib_common.int2bool(CInt(ht.Item("bold"))) Then
            style += 1
        End If

        If lib_common.int2bool(CInt(ht.Item("italic"))) Then
            style += 2
        End If

        If lib_common.int2bool(CInt(ht.Item("strikeout"))) Then
            style += 8
        End If

        If lib_common.int2bool(CInt(ht.Item("underline"))) Then
            style += 4
        End If

        ' CSng reads the exponent form written by font2str, so "1.200000E+001" becomes 12.
        font = New Font(CStr(ht.Item("name")), _
                        CSng(ht.Item("size")), _
                        CType(style, FontStyle), _
                        GraphicsUnit.Point)

        ' Rebuilds the colour from the signed ARGB integer; -1 gives opaque white.
        color = System.Drawing.Color.FromArgb(CInt(ht.Item("color")))

    End Sub

    Public Function str2ComposeStringStruct(ByVal str As String) As ComposeStringStruct
        Dim color As Color
        Dim font As Font = Nothing

        ' Goes through the same string format as font2str, so a struct converted by
        ' ComposeStringStruct2str comes back with the same font and colour.
        str2font(str, font, color)

        Dim strc As New ComposeStringStruct
        strc.font = font
        strc.color = color


        Return strc
    End Function

    Public Function ComposeStringStruct2str(ByVal compose As ComposeStringStruct) As String
        Dim str As String = font2str(compose.font, compose.color)

        Return str
    End Function

    Public Sub init_compose_string(ByRef ht As Hashtable)

        ' The table is passed ByRef, so a caller passing Nothing gets a new table back, filled
        ' with the three entries.
        If ht Is Nothing Then
            ht = New Hashtable
        End If

        ' One struct is reused for all three keys; each entry is stored before the fields are
        ' reassigned.
        Dim strc As New ComposeStringStruct

        strc.font = New Font("Arial", 12.0F, FontStyle.Regular, GraphicsUnit.Point)
        strc.color = Color.White

        ht.Item("timestamp") = strc

        strc.font = New Font("MS UI Gothic", 12.0F, FontStyle.Regular, GraphicsUnit.Point)
        strc.color = Color.White

        ht.Item("camera") = strc

        strc.font = New Font("MS UI Gothic", 12.0F, FontStyle.Regular, GraphicsUnit.Point)
        strc.color = Color.White

        ht.Item("place") = strc

    End Sub

    Public Function init_profile() As Hashtable

        Dim ht_comp As New Hashtable

        init_compose_string(ht_comp)

        Dim ht As New Hashtable

        ht.Item("device.name.str") = ""
        ht.Item("device.size.str") = ""

        ' The default save folder is ApplicationShortName inside the user's Pictures folder.
        ht.Item("image.path.str") = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), ApplicationShortName)
        ht.Item("image.format.str") = "JPG"
        ht.Item("image.header.str") = ""
        ht.Item("image.quality.int") = DF_JPEG_DEFAULT_QUALITY
        ht.Item("image.rotate.int") = 0
        ht.Item("image.updown.bool") = False
        ht.Item("image.leftright.bool") = False

        ht.Item("compose.camera_name.str") = ""
        ht.Item("compose.place_name.str") = ""

        ht.Item("compose.timestamp_disp.bool") = True
        ht.Item("compose.camera_disp.bool") = True
        ht.Item("compose.place_disp.bool") = True

        ' Fonts are stored as font2str strings, not as Font objects, built from the defaults set
        ' by init_compose_string.
        ht.Item("compose.timestamp_font.str") = Me.ComposeStringStruct2str(CType(ht_comp.Item("timestamp"), ComposeStringStruct))
        ht.Item("compose.camera_font.str") = Me.ComposeStringStruct2str(CType(ht_comp.Item("camera"), ComposeStringStruct))
        ht.Item("compose.place_font.str") = Me.ComposeStringStruct2str(CType(ht_comp.Item("place"), ComposeStringStruct))

        ht.Item("compose.timestamp_pos.int") = string_position(True, False, True, False, False, False)
        ht.Item("compose.camera_pos.int") = string_position(True, False, False, True, False, False)
        ht.Item("compose.place_pos.int") = string_position(True, False, False, False, True, False)

        ht.Item("compose.timestamp_border.bool") = True
        ht.Item("compose.camera_border.bool") = True
        ht.Item("compose.place_border.bool") = True

        ' These entries hold the integer from ToArgb, here opaque black.
        ht.Item("compose.timestamp_border_color.str") = Color.Black.ToArgb()
        ht.Item("compose.camera_border_color.str") = Color.Black.ToArgb()
        ht.Item("compose.place_border_color.str") = Color.Black.ToArgb()

        ht.Item("compose.timestamp_border_width.int") = 1
        ht.Item("compose.camera_border_width.int") = 1
        ht.Item("compose.place_border_width.int") = 1

        ht.Item("start.power.bool") = False
        ht.Item("start.monitor.bool") = False
        ht.Item("start.capture.bool") = False
        ht.Item("start.interval.bool") = False

        ht.Item("capture.close.int") = 5
        ht.Item("capture.interval.int") = 1000
        ht.Item("capture.dirhour.bool") = True
        ht.Item("capture.dirmin.bool") = False
        ht.Item("capture.dirsec.bool") = False

        ' A new profile starts with "_init_flag" set, the same marker SettingChanged sets after an
        ' edit.
        ht.Item("_init_flag") = True

        Return ht
    End Function

    Public Function conv_border_width(ByVal width As Integer) As Integer
        Dim retval As Integer

        ' Clamps the width to the range 1 to 100: 0 gives 1, 150 gives 100, and 7 stays 7.
        If width < 1 Then
            width = 1
        Else
        End If

        If width > 100 Then
            width = 100
        Else
        End If

        retval = width

        Return retval
    End Function

End Class
