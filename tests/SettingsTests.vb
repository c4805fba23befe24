''' <summary>The settings panel, the image and text settings and the border test window of FrmTop.</summary>
Public Class SettingsTests
    Inherits ProgramTest

    ''' <summary>Starts the main window with its settings panel shown on the given tab.</summary>
    Private Function StartOnTab(ByVal tab As Func(Of FrmTop, TabPage)) As FrmTop
        ' Button4 toggles the settings panel, which starts hidden, so one click shows it. The
        ' caller's selector picks the tab, and the short pump lets the form handle the switch
        ' before any controls are read.
        Dim top As FrmTop = StartTop()
        top.Button4.PerformClick()
        top.TabControl1.SelectedTab = tab(top)
        Pump(50)
        Return top
    End Function

    ''' <summary>Runs change on a common dialog while it is open, then presses its OK or Cancel button.</summary>
    Private Shared Function InDialog(ByVal change As Action, ByVal button As String) As Action(Of Form)
        ' The handler is meant for WhenModalOpens. change runs while the dialog is open, so it can
        ' read the dialog's starting value and set a new one. The search covers only the form's
        ' direct child controls, and the button text must match exactly.
        Return Sub(f)
                   change()
                   For Each c As Control In f.Controls
                       If TypeOf c Is Button AndAlso c.Text = button Then
                           CType(c, Button).PerformClick()
                           Exit Sub
                       End If
                   Next
                   ' No matching button was found. Setting DialogResult on a modal form closes it,
                   ' so the test goes on instead of stalling on an open dialog.
                   f.DialogResult = DialogResult.Abort
               End Sub
    End Function

    <Fact()>
    Public Sub SettingsPanelShowsAndHides()
        Dim top As FrmTop = StartTop()
        ' Mono holds the client area (not the whole window) to MinimumSize, which Load takes from the
        ' window's outer size, so shrinking would stop a title bar short of the start height.
        top.MinimumSize = Size.Empty
        ' Showing the panel grows the client area by exactly the panel's height, and hiding it
        ' gives back the start height.
        Dim height As Integer = top.ClientSize.Height
        Assert.False(top.Panel_config.Visible)
        top.Button4.PerformClick()
        Assert.True(top.Panel_config.Visible)
        Assert.Equal(height + top.Panel_config.Height, top.ClientSize.Height)
        ' The caption alternates between two texts on each click, tracking whether the panel is
        ' visible.
        Assert.Equal("設定非表示", top.Button4.Text)
        top.Button4.PerformClick()
        Assert.False(top.Panel_config.Visible)
        Assert.Equal(height, top.ClientSize.Height)
        Assert.Equal("設定表示", top.Button4.Text)
    End Sub

    <Fact()>
    Public Sub DetailedSettingsShowProfileControls()
        ' The form starts in simple mode. The first Button13 click shows the five profile controls
        ' and enables ComboBox2, and the second click hides and disables them again.
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage1)
        Dim detailed() As Control = {top.Button1, top.Button5, top.CheckBox15, top.TextBox6, top.TextBox8}
        For Each expected As Boolean In {True, False}
            top.Button13.PerformClick()
            Assert.Equal(If(expected, "簡易設定", "詳細設定"), top.Button13.Text)
            For Each c As Control In detailed
                Assert.Equal(expected, c.Visible)
            Next
            Assert.Equal(expected, top.ComboBox2.Enabled)
        Next
    End Sub

    <Fact()>
    Public Sub QualityLabelsStepTrackBarWithinBounds()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage2)
        ' The quality starts at 75. Label8 steps it up by one and Label7 steps it down by one,
        ' Label10 mirrors the value, and any change enables Button6, which saves the profile.
        Assert.Equal(75, top.TrackBar1.Value)
        ClickOn(top.Label8)
        Assert.Equal(76, top.TrackBar1.Value)
        Assert.Equal("76", top.Label10.Text)
        Assert.True(top.Button6.Enabled)
        ClickOn(top.Label7)
        ClickOn(top.Label7)
        Assert.Equal(74, top.TrackBar1.Value)
        Assert.Equal("74", top.Label10.Text)

        ' Steps stop at the ends. At 100 a step up stays at 100, and from 1 two steps down give 0
        ' and then stay at 0.
        top.TrackBar1.Value = 100
        ClickOn(top.Label8)
        Assert.Equal(100, top.TrackBar1.Value)
        top.TrackBar1.Value = 1
        ClickOn(top.Label7)
        ClickOn(top.Label7)
        Assert.Equal(0, top.TrackBar1.Value)
        Assert.Equal("0", top.Label10.Text)
    End Sub

    <Fact()>
    Public Sub OnlyJpgEnablesQuality()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage2)
        ' Because PNG follows JPG, the loop sees the controls enabled and then disabled again.
        For Each format As String In {"BMP", "JPG", "PNG"}
            top.ComboBox1.SelectedItem = format
            Dim expected As Boolean = format = "JPG"
            Assert.Equal(expected, top.TrackBar1.Enabled)
            Assert.Equal(expected, top.Label7.Enabled)
            Assert.Equal(expected, top.Label8.Enabled)
            Assert.Equal(expected, top.Label10.Enabled)
        Next
    End Sub

    <Fact()>
    Public Sub RotationButtonsGiveQuarterTurns()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage5)
        Dim buttons() As RadioButton = {top.RadioButton16, top.RadioButton17, top.RadioButton18, top.RadioButton19}
        ' get_rotate_value gives the index, 0 to 3, of the checked button. Walking backwards makes
        ' every assignment move the check to a different button.
        For i As Integer = buttons.Length - 1 To 0 Step -1
            buttons(i).Checked = True
            Assert.Equal(i, top.get_rotate_value())
        Next
    End Sub

    <Fact()>
    Public Sub BorderColourButtonStoresChosenColour()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage4)
        ' Label22 holds the colour as ARGB integer text, and Button14 seeds the dialog from it, as
        ' start reading back Blue shows. Cancel changes neither the label nor Button6.
        top.Label22.Text = CStr(Color.Blue.ToArgb())
        Dim start As Color = Color.Empty
        Dim seen As Func(Of String) = WhenModalOpens(InDialog(Sub()
                                                                  start = top.ColorDialog1.Color
                                                                  top.ColorDialog1.Color = Color.Red
                                                              End Sub, "Cancel"))
        top.Button14.PerformClick()
        Assert.NotNull(seen())
        Assert.Equal(Color.Blue.ToArgb(), start.ToArgb())
        Assert.Equal(CStr(Color.Blue.ToArgb()), top.Label22.Text)
        Assert.False(top.Button6.Enabled)

        seen = WhenModalOpens(InDialog(Sub() top.ColorDialog1.Color = Color.Red, "OK"))
        top.Button14.PerformClick()
        Assert.NotNull(seen())
        Assert.Equal(CStr(Color.Red.ToArgb()), top.Label22.Text)
        Assert.True(top.Button6.Enabled)
        top.TabControl1.SelectedTab = top.TabPage1
        top.Button6.PerformClick()
        ' Saving writes Label22's text as it is into profile 0's file.
        Assert.Equal(CStr(Color.Red.ToArgb()), read_ini_str(Path.Combine(Folder, "WebCameraSnap_0.ini"), "compose.timestamp_border_color.str"))
    End Sub

    <Fact()>
    Public Sub FontButtonStoresChosenFont()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage3)
        ' The dialog opens on the current timestamp font. Cancel keeps the very same Font object,
        ' checked by reference.
        Dim before As Font = CType(ComposeString("timestamp"), ComposeStringStruct).font
        Dim start As Font = Nothing
        Dim chosen As New Font("DejaVu Serif", 20.0F, FontStyle.Bold, GraphicsUnit.Point)
        Dim seen As Func(Of String) = WhenModalOpens(InDialog(Sub()
                                                                  start = top.FontDialog1.Font
                                                                  top.FontDialog1.Font = chosen
                                                              End Sub, "Cancel"))
        top.Button7.PerformClick()
        Assert.NotNull(seen())
        Assert.Equal(before.Name, start.Name)
        Assert.Equal(before.Size, start.Size)
        Assert.Same(before, CType(ComposeString("timestamp"), ComposeStringStruct).font)
        Assert.False(top.Button6.Enabled)

        seen = WhenModalOpens(InDialog(Sub() top.FontDialog1.Font = chosen, "OK"))
        top.Button7.PerformClick()
        Assert.NotNull(seen())
        Dim font As Font = CType(ComposeString("timestamp"), ComposeStringStruct).font
        Assert.Equal("DejaVu Serif", font.Name)
        Assert.Equal(20.0F, font.Size)
        Assert.True(font.Bold)
        Assert.True(top.Button6.Enabled)
        top.TabControl1.SelectedTab = top.TabPage1
        top.Button6.PerformClick()
        Dim saved As String = read_ini_str(Path.Combine(Folder, "WebCameraSnap_0.ini"), "compose.timestamp_font.str")
        ' Size 20 is saved in exponent form as 2.000000E+001, and bold is saved as 1. Anything
        ' after bold is not checked.
        Assert.StartsWith("name:DejaVu Serif,size:2.000000E+001,bold:1", saved)
    End Sub

    <Fact()>
    Public Sub BorderTestWindowDrawsFiveCaptions()
        Dim top As FrmTop = StartOnTab(Function(t) t.TabPage4)
        ' Button11 opens FormBorderTest. The pump lets it paint, because the picture box is read
        ' from the screen.
        top.Button11.PerformClick()
        Dim test As FormBorderTest = OpenForm(Of FormBorderTest)()
        Assert.NotNull(test)
        Pump(200)
        Dim before As Bitmap = Screenshot(test.PictureBox1)
        test.Button1.PerformClick()
        Dim after As Bitmap = Screenshot(test.PictureBox1)
        Dim changed As Integer = 0
        ' Every second pixel in each direction is compared. For example, a 200x100 box gives
        ' 100x50 = 5000 samples, and more than 100 of them must change.
        For y As Integer = 0 To before.Height - 1 Step 2
            For x As Integer = 0 To before.Width - 1 Step 2
                If before.GetPixel(x, y) <> after.GetPixel(x, y) Then changed += 1
            Next
        Next
        Assert.True(changed > 100, "pixels changed: " & changed)
    End Sub

    Private Shared Function Screenshot(ByVal c As Control) As Bitmap
        ' The copy comes from the screen at the control's position, so the control must be shown
        ' and uncovered. The caller owns the returned bitmap.
        Dim bmp As New Bitmap(c.Width, c.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(c.PointToScreen(Point.Empty), Point.Empty, c.Size)
        End Using
        Return bmp
    End Function
End Class
