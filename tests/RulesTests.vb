Imports System.Drawing.Imaging

''' <summary>The rules behind each picture: turning and flipping, text positions, saving pictures, fonts as text and stamping text.</summary>
Public Class RulesTests
    Inherits ProgramTest

    ''' <summary>
    ''' Four distinct colours mark the corners so CornerOf can tell where each one moved.
    ''' </summary>
    Private Shared ReadOnly Corners As New Dictionary(Of String, Color) From {
        {"TL", Color.Red}, {"TR", Color.Lime}, {"BL", Color.Blue}, {"BR", Color.Yellow}}

    ''' <summary>
    ''' Checks the four corner pixels of bmp for colour c, taking x from the key's second letter and
    ''' y from its first. A colour found at no corner gives "none".
    ''' </summary>
    Private Shared Function CornerOf(ByVal bmp As Bitmap, ByVal c As Color) As String
        For Each corner As KeyValuePair(Of String, Color) In Corners
            Dim x As Integer = If(corner.Key(1) = "L"c, 0, bmp.Width - 1)
            Dim y As Integer = If(corner.Key(0) = "T"c, 0, bmp.Height - 1)
            If bmp.GetPixel(x, y).ToArgb() = c.ToArgb() Then Return corner.Key
        Next
        Return "none"
    End Function

    ''' <summary>
    ''' A 4x2 picture turned clockwise by 90 * rotate, then mirrored top to bottom (ud) and left to
    ''' right (lr): where its top-left and top-right corners end up.
    ''' </summary>
    <Theory()>
    <InlineData(0, False, False, "TL", "TR")>
    <InlineData(0, True, False, "BL", "BR")>
    <InlineData(0, False, True, "TR", "TL")>
    <InlineData(0, True, True, "BR", "BL")>
    <InlineData(1, False, False, "TR", "BR")>
    <InlineData(1, True, False, "BR", "TR")>
    <InlineData(1, False, True, "TL", "BL")>
    <InlineData(1, True, True, "BL", "TL")>
    <InlineData(2, False, False, "BR", "BL")>
    <InlineData(2, True, False, "TR", "TL")>
    <InlineData(2, False, True, "BL", "BR")>
    <InlineData(2, True, True, "TL", "TR")>
    <InlineData(3, False, False, "BL", "TL")>
    <InlineData(3, True, False, "TL", "BL")>
    <InlineData(3, False, True, "BR", "TR")>
    <InlineData(3, True, True, "TR", "BR")>
    Public Sub TransImageTurnsClockwiseThenFlips(ByVal rotate As Integer, ByVal ud As Boolean, ByVal lr As Boolean, ByVal topLeftTo As String, ByVal topRightTo As String)
        Using top As New FrmTop
            ' The four radio buttons map to rotate 0 to 3 in order. CheckBox24 mirrors top to
            ' bottom and CheckBox23 left to right.
            Dim buttons() As RadioButton = {top.RadioButton16, top.RadioButton17, top.RadioButton18, top.RadioButton19}
            buttons(rotate).Checked = True
            top.CheckBox24.Checked = ud
            top.CheckBox23.Checked = lr
            ' A 4x2 picture makes a quarter turn show in the size, and each corner pixel has its
            ' own colour.
            Dim bmp As New Bitmap(4, 2)
            bmp.SetPixel(0, 0, Corners("TL"))
            bmp.SetPixel(3, 0, Corners("TR"))
            bmp.SetPixel(0, 1, Corners("BL"))
            bmp.SetPixel(3, 1, Corners("BR"))
            ' trans_image changes bmp in place, and odd rotate values make it 2x4. For example,
            ' rotate 1 with no flips turns it clockwise, so top-left moves to top-right and
            ' top-right moves to bottom-right; adding ud then swaps top and bottom, giving BR and
            ' TR.
            top.trans_image(bmp)
            Assert.Equal(If(rotate Mod 2 = 0, New Size(4, 2), New Size(2, 4)), bmp.Size)
            Assert.Equal(topLeftTo, CornerOf(bmp, Corners("TL")))
            Assert.Equal(topRightTo, CornerOf(bmp, Corners("TR")))
        End Using
    End Sub

    <Fact()>
    Public Sub StringPositionFirstCheckedWins()
        Using top As New FrmTop
            ' The first argument acts as a master switch: False gives 0 whatever follows.
            ' Otherwise the result is the position, counted from 1, of the first True among the
            ' other five, or 0 if none is True. For example, True then False, False, True, True,
            ' False gives 3.
            Assert.Equal(0, top.string_position(False, True, False, False, False, False))
            Assert.Equal(0, top.string_position(True, False, False, False, False, False))
            Assert.Equal(1, top.string_position(True, True, True, True, True, True))
            Assert.Equal(2, top.string_position(True, False, True, True, False, False))
            Assert.Equal(3, top.string_position(True, False, False, True, True, False))
            Assert.Equal(4, top.string_position(True, False, False, False, True, True))
            Assert.Equal(5, top.string_position(True, False, False, False, False, True))
        End Using
    End Sub

    ''' <summary>
    ''' Format matching ignores case, so jpg works. GIF falls back to PNG for both the extension and
    ''' the encoder.
    ''' </summary>
    <Theory()>
    <InlineData("BMP", ".bmp", "Bmp")>
    <InlineData("jpg", ".jpg", "Jpeg")>
    <InlineData("PNG", ".png", "Png")>
    <InlineData("GIF", ".png", "Png")>
    Public Sub SaveImageWritesChosenFormat(ByVal format As String, ByVal extension As String, ByVal rawFormat As String)
        Using top As New FrmTop, bmp As New Bitmap(16, 8)
            ' With dated folders off, the file is written straight into Folder as the base name
            ' plus the format's extension, and the quality is passed as a string.
            Assert.True(top.save_image(bmp, Folder, Nothing, False, "pic", format, "50"))
            Dim files() As String = Directory.GetFiles(Folder)
            Assert.Equal(New String() {Path.Combine(Folder, "pic" & extension)}, files)
            Using saved As Image = Image.FromFile(files(0))
                ' The expected format is looked up by property name, such as Png, and compared by
                ' Guid with the decoded file's RawFormat.
                Dim expected As ImageFormat = CType(GetType(ImageFormat).GetProperty(rawFormat).GetValue(Nothing), ImageFormat)
                Assert.Equal(expected.Guid, saved.RawFormat.Guid)
            End Using
        End Using
    End Sub

    <Fact()>
    Public Sub LowerJpegQualityGivesSmallerFile()
        Using top As New FrmTop, bmp As New Bitmap(64, 64)
            ' Seeded random noise compresses poorly, so the quality setting makes a clear size
            ' difference, and the fixed seed gives the same picture on every run.
            Dim random As New Random(1)
            For y As Integer = 0 To 63
                For x As Integer = 0 To 63
                    bmp.SetPixel(x, y, Color.FromArgb(random.Next(256), random.Next(256), random.Next(256)))
                Next
            Next
            Assert.True(top.save_image(bmp, Folder, Nothing, False, "low", "JPG", "10"))
            Assert.True(top.save_image(bmp, Folder, Nothing, False, "high", "JPG", "90"))
            Dim low As Long = New FileInfo(Path.Combine(Folder, "low.jpg")).Length
            Dim high As Long = New FileInfo(Path.Combine(Folder, "high.jpg")).Length
            Assert.True(low < high, low & " < " & high)
        End Using
    End Sub

    <Fact()>
    Public Sub SaveImageUsesDatedFoldersAndCountsFailures()
        ' The fixed moment gives a day folder in yyyyMMdd form and, below it, either an HHmmss
        ' folder or an HH folder.
        Dim day As New Date(2024, 3, 5, 13, 7, 9)
        Dim pics As String = Path.Combine(Folder, "pics")
        Using top As New FrmTop, bmp As New Bitmap(8, 8)
            ' With the last two flags True the subfolder holds hours, minutes and seconds; with
            ' both False it holds only the hour, as the second pair of calls shows.
            Assert.True(top.create_date_directory(pics, day, True, True, True))
            Assert.True(Directory.Exists(Path.Combine(pics, "20240305", "130709")))
            Assert.True(top.save_image(bmp, pics, day, True, "pic", "PNG", "", True, True, True))
            Assert.True(File.Exists(Path.Combine(pics, "20240305", "130709", "pic.png")))

            Assert.True(top.create_date_directory(pics, day, True, False, False))
            Assert.True(top.save_image(bmp, pics, day, True, "pic", "PNG", "", True, False, False))
            Assert.True(File.Exists(Path.Combine(pics, "20240305", "13", "pic.png")))

            ' DropFrameCounter is a shared global, so it is read first and the check looks for an
            ' increase of one. A save into a missing folder returns False and counts as one drop.
            Dim drops As Integer = DropFrameCounter
            Assert.False(top.save_image(bmp, Path.Combine(Folder, "missing"), Nothing, False, "pic", "PNG"))
            Assert.Equal(drops + 1, DropFrameCounter)
        End Using
    End Sub

    <Fact()>
    Public Sub FontTextKeepsFontAndColour()
        Using top As New FrmTop
            ' The styles combine several flags and the first colour has alpha 200, so the text
            ' form has to carry the style bits and the alpha as well as the name and size.
            Dim fonts() As Font = {New Font("DejaVu Serif", 14.5F, FontStyle.Bold Or FontStyle.Strikeout, GraphicsUnit.Point),
                                   New Font("DejaVu Sans", 9.0F, FontStyle.Italic Or FontStyle.Underline, GraphicsUnit.Point)}
            Dim colours() As Color = {Color.FromArgb(200, 10, 20, 30), Color.White}
            For i As Integer = 0 To 1
                Dim font As Font = Nothing
                Dim colour As Color
                ' font2str and str2font must round-trip, and the colour is compared as ARGB, alpha
                ' included.
                top.str2font(top.font2str(fonts(i), colours(i)), font, colour)
                Assert.Equal(fonts(i).Name, font.Name)
                Assert.Equal(fonts(i).Size, font.Size)
                Assert.Equal(fonts(i).Style, font.Style)
                Assert.Equal(colours(i).ToArgb(), colour.ToArgb())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Backdrop colour: any pixel that differs from it counts as drawn text or border.
    ''' </summary>
    Private Shared ReadOnly Plain As Color = Color.FromArgb(40, 40, 40)

    Private Shared Function PlainBitmap() As Bitmap
        Dim bmp As New Bitmap(300, 150)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Plain)
        End Using
        Return bmp
    End Function

    ''' <summary>The smallest rectangle holding every pixel that differs from the plain colour.</summary>
    Private Shared Function Changed(ByVal bmp As Bitmap) As Rectangle
        ' The box starts inverted so the first differing pixel sets all four edges. Right and
        ' bottom are exclusive through x + 1 and y + 1, and right staying 0 means nothing
        ' differed, so Empty is returned.
        Dim left As Integer = bmp.Width, top As Integer = bmp.Height, right As Integer = 0, bottom As Integer = 0
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                If bmp.GetPixel(x, y).ToArgb() <> Plain.ToArgb() Then
                    left = Math.Min(left, x) : top = Math.Min(top, y)
                    right = Math.Max(right, x + 1) : bottom = Math.Max(bottom, y + 1)
                End If
            Next
        Next
        If right = 0 Then Return Rectangle.Empty
        Return Rectangle.FromLTRB(left, top, right, bottom)
    End Function

    ''' <summary>
    ''' Each label gets its own colour so the tests can tell which label was drawn.
    ''' </summary>
    Private Shared ReadOnly TextColours As New Dictionary(Of String, Color) From {
        {"timestamp", Color.White}, {"camera", Color.Cyan}, {"place", Color.Magenta}}

    ''' <summary>Draws one label at pos, each label in its own colour, on a plain picture.</summary>
    Private Shared Function Stamp(ByVal label As String, ByVal pos As Integer, ByVal border As BorderStruct) As Bitmap
        ' A window is created only so that init_compose_string fills the global ComposeString with
        ' its defaults; the table is used after the window is gone.
        Using top As New FrmTop
            ComposeString = Nothing
            top.init_compose_string(ComposeString)
        End Using
        ' Each entry is read out, recoloured and written back under its key.
        For Each key As String In TextColours.Keys
            Dim s As ComposeStringStruct = CType(ComposeString(key), ComposeStringStruct)
            s.color = TextColours(key)
            ComposeString(key) = s
        Next
        Dim bmp As Bitmap = PlainBitmap()
        ' Only the label under test gets pos. The other two get 0, which draws nothing, as the
        ' empty result in the border test shows.
        Dim p() As Integer = {If(label = "timestamp", pos, 0), If(label = "camera", pos, 0), If(label = "place", pos, 0)}
        compose_string(bmp, "12:34", "Cam", "Hall", p(0), p(1), p(2), border, border, border)
        Return bmp
    End Function

    ''' <summary>
    ''' Positions 1 top left, 2 bottom left, 3 top right, 4 bottom right, 5 centre, drawn plain or with
    ''' a border: the text stays in that ninth of the picture.
    ''' </summary>
    <Theory()>
    <InlineData("timestamp", 1, False, 0, 0)>
    <InlineData("camera", 2, False, 0, 2)>
    <InlineData("place", 3, False, 2, 0)>
    <InlineData("timestamp", 4, False, 2, 2)>
    <InlineData("camera", 5, False, 1, 1)>
    <InlineData("place", 1, True, 0, 0)>
    <InlineData("timestamp", 2, True, 0, 2)>
    <InlineData("camera", 3, True, 2, 0)>
    <InlineData("place", 4, True, 2, 2)>
    <InlineData("timestamp", 5, True, 1, 1)>
    Public Sub ComposeStringPlacesLabel(ByVal label As String, ByVal pos As Integer, ByVal bordered As Boolean, ByVal column As Integer, ByVal row As Integer)
        ' With a bordered case the red border must also stay inside the cell, since Changed counts
        ' every non-plain pixel.
        Dim border As New BorderStruct With {.flag = bordered, .color = Color.Red, .width = 2}
        Dim bmp As Bitmap = Stamp(label, pos, border)
        ' Cells are thirds of the 300x150 picture, 100x50 each. For example, column 2 and row 2 is
        ' the box from (200, 100) to (300, 150).
        Dim cell As New Rectangle(column * bmp.Width \ 3, row * bmp.Height \ 3, bmp.Width \ 3, bmp.Height \ 3)
        Dim drawn As Rectangle = Changed(bmp)
        Assert.True(cell.Contains(drawn), drawn.ToString() & " in " & cell.ToString())
        ' More than ten pixels of exactly the label's colour show that the text itself was drawn,
        ' not only a border.
        Assert.True(Count(bmp, Function(c) c.ToArgb() = TextColours(label).ToArgb()) > 10)
    End Sub

    <Fact()>
    Public Sub ComposeStringDrawsBorderOnlyWhenAsked()
        ' Position 0 draws nothing, even when Nothing is passed as the border.
        Assert.True(Changed(Stamp("camera", 0, Nothing)).IsEmpty)

        Dim border As New BorderStruct With {.flag = True, .color = Color.Red, .width = 3}
        Dim bordered As Bitmap = Stamp("camera", 1, border)
        ' Red is matched by a range rather than exactly, while the exact cyan count shows the text
        ' is still there.
        Assert.True(Count(bordered, Function(c) c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60) > 10)
        Assert.True(Count(bordered, Function(c) c.ToArgb() = Color.Cyan.ToArgb()) > 10)

        border.flag = False
        Dim plainText As Bitmap = Stamp("camera", 1, border)
        ' Without the border no pixel leans red, and the cyan text remains.
        Assert.Equal(0, Count(plainText, Function(c) c.R > c.G + 30))
        Assert.True(Count(plainText, Function(c) c.ToArgb() = Color.Cyan.ToArgb()) > 10)
    End Sub

    Private Shared Function Count(ByVal bmp As Bitmap, ByVal match As Func(Of Color, Boolean)) As Integer
        ' Counts the pixels for which match holds, scanning every row and column.
        Dim n As Integer = 0
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                If match(bmp.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function
End Class
