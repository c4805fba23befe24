Public Class Frm_Image

    ' The form's own copy of the snapped picture; the caller disposes its bitmap right after
    ' DrawRGB24 returns.
    Private img As Bitmap = Nothing

    ''' <summary>
    ''' Copies the picture, fits the client area to it and shows the form (non-modal).
    ''' </summary>
    Public Sub DrawRGB24(ByVal bmp As Bitmap)

        If Not (bmp Is Nothing) Then
            Dim old As Bitmap = img
            img = New Bitmap(bmp)
            Me.PictureBox1.Image = img
            If Not (old Is Nothing) Then
                old.Dispose()
            End If

            ' The client area is capped to 640x480: larger pictures open scaled down (Zoom keeps the
            ' aspect ratio), smaller ones are never scaled up.
            Dim ratio As Double = 1.0
            If img.Width > 0 AndAlso img.Height > 0 Then
                ratio = Math.Min(1.0, Math.Min(640 / img.Width, 480 / img.Height))
            End If
            Dim w As Integer = Math.Max(1, CInt(Math.Round(img.Width * ratio)))
            Dim h As Integer = Math.Max(1, CInt(Math.Round(img.Height * ratio)))
            Me.ClientSize = New Size(w, h)
        End If

        Me.Show()

    End Sub

    ' Auto close: the caller starts Timer1 only when the close delay is above 0 seconds.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Stop()
        Me.Close()
    End Sub

    ' Runs on Close (a non-modal form is disposed when closed) as well as on an explicit Dispose.
    Private Sub Frm_Image_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not (img Is Nothing) Then
            If Not Me.PictureBox1.IsDisposed Then
                Me.PictureBox1.Image = Nothing
            End If
            img.Dispose()
            img = Nothing
        End If
    End Sub

End Class
