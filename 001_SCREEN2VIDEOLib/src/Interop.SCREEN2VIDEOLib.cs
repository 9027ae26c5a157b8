/*
 * Declares managed bindings for a COM type library: imported classes whose members have no managed
 * body, and dispatch-only interfaces that the runtime calls through IDispatch by DispId. Creating
 * one of the classes asks COM to create the object registered under its Guid. The collection-style
 * classes look up items by name and by 16-bit index, and three of them expose a standard COM
 * enumerator, so foreach can walk them. Event support is split in two. The provider's constructor
 * must store the RCW as an IConnectionPointContainer before Init finds the connection point and
 * builds the sink list. The sink helper carries the subscription cookie.
 */
namespace SCREEN2VIDEOLib {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///WARNING: Do not modify the contents of this file. If you do your changes 
    ///will be lost when the file is regenerated.
    ///</summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.TypeLibTypeAttribute(16)]
    public sealed class _DScreen2VideoEvents_SinkHelper : _DScreen2VideoEvents {
        
        #region DEvents_Support

        /// <summary>
        /// Cookie slot for a connection-point subscription. In that protocol Advise returns a
        /// cookie, and Unadvise needs the same value to end the subscription, so the value must be
        /// kept until then.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The constructor is internal, so only this assembly creates helpers. With
        /// ClassInterfaceType.None, COM sees the helper only through the event interface it
        /// implements.
        /// </summary>
        internal _DScreen2VideoEvents_SinkHelper() {
            // Starts the cookie at zero, the same value a field gets by default, so a fresh helper
            // never carries a stale cookie.
            m_dwCookie = 0;
        }
        #endregion
    }

    /// <summary>
    ///WARNING: Do not modify the contents of this file. If you do your changes 
    ///will be lost when the file is regenerated.
    ///</summary>
    internal sealed partial class _DScreen2VideoEvents_EventProvider : _DScreen2VideoEvents_Event, IDisposable {
        
        #region DEvents_Support
        
        /// <summary>
        ///Points to the connection point container where we will hook up the event handlers
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
                
        /// <summary>
        ///The helper class instance
        ///</summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        ///The IConnectionPoint interface pointer
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Initializes the class
        ///</summary>
        private void Init() {
            // Looks up the connection point for the event interface and creates the sink list. The
            // constructor must already have set the container, or this call fails on a null
            // reference.
            // IID of the event source interface. The byte-array Guid constructor reads the first
            // three fields little-endian, so these bytes are not in the order of the hyphenated
            // text form.
            Guid tmpIID = new Guid(new byte[] { 98, 122, 136, 232, 194, 226, 183, 76, 170, 130, 89, 133, 167, 234, 91, 17 });
            // FindConnectionPoint on a ComTypes interface is not PreserveSig, so a failing HRESULT
            // comes back as a COMException rather than as a null out value. One such failure is
            // the container not offering this IID. Because the list is created on the next line, a
            // throw here leaves m_aEventSinkHelpers null.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out m_ConnectionPoint);
            // The list is built only after the lookup succeeds, so a non-null sink list means
            // m_ConnectionPoint was already set.
            m_aEventSinkHelpers =  new System.Collections.ArrayList();
        }

       /// <summary>
        ///Called by the outside world to initialize the event function pointers
        ///</summary>
        public _DScreen2VideoEvents_EventProvider(System.Object RCWObject) {
            // Casting an RCW makes the runtime QueryInterface the COM object, and an object
            // without IConnectionPointContainer throws InvalidCastException here. A null argument
            // passes the cast unchanged and fails only later, when Init calls through the field.
            m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(RCWObject));
        }
        
        /// <summary>
        /// No finalizer is declared and no sink is advised here, so only finalization is suppressed.
        /// </summary>
        public void Dispose() {
                // Repeated calls do nothing more, since SuppressFinalize only sets the same flag
                // again. The connection point and sink list fields keep their references.
                System.GC.SuppressFinalize(this);
        }
        #endregion
    }
    
    
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(2), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.GuidAttribute("5C95974D-387C-4953-A74D-AC433BE80669")]
    public partial class AudioCompressorsClass : IAudioCompressors, AudioCompressors {

        /// <summary>
        /// Extern with InternalCall on a ComImport class means the runtime forwards the call to the
        /// wrapped COM object through the interface this member implements. DispId 2 matches
        /// IAudioCompressors.FindAudioCompressor. The name goes out as a BSTR, and the answer
        /// returns as a 16-bit signed value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short FindAudioCompressor([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strName);
        
        /// <summary>
        /// The index is a short, so an int must be narrowed by the caller. For example, unchecked
        /// (short)40000 becomes -25536 before it reaches the control. The returned BSTR is copied
        /// into a managed string by the marshaler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindAudioCompressorName(short index);
    }

    /// <summary>
    /// The Guid is this class's CLSID, and new AudioDevicesClass() creates the registered COM
    /// object, throwing a COMException if none is registered. TypeLibType 2 is the creatable flag.
    /// Because it implements IEnumerable, foreach works on the object: the DispId -4 member returns
    /// an IEnumVARIANT that the custom marshaler wraps as an IEnumerator.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(2), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.GuidAttribute("849C9515-DA9D-45F4-BEFA-8637DDE0FA83")]
    public class AudioDevicesClass : IAudioDevices, AudioDevices, System.Collections.IEnumerable {
        
        /// <summary>
        ///Supports the iteration through the collection.
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-4), System.Runtime.InteropServices.TypeLibFuncAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11" +
            "d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// DispId 2 binds the by-name lookup. Dispatch uses the number, not the method name, so it
        /// must match both IAudioDevices and the control's type library.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short FindDevice([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strDeviceName);
        
        /// <summary>
        /// DispId 3 is the reverse of FindDevice and maps a short index back to a device name,
        /// returned as a BSTR converted to a managed string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindDeviceName(short index);
    }

    /// <summary>
    /// CLSID of the input-pin collection. Like AudioDevicesClass it combines name lookup, index
    /// lookup and enumeration through DispId -4.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(2), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.GuidAttribute("BEDF46E9-9669-4375-AC89-E57B86660E5F")]
    public class AudioInputPinsClass : IAudioInputPins, AudioInputPins, System.Collections.IEnumerable {
        
        /// <summary>
        /// A null managed string is sent as a null BSTR. What index the control returns for it, or
        /// for an unknown name, is decided on the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short FindInputPin([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strInputPinName);
        
        /// <summary>
        /// Uses DispId 3, the same pairing as the other collections: 2 maps a name to a short, and
        /// 3 maps a short back to a name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindInputPinName(short index);
        
        /// <summary>
        ///Supports the iteration through the collection.
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-4), System.Runtime.InteropServices.TypeLibFuncAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11" +
            "d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// IID of a dispatch-only interface. InterfaceIsIDispatch sends every call through
    /// IDispatch::Invoke by DispId, so member order here does not matter, but each DispIdAttribute
    /// does. TypeLibType 4096 marks it dispatchable.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4096), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("E731F993-3E5D-4667-8D77-0B0FA05A2ED7")]
    public interface IAudioCompressors {

        /// <summary>
        /// The string parameter is marshaled as a BSTR and the result arrives as a 16-bit signed
        /// integer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        short FindAudioCompressor([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strName);
        
        /// <summary>
        /// The index is a 16-bit signed value, and the name comes back as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindAudioCompressorName(short index);
    }

    /// <summary>
    /// Extends IEnumerable so that code holding only this interface can still use foreach. The
    /// enumerator member redeclares GetEnumerator with new to attach DispId -4 and the IEnumVARIANT
    /// marshaler.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4096), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("5288FC41-5762-443F-8FC9-9E3FB38E3C46")]
    public interface IAudioDevices : System.Collections.IEnumerable {

        /// <summary>
        /// DispId 2 must stay equal to the DispId on AudioDevicesClass.FindDevice, because both
        /// reach the same dispatch member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        short FindDevice([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strDeviceName);
        
        /// <summary>
        /// DispId 3 returns a device name for a short index, converted from a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindDeviceName(short index);
        
        /// <summary>
        ///Supports the iteration through the collection.
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-4), System.Runtime.InteropServices.TypeLibFuncAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11" +
            "d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// IID of the input-pin dispatch interface. Like IAudioDevices it inherits IEnumerable and
    /// redeclares GetEnumerator for COM enumeration.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4096), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("3F32BC4C-D728-4F25-9678-35A0E74FA96C")]
    public interface IAudioInputPins : System.Collections.IEnumerable {

        /// <summary>
        /// DispId 2 takes a pin name as a BSTR and yields a short.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        short FindInputPin([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strInputPinName);
        
        /// <summary>
        /// DispId 3 maps a short index back to a pin name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindInputPinName(short index);
        
        /// <summary>
        ///Supports the iteration through the collection.
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-4), System.Runtime.InteropServices.TypeLibFuncAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11" +
            "d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// IID of the video-compressor dispatch interface. It has no enumerator member, so callers
    /// reach entries only by name lookup or by index.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4096), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("D183F4A3-D072-4E3E-A100-003136D6840F")]
    public interface IVideoCompressors {

        /// <summary>
        /// DispId 2 takes the compressor name as a BSTR and returns a short.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        short FindVideoCompressor([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strName);
        
        /// <summary>
        /// DispId 3 takes a short and returns the compressor name as a managed string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindVideoCompressorName(short index);
        
        /// <summary>
        /// DispId 4 is the only member here beyond the name/index pair. The bool is converted from
        /// the dispatch result, and the short index has the same 16-bit range as the lookup
        /// methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(4)]
        bool ShowPropertyPage(short iIndex);
    }

    /// <summary>
    /// IID of the profile dispatch interface. It has three members: one lookup by profile string
    /// and two lookups by index.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4096), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("5960AD91-6764-4C7E-9E56-C867434D44A3")]
    public interface IWMVProfiles {

        /// <summary>
        /// DispId 2 turns a profile string, sent as a BSTR, into a short.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        short FindWMVProfile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strProfile);
        
        /// <summary>
        /// DispId 3 and DispId 4 both take a short index and both return strings. Swapping the two
        /// ids would silently return the other text, since dispatch binds by number.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindWMVProfileDesc(short index);
        
        /// <summary>
        /// DispId 4 returns the name text for the same index that DispId 3 uses for the description
        /// text.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string FindWMVProfileName(short index);
    }
    
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(2), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.GuidAttribute("5A91308C-0AD5-48B2-8B8E-8E37911E0EA7")]
    public partial class VideoCompressorsClass : IVideoCompressors, VideoCompressors {

        /// <summary>
        /// Forwards to IVideoCompressors.FindVideoCompressor, keeping DispId 2 and the BSTR
        /// parameter marshaling identical to the interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short FindVideoCompressor([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strName);
        
        /// <summary>
        /// DispId 3 returns a compressor name, which the marshaler converts from a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindVideoCompressorName(short index);
        
        /// <summary>
        /// DispId 4 takes a short index and returns bool, matching
        /// IVideoCompressors.ShowPropertyPage exactly, as it must for the class to implement the
        /// interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern bool ShowPropertyPage(short iIndex);
    }

    /// <summary>
    /// CLSID of the profile collection, creatable per TypeLibType 2. It implements IWMVProfiles
    /// plus the coclass interface WMVProfiles.
    /// </summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(2), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.GuidAttribute("B1AD1EA4-EC1B-4936-8E13-4C6DE4EB5482")]
    public class WMVProfilesClass : IWMVProfiles, WMVProfiles {
        
        /// <summary>
        /// DispId 2 sends the profile string as a BSTR and returns a short.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short FindWMVProfile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strProfile);
        
        /// <summary>
        /// DispId 3 returns a description as a managed string copied from the BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindWMVProfileDesc(short index);
        
        /// <summary>
        /// DispId 4 returns a name for a short index. The index range is -32768 to 32767, because
        /// of the short parameter.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string FindWMVProfileName(short index);
    }

    /// <summary>
    ///Implements : _DScreen2Video
    ///Event interface : _DScreen2VideoEvents
    ///</summary>
    [ComImport, System.Runtime.InteropServices.Guid("C1E943ED-5A44-4688-944C-9B7C3C82513B"), System.Runtime.InteropServices.TypeLibTypeAttribute(38), System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None), System.Runtime.InteropServices.ComSourceInterfaces("SCREEN2VIDEOLib._DScreen2VideoEvents\0\0")]
    public class Screen2VideoClass : _DScreen2Video, Screen2Video, _DScreen2VideoEvents_Event {

        /// <summary>
        /// This control's own members occupy DispIds 24 to 30, plus -552. Start reports its outcome
        /// as a bool converted from the dispatch return value. The class also lists its event
        /// source in ComSourceInterfaces as a double-null-terminated string of interface names.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(24)]
        public virtual extern bool Start();
        
        /// <summary>
        /// DispId 25. The return type is void, so the call gives no success result back to managed
        /// code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(25)]
        public virtual extern void Stop();
        
        /// <summary>
        /// DispId 26 returns a 16-bit signed value, so any result above 32767 could not be
        /// represented.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern short ScreenWidth();
        
        /// <summary>
        /// DispId 27 is the height counterpart of ScreenWidth and has the same 16-bit return type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(27)]
        public virtual extern short ScreenHeight();
        
        /// <summary>
        /// Takes a short device index, such as one produced by AudioDevicesClass.FindDevice, and
        /// returns bool from DispId 28.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(28)]
        public virtual extern bool RefreshAudioInputPin(short iAudioDeviceIndex);
        
        /// <summary>
        /// All four values are passed as 16-bit signed integers with no managed range check.
        /// Whatever limits apply are enforced inside the control.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(29)]
        public virtual extern bool CaptureArea(short iPercentLeft, short iPercentTop, short iPercentWidth, short iPercentHeight);
        
        /// <summary>
        /// DispId 30 takes no arguments and returns nothing. Any failure inside the control can
        /// reach managed code only as an exception raised by the dispatch call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(30)]
        public virtual extern void InitControlWithNoUI();
        
        /// <summary>
        /// DispId -552 is the standard ActiveX about-box id, so containers that look for that id
        /// find this member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-552)]
        public virtual extern void AboutBox();
    }
    
    /// <summary>
    ///Dispatch interface for Screen Capture control.
    ///</summary>
    [ComImport, System.Runtime.InteropServices.TypeLibTypeAttribute(4112), System.Runtime.InteropServices.InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.GuidAttribute("F3D1AE81-4CFD-4BD4-9E08-53745AD6F97B")]
    public interface _DScreen2Video {
        
        /// <summary>
        /// TypeLibType 4112 combines the dispatchable and hidden flags. Calls on this interface go
        /// through IDispatch::Invoke with DispId 24, the same id Screen2VideoClass.Start uses.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(24)]
        bool Start();
        
        /// <summary>
        /// DispId 25. The void return here must match the class member, or the class would not
        /// implement the interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(25)]
        void Stop();
        
        /// <summary>
        /// DispId 26 returns a short, matching ScreenWidth on the class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(26)]
        short ScreenWidth();
        
        /// <summary>
        /// DispId 27 returns a short, matching ScreenHeight on the class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(27)]
        short ScreenHeight();
        
        /// <summary>
        /// DispId 28 takes one short index and returns bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(28)]
        bool RefreshAudioInputPin(short iAudioDeviceIndex);
        
        /// <summary>
        /// DispId 29 takes four shorts in left, top, width, height order. Dispatch passes arguments
        /// by position, so reordering these parameters would change what the control receives.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(29)]
        bool CaptureArea(short iPercentLeft, short iPercentTop, short iPercentWidth, short iPercentHeight);
        
        /// <summary>
        /// DispId 30 takes no parameters and returns nothing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(30)]
        void InitControlWithNoUI();
        
        /// <summary>
        /// DispId -552, the standard about-box dispatch id, is mirrored on
        /// Screen2VideoClass.AboutBox.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig), System.Runtime.InteropServices.DispIdAttribute(-552)]
        void AboutBox();
    }
}
