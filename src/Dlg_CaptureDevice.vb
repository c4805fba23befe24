Imports WebCameraSnap.DirectShowDefine

''' <summary>
''' カメラと解像度の選択ダイアログ。同じ名前の２台目以降のカメラは「名前#n」で表示する
''' （n はその名前のカメラの中での順番で、FrmTop.check_camera_name が読む形）。
''' </summary>
Public Class Dlg_CaptureDevice

    ''' <summary>
    ''' These hold the texts as shown in the combo boxes, so a device after the first of its name is
    ''' stored with its suffix, e.g. "Cam#2".
    ''' </summary>
    Public Property CameraName As String = ""
    Public Property CameraResolution As String = ""

    ' 一覧の各カメラの名前と、同じ名前で先に並ぶカメラの数
    Private ReadOnly device_names As New List(Of String)
    ''' <summary>
    ''' Filled in step with ComboBox1's items, so one combo index gives both the device name and how
    ''' many same-named devices AddFilter skips.
    ''' </summary>
    Private ReadOnly device_skips As New List(Of Integer)

    Private Sub Dlg_CaptureDevice_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim seen As New Dictionary(Of String, Integer)
        For Each name As String In DirectShowUtility.GetDeviceNames(GUIDString.FilterCategory.CLSID_VideoInputDeviceCategory)
            Dim skip As Integer = 0
            ' For a new name, TryGetValue leaves skip at 0. Otherwise skip is the count of that
            ' name so far, so the third camera named Cam gets skip 2 and the entry "Cam#3".
            seen.TryGetValue(name, skip)
            seen(name) = skip + 1
            device_names.Add(name)
            device_skips.Add(skip)
            If skip = 0 Then
                ComboBox1.Items.Add(name)
            Else
                ComboBox1.Items.Add(name & "#" & CStr(skip + 1))
            End If
        Next
        Dim idx As Integer = ComboBox1.Items.IndexOf(CameraName)
        If idx < 0 AndAlso ComboBox1.Items.Count > 0 Then
            idx = 0
        End If
        ' Setting the index raises SelectedIndexChanged, which fills ComboBox2, so it must come
        ' after both lists are filled. With no camera, idx stays -1.
        ComboBox1.SelectedIndex = idx
    End Sub

    ''' <summary>選んだカメラのキャプチャピンの解像度を「幅x高さ」で並べる</summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ComboBox2.Items.Clear()
        Dim i As Integer = ComboBox1.SelectedIndex
        If i < 0 Then
            Exit Sub
        End If
        Dim graph As IGraphBuilder = DirectShowUtility.CreateNewGraph()
        If graph Is Nothing Then
            Exit Sub
        End If
        ' A temporary graph only to reach the device's pin; it is released below once the sizes
        ' are read.
        Dim filter As IBaseFilter = DirectShowUtility.AddFilter(graph, GUIDString.FilterCategory.CLSID_VideoInputDeviceCategory, device_names(i), device_skips(i), "")
        If filter IsNot Nothing Then
            Dim pin As IPin = DirectShowUtility.FindPin(filter, "キャプチャ")
            If pin IsNot Nothing Then
                For Each info As DirectShowUtility.FORMATINFORMATION In DirectShowUtility.EnumFormat(pin)
                    Dim text As String = String.Format("{0}x{1}", info.Size.Width, info.Size.Height)
                    ' Capabilities can repeat a size, so each text is added once. Empty sizes come
                    ' from formats other than VideoInfo and are skipped.
                    If Not info.Size.IsEmpty AndAlso Not ComboBox2.Items.Contains(text) Then
                        ComboBox2.Items.Add(text)
                    End If
                Next
                DirectShowUtility.ReleaseInstance(pin)
            End If
            DirectShowUtility.ReleaseInstance(filter)
        End If
        DirectShowUtility.ReleaseInstance(graph)
        Dim idx As Integer = ComboBox2.Items.IndexOf(CameraResolution)
        If idx < 0 AndAlso ComboBox2.Items.Count > 0 Then
            idx = 0
        End If
        ComboBox2.SelectedIndex = idx
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' Texts, not indexes, are kept, so Load's IndexOf can reselect them when they are set
        ' again before the dialog opens.
        CameraName = ComboBox1.Text
        CameraResolution = ComboBox2.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
