' A video display form for a Frm_View owner, using a DirectShow filter graph held in mGrp.
' Activation and resizes of Pic_View ask the owner to recompute the view size, and activation also
' restores a minimized video window. Closing is turned into hiding.
Imports System.Drawing.Imaging
Public Class FrmPic
    Public p_frm As Frm_View
    Public mGrp As DirectShowDefine.IGraphBuilder
    Private Sub FrmPic_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Resizing runs first, before the video window state is checked.
        disp_view()
        If Not mGrp Is Nothing Then
            Dim ieVideoState As Integer
            Dim IHR As Integer
            Dim VIDEO As DirectShowDefine.IVideoWindow
            VIDEO = TryCast(mGrp, DirectShowDefine.IVideoWindow)
            IHR = VIDEO.get_WindowState(ieVideoState)
            ' Only a minimized window is restored; a nonzero result from put_WindowState is shown
            ' to the user.
            If ieVideoState = DirectShowDefine.IVideoWindowWindowState.Minimized Then
                IHR = VIDEO.put_WindowState(DirectShowDefine.IVideoWindowWindowState.Normal)
                If IHR <> 0 Then
                    MessageBox.Show("put_WindowState:" & IHR)
                Else
                    Exit Sub
                End If
            Else

            End If
        Else

        End If
    End Sub

    Private Sub FrmPic_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling keeps the form instance alive so it can be shown again.
        e.Cancel = True
        p_frm.CheckBox11.Checked = Not p_frm.CheckBox11.Checked
        Me.Visible = False
    End Sub
    Sub disp_view()

        ' Until p_frm is assigned, resize events do nothing.
        If Not p_frm Is Nothing Then
            p_frm.ViewSizeChange()
        Else

        End If

    End Sub
    Private Sub Pic_View_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_View.Resize
        disp_view()
    End Sub
    Private Sub fullscreen()
        If Not mGrp Is Nothing Then
            ' フルスクリーン有効(TRUE)/無効(False)
            Dim VideoWindow As DirectShowDefine.IVideoWindow = TryCast(mGrp, DirectShowDefine.IVideoWindow)
            ' Full-screen mode is set before Run, so playback starts full screen.
            Call VideoWindow.put_FullScreenMode(1)

            ' フルスクリーン再生
            Dim MediaControl As DirectShowDefine.IMediaControl = CType(mGrp, DirectShowDefine.IMediaControl)
            Call MediaControl.Run()

        End If
    End Sub

End Class
