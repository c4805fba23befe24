' STAND-IN for DirectShow's filters and pins, shared by the stand-in camera, sample grabber and
' filter graph of this folder. Compiled only where Windows' DirectShow is absent.
Imports System.Runtime.InteropServices
Imports WebCameraSnap.DirectShowDefine

Friend Module StandIn
    Public Const S_OK As Integer = 0
    Public Const S_FALSE As Integer = 1
    Public Const E_NOTIMPL As Integer = &H80004001
    Public Const E_INVALIDARG As Integer = &H80070057
    Public Const VFW_E_INVALIDMEDIATYPE As Integer = &H80040200
    Public Const VFW_E_NOT_CONNECTED As Integer = &H80040209
    Public Const VFW_E_ALREADY_CONNECTED As Integer = &H80040204
    Public Const VFW_E_TYPE_NOT_ACCEPTED As Integer = &H8004022A

    ''' <summary>A bottom-up RGB24 VideoInfo media type of that size; its format block is allocated.</summary>
    Public Function VideoType(ByVal size As Size) As AMMediaType
        Dim vih As New VideoInfoHeader
        vih.bmiHeader.size = Marshal.SizeOf(GetType(BitmapInfoHeader))
        vih.bmiHeader.width = size.Width
        vih.bmiHeader.height = size.Height
        vih.bmiHeader.planes = 1
        vih.bmiHeader.bitCount = 24
        vih.bmiHeader.imageSize = size.Width * size.Height * 3
        Dim mt As New AMMediaType
        mt.majorType = MEDIATYPE_Video
        mt.subType = MEDIASUBTYPE_RGB24
        mt.fixedSizeSamples = True
        mt.sampleSize = vih.bmiHeader.imageSize
        mt.formatType = FORMAT_VideoInfo
        mt.formatSize = Marshal.SizeOf(GetType(VideoInfoHeader))
        mt.formatPtr = Marshal.AllocCoTaskMem(mt.formatSize)
        Marshal.StructureToPtr(vih, mt.formatPtr, False)
        Return mt
    End Function

    ''' <summary>The picture size of a VideoInfo media type, or empty.</summary>
    Public Function VideoSize(ByVal mt As AMMediaType) As Size
        If mt Is Nothing OrElse mt.formatType <> FORMAT_VideoInfo OrElse mt.formatPtr = IntPtr.Zero Then
            Return Size.Empty
        End If
        Dim vih As VideoInfoHeader = CType(Marshal.PtrToStructure(mt.formatPtr, GetType(VideoInfoHeader)), VideoInfoHeader)
        Return New Size(vih.bmiHeader.width, Math.Abs(vih.bmiHeader.height))
    End Function
End Module

''' <summary>A filter that only holds its pins; it runs as its graph does.</summary>
Public Class StandInFilter
    Implements IBaseFilter

    Private ReadOnly pins As New List(Of IPin)

    Protected Sub AddPin(ByVal pin As IPin)
        pins.Add(pin)
    End Sub

    Public Function EnumPins(ByRef pinList As IEnumPins) As Integer Implements IBaseFilter.EnumPins
        pinList = New PinList(pins)
        Return S_OK
    End Function

    Public Function GetClassID(ByRef classID As Guid) As Integer Implements IBaseFilter.GetClassID
        ' The .NET type's GUID is given, not a registered DirectShow CLSID as a real filter gives.
        classID = Me.GetType().GUID
        Return S_OK
    End Function
    ''' <summary>
    ''' State changes do nothing and GetState is not implemented, where a real filter changes and
    ''' reports its state.
    ''' </summary>
    Public Function [Stop]() As Integer Implements IBaseFilter.Stop
        Return S_OK
    End Function
    Public Function Pause() As Integer Implements IBaseFilter.Pause
        Return S_OK
    End Function
    Public Function Run(ByVal start As Long) As Integer Implements IBaseFilter.Run
        Return S_OK
    End Function
    Public Function GetState(ByVal milliSecsTimeout As Integer, ByRef state As Integer) As Integer Implements IBaseFilter.GetState
        Return E_NOTIMPL
    End Function
    Public Function SetSyncSource(ByVal clock As IntPtr) As Integer Implements IBaseFilter.SetSyncSource
        Return S_OK
    End Function
    Public Function GetSyncSource(ByRef clock As IntPtr) As Integer Implements IBaseFilter.GetSyncSource
        Return E_NOTIMPL
    End Function
End Class

Friend Class PinList
    Implements IEnumPins

    Private ReadOnly items As List(Of IPin)
    Private position As Integer

    Public Sub New(ByVal items As List(Of IPin))
        Me.items = items
    End Sub

    Public Function [Next](ByVal count As Integer, ByVal pins() As IPin, ByVal fetched As IntPtr) As Integer Implements IEnumPins.Next
        Dim n As Integer = 0
        Do While n < count AndAlso position < items.Count
            pins(n) = items(position)
            n += 1
            position += 1
        Loop
        If fetched <> IntPtr.Zero Then Marshal.WriteInt32(fetched, n)
        Return If(n = count, S_OK, S_FALSE)
    End Function
End Class

''' <summary>A pin with a name and a direction that keeps the pin it is connected with.</summary>
Public Class StandInPin
    Implements IPin

    Private ReadOnly owner As StandInFilter
    Private ReadOnly name As String
    Private ReadOnly direction As PinDirection
    Protected ConnectedPin As IPin

    Public Sub New(ByVal owner As StandInFilter, ByVal name As String, ByVal direction As PinDirection)
        Me.owner = owner
        Me.name = name
        Me.direction = direction
    End Sub

    Public Overridable Function Connect(ByVal receivePin As IPin, ByVal mt As AMMediaType) As Integer Implements IPin.Connect
        Return E_NOTIMPL
    End Function

    Public Overridable Function ReceiveConnection(ByVal connector As IPin, ByVal mt As AMMediaType) As Integer Implements IPin.ReceiveConnection
        Return E_NOTIMPL
    End Function

    Public Function Disconnect() As Integer Implements IPin.Disconnect
        If ConnectedPin Is Nothing Then Return S_FALSE
        ConnectedPin = Nothing
        Return S_OK
    End Function

    Public Function ConnectedTo(ByRef pin As IPin) As Integer Implements IPin.ConnectedTo
        pin = ConnectedPin
        Return If(pin Is Nothing, VFW_E_NOT_CONNECTED, S_OK)
    End Function

    Public Function ConnectionMediaType(ByVal mt As AMMediaType) As Integer Implements IPin.ConnectionMediaType
        ' A real connected pin copies its connection's media type here.
        Return E_NOTIMPL
    End Function

    Public Function QueryPinInfo(ByRef info As PinInfo) As Integer Implements IPin.QueryPinInfo
        info.filter = owner
        info.dir = direction
        info.name = name
        Return S_OK
    End Function
End Class
