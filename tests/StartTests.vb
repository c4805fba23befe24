Imports System.Diagnostics

''' <summary>Starts the program itself, as a user does, in the test's folder.</summary>
Public Class StartTests
    Inherits ProgramTest

    ''' <summary>Runs the program with args until done() holds or the time runs out, then ends it.</summary>
    Private Function RunProgram(ByVal args As String, ByVal done As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        ' The assembly path is quoted so that spaces survive. Running in Folder puts every ini
        ' file in the test's folder.
        Dim info As New ProcessStartInfo("mono", """" & GetType(FrmTop).Assembly.Location & """ " & args)
        info.WorkingDirectory = Folder
        info.UseShellExecute = False
        Using program As Process = Process.Start(info)
            Dim until As Date = Now.AddSeconds(seconds)
            ' done() is checked again after the loop, so a condition met right at the deadline
            ' still counts.
            Do Until done() OrElse Now > until
                Threading.Thread.Sleep(200)
            Loop
            Dim result As Boolean = done()
            ' The program never ends by itself. Waiting for the exit after Kill means the next run
            ' starts clean.
            program.Kill()
            program.WaitForExit()
            Return result
        End Using
    End Function

    <Fact()>
    Public Sub FirstStartWritesProfileNumberAndDefaultProfile()
        Dim ini As String = Path.Combine(Folder, "WebCameraSnap.ini")
        Dim profile As String = Path.Combine(Folder, "WebCameraSnap_0.ini")
        ' A first start without arguments writes both files, with a default interval of 1000.
        Assert.True(RunProgram("", Function() File.Exists(ini) AndAlso File.Exists(profile), 30))
        Assert.Equal(0, read_ini_int(ini, "profile.no.int"))
        Assert.Equal(1000, read_ini_int(profile, "capture.interval.int"))
    End Sub

    <Fact()>
    Public Sub ProfileArgumentPicksProfileAndStartEventArgumentZeroSkipsEvents()
        WriteProfile(0, "device.name.str", "Stand-in Camera", "device.size.str", "640x480", "capture.close.int", 0,
                     "image.path.str", Path.Combine(Folder, "zero"), "start.capture.bool", True)
        WriteProfile(2, "device.name.str", "Stand-in Camera", "device.size.str", "640x480", "capture.close.int", 0,
                     "image.path.str", Path.Combine(Folder, "two"), "start.capture.bool", True)
        Assert.True(RunProgram("2", Function() PicturesIn(Path.Combine(Folder, "two")).Length > 0, 30))
        ' There is no profile 7, so profile 0 and its folder are used.
        Assert.True(RunProgram("7", Function() PicturesIn(Path.Combine(Folder, "zero")).Length > 0, 30))
        ' A second argument of 0 skips the start events, so no further picture may appear.
        Assert.False(RunProgram("2 0", Function() PicturesIn(Path.Combine(Folder, "two")).Length > 1, 8))
        ' When a profile number is passed, WebCameraSnap.ini is not written.
        Assert.False(File.Exists(Path.Combine(Folder, "WebCameraSnap.ini")))
    End Sub

    <Fact()>
    Public Sub StartEventsTurnOnCameraMonitorAndIntervalCapture()
        ' With all three start flags set, StartTop finds the camera on, the monitor shown and
        ' interval capture checked.
        WriteCameraProfile("start.power.bool", True, "start.monitor.bool", True, "start.interval.bool", True)
        Dim top As FrmTop = StartTop()
        Assert.True(CameraRunning)
        Assert.True(top.CheckBox11.Checked)
        Assert.True(FrmMonitor.Form.Visible)
        Assert.True(top.CheckBox12.Checked)
    End Sub
End Class
