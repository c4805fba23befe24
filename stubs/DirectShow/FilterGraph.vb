' STAND-IN for DirectShow's Filter Graph Manager, compiled in place of src/DirectShowClasses.vb
' where Windows' DirectShow is absent. It joins the stand-in camera to the stand-in sample
' grabber, and while it runs it paints the grabber's newest frame into the window it was given as
' owner, at the position it was given; it keeps the window state it is told.
Imports WebCameraSnap.DirectShowDefine

Public Class FilterGraph
    Implements IGraphBuilder, IMediaControl, IVideoWindow, IBasicVideo

    Private ReadOnly filters As New List(Of IBaseFilter)
    Private source As SampleGrabber
    Private owner As Control
    Private place As Rectangle
    Private state As Integer = WindowState.Normal
    Private WithEvents painter As Timer

    Public Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer Implements IGraphBuilder.AddFilter
        ' The name is dropped, where the real manager keeps it for FindFilterByName.
        filters.Add(filter)
        Return StandIn.S_OK
    End Function

    Public Function Connect(ByVal pinOut As IPin, ByVal pinIn As IPin) As Integer Implements IGraphBuilder.Connect
        If pinOut Is Nothing OrElse pinIn Is Nothing Then Return StandIn.E_INVALIDARG
        ' Pins are joined straight, with no intermediate filters added as the real intelligent
        ' connect may add.
        Return pinOut.Connect(pinIn, Nothing)
    End Function

    ''' <summary>Renders a sample grabber's output: its frames become the video window's picture.</summary>
    Public Function Render(ByVal pinOut As IPin) As Integer Implements IGraphBuilder.Render
        If pinOut Is Nothing Then Return StandIn.E_INVALIDARG
        Dim info As New PinInfo
        pinOut.QueryPinInfo(info)
        ' No renderer is added, unlike the real Render: the grabber behind the pin is only kept as
        ' the picture source, and any other filter answers VFW_E_NOT_CONNECTED.
        source = TryCast(info.filter, SampleGrabber)
        If source Is Nothing OrElse source.FrameSize.IsEmpty Then Return StandIn.VFW_E_NOT_CONNECTED
        Return StandIn.S_OK
    End Function

    ''' <summary>Answers S_OK: the painting timer runs at once, so the graph has started.</summary>
    Public Function Run() As Integer Implements IMediaControl.Run
        If source Is Nothing Then Return StandIn.VFW_E_NOT_CONNECTED
        ' Filters are not told to run; a 100 ms timer paints about ten frames a second.
        If painter Is Nothing Then
            painter = New Timer()
            painter.Interval = 100
        End If
        painter.Start()
        Return StandIn.S_OK
    End Function

    Public Function [Stop]() As Integer Implements IMediaControl.Stop
        If painter IsNot Nothing Then painter.Stop()
        Return StandIn.S_OK
    End Function

    Private Sub painter_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles painter.Tick
        If owner Is Nothing OrElse owner.IsDisposed OrElse Not owner.Visible Then Exit Sub
        If state = WindowState.Hide OrElse state = IVideoWindowWindowState.Minimized Then Exit Sub
        ' The frame is drawn onto the owner's own surface, not into a child window as the real
        ' video window is, so the owner's repaints cover it until the next tick.
        Using frame As Bitmap = source.MakeFrame(), g As Graphics = owner.CreateGraphics()
            g.DrawImage(frame, place)
        End Using
    End Sub

    Public Function put_Owner(ByVal owner As IntPtr) As Integer Implements IVideoWindow.put_Owner
        ' Only a .NET control's handle is found here; any other window gives Nothing and nothing
        ' is painted, while the real graph takes any window handle.
        Me.owner = Control.FromHandle(owner)
        Return StandIn.S_OK
    End Function

    Public Function SetWindowPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer Implements IVideoWindow.SetWindowPosition
        place = New Rectangle(left, top, width, height)
        If owner IsNot Nothing Then owner.Invalidate()
        Return StandIn.S_OK
    End Function

    Public Function put_WindowStyle(ByVal style As Integer) As Integer Implements IVideoWindow.put_WindowStyle
        ' The style is ignored here, and so is full-screen mode below.
        Return StandIn.S_OK
    End Function

    Public Function put_WindowState(ByVal state As Integer) As Integer Implements IVideoWindow.put_WindowState
        Me.state = state
        Return StandIn.S_OK
    End Function

    Public Function get_WindowState(ByRef state As Integer) As Integer Implements IVideoWindow.get_WindowState
        state = Me.state
        Return StandIn.S_OK
    End Function

    Public Function put_FullScreenMode(ByVal fullScreen As Integer) As Integer Implements IVideoWindow.put_FullScreenMode
        Return StandIn.S_OK
    End Function

    Public Function get_VideoWidth(ByRef width As Integer) As Integer Implements IBasicVideo.get_VideoWidth
        If source Is Nothing Then Return StandIn.VFW_E_NOT_CONNECTED
        width = source.FrameSize.Width
        Return StandIn.S_OK
    End Function

    Public Function get_VideoHeight(ByRef height As Integer) As Integer Implements IBasicVideo.get_VideoHeight
        If source Is Nothing Then Return StandIn.VFW_E_NOT_CONNECTED
        height = source.FrameSize.Height
        Return StandIn.S_OK
    End Function

    ' Not used by the program.
    Public Function RemoveFilter(ByVal filter As IBaseFilter) As Integer Implements IGraphBuilder.RemoveFilter
        ' These methods, Pause and put_Visible among them, answer E_NOTIMPL, where the real
        ' manager implements them.
        Return StandIn.E_NOTIMPL
    End Function
    Public Function EnumFilters(ByRef filterList As IntPtr) As Integer Implements IGraphBuilder.EnumFilters
        Return StandIn.E_NOTIMPL
    End Function
    Public Function FindFilterByName(ByVal name As String, ByRef filter As IBaseFilter) As Integer Implements IGraphBuilder.FindFilterByName
        Return StandIn.E_NOTIMPL
    End Function
    Public Function ConnectDirect(ByVal pinOut As IPin, ByVal pinIn As IPin, ByVal mt As AMMediaType) As Integer Implements IGraphBuilder.ConnectDirect
        Return StandIn.E_NOTIMPL
    End Function
    Public Function Reconnect(ByVal pin As IPin) As Integer Implements IGraphBuilder.Reconnect
        Return StandIn.E_NOTIMPL
    End Function
    Public Function Disconnect(ByVal pin As IPin) As Integer Implements IGraphBuilder.Disconnect
        Return StandIn.E_NOTIMPL
    End Function
    Public Function SetDefaultSyncSource() As Integer Implements IGraphBuilder.SetDefaultSyncSource
        Return StandIn.E_NOTIMPL
    End Function
    Public Function Pause() As Integer Implements IMediaControl.Pause
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Caption(ByVal caption As String) As Integer Implements IVideoWindow.put_Caption
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Caption(ByRef caption As String) As Integer Implements IVideoWindow.get_Caption
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_WindowStyle(ByRef style As Integer) As Integer Implements IVideoWindow.get_WindowStyle
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_WindowStyleEx(ByVal style As Integer) As Integer Implements IVideoWindow.put_WindowStyleEx
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_WindowStyleEx(ByRef style As Integer) As Integer Implements IVideoWindow.get_WindowStyleEx
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_AutoShow(ByVal autoShow As Integer) As Integer Implements IVideoWindow.put_AutoShow
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_AutoShow(ByRef autoShow As Integer) As Integer Implements IVideoWindow.get_AutoShow
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_BackgroundPalette(ByVal palette As Integer) As Integer Implements IVideoWindow.put_BackgroundPalette
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_BackgroundPalette(ByRef palette As Integer) As Integer Implements IVideoWindow.get_BackgroundPalette
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Visible(ByVal visible As Integer) As Integer Implements IVideoWindow.put_Visible
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Visible(ByRef visible As Integer) As Integer Implements IVideoWindow.get_Visible
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Left(ByVal left As Integer) As Integer Implements IVideoWindow.put_Left
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Left(ByRef left As Integer) As Integer Implements IVideoWindow.get_Left
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Width(ByVal width As Integer) As Integer Implements IVideoWindow.put_Width
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Width(ByRef width As Integer) As Integer Implements IVideoWindow.get_Width
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Top(ByVal top As Integer) As Integer Implements IVideoWindow.put_Top
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Top(ByRef top As Integer) As Integer Implements IVideoWindow.get_Top
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_Height(ByVal height As Integer) As Integer Implements IVideoWindow.put_Height
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Height(ByRef height As Integer) As Integer Implements IVideoWindow.get_Height
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_Owner(ByRef owner As IntPtr) As Integer Implements IVideoWindow.get_Owner
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_MessageDrain(ByVal drain As IntPtr) As Integer Implements IVideoWindow.put_MessageDrain
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_MessageDrain(ByRef drain As IntPtr) As Integer Implements IVideoWindow.get_MessageDrain
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_BorderColor(ByRef color As Integer) As Integer Implements IVideoWindow.get_BorderColor
        Return StandIn.E_NOTIMPL
    End Function
    Public Function put_BorderColor(ByVal color As Integer) As Integer Implements IVideoWindow.put_BorderColor
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_FullScreenMode(ByRef fullScreen As Integer) As Integer Implements IVideoWindow.get_FullScreenMode
        Return StandIn.E_NOTIMPL
    End Function
    Public Function SetWindowForeground(ByVal focus As Integer) As Integer Implements IVideoWindow.SetWindowForeground
        Return StandIn.E_NOTIMPL
    End Function
    Public Function NotifyOwnerMessage(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer Implements IVideoWindow.NotifyOwnerMessage
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_AvgTimePerFrame(ByRef time As Double) As Integer Implements IBasicVideo.get_AvgTimePerFrame
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_BitRate(ByRef rate As Integer) As Integer Implements IBasicVideo.get_BitRate
        Return StandIn.E_NOTIMPL
    End Function
    Public Function get_BitErrorRate(ByRef rate As Integer) As Integer Implements IBasicVideo.get_BitErrorRate
        Return StandIn.E_NOTIMPL
    End Function
End Class
