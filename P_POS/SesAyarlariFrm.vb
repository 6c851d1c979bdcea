Imports CoreAudio

''' <summary>
''' Links a vertical slider to the master volume of the default multimedia playback device and
''' drives three peak meters from that device. The constructor reads the current level into the
''' slider, subscribes to volume-change notifications and then starts the timer. If any of these
''' steps throws, the exception is swallowed and the timer stays off. Slider positions 0–100 map to
''' scalar levels 0.0–1.0 in both directions.
''' </summary>
Partial Public Class SesAyarlariFrm
    Dim _device As MMDevice

    Sub New()
        InitializeComponent()
        ' Let the form see Escape even when a child control has focus.
        Me.KeyPreview = True
        Try
            Dim DevEnum As MMDeviceEnumerator = New MMDeviceEnumerator()
            _device = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            tbMaster.Value = Sabitler.CInt_(_device.AudioEndpointVolume.MasterVolumeLevelScalar * 100.0F, 0)
            AddHandler _device.AudioEndpointVolume.OnVolumeNotification, New AudioEndpointVolumeNotificationDelegate(AddressOf AudioEndpointVolume_OnVolumeNotification)
            timer1.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AudioEndpointVolume_OnVolumeNotification(ByVal data As AudioVolumeNotificationData)
        If Me.InvokeRequired Then
            ' When called off the UI thread, the handler re-enters itself through Invoke before it
            ' touches the slider.
            Me.Invoke(New AudioEndpointVolumeNotificationDelegate(AddressOf AudioEndpointVolume_OnVolumeNotification), data)
        Else
            tbMaster.Value = Sabitler.CInt_(data.MasterVolume * 100.0F, 0)
        End If

    End Sub

    Private Sub tbMaster_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbMaster.Scroll
        ' Example: slider value 35 sets the scalar level to 0.35.
        _device.AudioEndpointVolume.MasterVolumeLevelScalar = tbMaster.Value / 100.0F
    End Sub

    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer1.Tick
        ' Peaks are scaled like the volume, so a peak of 0.42 fills a bar to 42.
        pkMaster.Value = Sabitler.CInt_(_device.AudioMeterInformation.MasterPeakValue * 100.0F, 0)
        pkLeft.Value = Sabitler.CInt_(_device.AudioMeterInformation.PeakValues(0) * 100.0F, 0)
        If _device.AudioMeterInformation.PeakValues.Count > 1 Then
            pkRight.Value = Sabitler.CInt_(_device.AudioMeterInformation.PeakValues(1) * 100.0F, 0)
        Else
            pkRight.Value = pkLeft.Value
        End If

    End Sub

    Private Sub SES_AYARLARI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub SES_AYARLARI_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _device IsNot Nothing Then
            RemoveHandler _device.AudioEndpointVolume.OnVolumeNotification, New AudioEndpointVolumeNotificationDelegate(AddressOf AudioEndpointVolume_OnVolumeNotification)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles kapattt.Click
        Me.Close()
    End Sub

    Private Sub SES_AYARLARI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape reuses the close button's click path instead of closing directly.
        If e.KeyCode = Keys.Escape Then kapattt.PerformClick()
    End Sub
End Class
