' Stand-in for CoreAudioApi, the wrapper over Windows' Core Audio API and its default playback
' device, which these machines have not. It holds one device for the whole process: its master
' level, which raises OnVolumeNotification when set, and a peak meter fed by Play.

Public Enum EDataFlow
    eRender
End Enum

Public Enum ERole
    eMultimedia
End Enum

Public Class MMDeviceEnumerator
    Private Shared ReadOnly defaultDevice As New MMDevice()

    Public Function GetDefaultAudioEndpoint(dataFlow As EDataFlow, role As ERole) As MMDevice
        Return defaultDevice
    End Function
End Class

Public Class MMDevice
    Public ReadOnly Property AudioEndpointVolume As New AudioEndpointVolume()
    Public ReadOnly Property AudioMeterInformation As New AudioMeterInformation()

    ' Stands for the sound that other programs send to the device: the meter shows this block's peak.
    Public Sub Play(samples As Single())
        Dim peak As Single = 0
        For Each sample In samples
            peak = Math.Max(peak, Math.Abs(sample))
        Next
        AudioMeterInformation.peak = peak
    End Sub
End Class

Public Delegate Sub AudioEndpointVolumeNotificationDelegate(data As AudioVolumeNotificationData)

Public Class AudioVolumeNotificationData
    Public ReadOnly Property MasterVolume As Single

    Friend Sub New(masterVolume As Single)
        Me.MasterVolume = masterVolume
    End Sub
End Class

Public Class AudioEndpointVolume
    Private level As Single = 1

    Public Event OnVolumeNotification As AudioEndpointVolumeNotificationDelegate

    ' Setting the level tells every listener, on the thread of the caller that set it.
    Public Property MasterVolumeLevelScalar As Single
        Get
            Return level
        End Get
        Set(value As Single)
            level = value
            RaiseEvent OnVolumeNotification(New AudioVolumeNotificationData(value))
        End Set
    End Property
End Class

Public Class AudioMeterInformation
    Friend peak As Single

    Public ReadOnly Property MasterPeakValue As Single
        Get
            Return peak
        End Get
    End Property
End Class
