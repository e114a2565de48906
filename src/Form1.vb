' Keeps a trackbar and label in sync with the default playback device's master volume in both
' directions, and shows its live peak level in a progress bar. The constructor gets the device,
' subscribes to volume notifications and starts the timer that samples the meter.
Imports CoreAudioApi
Public Class Form1

    Dim device As MMDevice

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Dim devEnum As New MMDeviceEnumerator()
        device = devEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)

        ' register a volume change notification
        AddHandler device.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolume_OnVolumeNotification
        ' get current volume
        tbvalue.Value = device.AudioEndpointVolume.MasterVolumeLevelScalar * 100
        lbvalue.Text = tbvalue.Value
        Timer1.Start()

    End Sub

    Public Class VerticalProgressBar
        Inherits ProgressBar
        Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
            Get
                Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                ' Adds a style bit to the native control's window style before it is created, so
                ' the bar can draw vertically.
                cp.Style = cp.Style Or &H4
                Return cp
            End Get
        End Property
    End Class

    Private Sub AudioEndpointVolume_OnVolumeNotification(ByVal data As AudioVolumeNotificationData)

        If InvokeRequired Then
            ' Notifications can arrive off the UI thread, so the handler re-runs itself on the
            ' form's thread before touching controls.
            Invoke(New AudioEndpointVolumeNotificationDelegate(AddressOf Me.AudioEndpointVolume_OnVolumeNotification), New Object() {data})
            Return
        End If
        tbvalue.Value = data.MasterVolume * 100
        lbvalue.Text = tbvalue.Value
    End Sub

    Private Sub change_value(sender As Object, e As EventArgs) Handles tbvalue.Scroll
        ' Maps the trackbar's percent to the 0–1 scalar, e.g. 37 becomes 0.37.
        device.AudioEndpointVolume.MasterVolumeLevelScalar = CSng(sender.Value) / 100
        lbvalue.Text = sender.value
    End Sub


    Private Sub timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The 0–1 peak reading is scaled to percent, so 0.42 shows as 42.
        pbPMV.Value = device.AudioMeterInformation.MasterPeakValue * 100
        pbPMV.Focus()
    End Sub
End Class
