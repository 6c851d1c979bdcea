' Shows the default playback device's master volume and live peak meters, and lets the user change
' the volume. The constructor picks the default multimedia render endpoint, sets the slider from
' the 0–1 volume scaled to 0–100, subscribes to volume-change notifications and starts a timer
' that polls peaks. Slider moves write to the device, and outside changes return through the
' notification. The subscription is removed when the form closes.
Imports CoreAudio

Public Class SesAyarlariFrm
    Dim _device As MMDevice

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim devEnum As New MMDeviceEnumerator
        _device = devEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)

        tbMaster.Value = Sabitler.CInt_(_device.AudioEndpointVolume.MasterVolumeLevelScalar * 100, 0)

        ' register for volume change notifications
        AddHandler _device.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolume_OnVolumeNotification

        timer1.Enabled = True

        ' Let the form see Escape even when a child control has focus.
        Me.KeyPreview = True
    End Sub

    Private Sub AudioEndpointVolume_OnVolumeNotification(ByVal data As AudioVolumeNotificationData)
        ' Notifications can arrive off the UI thread, so the call is re-run on the form's thread
        ' before it touches the slider.
        If Me.InvokeRequired Then
            Dim d As New AudioEndpointVolumeNotificationDelegate(AddressOf AudioEndpointVolume_OnVolumeNotification)
            Me.Invoke(d, New Object() {data})
        Else
            tbMaster.Value = Sabitler.CInt_(data.MasterVolume * 100, 0)
        End If
    End Sub

    Private Sub tbMaster_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbMaster.Scroll
        ' The device takes a 0–1 scalar, so a slider value of 45 becomes 0.45.
        _device.AudioEndpointVolume.MasterVolumeLevelScalar = (tbMaster.Value / 100.0F)
    End Sub

    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer1.Tick
        pkMaster.Value = Sabitler.CInt_(_device.AudioMeterInformation.MasterPeakValue * 100, 0)
        pkLeft.Value = Sabitler.CInt_(_device.AudioMeterInformation.PeakValues(0) * 100, 0)
        ' A device with only one channel gives one peak value, so the right meter copies the left
        ' one.
        If _device.AudioMeterInformation.PeakValues.Count > 1 Then
            pkRight.Value = Sabitler.CInt_(_device.AudioMeterInformation.PeakValues(1) * 100, 0)
        Else
            pkRight.Value = pkLeft.Value
        End If
    End Sub

    Private Sub SES_AYARLARI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me, Nothing, Nothing)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles kapattt.Click
        Me.Close()
    End Sub

    Private Sub SES_AYARLARI_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' This stops the device from calling back into a form that has closed.
        RemoveHandler _device.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolume_OnVolumeNotification
    End Sub

    Private Sub SES_AYARLARI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the form through the same button as a click.
            kapattt.PerformClick()
        End If
    End Sub
End Class
