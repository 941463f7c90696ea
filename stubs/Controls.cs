// Stand-ins for DevComponents' ReflectionImage (a plain PictureBox) and for CoreAudioApi, the sound
// device, which only holds a master volume and a mute flag.
namespace DevComponents.DotNetBar.Controls {
    public class ReflectionImage : System.Windows.Forms.PictureBox { }
}
namespace CoreAudioApi {
    public enum EDataFlow { eRender, eCapture, eAll }
    public enum ERole { eConsole, eMultimedia, eCommunications }
    public class AudioEndpointVolume {
        public float MasterVolumeLevelScalar { get; set; } = 1f;
        public bool Mute { get; set; }
    }
    public class MMDevice {
        public AudioEndpointVolume AudioEndpointVolume { get; } = new AudioEndpointVolume();
    }
    public class MMDeviceEnumerator {
        static readonly MMDevice device = new MMDevice();
        public MMDevice GetDefaultAudioEndpoint(EDataFlow dataFlow, ERole role) { return device; }
    }
}
