Public Class FrmStatistics

    ' The window itself; FrmMonitor places it through frmStat._form.Top / .Left.
    Public _form As FrmStatistics

    Private _complete_sum As Integer = 0
    Private _drop_sum As Integer = 0
    Private _wait_time As TimeSpan = TimeSpan.Zero
    Private _drive_name As String = ""
    Private _start As Date = Date.MinValue

    Public Sub New()
        InitializeComponent()
        _form = Me
    End Sub

    '保存枚数
    Public Property complete_sum() As Integer
        Get
            Return _complete_sum
        End Get
        Set(ByVal value As Integer)
            _complete_sum = value
            Me.Lbl_complete.Text = value.ToString() & " 枚"
        End Set
    End Property

    '欠落枚数
    Public Property drop_sum() As Integer
        Get
            Return _drop_sum
        End Get
        Set(ByVal value As Integer)
            _drop_sum = value
            Me.Lbl_drop.Text = value.ToString() & " 枚"
        End Set
    End Property

    '撮影間隔 (time between two interval ticks), in seconds with 3 decimals, e.g. "1.015 秒".
    Public Property wait_time() As TimeSpan
        Get
            Return _wait_time
        End Get
        Set(ByVal value As TimeSpan)
            _wait_time = value
            Me.Lbl_wait.Text = value.TotalSeconds.ToString("0.000") & " 秒"
        End Set
    End Property

    'ドライブ名: the first character of the save path ("C" on Windows, "/" for the root on
    'Unix). Its free space is shown at once and refreshed while the running timer ticks.
    Public Property drive_name() As String
        Get
            Return _drive_name
        End Get
        Set(ByVal value As String)
            _drive_name = value
            show_drive()
        End Set
    End Property

    ''' <summary>
    ''' Shows the start time and starts the 1-second timer of the running time.
    ''' </summary>
    Public Sub timer_start(ByVal start As Date)
        _start = start
        Me.Lbl_start.Text = start.ToString("yyyy/MM/dd HH:mm:ss")
        show_running()
        Me.Timer1.Interval = 1000
        Me.Timer1.Start()
    End Sub

    ''' <summary>
    ''' Stops the running time timer; the labels keep their last values.
    ''' </summary>
    Public Sub timer_stop()
        If Me.Timer1.Enabled Then
            Me.Timer1.Stop()
            show_running()
        End If
    End Sub

    ''' <summary>
    ''' Shows the window if it is hidden, hides it if it is shown, and sets the button's text to
    ''' what its next click does.
    ''' </summary>
    Public Sub show_change(ByVal button As Button)
        If Me.Visible Then
            Me.Visible = False
            If Not (button Is Nothing) Then
                button.Text = "統計情報表示"
            End If
        Else
            show_drive()
            Me.Show()
            If Not (button Is Nothing) Then
                button.Text = "統計情報非表示"
            End If
        End If
    End Sub

    Public Function is_visible() As Boolean
        Return Me.Visible
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        show_running()
        show_drive()
    End Sub

    '経過時間 as hh:mm:ss; hours keep counting past 24.
    Private Sub show_running()
        Dim ts As TimeSpan = Now - _start
        If ts < TimeSpan.Zero Then
            ts = TimeSpan.Zero
        End If
        Me.Lbl_running.Text = String.Format("{0:00}:{1:00}:{2:00}", _
                                            CLng(Math.Floor(ts.TotalHours)), ts.Minutes, ts.Seconds)
    End Sub

    'ドライブ空き容量, e.g. "C:\ 123.45 GB"; "-" when the drive cannot be read.
    Private Sub show_drive()
        Dim text As String = "-"
        Try
            If Not String.IsNullOrEmpty(_drive_name) Then
                Dim di As New System.IO.DriveInfo(_drive_name)
                If di.IsReady Then
                    Dim free As Long = di.AvailableFreeSpace
                    If free >= 1024L * 1024L * 1024L Then
                        text = di.Name & " " & (free / (1024.0 * 1024.0 * 1024.0)).ToString("0.00") & " GB"
                    Else
                        text = di.Name & " " & (free / (1024.0 * 1024.0)).ToString("0.0") & " MB"
                    End If
                End If
            End If
        Catch ex As Exception
            text = "-"
        End Try
        Me.Lbl_drive.Text = text
    End Sub

    ' The close box only hides the window, so frmStat stays usable. The hide is posted rather
    ' than done here: FrmMonitor's Statistics_close handler (added after this one) calls
    ' show_change, which must still find the window visible so that it hides it and sets
    ' Button2 to "統計情報表示". If that handler hides it first (any order), or there is no such
    ' handler, the posted hide still leaves the window hidden.
    Private Sub FrmStatistics_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
            Else
                Me.Visible = False
            End If
        End If
    End Sub

End Class
