''' <summary>
''' The jobs of frmMain and fMain, run through the real forms against the stand-in camera in
''' stubs/. WinForms wants them one at a time, so they stay in this one class.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Private Const NoUnit As String = "DCAM_STUB_NOUNIT"
    Private Shared ReadOnly NotConnected As String = "Non-connection" & vbCrLf & "Unit found"
    Private Shared ReadOnly Connected As String = "Connection" & vbCrLf & "Unit found"
    Private Shared ReadOnly NothingFound As String = "Non-connection" & vbCrLf & "No unit found"

    ''' <summary>
    ''' Every form a test shows is listed here so that Dispose closes it even when an assertion
    ''' fails partway through the test.
    ''' </summary>
    Private ReadOnly shownForms As New List(Of Form)

    Private Function ShowMain() As frmMain
        Dim form As New frmMain()
        shownForms.Add(form)
        form.Show()
        Return form
    End Function

    ' Nothing on Linux sends WM_DEVICECHANGE, so the test hands it to WndProc.
    Private Shared Sub SendDeviceChange(form As frmMain)
        Dim args As Object() = {Message.Create(form.Handle, WM_DEVICECHANGE, IntPtr.Zero, IntPtr.Zero)}
        GetType(frmMain).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, args)
    End Sub

    Private Shared Function UnitState() As Integer
        Dim state As Integer
        ' The state comes back through the ByRef argument, and a zero return fails the test before
        ' a meaningless state is read.
        Assert.NotEqual(0, DcamGetUnitState(state))
        Return state
    End Function

    ' Leaves the stand-in camera as a new process finds it: plugged in, closed, uninitialized.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In shownForms
            form.Close()
        Next
        Environment.SetEnvironmentVariable(NoUnit, Nothing)
        DcamClose()
        DcamUninitialize()
    End Sub

    <Fact>
    Public Sub Start_SubMainOpensTheWindowShowingTheUnitState()
        ' Main runs on its own STA thread, since WinForms requires one and the test thread must
        ' stay free to poll for the window and join afterwards.
        Dim ui As New Thread(AddressOf frmMain.Main)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Dim window As frmMain = Nothing
        ' Polls up to 600 times, 50 ms apart, which is about 30 seconds for the window to appear.
        For tries = 1 To 600
            window = Application.OpenForms.OfType(Of frmMain)().FirstOrDefault()
            If window IsNot Nothing Then Exit For
            Thread.Sleep(50)
        Next
        Assert.NotNull(window)
        ' The label and Close are reached through Invoke because the window belongs to the other
        ' thread; the label is read and the window closed before any assertion, so a wrong label
        ' cannot leave the thread running.
        Dim shown = CStr(window.Invoke(Function() window.lblState.Text))
        window.Invoke(Sub() window.Close())
        Assert.True(ui.Join(30000))
        Assert.Equal(NotConnected, shown)
    End Sub

    <Fact>
    Public Sub Connect_OpensTheUnit()
        Dim form = ShowMain()
        form.cmdConnect.PerformClick()
        Assert.Equal(Connected, form.lblState.Text)
        Assert.Equal(DCAM_UNTSTATE_CONNECT, UnitState())
    End Sub

    <Fact>
    Public Sub Connect_WithNoUnit_ShowsNoUnitAndConnectsOnceItIsPluggedIn()
        ' Setting this variable makes the camera report no unit, and clearing it makes the unit
        ' present again; it is set before the form is shown so the first connect already sees no
        ' unit.
        Environment.SetEnvironmentVariable(NoUnit, "1")
        Dim form = ShowMain()
        form.cmdConnect.PerformClick()
        Assert.Equal(NothingFound, form.lblState.Text)
        Environment.SetEnvironmentVariable(NoUnit, Nothing)
        form.cmdConnect.PerformClick()
        Assert.Equal(Connected, form.lblState.Text)
    End Sub

    <Fact>
    Public Sub Disconnect_ClosesTheUnit()
        Dim form = ShowMain()
        form.cmdConnect.PerformClick()
        form.cmdDisconnect.PerformClick()
        Assert.Equal(NotConnected, form.lblState.Text)
        ' Initializing must succeed again after the disconnect; Dispose uninitializes afterwards.
        Assert.NotEqual(0, DcamInitialize())
    End Sub

    <Fact>
    Public Sub Disconnect_BeforeConnect_LeavesTheLabel()
        Dim form = ShowMain()
        form.cmdDisconnect.PerformClick()
        Assert.Equal(NotConnected, form.lblState.Text)
    End Sub

    <Fact>
    Public Sub DeviceChange_DisconnectsOnUnplugAndReconnectsOnReplug()
        Dim form = ShowMain()
        form.cmdConnect.PerformClick()
        Environment.SetEnvironmentVariable(NoUnit, "1")
        SendDeviceChange(form)
        Assert.Equal(NothingFound, form.lblState.Text)
        Environment.SetEnvironmentVariable(NoUnit, Nothing)
        SendDeviceChange(form)
        Assert.Equal(Connected, form.lblState.Text)
    End Sub

    <Fact>
    Public Sub Close_ClosesOnlyAUnitThisWindowOpened()
        Dim form = ShowMain()
        form.cmdConnect.PerformClick()
        form.Close()
        ' A unit this window connected goes back to the closed unit state when the window closes.
        Assert.Equal(DCAM_UNTSTATE_UNIT, UnitState())

        ' Here the test opens the unit itself, so a window that never connected must leave it
        ' connected when closed.
        DcamInitialize()
        DcamOpen()
        ShowMain().Close()
        Assert.Equal(DCAM_UNTSTATE_CONNECT, UnitState())
    End Sub

    <Fact>
    Public Sub Capture_SavesOneFrameAsSampleTif()
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim before = Environment.CurrentDirectory
        ' The capture writes Sample.tif into the current directory, so a fresh temp folder is made
        ' current and the old directory is restored in Finally.
        Environment.CurrentDirectory = folder
        Try
            Dim form As New fMain()
            shownForms.Add(form)
            form.Show()
            form.cmdCapture.PerformClick()
        Finally
            Environment.CurrentDirectory = before
        End Try
        Dim saved = File.ReadAllBytes(Path.Combine(folder, "Sample.tif"))
        ' A TIFF file starts with either the little-endian "II*\0" or the big-endian "MM\0*"
        ' header.
        Assert.Contains(Text.Encoding.ASCII.GetString(saved, 0, 4), {"II*" & vbNullChar, "MM" & vbNullChar & "*"})
        ' 640 × 480 pixels at two bytes each is 614,400 bytes, the least a full frame needs.
        Assert.True(saved.Length >= 640 * 480 * 2)
        Assert.Equal(DCAM_UNTSTATE_UNIT, UnitState())
    End Sub

    <Fact>
    Public Sub Capture_WithNoUnit_ReportsTheErrorInsteadOfWaitingForever()
        Environment.SetEnvironmentVariable(NoUnit, "1")
        Dim shown As String = Nothing
        ' The thread is a background thread so that a hung capture cannot keep the process alive
        ' once the 30-second Join gives up.
        Dim ui As New Thread(
            Sub()
                ' This timer ticks on the UI thread's message loop, including while a modal
                ' message box is open, so it can read the box's text and close it.
                Dim closer As New System.Windows.Forms.Timer() With {.Interval = 100}
                AddHandler closer.Tick,
                    Sub()
                        For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                            shown = CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                            box.Close()
                        Next
                    End Sub
                closer.Start()
                Using form As New fMain()
                    form.Show()
                    form.cmdCapture.PerformClick()
                End Using
                closer.Dispose()
            End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(30000))
        Assert.Equal("Error Capture.", shown)
    End Sub

End Class
