Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests that run the program's windows: a new working folder for each test with the
''' program's globals reset as at a start, the message loop pumped so that timers tick, and answers
''' given to the modal windows that the program opens.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly Folder As String

    Protected Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "wcs-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ApplicationPath = Folder
        InitValue = New Hashtable
        ApplicationCurrentProfile = 0
        ApplicationStartEventEnabled = True
        CameraRunning = False
        ComposeString = Nothing
        flag_profile_combo = False
        flag_change_panel = True
    End Sub

    ''' <summary>Writes WebCameraSnap_n.ini from init_profile's defaults with the given key/value changes.</summary>
    Protected Sub WriteProfile(ByVal no As Integer, ByVal ParamArray changes() As Object)
        Using top As New FrmTop
            Dim ht As Hashtable = top.init_profile()
            For i As Integer = 0 To changes.Length - 1 Step 2
                ht(changes(i)) = changes(i + 1)
            Next
            write_ini_file(Path.Combine(Folder, "WebCameraSnap_" & no & ".ini"), ht)
        End Using
    End Sub

    ''' <summary>A profile 0 naming the first stand-in camera at 640x480 and saving JPGs to the folder "pics".</summary>
    Protected Sub WriteCameraProfile(ByVal ParamArray changes() As Object)
        Dim all As New List(Of Object) From {"device.name.str", "Stand-in Camera", "device.size.str", "640x480",
                                             "image.path.str", Path.Combine(Folder, "pics"), "capture.close.int", 0}
        all.AddRange(changes)
        WriteProfile(0, all.ToArray())
    End Sub

    ''' <summary>Starts the main window as program.Main does, and lets its Load run.</summary>
    Protected Function StartTop() As FrmTop
        Dim top As New FrmTop
        top.Show()
        Pump(100)
        Return top
    End Function

    Protected Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    Protected Shared Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do Until condition()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    Protected Shared Function OpenForm(Of T As Form)() As T
        For Each f As Form In Application.OpenForms
            If TypeOf f Is T Then Return CType(f, T)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs answer on the next modal window that opens (a MessageBox or a dialog) while the caller
    ''' is blocked in it, and returns what was seen: the window's title. Asking for it ends the watch.
    ''' </summary>
    Protected Shared Function WhenModalOpens(ByVal answer As Action(Of Form)) As Func(Of String)
        Dim before As New List(Of Form)
        For Each f As Form In Application.OpenForms
            before.Add(f)
        Next
        Dim seen As String = Nothing
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If Not before.Contains(f) AndAlso f.Modal Then
                                           timer.Stop()
                                           seen = f.Text
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return Function()
                   timer.Stop()
                   Return seen
               End Function
    End Function

    ''' <summary>Clicks a control that has no PerformClick, such as a Label.</summary>
    Protected Shared Sub ClickOn(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    Protected Shared Function Answer(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    Protected Function PicturesIn(ByVal dir As String) As String()
        If Not Directory.Exists(dir) Then Return New String() {}
        Return Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim open As New List(Of Form)
        For Each f As Form In Application.OpenForms
            open.Add(f)
        Next
        For Each f As Form In open
            Dim top As FrmTop = TryCast(f, FrmTop)
            If top IsNot Nothing Then
                top.CheckBox12.Checked = False
                top.CheckBox10.Checked = False
            End If
        Next
        For Each f As Form In open
            f.Dispose()
        Next
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
