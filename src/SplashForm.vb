Imports System
Imports Microsoft.VisualBasic

Public Class SplashForm
    ''' <summary>
    ''' One shared instance; Form returns Nothing before ShowSplash and after the first idle event.
    ''' </summary>
    Private Shared _form As SplashForm

    ''' <summary>
    ''' Get the SplashForm instance
    ''' </summary>
    Public Shared ReadOnly Property Form() As SplashForm
        Get
            Return _form
        End Get
    End Property

    ''' <summary>
    ''' Show the SplashForm
    ''' </summary>
    Public Shared Sub ShowSplash()
        ' A second call while the splash is open only shows a message. Idle fires once startup
        ' work leaves the message queue empty, closing the splash then; the handler removes itself
        ' so it runs once.
        If _form Is Nothing Then
            ' Add the idle event to application
            AddHandler Application.Idle, AddressOf Application_Idle

            ' Show the splash form
            _form = New SplashForm()
            _form.Show()
        Else
            MessageBox.Show("SplashFormはインスタンスかせず直接起動してください")
        End If
    End Sub

    ''' <summary>
    ''' Application_Idle handler event
    ''' </summary>
    Private Shared Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        If Not _form Is Nothing Then
            ' Close the splash form if it is not disposed
            If Not _form.IsDisposed Then
                    _form.Close()
            End If

            ' Clear the splash form instance
            _form = Nothing
        End If

        ' Remove the idle event from application
        RemoveHandler Application.Idle, AddressOf Application_Idle
    End Sub

    Private Sub SplashForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cmds As String()
        Dim cmd As String
        Dim k As Integer
        k = 1
        cmds = System.Environment.GetCommandLineArgs

        TextBox1.Text = "<< 引数解析 >>"
        ' The first element is the program path, so it is listed as (1).
        For Each cmd In cmds
            ' Text is never empty here, so each entry starts on a new line.
            If TextBox1.Text <> "" Then
                TextBox1.Text &= vbCrLf
            End If
            TextBox1.Text &= "(" & k & ")" & cmd
            k += 1
        Next
        '描画反映
        Label1.Refresh()
        Me.Refresh()
    End Sub
End Class
