''' <summary>
''' Monitor window that shows a DirectShow video graph (mGrp) and sample grabber (mSmp), both
''' assigned from outside, and hands layout, snapshots and the monitor flag back to the calling
''' FrmTop held in the shared p_form, which must be set before the buttons or closing are used. Load
''' stores the instance in the shared _form, which the shared Statistics_close handler depends on.
''' On activation it lays out the view and, if the video window is hidden, makes it visible and
''' polls until it is. Closing never disposes the form; it only hides it and toggles CheckBox11 on
''' the caller.
''' </summary>
Public Class FrmMonitor

    '自フォームを参照する。
    Private Shared _form As FrmMonitor = Nothing
    ''' <summary>
    ''' Returns Nothing until FrmMonitor_Load has run for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Form() As FrmMonitor
        Get
            Return _form
        End Get
    End Property

    '呼び出し元フォームを参照する。
    Private Shared _p_form As FrmTop = Nothing
    Public Shared Property p_form() As FrmTop
        Get
            Return _p_form
        End Get
        Set(ByVal Value As FrmTop)
            _p_form = Value
        End Set
    End Property

    ''' <summary>
    ''' Percentage of TableLayoutPanel1 given to the first column and row; the second gets the rest,
    ''' so 100 gives the first cell the whole area and the second 0%.
    ''' </summary>
    Private monitor_ratio As Single = 100

    Private Sub FrmMonitor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim hr As Int32
        Dim vstate As Int32
        Dim iv As DirectShowDefine.IVideoWindow

        '画像を表示する。
        disp_view()

        If (mGrp Is Nothing = False) Then

            iv = TryCast(mGrp, DirectShowDefine.IVideoWindow)

            ' Only a Hide state is acted on; any other state is left as it is.
            hr = iv.get_WindowState(vstate)

            If (vstate = DirectShowDefine.WindowState.Hide) Then

                hr = iv.put_WindowState(DirectShowDefine.WindowState.Normal)
                If (hr = 0) Then
                    ' Polls at most 10 times with 100 ms sleeps, about one second on the UI
                    ' thread; loop_cnt reaches 0 only when every poll still reported Hide.
                    Dim loop_cnt As Int32 = 10
                    Do While (loop_cnt > 0)
                        hr = iv.get_WindowState(vstate)
                        If vstate <> DirectShowDefine.WindowState.Hide Then
                            Exit Do
                        End If
                        loop_cnt -= 1
                        System.Threading.Thread.Sleep(100)
                    Loop
                    If (loop_cnt <= 0) Then
                        MessageBox.Show("FrmPic_Activated,設定できましたが、モニタ画面を表示できませんでした,put_WindowState:" & hr)
                    Else
                    End If
                Else
                    MessageBox.Show("FrmPic_Activated,設定に失敗しました,put_WindowState:" & hr)
                End If
            Else
            End If
        Else
        End If

    End Sub

    Private Sub FrmMonitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'フォームを非表示にする。
        e.Cancel = True

        ' The close is cancelled above, so this instance and the shared _form stay usable and can
        ' be shown again; the caller's checkbox is flipped to track the hidden window.
        _p_form.CheckBox11.Checked = Not _p_form.CheckBox11.Checked

        Me.Visible = False

    End Sub

    Public mGrp As DirectShowDefine.IGraphBuilder
    Public mSmp As DirectShowDefine.ISampleGrabber

    ''' <summary>
    ''' Sizing itself is done by the caller's ViewSizeChange; nothing happens while p_form is unset.
    ''' </summary>
    Public Sub disp_view()
        If (_p_form Is Nothing = False) Then
            _p_form.ViewSizeChange()
        End If
    End Sub

    Private Sub Pic_View_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_View.Resize
        disp_view()
    End Sub

    'フルスクリーンモードに変更する。
    Private Sub fullscreen()

        If (mGrp Is Nothing = False) Then

            '全画面表示に切り替える
            Dim iv As DirectShowDefine.IVideoWindow
            iv = TryCast(mGrp, DirectShowDefine.IVideoWindow)
            ' Full screen is set before the graph is run, so playback starts in full-screen mode.
            iv.put_FullScreenMode(1)
            Dim mc As DirectShowDefine.IMediaControl
            mc = CType(Me.mGrp, DirectShowDefine.IMediaControl)
            mc.Run()
        Else

        End If

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        ' A snapshot is taken only when both the graph and the grabber exist; a missing grabber is
        ' treated as paused.
        If (mGrp Is Nothing) Then
            'The VideoCaptureプログラムでは、ここにＲＵＮボタン処理があったけどコメント化していた。
        Else
            '一時停止
            If (mSmp Is Nothing) Then
                '一時停止中。
                Exit Sub
            End If
            _p_form.Snap()

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        _p_form.set_monitor_flag(False)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' show_change toggles the statistics form with Button2; when it becomes visible it is
        ' placed flush against the right edge of this window at the same top, and a close handler
        ' is attached so the button is reset.
        _p_form.frmStat.show_change(Button2)
        If _p_form.frmStat.is_visible() Then
            _p_form.frmStat._form.Top = _form.Top
            _p_form.frmStat._form.Left = _form.Right
            AddHandler _p_form.frmStat.FormClosing, AddressOf Statistics_close
        Else
            RemoveHandler _p_form.frmStat.FormClosing, AddressOf Statistics_close
        End If
    End Sub

    ''' <summary>
    ''' Shared so it can be attached and removed via the shared _form and _p_form; it detaches
    ''' itself first so repeated showing does not stack handlers.
    ''' </summary>
    Private Shared Sub Statistics_close(ByVal sender As System.Object, _
                          ByVal e As System.Windows.Forms.FormClosingEventArgs)

        RemoveHandler _p_form.frmStat.FormClosing, AddressOf Statistics_close
        _p_form.frmStat.show_change(_form.Button2)
    End Sub

    Private Sub FrmMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _form = Me

        ' With monitor_ratio at 100, column 0 and row 0 get 100% and column 1 and row 1 get 0%.
        Me.TableLayoutPanel1.ColumnStyles.Item(0) = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, Me.monitor_ratio)
        Me.TableLayoutPanel1.ColumnStyles.Item(1) = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100 - Me.monitor_ratio)
        Me.TableLayoutPanel1.RowStyles.Item(0) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, Me.monitor_ratio)
        Me.TableLayoutPanel1.RowStyles.Item(1) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100 - Me.monitor_ratio)

        If (1 = 0) Then
            Me.Timer1.Interval = 200
            Me.Timer1.Start()
        End If

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim gr As System.Drawing.Graphics = Me.Pic_View.CreateGraphics()
        Dim img_size As New Size(Me.Pic_View.Width, Me.Pic_View.Height)

        'フォントを決定する
        Dim font As System.Drawing.Font
        font = New System.Drawing.Font("MS UI Gothic", 24, _
            System.Drawing.FontStyle.Regular, _
            System.Drawing.GraphicsUnit.Point)

        '描かれる文字列
        Dim drawstr As String
        ' Text is the current time over the picture box size, e.g. a 640x480 box gives a second
        ' line of "640,480".
        drawstr = [Now].ToString() & vbCrLf & img_size.Width & "," & img_size.Height

        '文字列を描くのに必要な大きさを取得する
        Dim sizf As SizeF = gr.MeasureString(drawstr, font)

        Dim sta As Integer


        Dim rectF As RectangleF

        sta = 1

        ' sta is fixed at 1, so the text goes at the top-left; cases 2 to 5 are bottom-left,
        ' top-right, bottom-right and centre, e.g. a 200x60 text in a 640x480 box centres at (220,
        ' 210).
        Select Case sta
            Case 1
                rectF = New System.Drawing.RectangleF(0, 0, sizf.Width, sizf.Height)
            Case 2
                rectF = New System.Drawing.RectangleF(0, img_size.Height - sizf.Height, sizf.Width, sizf.Height)
            Case 3
                rectF = New System.Drawing.RectangleF(img_size.Width - sizf.Width, 0, sizf.Width, sizf.Height)
            Case 4
                rectF = New System.Drawing.RectangleF(img_size.Width - sizf.Width, _
                                                img_size.Height - sizf.Height, _
                                                sizf.Width, sizf.Height)
            Case 5
                rectF = New System.Drawing.RectangleF((img_size.Width - sizf.Width) / 2, _
                                                (img_size.Height - sizf.Height) / 2, _
                                                sizf.Width, _
                                                sizf.Height)
        End Select


        '白い文字用のブラシを作成する
        Dim br_col As Drawing.Color = Drawing.Color.White
        ' Drawing goes straight onto the picture box surface through CreateGraphics, so it is not
        ' kept and disappears on the next repaint.
        Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(br_col)
        '文字列を描く
        gr.DrawString(drawstr, font, brush, rectF)

    End Sub


End Class
