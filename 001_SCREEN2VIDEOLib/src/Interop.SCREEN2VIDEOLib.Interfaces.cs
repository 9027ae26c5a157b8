namespace SCREEN2VIDEOLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interfaces, the event interfaces and the device item that Interop.SCREEN2VIDEOLib.cs
    /// names, and the Count of the compressor lists that the program reads.
    /// </summary>
    [ComImport, Guid("E731F993-3E5D-4667-8D77-0B0FA05A2ED7"), CoClass(typeof(AudioCompressorsClass))]
    public interface AudioCompressors : IAudioCompressors {
        short Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
    }

    [ComImport, Guid("5288FC41-5762-443F-8FC9-9E3FB38E3C46"), CoClass(typeof(AudioDevicesClass))]
    public interface AudioDevices : IAudioDevices {
    }

    [ComImport, Guid("3F32BC4C-D728-4F25-9678-35A0E74FA96C"), CoClass(typeof(AudioInputPinsClass))]
    public interface AudioInputPins : IAudioInputPins {
    }

    [ComImport, Guid("D183F4A3-D072-4E3E-A100-003136D6840F"), CoClass(typeof(VideoCompressorsClass))]
    public interface VideoCompressors : IVideoCompressors {
        short Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
    }

    [ComImport, Guid("5960AD91-6764-4C7E-9E56-C867434D44A3"), CoClass(typeof(WMVProfilesClass))]
    public interface WMVProfiles : IWMVProfiles {
    }

    /// <summary>One audio device of the AudioDevices list.</summary>
    [ComImport, Guid("0E1F1A6B-4C1D-4E55-9E1B-7A2B5C9D0F11"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface AudioDevice {
        string Name { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    [ComImport, Guid("F3D1AE81-4CFD-4BD4-9E08-53745AD6F97B"), CoClass(typeof(Screen2VideoClass))]
    public interface Screen2Video : _DScreen2Video, _DScreen2VideoEvents_Event {
    }

    /// <summary>Event interface of the control; its IID is the one the event provider looks up.</summary>
    [ComImport, Guid("E8887A62-E2C2-4CB7-AA82-5985A7EA5B11"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DScreen2VideoEvents {
    }

    [ComVisible(false), ComEventInterface(typeof(_DScreen2VideoEvents), typeof(_DScreen2VideoEvents_EventProvider))]
    public interface _DScreen2VideoEvents_Event {
    }

    public partial class AudioCompressorsClass {
        public virtual extern short Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
    }

    public partial class VideoCompressorsClass {
        public virtual extern short Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
    }
}
