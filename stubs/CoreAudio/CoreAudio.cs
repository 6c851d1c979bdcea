// Stand-in for the CoreAudio wrapper of the Windows audio endpoint API (MMDeviceEnumerator, MMDevice,
// AudioEndpointVolume, AudioMeterInformation, the volume notification). No Windows audio on Mono:
// one default output device keeps its master volume (0..1) and raises OnVolumeNotification when it
// changes; its meter reads silence.
namespace CoreAudio
{
    public enum EDataFlow { eRender = 0, eCapture = 1, eAll = 2 }
    public enum ERole { eConsole = 0, eMultimedia = 1, eCommunications = 2 }

    public class AudioVolumeNotificationData
    {
        public float MasterVolume { get; private set; }
        public bool Muted { get; private set; }

        public AudioVolumeNotificationData(float masterVolume, bool muted)
        {
            MasterVolume = masterVolume;
            Muted = muted;
        }
    }

    public delegate void AudioEndpointVolumeNotificationDelegate(AudioVolumeNotificationData data);

    public class AudioEndpointVolume
    {
        float level = 1f;
        bool mute;

        public event AudioEndpointVolumeNotificationDelegate OnVolumeNotification;

        public float MasterVolumeLevelScalar
        {
            get { return level; }
            set
            {
                level = value < 0f ? 0f : value > 1f ? 1f : value;
                OnVolumeNotification?.Invoke(new AudioVolumeNotificationData(level, mute));
            }
        }

        public bool Mute
        {
            get { return mute; }
            set { mute = value; OnVolumeNotification?.Invoke(new AudioVolumeNotificationData(level, mute)); }
        }
    }

    public class AudioMeterInformation
    {
        public float MasterPeakValue { get { return 0f; } }
        public float[] PeakValues { get; } = new float[2];
    }

    public class MMDevice
    {
        public string FriendlyName { get; internal set; }
        public AudioEndpointVolume AudioEndpointVolume { get; } = new AudioEndpointVolume();
        public AudioMeterInformation AudioMeterInformation { get; } = new AudioMeterInformation();
    }

    public class MMDeviceEnumerator
    {
        static readonly MMDevice Default = new MMDevice { FriendlyName = "Default output" };

        public MMDevice GetDefaultAudioEndpoint(EDataFlow dataFlow, ERole role)
        {
            return Default;
        }
    }
}
