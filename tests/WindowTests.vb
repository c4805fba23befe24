''' <summary>
''' Clicking Label28 opens a modal box titled with ApplicationName, which is answered with OK.
''' </summary>
Public Class WindowTests
    Inherits ProgramTest

    <Fact()>
    Public Sub VersionLabelShowsVersionBox()
        Dim top As FrmTop = StartTop()
        Dim seen As Func(Of String) = WhenModalOpens(Answer(DialogResult.OK))
        ClickOn(top.Label28)
        Assert.Equal(ApplicationName, seen())
    End Sub
End Class
