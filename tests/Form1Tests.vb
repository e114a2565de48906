Imports CoreAudioApi
Imports WindowsApplication1
Imports Xunit

' One class, so that the tests, which share the process's default device, never run side by side.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The enumerator hands back one device for the whole process, so this field is the same object
    ''' in every test, and a level set by one test stays set for the next.
    ''' </summary>
    Private ReadOnly device As MMDevice = New MMDeviceEnumerator().GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
    Private form As Form1

    ' The device outlives each test's window, so the window's handler is taken off it with the window.
    Public Sub Dispose() Implements IDisposable.Dispose
        If form Is Nothing Then Return
        ' Removal matches a delegate with the same target and method, so rebuilding it by name
        ' from this form's handler takes that handler off the shared device.
        RemoveHandler device.AudioEndpointVolume.OnVolumeNotification, CType([Delegate].CreateDelegate(GetType(AudioEndpointVolumeNotificationDelegate), form, "AudioEndpointVolume_OnVolumeNotification"), AudioEndpointVolumeNotificationDelegate)
        ' A form shown on its own thread must be closed on that thread through Invoke, which ends
        ' its Application.Run; a form never shown has no handle and is simply disposed.
        If form.IsHandleCreated Then form.Invoke(Sub() form.Close()) Else form.Dispose()
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        Return CType(form.Controls(name), T)
    End Function

    ' Runs a new Form1 shown on a thread of its own that pumps its messages, as the program does.
    Private Sub ShowOnOwnThread()
        Dim shown As New ManualResetEventSlim()
        ' The form is built inside the thread so that it belongs to the thread that pumps its
        ' messages.
        Dim ui As New Thread(Sub()
                                 form = New Form1()
                                 AddHandler form.Shown, Sub() shown.Set()
                                 Application.Run(form)
                             End Sub)
        ' Windows Forms needs a single-threaded apartment on the thread that runs its message
        ' loop.
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ' The test fails if Shown has not fired within ten seconds.
        Assert.True(shown.Wait(10000))
    End Sub

    <Fact>
    Public Sub StartShowsTheDeviceLevel()
        device.AudioEndpointVolume.MasterVolumeLevelScalar = 0.42F
        form = New Form1()
        ' A level of 0.42 shows as 42, that is, the level times 100.
        Assert.Equal(42, Find(Of TrackBar)("tbvalue").Value)
        Assert.Equal("42", Find(Of Label)("lbvalue").Text)
    End Sub

    <Fact>
    Public Sub DraggingTheSliderSetsTheLevel()
        device.AudioEndpointVolume.MasterVolumeLevelScalar = 1
        form = New Form1()
        Dim slider = Find(Of TrackBar)("tbvalue")
        slider.Value = 30
        ' Setting Value raises no Scroll event, so the protected OnScroll is called, as a drag
        ' would; 30 then gives a level of 0.3.
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(slider, {EventArgs.Empty})
        Assert.Equal(0.3F, device.AudioEndpointVolume.MasterVolumeLevelScalar)
        Assert.Equal("30", Find(Of Label)("lbvalue").Text)
    End Sub

    <Fact>
    Public Sub SliderAndLabelFollowAChangeMadeElsewhere()
        device.AudioEndpointVolume.MasterVolumeLevelScalar = 1
        ShowOnOwnThread()
        ' The setter raises the notification on this test thread, not the form's thread.
        device.AudioEndpointVolume.MasterVolumeLevelScalar = 0.7F
        Assert.Equal(70, Find(Of TrackBar)("tbvalue").Value)
        Assert.Equal("70", Find(Of Label)("lbvalue").Text)
    End Sub

    <Fact>
    Public Sub MeterShowsThePeakOfThePlayedBlock()
        ShowOnOwnThread()
        Dim meter = Find(Of ProgressBar)("pbPMV")
        device.Play({0.1F, -0.6F, 0.25F})
        ' The largest absolute sample is 0.6, shown as 60; the value is polled for up to five
        ' seconds instead of read once.
        Assert.True(SpinWait.SpinUntil(Function() meter.Value = 60, 5000))
        device.Play({0F, 0F})
        Assert.True(SpinWait.SpinUntil(Function() meter.Value = 0, 5000))
    End Sub

    <Fact>
    Public Sub VerticalProgressBarIsUpright()
        Dim params = CType(GetType(Form1.VerticalProgressBar).GetProperty("CreateParams", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(New Form1.VerticalProgressBar()), CreateParams)
        ' Reads the protected CreateParams by reflection and checks that bit &H4 is set in the
        ' window style.
        Assert.Equal(&H4, params.Style And &H4)
    End Sub
End Class
