Imports System.Runtime.InteropServices

' DirectShow's COM classes that DirectShowUtility creates; New of each is CoCreateInstance.

<ComImport(), Guid("e436ebb3-524f-11ce-9f53-0020af0ba770")> _
Public Class FilterGraph
End Class

<ComImport(), Guid("62BE5D10-60EB-11d0-BD3B-00A0C911CE86")> _
Public Class SystemDeviceEnum
End Class

<ComImport(), Guid("C1F400A0-3F08-11d3-9F0B-006008039E37")> _
Public Class SampleGrabber
End Class
