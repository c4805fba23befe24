Public Class SnapTests
    Inherits ProgramTest

    <Fact()>
    Public Sub SnapSavesPictureAndPreview()
        WriteCameraProfile()
        Dim top As FrmTop = StartTop()
        top.CheckBox10.Checked = True
        Assert.True(CameraRunning)
        top.Button12.PerformClick()
        Dim files() As String = PicturesIn(Path.Combine(Folder, "pics"))
        Assert.Single(files)
        Assert.Matches("^\d{17}\.jpg$", Path.GetFileName(files(0)))
        Dim preview As Frm_Image = OpenForm(Of Frm_Image)()
        Assert.NotNull(preview)
    End Sub
End Class
