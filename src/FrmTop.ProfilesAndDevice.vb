' Moves profile settings between the form's controls and per-number hashtables cached in
' InitValue, writes a profile to an ini file named from ApplicationName and the number under
' ApplicationPath, and deletes that file. The left-panel handlers switch, save, delete and add
' profiles: a cached table that carries "_init_flag" enables the Save button when loaded and
' prompts before it is left, and "_file_flag" marks a profile that has been written to its file.
' connect_device builds a DirectShow graph for a named video input device, applies the requested
' resolution and runs it. The remaining handlers pick border colours, open a border test form and
' show version information.
Option Strict On
Option Explicit On

Imports System.IO


Partial Public Class FrmTop
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so the Handles clauses below can attach to them; the
    ''' profile key each one maps to is fixed by load_profile and save_profile2InitValue, which must
    ''' stay in step with each other.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Button14, Button15 and Button16 share one Click handler that edits the border colour held in
    ''' Label22, Label23 and Label24 respectively.
    ''' </summary>
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Label22 to Label24 hold the timestamp, camera and place border colours as decimal ARGB
    ''' integer text rather than displaying a colour.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown3 to NumericUpDown5 hold the timestamp, camera and place border widths.
    ''' </summary>
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' CheckBox24 carries "image.updown.bool" and CheckBox23 carries "image.leftright.bool".
    ''' </summary>
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox

#Region "設定ファイルアクセス"
    ''' <summary>
    ''' Copies profile number no from InitValue into the controls. It returns False before changing
    ''' any control when InitValue has no entry for no, which ComboBox2_SelectedIndexChanged relies
    ''' on to pick its fallback.
    ''' </summary>
    Public Function load_profile(ByVal no As Integer) As Boolean
        ' ComposeString is created empty here so the three font assignments below can add their
        ' entries; save_profile2InitValue fills it through init_compose_string instead.
        If ComposeString Is Nothing Then
            ComposeString = New Hashtable
        End If

        If InitValue.ContainsKey(no) = False Then
            Return False
        End If

        Dim vl_p As Hashtable = CType(InitValue.Item(no), Hashtable)

        TextBox5.Text = CStr(vl_p.Item("device.name.str"))
        TextBox7.Text = CStr(vl_p.Item("device.size.str"))
        TextBox1.Text = CStr(vl_p.Item("image.path.str"))
        ComboBox1.SelectedItem = CStr(vl_p.Item("image.format.str"))
        TextBox4.Text = CStr(vl_p.Item("image.header.str"))
        ' The quality number goes both to the track bar and, as text, to Label10.
        TrackBar1.Value = CInt(vl_p.Item("image.quality.int"))
        Label10.Text = CStr(vl_p.Item("image.quality.int"))
        ' Rotation is applied through set_rotate_value rather than to a single control, and
        ' save_profile2InitValue reads it back with get_rotate_value.
        Call set_rotate_value(CInt(vl_p.Item("image.rotate.int")))
        CheckBox24.Checked = CBool(vl_p.Item("image.updown.bool"))
        CheckBox23.Checked = CBool(vl_p.Item("image.leftright.bool"))

        TextBox2.Text = CStr(vl_p.Item("compose.camera_name.str"))
        TextBox3.Text = CStr(vl_p.Item("compose.place_name.str"))
        CheckBox4.Checked = CBool(vl_p.Item("compose.timestamp_disp.bool"))
        CheckBox5.Checked = CBool(vl_p.Item("compose.camera_disp.bool"))
        CheckBox6.Checked = CBool(vl_p.Item("compose.place_disp.bool"))
        ' Fonts are stored in the profile as strings and turned into ComposeStringStruct values
        ' kept in ComposeString under "timestamp", "camera" and "place"; saving converts them back
        ' with ComposeStringStruct2str.
        ComposeString.Item("timestamp") = str2ComposeStringStruct(CStr(vl_p.Item("compose.timestamp_font.str")))
        ComposeString.Item("camera") = str2ComposeStringStruct(CStr(vl_p.Item("compose.camera_font.str")))
        ComposeString.Item("place") = str2ComposeStringStruct(CStr(vl_p.Item("compose.place_font.str")))

        ' Each overlay position is one integer shown across five radio buttons.
        ' save_profile2InitValue passes the same buttons in the same order to string_position, so
        ' reordering them here without changing it there would move the overlay.
        Call set_radio_position(CInt(vl_p.Item("compose.timestamp_pos.int")), _
                                RadioButton5, _
                                RadioButton6, _
                                RadioButton7, _
                                RadioButton8, _
                                RadioButton13)

        Call set_radio_position(CInt(vl_p.Item("compose.camera_pos.int")), _
                                RadioButton1, _
                                RadioButton2, _
                                RadioButton3, _
                                RadioButton4, _
                                RadioButton14)

        Call set_radio_position(CInt(vl_p.Item("compose.place_pos.int")), _
                                RadioButton9, _
                                RadioButton10, _
                                RadioButton11, _
                                RadioButton12, _
                                RadioButton15)

        CheckBox16.Checked = CBool(vl_p.Item("compose.timestamp_border.bool"))
        CheckBox21.Checked = CBool(vl_p.Item("compose.camera_border.bool"))
        CheckBox22.Checked = CBool(vl_p.Item("compose.place_border.bool"))
        ' The colour text is copied as stored; Button14_Click later parses it with
        ' Integer.TryParse and falls back to black if it is not a number.
        Label22.Text = CStr(vl_p.Item("compose.timestamp_border_color.str"))
        Label23.Text = CStr(vl_p.Item("compose.camera_border_color.str"))
        Label24.Text = CStr(vl_p.Item("compose.place_border_color.str"))
        ' The stored width passes through conv_border_width before it reaches the control, while
        ' saving writes the control's Value back unchanged.
        NumericUpDown3.Value = conv_border_width(CInt(vl_p.Item("compose.timestamp_border_width.int")))
        NumericUpDown4.Value = conv_border_width(CInt(vl_p.Item("compose.camera_border_width.int")))
        NumericUpDown5.Value = conv_border_width(CInt(vl_p.Item("compose.place_border_width.int")))

        CheckBox9.Checked = CBool(vl_p.Item("start.power.bool"))
        CheckBox7.Checked = CBool(vl_p.Item("start.monitor.bool"))
        CheckBox8.Checked = CBool(vl_p.Item("start.capture.bool"))
        CheckBox14.Checked = CBool(vl_p.Item("start.interval.bool"))

        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the number lies outside the
        ' control's Minimum to Maximum range, so an out-of-range stored value stops loading at
        ' this point.
        NumericUpDown2.Value = CInt(vl_p.Item("capture.close.int"))
        NumericUpDown1.Value = CInt(vl_p.Item("capture.interval.int"))

        CheckBox1.Checked = CBool(vl_p.Item("capture.dirhour.bool"))
        CheckBox2.Checked = CBool(vl_p.Item("capture.dirmin.bool"))
        CheckBox3.Checked = CBool(vl_p.Item("capture.dirsec.bool"))
        ' True is reached only after all the assignments above have run.
        Return True
    End Function

    ''' <summary>
    ''' Copies the controls into the cached profile no. An existing table is reused, so keys not
    ''' written here, such as "_file_flag" or "_init_flag", keep their values; only a newly created
    ''' table is given "_init_flag".
    ''' </summary>
    Public Sub save_profile2InitValue(ByVal no As Integer)
        If ComposeString Is Nothing Then
            init_compose_string(ComposeString)
        End If

        Dim vl_p As Hashtable = CType(InitValue.Item(no), Hashtable)
        If vl_p Is Nothing Then
            vl_p = New Hashtable
            vl_p.Item("_init_flag") = True
        End If
        vl_p.Item("device.name.str") = TextBox5.Text
        vl_p.Item("device.size.str") = TextBox7.Text

        vl_p.Item("image.path.str") = TextBox1.Text
        ' SelectedItem is stored as the item object itself; load_profile reads it back with CStr.
        vl_p.Item("image.format.str") = ComboBox1.SelectedItem
        vl_p.Item("image.header.str") = TextBox4.Text
        ' Integer values from TrackBar1 and the Decimal values from the NumericUpDown controls
        ' below are stored as they are, and load_profile converts each back with CInt.
        vl_p.Item("image.quality.int") = TrackBar1.Value
        vl_p.Item("image.rotate.int") = get_rotate_value()
        vl_p.Item("image.updown.bool") = CheckBox24.Checked
        vl_p.Item("image.leftright.bool") = CheckBox23.Checked

        vl_p.Item("compose.camera_name.str") = TextBox2.Text
        vl_p.Item("compose.place_name.str") = TextBox3.Text
        vl_p.Item("compose.timestamp_disp.bool") = CheckBox4.Checked
        vl_p.Item("compose.camera_disp.bool") = CheckBox5.Checked
        vl_p.Item("compose.place_disp.bool") = CheckBox6.Checked
        vl_p.Item("compose.timestamp_font.str") = ComposeStringStruct2str(CType(ComposeString.Item("timestamp"), ComposeStringStruct))
        vl_p.Item("compose.camera_font.str") = ComposeStringStruct2str(CType(ComposeString.Item("camera"), ComposeStringStruct))
        vl_p.Item("compose.place_font.str") = ComposeStringStruct2str(CType(ComposeString.Item("place"), ComposeStringStruct))

        ' Same five buttons, same order as the set_radio_position call in load_profile.
        vl_p.Item("compose.timestamp_pos.int") = string_position(True, _
                                                                 RadioButton5.Checked, _
                                                                 RadioButton6.Checked, _
                                                                 RadioButton7.Checked, _
                                                                 RadioButton8.Checked, _
                                                                 RadioButton13.Checked)

        vl_p.Item("compose.camera_pos.int") = string_position(True, _
                                                              RadioButton1.Checked, _
                                                              RadioButton2.Checked, _
                                                              RadioButton3.Checked, _
                                                              RadioButton4.Checked, _
                                                              RadioButton14.Checked)

        vl_p.Item("compose.place_pos.int") = string_position(True, _
                                                             RadioButton9.Checked, _
                                                             RadioButton10.Checked, _
                                                             RadioButton11.Checked, _
                                                             RadioButton12.Checked, _
                                                             RadioButton15.Checked)

        vl_p.Item("compose.timestamp_border.bool") = CheckBox16.Checked
        vl_p.Item("compose.camera_border.bool") = CheckBox21.Checked
        vl_p.Item("compose.place_border.bool") = CheckBox22.Checked
        vl_p.Item("compose.timestamp_border_color.str") = Label22.Text
        vl_p.Item("compose.camera_border_color.str") = Label23.Text
        vl_p.Item("compose.place_border_color.str") = Label24.Text
        ' NumericUpDown.Value is a Decimal, so the cache holds a Decimal under an ".int" key until
        ' load_profile converts it with CInt.
        vl_p.Item("compose.timestamp_border_width.int") = NumericUpDown3.Value
        vl_p.Item("compose.camera_border_width.int") = NumericUpDown4.Value
        vl_p.Item("compose.place_border_width.int") = NumericUpDown5.Value


        vl_p.Item("start.power.bool") = CheckBox9.Checked
        vl_p.Item("start.monitor.bool") = CheckBox7.Checked
        vl_p.Item("start.capture.bool") = CheckBox8.Checked
        vl_p.Item("start.interval.bool") = CheckBox14.Checked
        vl_p.Item("capture.close.int") = NumericUpDown2.Value
        vl_p.Item("capture.interval.int") = NumericUpDown1.Value
        vl_p.Item("capture.dirhour.bool") = CheckBox1.Checked
        vl_p.Item("capture.dirmin.bool") = CheckBox2.Checked
        vl_p.Item("capture.dirsec.bool") = CheckBox3.Checked

        ' For an existing table this stores back the same object; for a new one it adds the entry
        ' for no.
        InitValue.Item(no) = vl_p
    End Sub

    ''' <summary>
    ''' Refreshes the cache from the controls, then writes the whole table for no to its ini file.
    ''' On success the table is marked "_file_flag" and loses "_init_flag"; on failure the cache
    ''' keeps the control values and its flags as they were.
    ''' </summary>
    Public Function save_profile(ByVal no As Integer) As Boolean
        '各項目をハッシュテーブルへ保存
        Call save_profile2InitValue(no)

        'ファイル出力
        Dim vl_pf As String
        Dim vl_p As Hashtable = CType(InitValue.Item(no), Hashtable)
        ' For example, ApplicationName "App" and no 3 give "App_3.ini" inside ApplicationPath;
        ' delete_profile builds the same path.
        vl_pf = System.IO.Path.Combine(ApplicationPath, _
                                       String.Format( _
                                                "{0:S}_{1:D}.ini", _
                                                ApplicationName, _
                                                no))

        ' The flag changes happen only after write_ini_file reports success, so a failed write
        ' leaves the Save button logic seeing the profile as unsaved.
        If lib_common.write_ini_file(vl_pf, vl_p) = True Then
            vl_p.Item("_file_flag") = True
            If vl_p.ContainsKey("_init_flag") = True Then
                vl_p.Remove("_init_flag")
            End If
            InitValue.Item(no) = vl_p
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes the ini file of profile no, built the same way as in save_profile. It returns False
    ''' when the file does not exist, so a profile that exists only in the cache cannot be deleted
    ''' through this method.
    ''' </summary>
    Public Function delete_profile(ByVal no As Integer) As Boolean
        Dim vl_pf As String
        vl_pf = System.IO.Path.Combine(ApplicationPath, _
                                       String.Format( _
                                                "{0:S}_{1:D}.ini", _
                                                ApplicationName, _
                                                no))

        If IO.File.Exists(vl_pf) = False Then
            Return False
        Else
            ' File.Delete throws rather than returning when access is denied or the file is in
            ' use, which gives False. Existence is checked again so that a file still present
            ' gives False.
            Try
                File.Delete(vl_pf)
            Catch ex As Exception
                Return False
            End Try
            If IO.File.Exists(vl_pf) = False Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
#End Region

#Region "左パネル"
    ''' <summary>
    ''' Switches the form to the profile chosen in ComboBox2, first settling unsaved changes of the
    ''' profile being left, then loading the new one with a fallback, and finally setting the Save
    ''' button from the loaded profile's flags.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As _
                   System.Object, ByVal e As System.EventArgs) _
                    Handles ComboBox2.SelectedIndexChanged
        ' flag_profile_combo is set to False around programmatic selection changes, such as the
        ' revert below, so that those changes do not re-enter this handler.
        If flag_profile_combo = False Then
            Exit Sub
        End If

        ' ApplicationCurrentProfile still names the profile being left until it is reassigned
        ' after loading.
        Dim vl_no As Integer = CInt(ComboBox2.SelectedItem)
        Dim vl_p As Hashtable = CType(InitValue.Item(ApplicationCurrentProfile), Hashtable)
        If vl_p Is Nothing = False Then
            If vl_no <> ApplicationCurrentProfile Then
                ' A prompt appears only when leaving a profile whose cache carries "_init_flag".
                ' Yes writes it to its file; No copies the controls into the cache and keeps the
                ' flag; Cancel drops the flag without copying, so the cached values stay as they
                ' were before editing.
                If vl_p.ContainsKey("_init_flag") = True Then
                    Dim vl_mes As String = ""
                    vl_mes = "プロファイル番号[" & CStr(ApplicationCurrentProfile) & _
                             "]の設定が変更されています。設定をファイルに保存しますか？"
                    vl_mes = vl_mes & vbCrLf & "(1)保存する場合は「はい(Y)」"
                    vl_mes = vl_mes & vbCrLf & "(2)保存せずキャッシュに反映する時は「いいえ(N)」"
                    vl_mes = vl_mes & vbCrLf & "(3)キャッシュの情報に戻したい場合は「キャンセル」"
                    vl_mes = vl_mes & vbCrLf & "のどれかをクリックしてください。" & _
                             "なお、いったん(2)でキャッシュに反映した後に"
                    vl_mes = vl_mes & vbCrLf & "プロファイル番号を変更して(3)を選択した場合は" & _
                             "「保存」ボタンが無効になります。ご容赦ください。"
                    Select Case MessageBox.Show(vl_mes, _
                                                ApplicationName, _
                                                MessageBoxButtons.YesNoCancel)
                        Case Windows.Forms.DialogResult.Yes
                            ' When the write fails, the selection is put back to the old profile
                            ' with the guard flag off, and the handler exits with the old
                            ' profile's controls still showing.
                            If save_profile(ApplicationCurrentProfile) = False Then
                                flag_profile_combo = False
                                ComboBox2.SelectedItem = ApplicationCurrentProfile
                                MessageBox.Show("設定を保存できませんでした", ApplicationName)
                                flag_profile_combo = True
                                Exit Sub
                            End If
                        Case Windows.Forms.DialogResult.No
                            Call save_profile2InitValue(ApplicationCurrentProfile)
                        Case Else
                            vl_p.Remove("_init_flag")
                            InitValue.Item(ApplicationCurrentProfile) = vl_p
                    End Select
                End If
            End If
        End If

        ' flag_change_panel stays False while load_profile fills the controls and becomes True
        ' again only after the new profile is in place.
        flag_change_panel = False
        ' Fallback: a missing profile 0 is created from init_profile, loaded and written to its
        ' file; any other missing number loads profile 0 instead and reports the number that
        ' failed.
        If load_profile(vl_no) = False Then
            If vl_no = 0 Then
                InitValue.Item(vl_no) = init_profile()
                load_profile(vl_no)
                save_profile(vl_no)
            Else
                Dim vl_no_org As Integer = vl_no
                vl_no = 0
                load_profile(vl_no)
                MessageBox.Show("指定されたプロファイル(" & CStr(vl_no_org) & ")を読み込めなかったのでデフォルトプロファイルを読み込みました", ApplicationName)
            End If
        End If
        ApplicationCurrentProfile = vl_no
        flag_change_panel = True
        ' The Save button follows "_init_flag" on the profile just loaded, e.g. a profile freshly
        ' added by Button1 carries whatever init_profile put in it.
        vl_p = CType(InitValue.Item(vl_no), Hashtable)
        If vl_p.ContainsKey("_init_flag") = True Then
            enable_save()
        Else
            disable_save()
        End If

        ' Unchecking and rechecking CheckBox12 raises its CheckedChanged event twice and leaves it
        ' checked, so anything driven by that event runs again with the newly loaded settings.
        If CheckBox12.Checked = True Then
            CheckBox12.Checked = False
            CheckBox12.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the current profile to its file. On success it applies the same flag changes
    ''' save_profile has already made and disables the Save button; on failure an error box is shown
    ''' and nothing else changes.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '現在のプロファイルNoに設定されているデータをファイル保存
        If save_profile(ApplicationCurrentProfile) = False Then
            MessageBox.Show("プロファイル番号(" & CStr(ApplicationCurrentProfile) & ")の設定情報を書き込めませんでした", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            Dim vl_p As Hashtable = CType(InitValue.Item(ApplicationCurrentProfile), Hashtable)
            vl_p.Item("_file_flag") = True
            vl_p.Remove("_init_flag")
            InitValue.Item(ApplicationCurrentProfile) = vl_p
            disable_save()
        End If
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Profile 0 is refused here because ComboBox2_SelectedIndexChanged falls back to it
        ' whenever another profile cannot be loaded.
        If ApplicationCurrentProfile <= 0 Then
            Dim vl_mes As String
            vl_mes = "プロファイル番号0は削除できません"
            MessageBox.Show(vl_mes, ApplicationName)
            Exit Sub
        End If

        Dim vl_mes2 As String
        vl_mes2 = "プロファイル番号(" & CStr(ApplicationCurrentProfile) & ")の設定情報を削除してもよろしいですか？" & vbCrLf & _
                  "本操作はやり直しできませんのでご注意ください"
        If MessageBox.Show(vl_mes2, _
                           ApplicationName, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        Dim vl_p As Hashtable = CType(InitValue.Item(ApplicationCurrentProfile), Hashtable)

        ' The file is deleted only for a profile marked "_file_flag"; a profile that was never
        ' written is just dropped from the cache. If the file delete fails, the cache entry and
        ' the combo item both stay.
        If vl_p.ContainsKey("_file_flag") = True Then
            If delete_profile(ApplicationCurrentProfile) = False Then
                Dim vl_mes As String
                vl_mes = "プロファイルファイルを削除できません(存在しないか、削除する権限がありません)"
                MessageBox.Show(vl_mes, ApplicationName)
                Exit Sub
            End If
        End If
        ' Removing the selected item leaves nothing selected; choosing the item above it raises
        ' SelectedIndexChanged, which loads that profile. For example, removing index 2 of items
        ' 0, 1, 2 selects profile 1; removing index 0 leaves no selection.
        InitValue.Remove(ApplicationCurrentProfile)
        Dim vl_removed_index As Integer = ComboBox2.SelectedIndex
        ComboBox2.Items.RemoveAt(vl_removed_index)
        If vl_removed_index > 0 Then
            ComboBox2.SelectedIndex = vl_removed_index - 1
        End If
    End Sub

    ''' <summary>
    ''' Adds a profile numbered one above the largest number in ComboBox2, e.g. items 0, 1 and 4
    ''' give 5. An empty list gives -1 and nothing is added. Selecting the new item runs
    ''' ComboBox2_SelectedIndexChanged, which may first prompt about the profile being left.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button1.Click

        Dim vl_i As Integer
        Dim vl_max_no As Integer = -1
        For vl_i = 0 To ComboBox2.Items.Count - 1
            Dim vl_item_no As Integer = CInt(ComboBox2.Items.Item(vl_i))
            If vl_item_no > vl_max_no Then
                vl_max_no = vl_item_no
            End If
        Next

        If vl_max_no < 0 Then
            Exit Sub
        End If

        Dim vl_new_no As Integer = vl_max_no + 1
        Dim vl_new_profile As Hashtable = init_profile()
        InitValue.Item(vl_new_no) = vl_new_profile
        ' Items.Add returns the index where the item was placed, so the selection stays correct
        ' even if the combo box sorts its items.
        Dim vl_new_index As Integer = ComboBox2.Items.Add(vl_new_no)
        If vl_new_index >= 0 Then
            ComboBox2.SelectedIndex = vl_new_index
        End If
    End Sub
#End Region

#Region "カメラ(1)パネル"
    ''' <summary>
    ''' The message shows the name and version on one line, then a blank line, then
    ''' ApplicationCopyright.
    ''' </summary>
    Private Sub disp_version()
        Dim vl_mes As String = ""
        vl_mes = ApplicationName & " Version" & ApplicationVersion
        vl_mes = vl_mes & vbCrLf
        vl_mes = vl_mes & vbCrLf & ApplicationCopyright
        MessageBox.Show(vl_mes, ApplicationName)
    End Sub

    ''' <summary>
    ''' skip is ByRef and is set to 0 before any parsing, so a caller's earlier value never survives
    ''' a call.
    ''' </summary>
    Public Function check_camera_name(ByVal camera_name As String, ByRef skip As Integer) As String
        Dim vl_base_name As String = camera_name
        skip = 0
        Dim vl_parts() As String
        vl_parts = Split(camera_name, "#")
        If vl_parts.Length = 2 Then
            vl_base_name = vl_parts(0)
            ' CInt throws on a suffix that is not a number. "Cam#3" gives "Cam" with skip 2, and
            ' both "#1" and "#2" give 1. A name with no '#' or with two or more '#' is returned
            ' whole with skip 0.
            skip = CInt(vl_parts(1))
            If skip >= 2 Then
                skip = skip - 1
            End If
        End If
        Return vl_base_name
    End Function

    ''' <summary>
    ''' Opens the named camera in a new DirectShow graph at the requested "WxH" resolution and runs
    ''' it, returning True only when Run succeeds. Failures before the run set mes and release the
    ''' device and graph; a failed Run shows a message box and calls ReleaseGraph instead. On
    ''' success, nothing is released here.
    ''' </summary>
    Public Function connect_device(ByVal camera_name As String, _
                                   ByVal resolution As String, _
                                    ByRef mes As String) As Boolean
        Dim vl_graph As DirectShowDefine.IGraphBuilder = Nothing
        Dim vl_pin As DirectShowDefine.IPin = Nothing
        Dim vl_dev As DirectShowDefine.IBaseFilter = Nothing

        ' When CreateNewGraph gives Nothing, the method returns False without setting mes.
        vl_graph = DirectShowUtility.CreateNewGraph()
        'デバイスを接続する
        'ちょっと細工が必要。
        'デバイス名の最後に"#XX"をつけることで重複名を付与可能にしている
        'ここでパース
        If vl_graph Is Nothing = False Then

            Dim skip As Integer = 0
            ' Any failure here, including a bad "#" suffix, is caught, so vl_dev stays Nothing and
            ' the method returns False with the reason in mes.
            Try
                Dim vl_base_name As String = check_camera_name(camera_name, skip)
                vl_dev = DirectShowUtility.AddFilter(vl_graph, DirectShowDefine.GUIDString.FilterCategory.CLSID_VideoInputDeviceCategory, vl_base_name, skip, "")
                If vl_dev Is Nothing Then
                    Throw New Exception("選択したデバイスは使用できません。")
                End If
            Catch ex As Exception
                mes = ex.Message
            End Try

            ' When no device was added, only the graph exists, so only the graph is released in
            ' the Else branch below before returning False.
            If vl_dev Is Nothing = False Then
                'ピンを取得します。
                vl_pin = DirectShowUtility.FindPin(vl_dev, "キャプチャ")
                If vl_pin Is Nothing Then
                    mes = "出力ピンが見つかりません"
                    ' Each early return before CreateGraph releases both the device filter and the
                    ' graph it was added to.
                    DirectShowUtility.ReleaseInstance(vl_dev)
                    DirectShowUtility.ReleaseInstance(vl_graph)
                    Return False
                End If

                Dim vl_mt As DirectShowDefine.AMMediaType = Nothing
                Dim vl_format_index As Integer = -1
                Dim vl_position As Integer = 0

                Try
                    ' vl_format_index is the position of the first format whose "WxH" text equals
                    ' resolution exactly, e.g. "640x480". If none matches, it stays -1 and the
                    ' check after the Try returns False.
                    For Each vl_format As DirectShowUtility.FORMATINFORMATION In DirectShowUtility.EnumFormat(vl_pin)
                        Dim vl_size_text As String = String.Format("{0}x{1}", vl_format.Size.Width, vl_format.Size.Height)
                        If vl_size_text = resolution Then
                            vl_format_index = vl_position
                            Exit For
                        End If
                        vl_position = vl_position + 1
                    Next
                    vl_mt = DirectShowUtility.GetFormat(vl_pin, vl_format_index)
                    DirectShowUtility.SetFormat(vl_pin, vl_mt)
                Catch ex As Exception
                    ' A failure while enumerating or applying a format only shows this box; if a
                    ' matching index was found before the failure, the method carries on to
                    ' CreateGraph.
                    MsgBox("フォーマットの列挙中に問題が発生しました。" & vbCrLf & "理由：" & ex.Message)
                Finally
                    ' The media type obtained from GetFormat is freed in Finally, whether
                    ' SetFormat succeeded or threw.
                    If vl_mt Is Nothing = False Then
                        DirectShowUtility.DeleteMediaType(vl_mt)
                    End If
                End Try

                If vl_format_index < 0 Then
                    mes = "フォーマットを取得できませんでした"
                    DirectShowUtility.ReleaseInstance(vl_dev)
                    DirectShowUtility.ReleaseInstance(vl_graph)
                    Return False
                End If

                'グラフを作成します。
                CreateGraph(vl_graph, vl_pin)

                If vl_graph Is Nothing Then
                    GoTo exit_ng
                End If

                'グラフを実行します。
                Dim vl_result As Integer
                ' Casting the graph's COM object to IMediaControl obtains that interface from the
                ' same object, so Run starts the graph built above.
                Dim vl_ctrl As DirectShowDefine.IMediaControl = CType(vl_graph, DirectShowDefine.IMediaControl)

                vl_result = vl_ctrl.Run()

                vl_ctrl = Nothing

                ' Run gives S_OK (0) when the graph runs at once and S_FALSE (1) while it is still
                ' starting; only a failed HRESULT (below 0) releases the graph and returns False.
                If vl_result < 0 Then
                    MessageBox.Show("カメラのONに失敗しました", ApplicationName)
                    ReleaseGraph()
                    Return False
                End If
            Else
                DirectShowUtility.ReleaseInstance(vl_graph)
                Return False
            End If
        Else
            Return False
        End If
        Return True

exit_ng:
        Return False
    End Function

#End Region

#Region "カメラ(3)パネル"
    ''' <summary>
    ''' Each click creates and shows a new, modeless FormBorderTest window.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim fr As New FormBorderTest()
        fr.Show()
    End Sub

    ''' <summary>
    ''' Shared handler for the three border colour buttons: the button's Name picks its label, and
    ''' the label's ARGB text seeds the dialog. Text that does not parse starts the dialog at black;
    ''' Cancel leaves the label unchanged.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click, Button15.Click, Button16.Click
        Dim vl_button As Button = CType(sender, Button)
        Dim vl_color As Color = System.Drawing.Color.Black
        Dim vl_label As Label = Nothing

        Select Case vl_button.Name
            Case "Button14"
                vl_label = Label22
            Case "Button15"
                vl_label = Label23
            Case "Button16"
                vl_label = Label24
        End Select

        If vl_label Is Nothing = False Then
            Dim vl_argb As Integer
            ' For example, "-16777216" parses to the ARGB value of opaque black.
            If Integer.TryParse(vl_label.Text, vl_argb) = True Then
                vl_color = System.Drawing.Color.FromArgb(vl_argb)
            End If
        End If
        ColorDialog1.Color = vl_color
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            vl_color = ColorDialog1.Color
            ' The colour is stored back as decimal ARGB text, e.g. pure red becomes "-65536". It
            ' stays only in the label until save_profile2InitValue copies Label22 to Label24 into
            ' the profile.
            vl_label.Text = CStr(vl_color.ToArgb())
            enable_save()
        End If
    End Sub
#End Region

#Region "カメラ(5)パネル"
    ''' <summary>
    ''' Clicking Label28 shows the version box from disp_version.
    ''' </summary>
    Private Sub Label28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label28.Click
        Call disp_version()
    End Sub

#End Region

End Class
