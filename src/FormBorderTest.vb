' Draws text as an outlined, filled shape onto a picture box so that its placement and border can
' be checked. A button handler walks position codes 1 to 5. For each code, disp_compose_font
' creates a Graphics and a font, appends a position label to the text and passes everything to
' draw_string2. draw_string2 turns the text into a GraphicsPath, measures its bounds, picks an
' offset from the position code, then strokes and fills the path. disp_font is a separate one-shot
' drawing at the picture box origin.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class FormBorderTest
    'おそらく PointsToPageUnits が各解像度を吸収してくれていると思う
    Public Sub disp_font(Optional ByVal s As String = "")

        Dim g As Graphics = PictureBox1.CreateGraphics
        Dim font As New Font("MS UI Gothic", 16.0!, FontStyle.Regular)
        Dim path As New GraphicsPath
        ' The value from PointsToPageUnits replaces the font's point size as the em size given to
        ' AddString, so only the font's family and style carry over into the path.
        Dim view_scale As Single = PointsToPageUnits(g, font)

        Dim color_background As Color
        Dim color_foreground As Color

        g.SmoothingMode = SmoothingMode.HighQuality

        path.AddString(s, font.FontFamily, font.Style, view_scale, _
            New PointF(0.0!, 0.0!), New StringFormat)
        If False Then
            Dim argb As Integer = Color.Blue.ToArgb()
            Dim newColor As Color = Color.FromArgb(Not argb)
            color_background = Color.FromArgb(255, newColor.R, newColor.G, newColor.B)
        End If

        color_foreground = Color.Black

        Dim brush_foreground As Brush = New SolidBrush(color_foreground)
        Dim brush_background As Brush = New SolidBrush(Color.White)
        Dim pen_border As Pen = New Pen(brush_foreground, 1.0!)
        ' The path is stroked before it is filled, so the white fill covers the inner half of the
        ' 1-pixel black pen and leaves only a thin outline outside the glyphs.
        g.DrawPath(pen_border, path)
        g.FillPath(brush_background, path)
        path.Dispose()
        font.Dispose()
        brush_foreground.Dispose()
        brush_background.Dispose()
        pen_border.Dispose()
        g.Dispose()
    End Sub

    'おそらく PointsToPageUnits が各解像度を吸収してくれていると思う
    Public Sub draw_string2(ByRef disp_size As Size, _
                                         ByRef g As Graphics, _
                                         ByVal fnt As Font, _
                                         ByVal color As Color, _
                                         ByVal mes As String, _
                                         ByVal pos As Integer, _
                                         ByVal border_color As Color, _
                                         ByVal border_width As Integer)
        Dim rect_text As New RectangleF

        Dim size_text As SizeF
        Dim px As Single
        Dim py As Single

        Dim brush_foreground As Brush = New SolidBrush(color)
        Dim brush_background As Brush = New SolidBrush(border_color)
    
        Dim marginX As Single = 12.0
        Dim marginY As Single = 4.0
  
        Dim view_scale As Single = PointsToPageUnits(g, fnt)

        If False Then
            size_text = g.MeasureString(mes, fnt)
        Else
            Dim path As New GraphicsPath
            Dim rect As New RectangleF
            ' The path is measured with the same em size that is used for drawing below, so the
            ' measured bounds match the drawn text.
            path.AddString(mes, fnt.FontFamily, fnt.Style, view_scale, _
                                New PointF(0.0!, 0.0!), New StringFormat)
            ' Only the width and height of these origin-based bounds drive the placement below.
            rect = path.GetBounds
            size_text.Width = rect.Width
            size_text.Height = rect.Height
            path.Dispose()
        End If

        ' For right and bottom placements the margin is taken off the remaining space. For
        ' example, a 400×300 area with 200×30 text at pos 4 gives px = 400−200−12 = 188 and py =
        ' 300−30−4 = 266. A pos outside 1 to 5 leaves px and py at 0, which is the top-left
        ' corner.
        Select Case pos
            Case 1 '左上
                rect_text = New RectangleF(0.0, 0.0, _
                                                            size_text.Width, size_text.Height)
                px = 0.0
                py = 0.0
            Case 2 '左下
                rect_text = New RectangleF(0.0, disp_size.Height - size_text.Height, _
                                                           size_text.Width, size_text.Height)
                px = 0.0
                py = disp_size.Height - size_text.Height - marginY
            Case 3 '右上
                rect_text = New RectangleF(disp_size.Width - size_text.Width, 0.0, _
                                                        size_text.Width, size_text.Height)

                px = disp_size.Width - size_text.Width - marginX
                py = 0.0

            Case 4 '右下
                rect_text = New RectangleF(disp_size.Width - size_text.Width, _
                                                            disp_size.Height - size_text.Height, _
                                                           size_text.Width, size_text.Height)
       
                px = disp_size.Width - size_text.Width - marginX
                py = disp_size.Height - size_text.Height - marginY

            Case 5 '中央
                rect_text = New RectangleF((disp_size.Width - size_text.Width) / 2.0, _
                                                              (disp_size.Height - size_text.Height) / 2.0, _
                                                            size_text.Width, size_text.Height)
                ' The centre case also subtracts both margins. With the same sizes, px = 100−12 =
                ' 88 and py = 135−4 = 131.
                px = (disp_size.Width - size_text.Width) / 2.0 - marginX
                py = (disp_size.Height - size_text.Height) / 2.0 - marginY

        End Select

        Dim path_text As New GraphicsPath

        g.SmoothingMode = SmoothingMode.HighQuality

        path_text.AddString(mes, fnt.FontFamily, fnt.Style, view_scale, _
                                    New PointF(px, py), New StringFormat)

        ' The pen straddles the path, and the fill in color is drawn last, so about half of
        ' border_width stays visible as the border.
        Dim border_pen As Pen = New Pen(brush_background, border_width)
        g.DrawPath(border_pen, path_text)
        g.FillPath(brush_foreground, path_text)


        ' g and fnt are not disposed here; the caller creates and disposes them.
        path_text.Dispose()
        brush_background.Dispose()
        brush_foreground.Dispose()
        border_pen.Dispose()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pos As Integer

        ' Each position code makes its own call, so five labelled strings are drawn in turn on the
        ' same picture box.
        For pos = 1 To 5
            disp_compose_font("これは場所を表す文字列です", pos)
        Next
    End Sub
    Public Sub disp_compose_font(ByVal place As String, ByVal place_pos As Integer)
        ' back is passed to draw_string2 as the glyph fill colour, not as a background; the border
        ' colour is black.
        Dim back As Color = Color.White
        Dim disp_size As Size
        Dim fnt As Font = New Font("MS UI Gothic", 18.0, FontStyle.Regular, GraphicsUnit.Point)
        ' Positions in draw_string2 are computed against the picture box's width and height.
        disp_size = New Size(PictureBox1.Width, PictureBox1.Height)

        Dim g As Graphics = PictureBox1.CreateGraphics

        Dim border_color As Color
        Dim border_width As Integer

        'デバッグ用
        Select Case place_pos
            ' A code outside 1 to 5 leaves place without a label.
            Case 1
                place += "(左上)"
            Case 2
                place += "(左下)"
            Case 3
                place += "(右上)"
            Case 4
                place += "(右下)"
            Case 5
                place += "(中央)"
        End Select

        border_color = Color.Black
        border_width = 2

        draw_string2(disp_size, g, fnt, back, place, place_pos, border_color, border_width)
        ' g and fnt are disposed only after draw_string2 has returned, because it draws with both.
        g.Dispose()
        fnt.Dispose()


    End Sub

    Private Sub FormBorderTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
