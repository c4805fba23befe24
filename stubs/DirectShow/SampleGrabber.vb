' STAND-IN for DirectShow's Sample Grabber filter, compiled in place of src/DirectShowClasses.vb
' where Windows' DirectShow is absent. There is no camera: its current buffer is a frame made at
' the moment it is asked for, at the connected size, in four quadrants (top-left red, top-right
' green, bottom-left blue, bottom-right white) with the time drawn in the middle, as bottom-up
' RGB24 the way DirectShow hands it over.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports WebCameraSnap.DirectShowDefine

Public Class SampleGrabber
    Inherits StandInFilter
    Implements ISampleGrabber

    Private accepted As AMMediaType
    Private buffering As Boolean
    Friend FrameSize As Size = Size.Empty

    Public Sub New()
        AddPin(New GrabberInputPin(Me))
        AddPin(New StandInPin(Me, "Output", PinDirection.Output))
    End Sub

    Public Function SetMediaType(ByVal mt As AMMediaType) As Integer Implements ISampleGrabber.SetMediaType
        accepted = mt
        Return StandIn.S_OK
    End Function

    Public Function SetBufferSamples(ByVal bufferThem As Boolean) As Integer Implements ISampleGrabber.SetBufferSamples
        buffering = bufferThem
        Return StandIn.S_OK
    End Function

    ''' <summary>The input pin takes a type that matches the one set with SetMediaType.</summary>
    Friend Function Accepts(ByVal mt As AMMediaType) As Boolean
        If accepted Is Nothing Then Return True
        Return accepted.majorType = mt.majorType AndAlso accepted.subType = mt.subType
    End Function

    ''' <summary>With a null buffer only the size is reported; otherwise the newest frame is copied.</summary>
    Public Function GetCurrentBuffer(ByRef bufferSize As Integer, ByVal buffer As IntPtr) As Integer Implements ISampleGrabber.GetCurrentBuffer
        If FrameSize.IsEmpty Then Return StandIn.VFW_E_NOT_CONNECTED
        If Not buffering Then Return StandIn.E_INVALIDARG
        Dim rowBytes As Integer = FrameSize.Width * 3
        Dim total As Integer = rowBytes * FrameSize.Height
        If buffer = IntPtr.Zero Then
            bufferSize = total
            Return StandIn.S_OK
        End If
        If bufferSize < total Then Return StandIn.E_INVALIDARG
        Using frame As Bitmap = MakeFrame()
            frame.RotateFlip(RotateFlipType.RotateNoneFlipY)
            Dim bits As BitmapData = frame.LockBits(New Rectangle(Point.Empty, FrameSize), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Dim row(rowBytes - 1) As Byte
            For y As Integer = 0 To FrameSize.Height - 1
                Marshal.Copy(IntPtr.Add(bits.Scan0, y * bits.Stride), row, 0, rowBytes)
                Marshal.Copy(row, 0, IntPtr.Add(buffer, y * rowBytes), rowBytes)
            Next
            frame.UnlockBits(bits)
        End Using
        bufferSize = total
        Return StandIn.S_OK
    End Function

    ''' <summary>The picture of this moment, upright.</summary>
    Friend Function MakeFrame() As Bitmap
        Dim w As Integer = FrameSize.Width
        Dim h As Integer = FrameSize.Height
        Dim frame As New Bitmap(w, h, PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(frame)
            g.FillRectangle(Brushes.Red, 0, 0, w \ 2, h \ 2)
            g.FillRectangle(Brushes.Lime, w \ 2, 0, w - w \ 2, h \ 2)
            g.FillRectangle(Brushes.Blue, 0, h \ 2, w \ 2, h - h \ 2)
            g.FillRectangle(Brushes.White, w \ 2, h \ 2, w - w \ 2, h - h \ 2)
            Using font As New Font(FontFamily.GenericSansSerif, h / 16.0F, GraphicsUnit.Pixel)
                Dim text As String = Now.ToString("HH:mm:ss.fff")
                Dim textSize As SizeF = g.MeasureString(text, font)
                Dim box As New RectangleF((w - textSize.Width) / 2, (h - textSize.Height) / 2, textSize.Width, textSize.Height)
                g.FillRectangle(Brushes.Black, box)
                g.DrawString(text, font, Brushes.Yellow, box.Location)
            End Using
        End Using
        Return frame
    End Function

    Public Function SetOneShot(ByVal oneShot As Boolean) As Integer Implements ISampleGrabber.SetOneShot
        Return StandIn.E_NOTIMPL
    End Function
    Public Function GetConnectedMediaType(ByVal mt As AMMediaType) As Integer Implements ISampleGrabber.GetConnectedMediaType
        Return StandIn.E_NOTIMPL
    End Function
End Class

''' <summary>The grabber's input pin: takes the camera's type when the grabber accepts it.</summary>
Friend Class GrabberInputPin
    Inherits StandInPin

    Private ReadOnly grabber As SampleGrabber

    Public Sub New(ByVal grabber As SampleGrabber)
        MyBase.New(grabber, "Input", PinDirection.Input)
        Me.grabber = grabber
    End Sub

    Public Overrides Function ReceiveConnection(ByVal connector As IPin, ByVal mt As AMMediaType) As Integer
        If ConnectedPin IsNot Nothing Then Return StandIn.VFW_E_ALREADY_CONNECTED
        If Not grabber.Accepts(mt) OrElse StandIn.VideoSize(mt).IsEmpty Then Return StandIn.VFW_E_TYPE_NOT_ACCEPTED
        ConnectedPin = connector
        grabber.FrameSize = StandIn.VideoSize(mt)
        Return StandIn.S_OK
    End Function
End Class
