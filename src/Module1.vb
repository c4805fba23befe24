' Holds the application's shared settings and draws caption text onto captured still images.
' compose_string is the entry point: for each of the timestamp, camera and place captions whose
' position code is positive, it looks up that caption's font and colour in the ComposeString
' table. It then passes them to draw_string for plain text, or to draw_string2 for outlined text
' when that caption's BorderStruct flag is set. All captions share one Graphics made on the bitmap
' and disposed at the end, so any setting one helper leaves on it carries over to later captions.
' Position codes 1 to 5 mean top-left, bottom-left, top-right, bottom-right and centre.
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing

''' <summary>
''' Per-caption drawing style, stored as values in the ComposeString table under the keys timestamp,
''' camera and place.
''' </summary>
Public Structure ComposeStringStruct
    Public font As Font
    Public color As Color
    Public border_color As Color
End Structure

''' <summary>
''' Outline settings for one caption: when flag is set, draw_string2 strokes the glyph outlines with
''' color at width pixels and then fills them with the caption colour.
''' </summary>
Public Structure BorderStruct
    Public flag As Boolean
    Public color As Color
    Public width As Integer
End Structure

Module Module1
    Public Const DF_IMAGE_DEFAULT_FORMAT = "JPG"
    Public DF_JPEG_DEFAULT_QUALITY As Integer = 75
    Public DF_SNAP_CAMERA As String = "カメラ名"
    Public DF_SNAP_PLACE As String = "場所"
    Public DF_SNAP_PATH As String

    '撮影フレームスキップカウンター
    Public DropFrameCounter As Integer = 0

    'アプリケーション環境
    Public ApplicationPath As String = ""
    Public ApplicationName As String = "WebCameraSnap"
    Public ApplicationShortName As String = "snap"
    Public ApplicationCopyright As String = "Copyright(C)2008 Example Company"
    Public ApplicationVersion As String = "0.01"
    'アプリケーション起動時プロファイル番号
    Public ApplicationCurrentProfile As Integer = 0
    'アプリケーション起動イベント許可
    Public ApplicationStartEventEnabled As Boolean = True
    'アプリケーション各種初期値(HASHTABLE)
    Public InitValue As Hashtable = New Hashtable
    'カメラの起動ステータス
    Public CameraRunning As Boolean = False
    'プレビュー画像の縮小サイズ（高さ）
    Public PreviewPicHeight As Integer = 0
    '撮影モードのコンボボックス変更フラグ
    Public flag_profile_combo As Boolean = False
    'モード切り替えフラグ
    Public flag_change_panel As Boolean = True

    '撮影日時・カメラ表示位置
    Public ComposeString As Hashtable = Nothing

    ' 静止画像にタイムスタンプ・カメラ名・場所情報を描画
    Public Sub compose_string(ByRef bmp As Bitmap, _
                                  ByVal timestamp As String, _
                                  ByVal camera As String, _
                                  ByVal place As String, _
                                  ByVal timestamp_pos As Integer, _
                                  ByVal camera_pos As Integer, _
                                  ByVal place_pos As Integer, _
                                  ByVal timestamp_border As BorderStruct, _
                                  ByVal camera_border As BorderStruct, _
                                  ByVal place_border As BorderStruct)

        Dim font As Font
        Dim color As Color
        Dim g As Graphics
        Dim s As ComposeStringStruct
        g = Graphics.FromImage(bmp)
        g.DrawImage(bmp, 0, 0)
        ' ComposeString must hold a ComposeStringStruct under the caption's key before any caption
        ' with a position above zero is drawn, because while it is still Nothing the lookup throws
        ' NullReferenceException. A position of 0 or below skips the caption before its table
        ' entry is read.
        If timestamp_pos > 0 Then
            s = ComposeString.Item("timestamp")
            font = s.font
            color = s.color
            If timestamp_border.flag Then
                draw_string2(bmp, g, font, color, timestamp, timestamp_pos, timestamp_border)
            Else
                draw_string(bmp, g, font, color, timestamp, timestamp_pos)
            End If
        End If
        If camera_pos > 0 Then
            s = ComposeString.Item("camera")
            font = s.font
            color = s.color
            If camera_border.flag Then
                draw_string2(bmp, g, font, color, camera, camera_pos, camera_border)
            Else
                draw_string(bmp, g, font, color, camera, camera_pos)
            End If
        End If
        If place_pos > 0 Then
            s = ComposeString.Item("place")
            font = s.font
            color = s.color
            If place_border.flag Then
                draw_string2(bmp, g, font, color, place, place_pos, place_border)
            Else
                draw_string(bmp, g, font, color, place, place_pos)
            End If
        End If
        ' The helpers only borrow g, so it is disposed once here, after the last caption has been
        ' drawn.
        g.Dispose()
    End Sub

    ' 画像に文字を描画
    Public Sub draw_string(ByRef bmp As Bitmap, _
                           ByRef g As Graphics, _
                           ByVal fnt As Font, _
                           ByVal color As Color, _
                           ByVal mes As String, _
                           ByVal pos As Integer)
        Dim brs As Brush
        Dim size As New Size(bmp.Width, bmp.Height)
        Dim rec_str As RectangleF = New RectangleF()
        Dim mes_size As SizeF

        ' The box size comes from MeasureString, which adds GDI+'s usual padding around the text,
        ' so the box is slightly larger than the glyphs themselves.
        mes_size = g.MeasureString(mes, fnt)

        '描画位置設定
        Select Case pos
            ' Each case builds the layout box from the bitmap size and the measured text size, and
            ' a pos outside 1 to 5 leaves the empty RectangleF at the origin. For a 640×480 bitmap
            ' and 120×20 text, case 4 puts the box at (520, 460) and case 5 at (260, 230).
            Case 1
                rec_str = New RectangleF(0, 0, mes_size.Width, mes_size.Height)
            Case 2
                rec_str = New RectangleF(0, size.Height - mes_size.Height, mes_size.Width, mes_size.Height)
            Case 3
                rec_str = New RectangleF(size.Width - mes_size.Width, 0, mes_size.Width, mes_size.Height)
            Case 4
                rec_str = New RectangleF(size.Width - mes_size.Width, _
                                         size.Height - mes_size.Height, _
                                         mes_size.Width, mes_size.Height)
            Case 5
                rec_str = New RectangleF((size.Width - mes_size.Width) / 2, _
                                         (size.Height - mes_size.Height) / 2, _
                                         mes_size.Width, mes_size.Height)
        End Select

        'ブラシの作成
        brs = New SolidBrush(color)
        '文字列の描画
        g.DrawString(mes, fnt, brs, rec_str)
        brs.Dispose()
    End Sub
    ''' <summary>
    ''' Turns the font size in points into the em size GraphicsPath.AddString expects. Example:
    ''' 12 pt gives 96*12/72 = 16 for Display units, and 16 at DpiX 96 otherwise.
    ''' </summary>
    Function PointsToPageUnits(ByVal grfx As Graphics, ByVal fnt As Font) As Single
        'unit conversion factor (GDI+ built-in transform):
        ' 72 points = 1 inch
        ' n pixels = 1 inch
        '         1 point = n/72 pixels
        Dim v As Single
        If grfx.PageUnit = GraphicsUnit.Display Then
            ' display units are screen-resolution-dependent (1/96"-pixels), not printer-resolution-dependent (1/72"-pixels)
            v = 96 * fnt.SizeInPoints / 72
        Else
            ' document is using a real-world coordinate system, and we can therefore assume DpiX==DpiY
            v = grfx.DpiX * fnt.SizeInPoints / 72
        End If

        Return v
    End Function

    ' 画像に文字を描画(枠付き)
    Public Sub draw_string2(ByRef bmp As Bitmap, _
                           ByRef g As Graphics, _
                           ByVal fnt As Font, _
                           ByVal color As Color, _
                           ByVal mes As String, _
                           ByVal pos As Integer, _
                           ByVal border_info As BorderStruct)
        Dim pen As Pen
        Dim gp As Drawing2D.GraphicsPath
        Dim b_color As Color
        Dim b_width As Integer

        Dim size As New Size(bmp.Width, bmp.Height)
        Dim rec_str As RectangleF = New RectangleF()
        Dim mes_size As SizeF
        Dim offset_x, offset_y As Single
        Dim offset_x_total As Single
        Dim offset_y_total As Single
        Dim points As Single
        Dim str_format As New StringFormat()

        b_color = border_info.color
        b_width = border_info.width
        'ブラシの作成
        Dim brs_font As Brush = New SolidBrush(color)
        Dim brs_border As Brush = New SolidBrush(b_color)
        ' This fixed margin is subtracted from the computed corner in the bottom, right and
        ' centred cases, so those captions sit 16 pixels further up and/or left than draw_string
        ' would put them, while the top and left edges stay at 0.
        offset_x_total = 16
        offset_y_total = 16

        ' The same em size is used both to measure and to build the drawn path, so the measured
        ' size matches what is actually drawn.
        points = PointsToPageUnits(g, fnt)
        If 0 Then
            mes_size = g.MeasureString(mes, fnt)
        Else
            ' The size is taken from the bounds of a throwaway outline path built the same way as
            ' the drawn one, so it follows the glyph outlines rather than a padded text box.
            Dim path As New Drawing2D.GraphicsPath
            Dim gp_rect As RectangleF = New RectangleF()
            path.AddString( _
                   mes, _
                   fnt.FontFamily, _
                   fnt.Style, _
                   points, _
                   New PointF(0, 0), _
                   str_format _
                   )
            gp_rect = path.GetBounds
            mes_size.Width = gp_rect.Width
            mes_size.Height = gp_rect.Height
            path.Dispose()
        End If

        '描画位置設定
        Select Case pos
            ' For a 640×480 bitmap with path bounds of 100×18, case 4 gives the offset (524, 446)
            ' and case 5 gives (254, 215).
            Case 1
                rec_str = New RectangleF(0, 0, mes_size.Width, mes_size.Height)
                offset_x = 0
                offset_y = 0
            Case 2
                rec_str = New RectangleF(0, size.Height - mes_size.Height, mes_size.Width, mes_size.Height)
                offset_x = 0
                offset_y = size.Height - mes_size.Height - offset_y_total
            Case 3
                rec_str = New RectangleF(size.Width - mes_size.Width, 0, mes_size.Width, mes_size.Height)
                offset_x = size.Width - mes_size.Width - offset_x_total
                offset_y = 0
            Case 4
                rec_str = New RectangleF(size.Width - mes_size.Width, _
                                         size.Height - mes_size.Height, _
                                         mes_size.Width, mes_size.Height)
                offset_x = size.Width - mes_size.Width - offset_x_total
                offset_y = size.Height - mes_size.Height - offset_y_total
            Case 5
                rec_str = New RectangleF((size.Width - mes_size.Width) / 2, _
                                         (size.Height - mes_size.Height) / 2, _
                                         mes_size.Width, mes_size.Height)
                offset_x = (size.Width - mes_size.Width) / 2 - offset_x_total
                offset_y = (size.Height - mes_size.Height) / 2 - offset_y_total
        End Select
        ' HighQuality stays set on the shared g, so captions drawn later on it in the same
        ' compose_string call also use it.
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        gp = New Drawing2D.GraphicsPath()
        gp.AddString( _
               mes, _
               fnt.FontFamily, _
               fnt.Style, _
               points, _
               New PointF(offset_x, offset_y), _
               str_format _
               )
        pen = New Pen(brs_border, b_width)
        ' The stroke is drawn first and then filled over. The fill covers the inner half of the
        ' pen stroke, so only the outer half of b_width shows as a border around the text colour.
        g.DrawPath(pen, gp)
        g.FillPath(brs_font, gp)

        'リソースを解放する

        gp.Dispose()
        str_format.Dispose()
        brs_border.Dispose()
        brs_font.Dispose()
        pen.Dispose()
    End Sub

End Module
