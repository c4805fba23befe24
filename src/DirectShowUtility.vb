Imports System.Runtime.InteropServices
Imports WebCameraSnap.DirectShowDefine

''' <summary>
''' Helpers over DirectShow: the device list of a category, a device's capture pin and its
''' formats, the capture graph with its sample grabber, and the video window.
''' </summary>
Public Module DirectShowUtility

    Public Enum RendererScale
        KeepAspect
    End Enum

    ''' <summary>One entry of a pin's stream capabilities; Size is empty for a format other than VideoInfo.</summary>
    Public Class FORMATINFORMATION
        Public Size As Size
    End Class

    Public Class DirectShowException
        Inherits Exception

        Public Sub New(ByVal hr As Integer, ByVal message As String)
            MyBase.New(message & " (HRESULT 0x" & hr.ToString("X8") & ")")
            Me.HResult = hr
        End Sub
    End Class

    Private Const WS_CHILD As Integer = &H40000000
    Private Const WS_CLIPSIBLINGS As Integer = &H4000000
    Private Const WS_CLIPCHILDREN As Integer = &H2000000

    ''' <summary>Throws a DirectShowException for a failed HRESULT (below 0).</summary>
    Private Sub Check(ByVal hr As Integer, ByVal message As String)
        If hr < 0 Then
            Throw New DirectShowException(hr, message)
        End If
    End Sub

    Public Sub ReleaseInstance(Of T)(ByRef obj As T)
        If obj IsNot Nothing AndAlso Marshal.IsComObject(obj) Then
            Marshal.ReleaseComObject(obj)
        End If
        obj = Nothing
    End Sub

    ''' <summary>A new filter graph manager, or Nothing when DirectShow cannot make one.</summary>
    Public Function CreateNewGraph() As IGraphBuilder
        Try
            Return CType(New FilterGraph(), IGraphBuilder)
        Catch ex As COMException
            Return Nothing
        End Try
    End Function

    Private Function EnumDevices(ByVal category As String) As List(Of IMoniker)
        Dim result As New List(Of IMoniker)
        Dim devEnum As ICreateDevEnum = CType(New SystemDeviceEnum(), ICreateDevEnum)
        Dim monikers As IEnumMoniker = Nothing
        Dim clsid As New Guid(category)
        ' S_FALSE and no enumerator when the category has no device.
        If devEnum.CreateClassEnumerator(clsid, monikers, 0) = 0 AndAlso monikers IsNot Nothing Then
            Dim one(0) As IMoniker
            Do While monikers.Next(1, one, IntPtr.Zero) = 0
                result.Add(one(0))
            Loop
            ReleaseInstance(monikers)
        End If
        ReleaseInstance(devEnum)
        Return result
    End Function

    Private Function FriendlyName(ByVal moniker As IMoniker) As String
        Dim bagObj As Object = Nothing
        Dim iid As Guid = GetType(IPropertyBag).GUID
        If moniker.BindToStorage(IntPtr.Zero, IntPtr.Zero, iid, bagObj) <> 0 Then
            Return ""
        End If
        Dim bag As IPropertyBag = CType(bagObj, IPropertyBag)
        Dim value As Object = Nothing
        Dim hr As Integer = bag.Read("FriendlyName", value, IntPtr.Zero)
        ReleaseInstance(bag)
        If hr <> 0 Then
            Return ""
        End If
        Return CStr(value)
    End Function

    ''' <summary>The friendly names of the category's devices, in the order DirectShow lists them.</summary>
    Public Function GetDeviceNames(ByVal category As String) As List(Of String)
        Dim names As New List(Of String)
        For Each moniker As IMoniker In EnumDevices(category)
            names.Add(FriendlyName(moniker))
            ReleaseInstance(moniker)
        Next
        Return names
    End Function

    ''' <summary>
    ''' Adds to graph the device of the category whose friendly name is name, after skipping skip
    ''' devices of that name; Nothing when there is no such device or it cannot be added.
    ''' </summary>
    Public Function AddFilter(ByVal graph As IGraphBuilder, ByVal category As String, ByVal name As String, ByVal skip As Integer, ByVal filterName As String) As IBaseFilter
        Dim found As IBaseFilter = Nothing
        For Each moniker As IMoniker In EnumDevices(category)
            If found Is Nothing AndAlso FriendlyName(moniker) = name Then
                If skip > 0 Then
                    skip -= 1
                Else
                    Dim obj As Object = Nothing
                    Dim iid As Guid = GetType(IBaseFilter).GUID
                    If moniker.BindToObject(IntPtr.Zero, IntPtr.Zero, iid, obj) = 0 Then
                        found = CType(obj, IBaseFilter)
                        If filterName = "" Then
                            filterName = name
                        End If
                        If graph.AddFilter(found, filterName) < 0 Then
                            ReleaseInstance(found)
                        End If
                    End If
                End If
            End If
            ReleaseInstance(moniker)
        Next
        Return found
    End Function

    ''' <summary>The filter's pin whose name is name, or Nothing.</summary>
    Public Function FindPin(ByVal filter As IBaseFilter, ByVal name As String) As IPin
        Dim pins As IEnumPins = Nothing
        If filter.EnumPins(pins) <> 0 Then
            Return Nothing
        End If
        Dim found As IPin = Nothing
        Dim one(0) As IPin
        Do While found Is Nothing AndAlso pins.Next(1, one, IntPtr.Zero) = 0
            Dim info As New PinInfo
            If one(0).QueryPinInfo(info) = 0 AndAlso info.name = name Then
                found = one(0)
            Else
                ReleaseInstance(one(0))
            End If
        Loop
        ReleaseInstance(pins)
        Return found
    End Function

    ''' <summary>The pin's stream capabilities, one FORMATINFORMATION for each capability index.</summary>
    Public Function EnumFormat(ByVal pin As IPin) As Collection
        Dim config As IAMStreamConfig = CType(pin, IAMStreamConfig)
        Dim count As Integer
        Dim size As Integer
        Check(config.GetNumberOfCapabilities(count, size), "フォーマット数を取得できません。")
        Dim result As New Collection
        For i As Integer = 0 To count - 1
            Dim mt As AMMediaType = GetFormat(pin, i)
            Dim info As New FORMATINFORMATION
            If mt IsNot Nothing Then
                If mt.formatType = FORMAT_VideoInfo AndAlso mt.formatPtr <> IntPtr.Zero Then
                    Dim vih As VideoInfoHeader = CType(Marshal.PtrToStructure(mt.formatPtr, GetType(VideoInfoHeader)), VideoInfoHeader)
                    info.Size = New Size(vih.bmiHeader.width, Math.Abs(vih.bmiHeader.height))
                End If
                DeleteMediaType(mt)
            End If
            result.Add(info)
        Next
        Return result
    End Function

    ''' <summary>The media type of capability index, or Nothing when the pin has no such index.</summary>
    Public Function GetFormat(ByVal pin As IPin, ByVal index As Integer) As AMMediaType
        Dim config As IAMStreamConfig = CType(pin, IAMStreamConfig)
        Dim count As Integer
        Dim size As Integer
        Check(config.GetNumberOfCapabilities(count, size), "フォーマット数を取得できません。")
        If index < 0 OrElse index >= count Then
            Return Nothing
        End If
        Dim caps As IntPtr = Marshal.AllocCoTaskMem(size)
        Dim ptr As IntPtr = IntPtr.Zero
        Try
            Check(config.GetStreamCaps(index, ptr, caps), "フォーマットを取得できません。")
        Finally
            Marshal.FreeCoTaskMem(caps)
        End Try
        Dim mt As New AMMediaType
        Marshal.PtrToStructure(ptr, mt)
        ' The format block now belongs to mt and is freed by DeleteMediaType.
        Marshal.FreeCoTaskMem(ptr)
        Return mt
    End Function

    Public Sub SetFormat(ByVal pin As IPin, ByVal mt As AMMediaType)
        If mt Is Nothing Then
            Exit Sub
        End If
        Check(CType(pin, IAMStreamConfig).SetFormat(mt), "フォーマットを設定できません。")
    End Sub

    ''' <summary>Frees the format block and the object that the media type holds.</summary>
    Public Sub DeleteMediaType(ByVal mt As AMMediaType)
        If mt.formatPtr <> IntPtr.Zero Then
            Marshal.FreeCoTaskMem(mt.formatPtr)
            mt.formatPtr = IntPtr.Zero
            mt.formatSize = 0
        End If
        If mt.unkPtr <> IntPtr.Zero Then
            Marshal.Release(mt.unkPtr)
            mt.unkPtr = IntPtr.Zero
        End If
    End Sub

    ''' <summary>
    ''' Builds the capture graph on graph: a sample grabber that takes RGB24 and buffers samples,
    ''' connected to pin and rendered to the video renderer. Returns the grabber; throws a
    ''' DirectShowException when a step fails.
    ''' </summary>
    Public Function BuildCaptureGraph(ByVal graph As IGraphBuilder, ByVal pin As IPin) As ISampleGrabber
        Dim filter As IBaseFilter = CType(New SampleGrabber(), IBaseFilter)
        Dim grabber As ISampleGrabber = CType(filter, ISampleGrabber)
        Dim mt As New AMMediaType
        mt.majorType = MEDIATYPE_Video
        mt.subType = MEDIASUBTYPE_RGB24
        mt.formatType = FORMAT_VideoInfo
        Check(grabber.SetMediaType(mt), "サンプルグラバーを設定できません。")
        Check(grabber.SetBufferSamples(True), "サンプルグラバーを設定できません。")
        Check(graph.AddFilter(filter, "Sample Grabber"), "サンプルグラバーを追加できません。")
        Check(graph.Connect(pin, FindPin(filter, "Input")), "カメラを接続できません。")
        Check(graph.Render(FindPin(filter, "Output")), "映像を表示できません。")
        Return grabber
    End Function

    ''' <summary>
    ''' Copies a sample's RGB24 picture out of buffer into a new bitmap of that size, row for row
    ''' (packed 3-byte pixels, no padding, so 640 wide is 1920 bytes a row), so the buffer can be
    ''' freed afterwards.
    ''' </summary>
    Public Function CopyFrame(ByVal buffer As IntPtr, ByVal size As Size) As Bitmap
        Dim result As New Bitmap(size.Width, size.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim bits As Imaging.BitmapData = result.LockBits(New Rectangle(Point.Empty, size), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format24bppRgb)
        Dim row(size.Width * 3 - 1) As Byte
        For y As Integer = 0 To size.Height - 1
            Marshal.Copy(IntPtr.Add(buffer, y * row.Length), row, 0, row.Length)
            Marshal.Copy(row, 0, IntPtr.Add(bits.Scan0, y * bits.Stride), row.Length)
        Next
        result.UnlockBits(bits)
        Return result
    End Function

    Public Function GetVideoSize(ByVal graph As IGraphBuilder) As Size
        Dim video As IBasicVideo = CType(graph, IBasicVideo)
        Dim width As Integer
        Dim height As Integer
        Check(video.get_VideoWidth(width), "映像の幅を取得できません。")
        Check(video.get_VideoHeight(height), "映像の高さを取得できません。")
        Return New Size(width, height)
    End Function

    ''' <summary>
    ''' Makes the graph's video window a child of control, placed in its client area; KeepAspect
    ''' keeps the picture's aspect and centres it.
    ''' </summary>
    Public Sub SetVideoRenderer(ByVal graph As IGraphBuilder, ByVal control As Control, ByVal scale As RendererScale)
        Dim window As IVideoWindow = CType(graph, IVideoWindow)
        Check(window.put_Owner(control.Handle), "映像の表示先を設定できません。")
        Check(window.put_WindowStyle(WS_CHILD Or WS_CLIPSIBLINGS Or WS_CLIPCHILDREN), "映像の表示形式を設定できません。")
        Dim area As Size = control.ClientSize
        Dim place As New Rectangle(0, 0, area.Width, area.Height)
        Dim video As Size = GetVideoSize(graph)
        If scale = RendererScale.KeepAspect AndAlso video.Width > 0 AndAlso video.Height > 0 Then
            Dim ratio As Double = Math.Min(area.Width / video.Width, area.Height / video.Height)
            Dim width As Integer = CInt(video.Width * ratio)
            Dim height As Integer = CInt(video.Height * ratio)
            place = New Rectangle((area.Width - width) \ 2, (area.Height - height) \ 2, width, height)
        End If
        Check(window.SetWindowPosition(place.X, place.Y, place.Width, place.Height), "映像の位置を設定できません。")
    End Sub

End Module
