''' <summary>
''' Writes a camera profile, then snaps from FrmTop's Button12 or from the monitor window's
''' Button12, and checks the file saved under the pics folder. The first test traces the saved
''' picture's name, its quarter turn by quadrant colour, the stamped camera name, and the Frm_Image
''' preview closing itself. The second shows the monitor's title and ticking clock, and that closing
''' the monitor unchecks FrmTop's CheckBox11.
''' </summary>
Public Class SnapTests
    Inherits ProgramTest

    Private Shared Sub AssertNear(ByVal expected As Color, ByVal actual As Color)
        ' Each channel must be within 39 of the expected value. For example, Blue (0,0,255)
        ' accepts (30,10,220) but rejects (0,0,200).
        Assert.True(Math.Abs(CInt(expected.R) - actual.R) < 40 AndAlso Math.Abs(CInt(expected.G) - actual.G) < 40 AndAlso Math.Abs(CInt(expected.B) - actual.B) < 40,
                    String.Format("expected {0}, got {1}", expected, actual))
    End Sub

    <Fact()>
    Public Sub SnapSavesRotatedStampedPictureAndPreviewClosesItself()
        ' Rotate 1 means one quarter turn, and capture.close 1 makes the preview close by itself.
        WriteCameraProfile("image.format.str", "PNG", "image.header.str", "cam_", "image.rotate.int", 1,
                           "compose.camera_name.str", "玄関", "capture.close.int", 1)
        Dim top As FrmTop = StartTop()
        top.CheckBox10.Checked = True
        top.Button12.PerformClick()

        Dim files() As String = PicturesIn(Path.Combine(Folder, "pics"))
        Assert.Single(files)
        Assert.Matches("^cam_\d{17}\.png$", Path.GetFileName(files(0)))
        Using saved As New Bitmap(files(0))
            ' 640x480 turned 90° clockwise: blue, red / white, green.
            Assert.Equal(New Size(480, 640), saved.Size)
            AssertNear(Color.Blue, saved.GetPixel(120, 160))
            AssertNear(Color.Red, saved.GetPixel(360, 160))
            AssertNear(Color.White, saved.GetPixel(120, 480))
            AssertNear(Color.Lime, saved.GetPixel(360, 480))
            ' The camera name is stamped at the top right with its border, over the red quadrant.
            Dim stamped As Boolean = False
            ' Pure red has green 0, so any green above 200 in this 100x21 strip comes from the
            ' stamp.
            For x As Integer = 380 To 479
                For y As Integer = 0 To 20
                    If saved.GetPixel(x, y).G > 200 Then stamped = True
                Next
            Next
            Assert.True(stamped)
        End Using

        Dim preview As Frm_Image = OpenForm(Of Frm_Image)()
        Assert.NotNull(preview)
        Assert.Equal(Path.GetFileNameWithoutExtension(files(0)), preview.Text)
        Assert.Equal(New Size(480, 640), preview.PictureBox1.Image.Size)
        ' The preview has to close itself within three seconds.
        Assert.True(PumpUntil(Function() OpenForm(Of Frm_Image)() Is Nothing, 3000))

        ' With the save folder left empty the snap still takes its picture and shows it.
        Dim workingFolder As String = Directory.GetCurrentDirectory()
        ' Anything written relative to the working folder lands in the test's folder, and Finally
        ' restores the working folder even if an assert fails.
        Directory.SetCurrentDirectory(Folder)
        Try
            top.TextBox1.Text = ""
            top.Button12.PerformClick()
            Assert.NotNull(OpenForm(Of Frm_Image)())
        Finally
            Directory.SetCurrentDirectory(workingFolder)
        End Try
    End Sub

    <Fact()>
    Public Sub MonitorShowsClockAndItsSnapButtonSaves()
        WriteCameraProfile()
        Dim top As FrmTop = StartTop()
        top.CheckBox10.Checked = True
        top.Button10.PerformClick()
        Dim monitor As FrmMonitor = FrmMonitor.Form
        Assert.True(monitor.Visible)
        Assert.Equal("Stand-in Camera(640x480)", monitor.Text)
        ' The clock is running once Label35 no longer shows its first text.
        Assert.True(PumpUntil(Function() monitor.Label35.Text <> "2008/05/05 15:15:15", 2000))

        monitor.Button12.PerformClick()
        Assert.Single(PicturesIn(Path.Combine(Folder, "pics")))

        ' Button1 hides the monitor and keeps CheckBox11 in step with it.
        monitor.Button1.PerformClick()
        Assert.False(monitor.Visible)
        Assert.False(top.CheckBox11.Checked)
    End Sub
End Class
