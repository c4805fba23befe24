Imports System.Runtime.InteropServices

''' <summary>
''' DirectShow's COM interfaces, structures and constants, as far as the program uses them. Each
''' interface keeps DirectShow's IID and its methods in vtable order up to the last one called;
''' every method returns its HRESULT.
''' </summary>
Public Module DirectShowDefine

    Public Enum WindowState
        Hide = 0
        Normal = 1
    End Enum

    ''' <summary>
    ''' Plain Integer values, matching put_WindowState and get_WindowState, which take an Integer
    ''' rather than this enum.
    ''' </summary>
    Public Enum IVideoWindowWindowState
        Normal = 1
        Minimized = 2
    End Enum

    ''' <summary>
    ''' Numbered as PinInfo.dir receives it, a 4-byte integer: 0 for an input pin, 1 for an output
    ''' pin.
    ''' </summary>
    Public Enum PinDirection
        Input = 0
        Output = 1
    End Enum

    Public Class GUIDString
        Public Class FilterCategory
            ''' <summary>
            ''' Kept as a braced string because DirectShowUtility.EnumDevices turns the category
            ''' into a Guid with New Guid(category), which accepts this form.
            ''' </summary>
            Public Const CLSID_VideoInputDeviceCategory As String = "{860BB310-5D01-11d0-BD3B-00A0C911CE86}"
        End Class
    End Class

    ''' <summary>
    ''' ReadOnly fields, since a Guid cannot be Const. BuildCaptureGraph copies them into the
    ''' grabber's requested media type, and EnumFormat reads formatPtr as a VideoInfoHeader only
    ''' when formatType equals FORMAT_VideoInfo.
    ''' </summary>
    Public ReadOnly MEDIATYPE_Video As New Guid("73646976-0000-0010-8000-00AA00389B71")
    Public ReadOnly MEDIASUBTYPE_RGB24 As New Guid("e436eb7d-524f-11ce-9f53-0020af0ba770")
    Public ReadOnly FORMAT_VideoInfo As New Guid("05589f80-c356-11ce-bf01-00aa0055595a")

    ''' <summary>
    ''' A class, not a structure, so it passes by reference: a ByVal AMMediaType argument sends a
    ''' pointer to the marshaled fields, and GetFormat can fill an existing instance with
    ''' Marshal.PtrToStructure. Field order and sizes must stay those of AM_MEDIA_TYPE.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class AMMediaType
        Public majorType As Guid
        Public subType As Guid
        ''' <summary>
        ''' Marshaled as 4-byte BOOL values; 1-byte Booleans would shift sampleSize and every later
        ''' field.
        ''' </summary>
        <MarshalAs(UnmanagedType.Bool)> Public fixedSizeSamples As Boolean
        <MarshalAs(UnmanagedType.Bool)> Public temporalCompression As Boolean
        Public sampleSize As Integer
        Public formatType As Guid
        ''' <summary>
        ''' Raw pointers, because DeleteMediaType releases unkPtr and frees formatPtr itself once a
        ''' media type has come from native memory.
        ''' </summary>
        Public unkPtr As IntPtr
        Public formatSize As Integer
        Public formatPtr As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    ''' <summary>
    ''' Every field already falls on a 2-byte boundary (the two Shorts sit at offsets 12 and 14), so
    ''' the layout is 40 bytes either way.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure BitmapInfoHeader
        Public size As Integer
        Public width As Integer
        ''' <summary>
        ''' The sign gives row order: positive is bottom-up, negative top-down, which is why
        ''' EnumFormat shows Math.Abs of it.
        ''' </summary>
        Public height As Integer
        Public planes As Short
        Public bitCount As Short
        Public compression As Integer
        Public imageSize As Integer
        Public xPelsPerMeter As Integer
        Public yPelsPerMeter As Integer
        Public clrUsed As Integer
        Public clrImportant As Integer
    End Structure

    ''' <summary>
    ''' Default sequential layout puts the two RECTs at 0 and 16 and the two Integers at 32 and 36.
    ''' avgTimePerFrame then lands at 40, and bmiHeader at 48.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure VideoInfoHeader
        Public srcRect As RECT
        Public targetRect As RECT
        Public bitRate As Integer
        Public bitErrorRate As Integer
        ''' <summary>
        ''' Frame duration in 100-nanosecond units; 333333 is about 30 frames a second.
        ''' </summary>
        Public avgTimePerFrame As Long
        Public bmiHeader As BitmapInfoHeader
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure PinInfo
        Public filter As IBaseFilter
        Public dir As PinDirection
        ''' <summary>
        ''' Unicode charset and ByValTStr read the fixed 128-character buffer as a string ending at
        ''' its first null, so FindPin can compare name with =.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> Public name As String
    End Structure

    ''' <summary>
    ''' Derived from IUnknown; the first eight methods are IFilterGraph's, in its order, ahead of
    ''' Connect and Render. DirectShowUtility calls AddFilter, Connect and Render, so removing or
    ''' reordering any earlier line sends those calls to the wrong slot.
    ''' </summary>
    <ComImport(), Guid("56a868a9-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IGraphBuilder
        <PreserveSig()> Function AddFilter(ByVal filter As IBaseFilter, <MarshalAs(UnmanagedType.LPWStr)> ByVal name As String) As Integer
        <PreserveSig()> Function RemoveFilter(ByVal filter As IBaseFilter) As Integer
        <PreserveSig()> Function EnumFilters(ByRef filterList As IntPtr) As Integer
        <PreserveSig()> Function FindFilterByName(<MarshalAs(UnmanagedType.LPWStr)> ByVal name As String, ByRef filter As IBaseFilter) As Integer
        <PreserveSig()> Function ConnectDirect(ByVal pinOut As IPin, ByVal pinIn As IPin, ByVal mt As AMMediaType) As Integer
        <PreserveSig()> Function Reconnect(ByVal pin As IPin) As Integer
        <PreserveSig()> Function Disconnect(ByVal pin As IPin) As Integer
        <PreserveSig()> Function SetDefaultSyncSource() As Integer
        ''' <summary>
        ''' Connect may insert intermediate filters when the pins cannot connect directly;
        ''' BuildCaptureGraph passes the camera pin and the grabber's Input pin.
        ''' </summary>
        <PreserveSig()> Function Connect(ByVal pinOut As IPin, ByVal pinIn As IPin) As Integer
        <PreserveSig()> Function Render(ByVal pinOut As IPin) As Integer
    End Interface

    ''' <summary>
    ''' Dual: the interface derives from IDispatch, so the runtime reserves the dispatch slots ahead
    ''' of Run.
    ''' </summary>
    <ComImport(), Guid("56a868b1-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IMediaControl
        <PreserveSig()> Function Run() As Integer
        <PreserveSig()> Function Pause() As Integer
        <PreserveSig()> Function [Stop]() As Integer
    End Interface

    ''' <summary>
    ''' SetVideoRenderer calls put_Owner, put_WindowStyle and SetWindowPosition, so every slot up to
    ''' the last of these stays in COM order. BorderColor and FullScreenMode put their getter first.
    ''' </summary>
    <ComImport(), Guid("56a868b4-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IVideoWindow
        <PreserveSig()> Function put_Caption(<MarshalAs(UnmanagedType.BStr)> ByVal caption As String) As Integer
        <PreserveSig()> Function get_Caption(<MarshalAs(UnmanagedType.BStr)> ByRef caption As String) As Integer
        <PreserveSig()> Function put_WindowStyle(ByVal style As Integer) As Integer
        <PreserveSig()> Function get_WindowStyle(ByRef style As Integer) As Integer
        <PreserveSig()> Function put_WindowStyleEx(ByVal style As Integer) As Integer
        <PreserveSig()> Function get_WindowStyleEx(ByRef style As Integer) As Integer
        <PreserveSig()> Function put_AutoShow(ByVal autoShow As Integer) As Integer
        <PreserveSig()> Function get_AutoShow(ByRef autoShow As Integer) As Integer
        <PreserveSig()> Function put_WindowState(ByVal state As Integer) As Integer
        <PreserveSig()> Function get_WindowState(ByRef state As Integer) As Integer
        <PreserveSig()> Function put_BackgroundPalette(ByVal palette As Integer) As Integer
        <PreserveSig()> Function get_BackgroundPalette(ByRef palette As Integer) As Integer
        <PreserveSig()> Function put_Visible(ByVal visible As Integer) As Integer
        <PreserveSig()> Function get_Visible(ByRef visible As Integer) As Integer
        <PreserveSig()> Function put_Left(ByVal left As Integer) As Integer
        <PreserveSig()> Function get_Left(ByRef left As Integer) As Integer
        <PreserveSig()> Function put_Width(ByVal width As Integer) As Integer
        <PreserveSig()> Function get_Width(ByRef width As Integer) As Integer
        <PreserveSig()> Function put_Top(ByVal top As Integer) As Integer
        <PreserveSig()> Function get_Top(ByRef top As Integer) As Integer
        <PreserveSig()> Function put_Height(ByVal height As Integer) As Integer
        <PreserveSig()> Function get_Height(ByRef height As Integer) As Integer
        ''' <summary>
        ''' SetVideoRenderer passes control.Handle here, together with the WS_CHILD style, so the
        ''' video draws inside that control.
        ''' </summary>
        <PreserveSig()> Function put_Owner(ByVal owner As IntPtr) As Integer
        <PreserveSig()> Function get_Owner(ByRef owner As IntPtr) As Integer
        <PreserveSig()> Function put_MessageDrain(ByVal drain As IntPtr) As Integer
        <PreserveSig()> Function get_MessageDrain(ByRef drain As IntPtr) As Integer
        <PreserveSig()> Function get_BorderColor(ByRef color As Integer) As Integer
        <PreserveSig()> Function put_BorderColor(ByVal color As Integer) As Integer
        <PreserveSig()> Function get_FullScreenMode(ByRef fullScreen As Integer) As Integer
        <PreserveSig()> Function put_FullScreenMode(ByVal fullScreen As Integer) As Integer
        <PreserveSig()> Function SetWindowForeground(ByVal focus As Integer) As Integer
        <PreserveSig()> Function NotifyOwnerMessage(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        <PreserveSig()> Function SetWindowPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
    End Interface

    <ComImport(), Guid("56a868b5-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IBasicVideo
        ''' <summary>
        ''' Double because this value is in seconds, unlike the 100-nanosecond Long in
        ''' VideoInfoHeader.
        ''' </summary>
        <PreserveSig()> Function get_AvgTimePerFrame(ByRef time As Double) As Integer
        <PreserveSig()> Function get_BitRate(ByRef rate As Integer) As Integer
        <PreserveSig()> Function get_BitErrorRate(ByRef rate As Integer) As Integer
        ''' <summary>
        ''' GetVideoSize reads these two; the three getters before them keep their slots.
        ''' </summary>
        <PreserveSig()> Function get_VideoWidth(ByRef width As Integer) As Integer
        <PreserveSig()> Function get_VideoHeight(ByRef height As Integer) As Integer
    End Interface

    <ComImport(), Guid("6B652FFF-11FE-4fce-92AD-0266B5D7C78F"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface ISampleGrabber
        <PreserveSig()> Function SetOneShot(<MarshalAs(UnmanagedType.Bool)> ByVal oneShot As Boolean) As Integer
        <PreserveSig()> Function SetMediaType(ByVal mt As AMMediaType) As Integer
        <PreserveSig()> Function GetConnectedMediaType(<Out()> ByVal mt As AMMediaType) As Integer
        ''' <summary>
        ''' With buffering on, the grabber keeps the latest sample for GetCurrentBuffer.
        ''' BuildCaptureGraph turns it on before adding the filter.
        ''' </summary>
        <PreserveSig()> Function SetBufferSamples(<MarshalAs(UnmanagedType.Bool)> ByVal bufferThem As Boolean) As Integer
        ''' <summary>
        ''' bufferSize goes in as the buffer's capacity and returns the bytes used; with IntPtr.Zero
        ''' as buffer, only the needed size comes back.
        ''' </summary>
        <PreserveSig()> Function GetCurrentBuffer(ByRef bufferSize As Integer, ByVal buffer As IntPtr) As Integer
    End Interface

    ''' <summary>
    ''' The first seven methods come from IPersist and IMediaFilter and keep EnumPins, which FindPin
    ''' calls, at its slot.
    ''' </summary>
    <ComImport(), Guid("56a86895-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IBaseFilter
        <PreserveSig()> Function GetClassID(ByRef classID As Guid) As Integer
        <PreserveSig()> Function [Stop]() As Integer
        <PreserveSig()> Function Pause() As Integer
        <PreserveSig()> Function Run(ByVal start As Long) As Integer
        <PreserveSig()> Function GetState(ByVal milliSecsTimeout As Integer, ByRef state As Integer) As Integer
        <PreserveSig()> Function SetSyncSource(ByVal clock As IntPtr) As Integer
        <PreserveSig()> Function GetSyncSource(ByRef clock As IntPtr) As Integer
        <PreserveSig()> Function EnumPins(ByRef pinList As IEnumPins) As Integer
    End Interface

    <ComImport(), Guid("56a86891-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IPin
        <PreserveSig()> Function Connect(ByVal receivePin As IPin, ByVal mt As AMMediaType) As Integer
        <PreserveSig()> Function ReceiveConnection(ByVal connector As IPin, ByVal mt As AMMediaType) As Integer
        <PreserveSig()> Function Disconnect() As Integer
        <PreserveSig()> Function ConnectedTo(ByRef pin As IPin) As Integer
        <PreserveSig()> Function ConnectionMediaType(<Out()> ByVal mt As AMMediaType) As Integer
        ''' <summary>
        ''' ByRef passes the structure's address; the callee fills filter, dir and name.
        ''' </summary>
        <PreserveSig()> Function QueryPinInfo(ByRef info As PinInfo) As Integer
    End Interface

    <ComImport(), Guid("56a86892-0ad4-11ce-b03a-0020af0ba770"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IEnumPins
        ''' <summary>
        ''' SizeParamIndex 0 sizes the array from count, and fetched may be IntPtr.Zero only when
        ''' count is 1. The call returns 0 while it delivers every requested item and a nonzero
        ''' success code at the end, which is why DirectShowUtility loops while it gets 0.
        ''' </summary>
        <PreserveSig()> Function [Next](ByVal count As Integer, <Out(), MarshalAs(UnmanagedType.LPArray, SizeParamIndex:=0)> ByVal pins() As IPin, ByVal fetched As IntPtr) As Integer
    End Interface

    <ComImport(), Guid("C6E13340-30AC-11d0-A18C-00A0C9118956"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IAMStreamConfig
        <PreserveSig()> Function SetFormat(ByVal mt As AMMediaType) As Integer
        ''' <summary>
        ''' The callee allocates the media type, so only its address comes back.
        ''' </summary>
        <PreserveSig()> Function GetFormat(ByRef mt As IntPtr) As Integer
        ''' <summary>
        ''' size is the byte length of the capabilities structure that GetStreamCaps fills;
        ''' GetFormat allocates exactly that much before each call.
        ''' </summary>
        <PreserveSig()> Function GetNumberOfCapabilities(ByRef count As Integer, ByRef size As Integer) As Integer
        <PreserveSig()> Function GetStreamCaps(ByVal index As Integer, ByRef mt As IntPtr, ByVal streamConfigCaps As IntPtr) As Integer
    End Interface

    <ComImport(), Guid("29840822-5B84-11D0-BD3B-00A0C911CE86"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface ICreateDevEnum
        <PreserveSig()> Function CreateClassEnumerator(ByRef deviceClass As Guid, ByRef enumMoniker As IEnumMoniker, ByVal flags As Integer) As Integer
    End Interface

    <ComImport(), Guid("00000102-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IEnumMoniker
        <PreserveSig()> Function [Next](ByVal count As Integer, <Out(), MarshalAs(UnmanagedType.LPArray, SizeParamIndex:=0)> ByVal monikers() As IMoniker, ByVal fetched As IntPtr) As Integer
    End Interface

    ''' <summary>
    ''' IPersist's and IPersistStream's five methods hold the slots ahead of BindToObject and
    ''' BindToStorage.
    ''' </summary>
    <ComImport(), Guid("0000000f-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IMoniker
        <PreserveSig()> Function GetClassID(ByRef classID As Guid) As Integer
        <PreserveSig()> Function IsDirty() As Integer
        <PreserveSig()> Function Load(ByVal stream As IntPtr) As Integer
        <PreserveSig()> Function Save(ByVal stream As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByVal clearDirty As Boolean) As Integer
        <PreserveSig()> Function GetSizeMax(ByRef size As Long) As Integer
        ''' <summary>
        ''' result comes back as an IUnknown object that callers convert with CType. iid is the GUID
        ''' of the interface declared here, taken with GetType(...).GUID.
        ''' </summary>
        <PreserveSig()> Function BindToObject(ByVal bindCtx As IntPtr, ByVal toLeft As IntPtr, ByRef iid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef result As Object) As Integer
        <PreserveSig()> Function BindToStorage(ByVal bindCtx As IntPtr, ByVal toLeft As IntPtr, ByRef iid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef result As Object) As Integer
    End Interface

    ''' <summary>
    ''' value receives a VARIANT; for FriendlyName that is a string, which FriendlyName converts
    ''' with CStr. errorLog stays IntPtr.Zero.
    ''' </summary>
    <ComImport(), Guid("55272A00-42CB-11CE-8135-00AA004BB851"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Public Interface IPropertyBag
        <PreserveSig()> Function Read(<MarshalAs(UnmanagedType.LPWStr)> ByVal name As String, ByRef value As Object, ByVal errorLog As IntPtr) As Integer
    End Interface

End Module
