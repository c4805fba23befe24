<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStatistics
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Lbl_complete = New System.Windows.Forms.Label()
        Me.Lbl_drop = New System.Windows.Forms.Label()
        Me.Lbl_wait = New System.Windows.Forms.Label()
        Me.Lbl_start = New System.Windows.Forms.Label()
        Me.Lbl_running = New System.Windows.Forms.Label()
        Me.Lbl_drive = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "保存枚数"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "欠落枚数"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "撮影間隔"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "開始時刻"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "経過時間"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 20)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "ドライブ空き容量"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl_complete
        '
        Me.Lbl_complete.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_complete.Location = New System.Drawing.Point(114, 6)
        Me.Lbl_complete.Name = "Lbl_complete"
        Me.Lbl_complete.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_complete.TabIndex = 1
        Me.Lbl_complete.Text = "0 枚"
        Me.Lbl_complete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_drop
        '
        Me.Lbl_drop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_drop.Location = New System.Drawing.Point(114, 29)
        Me.Lbl_drop.Name = "Lbl_drop"
        Me.Lbl_drop.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_drop.TabIndex = 3
        Me.Lbl_drop.Text = "0 枚"
        Me.Lbl_drop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_wait
        '
        Me.Lbl_wait.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_wait.Location = New System.Drawing.Point(114, 52)
        Me.Lbl_wait.Name = "Lbl_wait"
        Me.Lbl_wait.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_wait.TabIndex = 5
        Me.Lbl_wait.Text = "-"
        Me.Lbl_wait.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_start
        '
        Me.Lbl_start.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_start.Location = New System.Drawing.Point(114, 75)
        Me.Lbl_start.Name = "Lbl_start"
        Me.Lbl_start.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_start.TabIndex = 7
        Me.Lbl_start.Text = "-"
        Me.Lbl_start.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_running
        '
        Me.Lbl_running.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_running.Location = New System.Drawing.Point(114, 98)
        Me.Lbl_running.Name = "Lbl_running"
        Me.Lbl_running.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_running.TabIndex = 9
        Me.Lbl_running.Text = "00:00:00"
        Me.Lbl_running.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_drive
        '
        Me.Lbl_drive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl_drive.Location = New System.Drawing.Point(114, 121)
        Me.Lbl_drive.Name = "Lbl_drive"
        Me.Lbl_drive.Size = New System.Drawing.Size(136, 20)
        Me.Lbl_drive.TabIndex = 11
        Me.Lbl_drive.Text = "-"
        Me.Lbl_drive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FrmStatistics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 147)
        Me.Controls.Add(Me.Lbl_drive)
        Me.Controls.Add(Me.Lbl_running)
        Me.Controls.Add(Me.Lbl_start)
        Me.Controls.Add(Me.Lbl_wait)
        Me.Controls.Add(Me.Lbl_drop)
        Me.Controls.Add(Me.Lbl_complete)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStatistics"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "統計情報"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Lbl_complete As System.Windows.Forms.Label
    Friend WithEvents Lbl_drop As System.Windows.Forms.Label
    Friend WithEvents Lbl_wait As System.Windows.Forms.Label
    Friend WithEvents Lbl_start As System.Windows.Forms.Label
    Friend WithEvents Lbl_running As System.Windows.Forms.Label
    Friend WithEvents Lbl_drive As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
