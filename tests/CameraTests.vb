''' <summary>
''' Drives the main window's camera controls from start to finish. Each test writes profile 0
''' through the base class, starts the window, and powers the camera by checking CheckBox10. It then
''' checks the shared CameraRunning global, the LED labels, the monitor window's filter graph and
''' the pictures written under pics. The profile has to be on disk before StartTop so the window
''' starts with it. The camera has to be running before the device dialog is used or interval
''' capture is started. Each WhenModalOpens watch is armed before the action that opens its window.
''' </summary>
Public Class CameraTests
    Inherits ProgramTest

    <Fact()>
    Public Sub PowerOnLightsLedAndPowerOffReleasesGraph()
        ' Profile 0 names the first camera at 640x480, saves under pics and sets capture.close.int
        ' to 0.
        WriteCameraProfile()
        Dim top As FrmTop = StartTop()
        top.Button10.PerformClick()
        ' The stand-in's graph runs at once, so Run answers S_OK: no error box.
        Dim seen As Func(Of String) = WhenModalOpens(Answer(DialogResult.OK))
        ' Checking powers the camera. The asserts below read the shared CameraRunning flag, the
        ' LED colour, whether Button12 is enabled and the monitor's graph.
        top.CheckBox10.Checked = True
        Assert.Null(seen())
        Assert.True(CameraRunning)
        Assert.Equal(Color.LawnGreen, top.Label18.BackColor)
        Assert.True(top.Button12.Enabled)
        Assert.NotNull(FrmMonitor.Form.mGrp)

        ' Unchecking reverses each of those effects, including setting the monitor's mGrp back to
        ' Nothing.
        top.CheckBox10.Checked = False
        Assert.False(CameraRunning)
        Assert.Equal(Color.LightGray, top.Label18.BackColor)
        Assert.False(top.Button12.Enabled)
        Assert.Null(FrmMonitor.Form.mGrp)
    End Sub

    ''' <summary>
    ''' Each case breaks the profile with a resolution the device does not list, a device name the
    ''' device dialog does not offer, or an empty name.
    ''' </summary>
    <Theory()>
    <InlineData("Stand-in Camera", "800x600")>
    <InlineData("Stand-in Camera#3", "640x480")>
    <InlineData("", "640x480")>
    Public Sub CameraWithoutThatDeviceOrResolutionStaysOff(ByVal camera As String, ByVal resolution As String)
        WriteCameraProfile("device.name.str", camera, "device.size.str", resolution)
        Dim top As FrmTop = StartTop()
        top.CheckBox10.Checked = True
        ' The window refuses the start by clearing the checkbox again itself.
        Assert.False(top.CheckBox10.Checked)
        Assert.False(CameraRunning)
        Assert.Equal(Color.LightGray, top.Label18.BackColor)
    End Sub

    <Fact()>
    Public Sub ChosenCameraRestartsRunningCameraAndCancelKeepsChoice()
        ' BMP is chosen as the format for the snapshot, which is later read back as a Bitmap to
        ' check its size.
        WriteCameraProfile("image.format.str", "BMP")
        Dim top As FrmTop = StartTop()
        top.Button10.PerformClick()
        top.CheckBox10.Checked = True
        Dim cameras As New List(Of String)
        Dim resolutions As New List(Of String)
        ' This runs on the dialog while Btn_Device is blocked. It records both lists, picks the
        ' second camera and 1280x720, then confirms with OK.
        WhenModalOpens(Sub(f)
                           Dim dialog As Dlg_CaptureDevice = CType(f, Dlg_CaptureDevice)
                           cameras.AddRange(dialog.ComboBox1.Items.Cast(Of String))
                           dialog.ComboBox1.SelectedItem = "Stand-in Camera#2"
                           resolutions.AddRange(dialog.ComboBox2.Items.Cast(Of String))
                           dialog.ComboBox2.SelectedItem = "1280x720"
                           dialog.OK_Button.PerformClick()
                       End Sub)
        ' Button4 shows the settings panel, as in the profile tests, before the device button is
        ' clicked.
        top.Button4.PerformClick()
        top.Btn_Device.PerformClick()
        ' The camera list was read before the selection changed. The resolution list was read
        ' after the second camera was picked, so it holds that camera's sizes.
        Assert.Equal({"Stand-in Camera", "Stand-in Camera#2"}, cameras)
        Assert.Equal({"640x480", "1280x720"}, resolutions)
        Assert.Equal("Stand-in Camera#2", top.TextBox5.Text)
        Assert.Equal("1280x720", top.TextBox7.Text)
        ' The monitor's title joins the two values as name(size).
        Assert.Equal("Stand-in Camera#2(1280x720)", FrmMonitor.Form.Text)
        ' The camera that was running before the change is running again afterwards, on the new
        ' device.
        Assert.True(top.CheckBox10.Checked)
        Assert.True(CameraRunning)

        ' Single() fails unless exactly one file exists, and a size of 1280x720 proves the new
        ' resolution took effect.
        top.Button12.PerformClick()
        Using saved As New Bitmap(PicturesIn(Path.Combine(Folder, "pics")).Single())
            Assert.Equal(New Size(1280, 720), saved.Size)
        End Using

        ' Cancel leaves both text boxes on the previous choice.
        WhenModalOpens(Sub(f) CType(f, Dlg_CaptureDevice).Cancel_Button.PerformClick())
        top.Btn_Device.PerformClick()
        Assert.Equal("Stand-in Camera#2", top.TextBox5.Text)
        Assert.Equal("1280x720", top.TextBox7.Text)
    End Sub

    <Fact()>
    Public Sub IntervalCaptureSavesIntoHourFoldersAndCounts()
        ' A 200 ms interval lets three saves finish well within PumpUntil's 5 s limit.
        WriteCameraProfile("capture.interval.int", 200, "image.format.str", "PNG", "image.rotate.int", 1)
        Dim top As FrmTop = StartTop()
        top.Button10.PerformClick()
        top.CheckBox10.Checked = True
        ' CheckBox12 starts interval capture, which needs the camera already running.
        top.CheckBox12.Checked = True
        ' Button2 on the monitor shows the statistics window against the monitor's right edge and
        ' switches its own caption.
        FrmMonitor.Form.Button2.PerformClick()
        Dim stat As FrmStatistics = top.frmStat
        Assert.True(stat.is_visible())
        Assert.Equal(FrmMonitor.Form.Right, stat.Left)
        Assert.Equal("統計情報非表示", FrmMonitor.Form.Button2.Text)

        Dim leds As New HashSet(Of Color)
        ' Label19 is sampled on every pump, so each LED colour shown while three saves complete is
        ' collected.
        Assert.True(PumpUntil(Function()
                                  leds.Add(top.Label19.BackColor)
                                  Return stat.complete_sum >= 3
                              End Function))
        Assert.Contains(Color.LightGreen, leds)
        Assert.Contains(Color.LightYellow, leds)
        ' Saved pictures land under pics, then a day folder in yyyyMMdd form, then an hour folder
        ' in HH form.
        Dim hourFolder As String = Path.Combine(Folder, "pics", Now.ToString("yyyyMMdd"), Now.ToString("HH"))
        Assert.True(PicturesIn(hourFolder).Length >= 3)
        ' The 90° turn of the profile stands in every saved picture.
        For Each picture As String In PicturesIn(hourFolder)
            Using shot As Image = Image.FromFile(picture)
                Assert.True(shot.Height > shot.Width, picture)
            End Using
        Next

        ' An empty save path makes each save fail. drop_sum counts the failures and the LED turns
        ' red.
        top.TextBox1.Text = ""
        Assert.True(PumpUntil(Function() stat.drop_sum >= 2))
        Assert.Equal(Color.Red, top.Label19.BackColor)

        ' Without dated folders, a save into a missing folder fails and counts as a drop too.
        top.CheckBox1.Checked = False
        top.CheckBox2.Checked = False
        top.TextBox1.Text = Path.Combine(Folder, "missing")
        ' The counts are taken here so the checks are relative: at least two more drops and no new
        ' completions.
        Dim saved As Integer = stat.complete_sum
        Dim dropped As Integer = stat.drop_sum
        Assert.True(PumpUntil(Function() stat.drop_sum >= dropped + 2))
        Assert.Equal(saved, stat.complete_sum)
        Assert.Equal(Color.Red, top.Label19.BackColor)

        ' A second click hides the statistics window and restores the caption.
        FrmMonitor.Form.Button2.PerformClick()
        Assert.False(stat.is_visible())
        Assert.Equal("統計情報表示", FrmMonitor.Form.Button2.Text)
    End Sub
End Class
