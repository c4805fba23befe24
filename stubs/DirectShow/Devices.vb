' STAND-IN for DirectShow's system device enumerator and a video capture device, compiled in place
' of src/DirectShowClasses.vb where Windows' DirectShow is absent (no COM, no camera). It lists two
' video input devices, both named "Stand-in Camera", each with one output pin "キャプチャ": the
' first offers 320x240 and 640x480 RGB24, the second 640x480 and 1280x720.
Imports System.Runtime.InteropServices
Imports WebCameraSnap.DirectShowDefine

Public Class SystemDeviceEnum
    Implements ICreateDevEnum

    Public Function CreateClassEnumerator(ByRef deviceClass As Guid, ByRef enumMoniker As IEnumMoniker, ByVal flags As Integer) As Integer Implements ICreateDevEnum.CreateClassEnumerator
        If deviceClass <> New Guid(GUIDString.FilterCategory.CLSID_VideoInputDeviceCategory) Then
            enumMoniker = Nothing
            Return StandIn.S_FALSE
        End If
        ' Two fixed devices are listed whatever is plugged in and whatever the flags say, where
        ' the real enumerator lists the installed devices of the category.
        Dim devices As New List(Of IMoniker)
        devices.Add(New DeviceMoniker("Stand-in Camera", New Size() {New Size(320, 240), New Size(640, 480)}))
        devices.Add(New DeviceMoniker("Stand-in Camera", New Size() {New Size(640, 480), New Size(1280, 720)}))
        enumMoniker = New MonikerList(devices)
        Return StandIn.S_OK
    End Function
End Class

Friend Class MonikerList
    Implements IEnumMoniker

    Private ReadOnly items As List(Of IMoniker)
    Private position As Integer

    Public Sub New(ByVal items As List(Of IMoniker))
        Me.items = items
    End Sub

    Public Function [Next](ByVal count As Integer, ByVal monikers() As IMoniker, ByVal fetched As IntPtr) As Integer Implements IEnumMoniker.Next
        Dim n As Integer = 0
        Do While n < count AndAlso position < items.Count
            monikers(n) = items(position)
            n += 1
            position += 1
        Loop
        If fetched <> IntPtr.Zero Then Marshal.WriteInt32(fetched, n)
        Return If(n = count, StandIn.S_OK, StandIn.S_FALSE)
    End Function
End Class

''' <summary>A device's moniker: its property bag holds the friendly name, and it binds to the device.</summary>
Friend Class DeviceMoniker
    Implements IMoniker, IPropertyBag

    Private ReadOnly friendlyName As String
    Private ReadOnly sizes() As Size

    Public Sub New(ByVal friendlyName As String, ByVal sizes() As Size)
        Me.friendlyName = friendlyName
        Me.sizes = sizes
    End Sub

    Public Function BindToObject(ByVal bindCtx As IntPtr, ByVal toLeft As IntPtr, ByRef iid As Guid, ByRef result As Object) As Integer Implements IMoniker.BindToObject
        ' The iid is ignored and a new camera is made on each bind, where a real moniker answers
        ' with the interface that iid names.
        result = New StandInCamera(sizes)
        Return StandIn.S_OK
    End Function

    Public Function BindToStorage(ByVal bindCtx As IntPtr, ByVal toLeft As IntPtr, ByRef iid As Guid, ByRef result As Object) As Integer Implements IMoniker.BindToStorage
        result = Me
        Return StandIn.S_OK
    End Function

    Public Function Read(ByVal name As String, ByRef value As Object, ByVal errorLog As IntPtr) As Integer Implements IPropertyBag.Read
        If name <> "FriendlyName" Then Return StandIn.E_INVALIDARG
        value = friendlyName
        Return StandIn.S_OK
    End Function

    Public Function GetClassID(ByRef classID As Guid) As Integer Implements IMoniker.GetClassID
        Return StandIn.E_NOTIMPL
    End Function
    Public Function IsDirty() As Integer Implements IMoniker.IsDirty
        Return StandIn.S_FALSE
    End Function
    Public Function Load(ByVal stream As IntPtr) As Integer Implements IMoniker.Load
        Return StandIn.E_NOTIMPL
    End Function
    Public Function Save(ByVal stream As IntPtr, ByVal clearDirty As Boolean) As Integer Implements IMoniker.Save
        Return StandIn.E_NOTIMPL
    End Function
    Public Function GetSizeMax(ByRef size As Long) As Integer Implements IMoniker.GetSizeMax
        Return StandIn.E_NOTIMPL
    End Function
End Class

''' <summary>The capture device: one output pin, "キャプチャ".</summary>
Friend Class StandInCamera
    Inherits StandInFilter

    Public Sub New(ByVal sizes() As Size)
        AddPin(New CapturePin(Me, sizes))
    End Sub
End Class

''' <summary>The camera's output pin and its stream configuration: RGB24 at one of its sizes.</summary>
Friend Class CapturePin
    Inherits StandInPin
    Implements IAMStreamConfig

    Private ReadOnly sizes() As Size
    Private current As Size

    Public Sub New(ByVal owner As StandInFilter, ByVal sizes() As Size)
        MyBase.New(owner, "キャプチャ", PinDirection.Output)
        Me.sizes = sizes
        current = sizes(0)
    End Sub

    ''' <summary>Offers the current format to the receiving pin.</summary>
    Public Overrides Function Connect(ByVal receivePin As IPin, ByVal mt As AMMediaType) As Integer
        Dim offer As AMMediaType = StandIn.VideoType(current)
        ' No check for an existing connection is made before offering, where a real pin answers
        ' VFW_E_ALREADY_CONNECTED; the mt argument is ignored too.
        Dim hr As Integer = receivePin.ReceiveConnection(Me, offer)
        If hr = StandIn.S_OK Then
            ConnectedPin = receivePin
        End If
        DeleteMediaType(offer)
        Return hr
    End Function

    Public Function GetNumberOfCapabilities(ByRef count As Integer, ByRef size As Integer) As Integer Implements IAMStreamConfig.GetNumberOfCapabilities
        count = sizes.Length
        ' VIDEO_STREAM_CONFIG_CAPS is 128 bytes.
        size = 128
        Return StandIn.S_OK
    End Function

    Public Function GetStreamCaps(ByVal index As Integer, ByRef mt As IntPtr, ByVal streamConfigCaps As IntPtr) As Integer Implements IAMStreamConfig.GetStreamCaps
        If index < 0 Then Return StandIn.E_INVALIDARG
        If index >= sizes.Length Then Return StandIn.S_FALSE
        ' streamConfigCaps is left unwritten, where a real pin fills that caps structure.
        mt = Marshal.AllocCoTaskMem(Marshal.SizeOf(GetType(AMMediaType)))
        Marshal.StructureToPtr(StandIn.VideoType(sizes(index)), mt, False)
        Return StandIn.S_OK
    End Function

    Public Function SetFormat(ByVal mt As AMMediaType) As Integer Implements IAMStreamConfig.SetFormat
        If ConnectedPin IsNot Nothing Then Return StandIn.VFW_E_ALREADY_CONNECTED
        Dim wanted As Size = StandIn.VideoSize(mt)
        If mt.subType <> MEDIASUBTYPE_RGB24 OrElse Array.IndexOf(sizes, wanted) < 0 Then
            Return StandIn.VFW_E_INVALIDMEDIATYPE
        End If
        current = wanted
        Return StandIn.S_OK
    End Function

    Public Function GetFormat(ByRef mt As IntPtr) As Integer Implements IAMStreamConfig.GetFormat
        ' A real pin returns its current format here.
        Return StandIn.E_NOTIMPL
    End Function
End Class
