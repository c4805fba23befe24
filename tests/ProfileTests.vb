''' <summary>Profiles: the INI files of lib_common, saving and loading by FrmTop, add, delete, switch and the exit's profile number.</summary>
Public Class ProfileTests
    Inherits ProgramTest

    Private Function IniPath(ByVal no As Integer) As String
        ' Profile files are WebCameraSnap_ plus the profile number plus .ini in the test folder;
        ' for example, 1 gives WebCameraSnap_1.ini.
        Return Path.Combine(Folder, "WebCameraSnap_" & no & ".ini")
    End Function

    ''' <summary>Closes the window and starts a new one in the same folder with the globals as at a start.</summary>
    Private Function Restart(ByVal top As FrmTop) As FrmTop
        top.Dispose()
        ' These globals outlive the disposed window, so they are reset as in the base constructor.
        ' ApplicationPath and CameraRunning are left as they are, so the new window reads the same
        ' folder.
        InitValue = New Hashtable
        ApplicationCurrentProfile = 0
        ApplicationStartEventEnabled = True
        ComposeString = Nothing
        flag_profile_combo = False
        flag_change_panel = True
        Return StartTop()
    End Function

    ''' <summary>Sets or clears (flag +i or -i) the immutable attribute, which keeps even root from deleting a file.</summary>
    Private Shared Sub Chattr(ByVal flag As String, ByVal file As String)
        ' UseShellExecute False runs chattr directly. A non-zero exit code fails the test, for
        ' example where the file system or the user's rights refuse the attribute.
        Using p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("chattr", flag & " """ & file & """") With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>Shows the settings panel and its detailed part (add and delete buttons) on the first tab.</summary>
    Private Shared Sub ShowDetailedSettings(ByVal top As FrmTop)
        top.Button4.PerformClick()
        top.Button13.PerformClick()
    End Sub

    <Fact()>
    Public Sub IniFileKeepsIntStrAndBool()
        Dim fname As String = Path.Combine(Folder, "test.ini")
        ' Keys have the form section.name.type. The suffix picks int, str or bool, the first part
        ' becomes the INI section and the middle part the key, so flags.on.bool is written as on=1
        ' under [flags].
        Dim ht As New Hashtable From {{"count.value.int", 42}, {"names.camera.str", "玄関カメラ"},
                                      {"flags.on.bool", True}, {"flags.off.bool", False}}
        Assert.True(write_ini_file(fname, ht))
        Dim text As String = File.ReadAllText(fname)
        Assert.Contains("[flags]", text)
        ' Booleans are stored as 1 and 0. Each pattern allows a CR before the line end, so either
        ' line ending passes.
        Assert.Matches("(?m)^on=1\r?$", text)
        Assert.Matches("(?m)^off=0\r?$", text)
        Assert.Matches("(?m)^value=42\r?$", text)

        Assert.Equal(42, read_ini_int(fname, "count.value.int"))
        Assert.Equal("玄関カメラ", read_ini_str(fname, "names.camera.str"))
        Dim back As New Hashtable
        Dim keys() As String = {"count.value.int", "names.camera.str", "flags.on.bool", "flags.off.bool"}
        Assert.True(read_ini_file(fname, keys, back))
        Assert.Equal(42, back("count.value.int"))
        Assert.Equal("玄関カメラ", back("names.camera.str"))
        Assert.Equal(True, back("flags.on.bool"))
        Assert.Equal(False, back("flags.off.bool"))

        Dim missing As String = Path.Combine(Folder, "missing.ini")
        ' A missing file reads as 0 for an int and as the empty string for a str, and
        ' read_ini_file returns False.
        Assert.Equal(0, read_ini_int(missing, "count.value.int"))
        Assert.Equal("", read_ini_str(missing, "names.camera.str"))
        Assert.False(read_ini_file(missing, keys, back))
    End Sub

    <Fact()>
    Public Sub FirstStartWritesDefaultProfile0()
        ' With no INI file in the folder, the window writes profile 0 from its defaults: interval
        ' 1000, JPG and quality 75.
        Dim top As FrmTop = StartTop()
        Assert.True(File.Exists(IniPath(0)))
        Assert.Equal(1000, read_ini_int(IniPath(0), "capture.interval.int"))
        Assert.Equal("JPG", read_ini_str(IniPath(0), "image.format.str"))
        Assert.Equal(75, read_ini_int(IniPath(0), "image.quality.int"))
        Assert.Equal(0, top.ComboBox2.SelectedIndex)
        Assert.Equal(0, CInt(top.ComboBox2.SelectedItem))
        Assert.Equal("JPG", CStr(top.ComboBox1.SelectedItem))
        ' Button6, the save button, is disabled because nothing has changed since the load.
        Assert.False(top.Button6.Enabled)
    End Sub

    <Fact()>
    Public Sub SavedProfileLoadsIntoNewWindow()
        Dim top As FrmTop = StartTop()
        top.Button4.PerformClick()
        top.TextBox2.Text = "玄関カメラ"
        top.TextBox3.Text = "一階ホール"
        ' RadioButton18 is the third rotation choice, which is stored as image.rotate.int 2.
        top.RadioButton18.Checked = True
        top.CheckBox23.Checked = True
        top.ComboBox1.SelectedItem = "PNG"
        top.TrackBar1.Value = 40
        top.NumericUpDown1.Value = 2500
        Assert.True(top.Button6.Enabled)
        top.Button6.PerformClick()
        Assert.False(top.Button6.Enabled)
        Assert.Equal(2, read_ini_int(IniPath(0), "image.rotate.int"))

        ' Restart replaces the window, so every value checked below comes back from the INI file.
        top = Restart(top)
        Assert.Equal("玄関カメラ", top.TextBox2.Text)
        Assert.Equal("一階ホール", top.TextBox3.Text)
        Assert.True(top.RadioButton18.Checked)
        Assert.Equal(2, top.get_rotate_value())
        Assert.True(top.CheckBox23.Checked)
        Assert.False(top.CheckBox24.Checked)
        Assert.Equal("PNG", CStr(top.ComboBox1.SelectedItem))
        Assert.Equal(40, top.TrackBar1.Value)
        ' Label10 shows the trackbar value as text after loading.
        Assert.Equal("40", top.Label10.Text)
        Assert.Equal(2500D, top.NumericUpDown1.Value)
    End Sub

    <Fact()>
    Public Sub AddSaveAndDeleteProfiles()
        Dim top As FrmTop = StartTop()
        ShowDetailedSettings(top)
        ' Button1 adds profile 1 and selects it. Button6 is enabled because the new profile is
        ' unsaved, and its file is checked only after the save.
        top.Button1.PerformClick()
        Assert.Equal(2, top.ComboBox2.Items.Count)
        Assert.Equal(1, CInt(top.ComboBox2.SelectedItem))
        Assert.Equal(1, ApplicationCurrentProfile)
        Assert.True(top.Button6.Enabled)
        top.Button6.PerformClick()
        Assert.True(File.Exists(IniPath(1)))

        ' Answering No to the delete question keeps both the file and the combo entry.
        Dim seen As Func(Of String) = WhenModalOpens(Answer(DialogResult.No))
        top.Button5.PerformClick()
        Assert.Equal(ApplicationName, seen())
        Assert.True(File.Exists(IniPath(1)))
        Assert.Equal(2, top.ComboBox2.Items.Count)

        ' A file that can't be deleted keeps its profile, and the user is told.
        Dim refusal As Func(Of String) = Nothing
        ' The immutable attribute makes the delete fail, and Finally clears it even when an
        ' assertion throws, so Dispose can remove the folder.
        Chattr("+i", IniPath(1))
        Try
            ' The second watch is armed inside the first handler, while the Yes dialog is still
            ' open. Its snapshot of open forms therefore already holds that dialog, so only the
            ' error box that follows can match.
            seen = WhenModalOpens(Sub(f)
                                      refusal = WhenModalOpens(Answer(DialogResult.OK))
                                      f.DialogResult = DialogResult.Yes
                                  End Sub)
            top.Button5.PerformClick()
            Assert.Equal(ApplicationName, seen())
            Assert.Equal(ApplicationName, refusal())
        Finally
            Chattr("-i", IniPath(1))
        End Try
        Assert.True(File.Exists(IniPath(1)))
        Assert.Equal(2, top.ComboBox2.Items.Count)

        ' Yes deletes profile 1's file, removes its entry and falls back to profile 0.
        seen = WhenModalOpens(Answer(DialogResult.Yes))
        top.Button5.PerformClick()
        Assert.Equal(ApplicationName, seen())
        Assert.False(File.Exists(IniPath(1)))
        Assert.Equal(1, top.ComboBox2.Items.Count)
        Assert.Equal(0, CInt(top.ComboBox2.SelectedItem))
        Assert.Equal(0, ApplicationCurrentProfile)

        ' A profile read from its file at start has that file deleted too.
        WriteProfile(1)
        top = Restart(top)
        ShowDetailedSettings(top)
        top.ComboBox2.SelectedItem = 1
        Assert.Equal(1, ApplicationCurrentProfile)
        seen = WhenModalOpens(Answer(DialogResult.Yes))
        top.Button5.PerformClick()
        Assert.Equal(ApplicationName, seen())
        Assert.False(File.Exists(IniPath(1)))
        ' After another restart only profile 0 is listed, which shows the file really is gone.
        top = Restart(top)
        ShowDetailedSettings(top)
        Assert.Equal(1, top.ComboBox2.Items.Count)

        ' Deleting when only profile 0 remains is confirmed, yet profile 0's file and entry stay.
        seen = WhenModalOpens(Answer(DialogResult.Yes))
        top.Button5.PerformClick()
        Assert.Equal(ApplicationName, seen())
        Assert.True(File.Exists(IniPath(0)))
        Assert.Equal(1, top.ComboBox2.Items.Count)
    End Sub

    ''' <summary>
    ''' Yes writes the edit into profile 1's file before switching. No leaves the file unchanged,
    ''' yet the edit shows again on return, so it is still held in memory. Cancel drops the edit.
    ''' With every reply the switch to profile 0 still happens.
    ''' </summary>
    <Theory()>
    <InlineData(DialogResult.Yes, "changed", "changed")>
    <InlineData(DialogResult.No, "", "changed")>
    <InlineData(DialogResult.Cancel, "", "")>
    Public Sub SwitchingAsksToSaveChanges(ByVal reply As DialogResult, ByVal inFile As String, ByVal shownAgain As String)
        Dim top As FrmTop = StartTop()
        ShowDetailedSettings(top)
        top.Button1.PerformClick()
        ' Saving first gives profile 1 a file whose place name is empty, which is the baseline for
        ' the file check.
        top.Button6.PerformClick()
        top.TextBox3.Text = "changed"

        Dim seen As Func(Of String) = WhenModalOpens(Answer(reply))
        top.ComboBox2.SelectedIndex = 0
        Assert.Equal(ApplicationName, seen())
        Assert.Equal(0, ApplicationCurrentProfile)
        Assert.Equal("", top.TextBox3.Text)
        ' compose.place_name.str is the key stored for TextBox3.
        Assert.Equal(inFile, read_ini_str(IniPath(1), "compose.place_name.str"))

        top.ComboBox2.SelectedIndex = 1
        Assert.Equal(1, ApplicationCurrentProfile)
        Assert.Equal(shownAgain, top.TextBox3.Text)
    End Sub

    <Theory()>
    <InlineData(False, True)>
    <InlineData(True, False)>
    Public Sub ClosingRemembersProfileUnlessGivenOnCommandLine(ByVal fromCommandLine As Boolean, ByVal written As Boolean)
        ' Both profile files must exist so that profile 1 can be selected after the start.
        WriteProfile(0)
        WriteProfile(1)
        Dim top As FrmTop = StartTop()
        top.ComboBox2.SelectedItem = 1
        Assert.Equal(1, ApplicationCurrentProfile)
        ' When CheckBox15 is checked the profile counts as given on the command line, so closing
        ' writes no WebCameraSnap.ini. Otherwise closing stores profile.no.int 1 in that file.
        top.CheckBox15.Checked = fromCommandLine
        top.Close()
        Assert.True(top.IsDisposed)
        Dim fname As String = Path.Combine(Folder, "WebCameraSnap.ini")
        Assert.Equal(written, File.Exists(fname))
        If written Then Assert.Equal(1, read_ini_int(fname, "profile.no.int"))
    End Sub

    <Fact()>
    Public Sub ClosingDuringIntervalCaptureAsks()
        WriteCameraProfile()
        Dim top As FrmTop = StartTop()
        top.CheckBox10.Checked = True
        top.CheckBox12.Checked = True
        Assert.True(top.CheckBox12.Checked)

        ' While interval capture runs, closing asks first. No cancels the close and leaves the
        ' window shown; Yes lets it dispose.
        Dim seen As Func(Of String) = WhenModalOpens(Answer(DialogResult.No))
        top.Close()
        Assert.Equal(ApplicationName, seen())
        Assert.False(top.IsDisposed)
        Assert.True(top.Visible)

        seen = WhenModalOpens(Answer(DialogResult.Yes))
        top.Close()
        Assert.Equal(ApplicationName, seen())
        Assert.True(top.IsDisposed)
    End Sub
End Class
