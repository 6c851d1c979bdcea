Imports CoreAudio

''' <summary>
''' The default output device's master volume as AnaFrm's sound tile uses it: VarMi/device_found
''' tell whether a device is there, GetVolume and SetVolume read and set the level in percent
''' (0..100), the same scale as SesAyarlariFrm's slider.
''' </summary>
Public Class SystemVolumeConfigurator
    Private ReadOnly _device As MMDevice

    Public Sub New()
        Try
            _device = New MMDeviceEnumerator().GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
        Catch ex As Exception
            _device = Nothing
        End Try
    End Sub

    Public ReadOnly Property VarMi As Boolean
        Get
            Return _device IsNot Nothing
        End Get
    End Property

    Public Function device_found() As Boolean
        Return _device IsNot Nothing AndAlso _device.AudioEndpointVolume IsNot Nothing
    End Function

    Public Function GetVolume() As Integer
        If Not device_found() Then Return 0
        Return Sabitler.CInt_(Math.Round(_device.AudioEndpointVolume.MasterVolumeLevelScalar * 100.0F), 0)
    End Function

    Public Sub SetVolume(value As Integer)
        If Not device_found() Then Return
        _device.AudioEndpointVolume.MasterVolumeLevelScalar = Math.Max(0, Math.Min(100, value)) / 100.0F
    End Sub
End Class
