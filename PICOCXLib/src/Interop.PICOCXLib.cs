/*
 * Declares the managed view of a COM control whose methods take a port and pin to set a direction
 * or level or read one back, send and receive strings, and place text at an X/Y position.
 * PICOCXClass is the creatable COM object. Its extern methods and those of the _DPICOCX
 * dispinterface have no managed bodies and reach the native control by DispId. The PICNIC_PORT,
 * DIR and LOGIC enums are the typed arguments and results those calls carry. For events, the
 * runtime goes through _DPICOCXEvents_Event to _DPICOCXEvents_EventProvider, which wraps the
 * control's connection point container, finds the connection point in Init and keeps an ArrayList
 * meant for sink helpers.
 */
namespace PICOCXLib
{
    /// <summary>
    /// FHidden keeps the helper out of type browsers. ClassInterfaceType.None means COM sees the
    /// helper only through _DPICOCXEvents, which declares no members, so the helper has no
    /// callbacks to implement.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden), global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DPICOCXEvents_SinkHelper : _DPICOCXEvents
    {
        /// <summary>
        /// Internal, so only code in this assembly can create a helper, and each one starts with
        /// m_dwCookie at 0.
        /// </summary>
        internal _DPICOCXEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }

        /// <summary>
        /// Public and writable, so any code holding the helper can change it; it holds 0 until
        /// something assigns it.
        /// </summary>
        public int m_dwCookie;

    }

    internal sealed partial class _DPICOCXEvents_EventProvider : _DPICOCXEvents_Event, global::System.IDisposable
    {
        /// <summary>
        /// The cast throws InvalidCastException when ContainerObj does not support
        /// IConnectionPointContainer, so a provider can only be built over a connection point
        /// container. The connection point itself is not looked up here; that waits for Init.
        /// </summary>
        public _DPICOCXEvents_EventProvider(object ContainerObj)
        {
            this.m_ConnectionPointContainer = (global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ContainerObj;
        }

        /// <summary>
        /// Runs the finalizer's cleanup at once, then SuppressFinalize stops the GC from running it
        /// again for this object. A second Dispose call runs Finalize a second time.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            global::System.GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Fills in the two fields that the constructor leaves null: the connection point and the
        /// helper list.
        /// </summary>
        private void Init()
        {
            global::System.Runtime.InteropServices.ComTypes.IConnectionPoint point;
            // Guid(byte[]) needs exactly 16 bytes and throws ArgumentException for any other
            // length.
            global::System.Guid guid = new global::System.Guid(new byte[] { 0x98, 0x9f, 0x72, 0x65, 0xf3, 0x7c, 0xd4, 0x11, 0x9c, 0x0a, 0, 0x90, 0xcc, 0xa0, 0x9f, 0x35 });
            // The container is asked for the connection point matching that interface ID. A
            // failing HRESULT is raised as an exception, which leaves m_ConnectionPoint and
            // m_aEventSinkHelpers null.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out point);
            this.m_ConnectionPoint = point;
            // The list is created only after the lookup returns without throwing, so a non-null
            // list means the lookup has already run.
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();
        }

        /// <summary>
        /// Assigned once in the constructor and never reassigned in this class.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Untyped ArrayList that stays null until Init runs.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Stays null until Init runs.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
    }

    #region Enums

    /// <summary>
    /// These values cross to the control as their underlying ints, 0 and 1, so renumbering them
    /// changes what the control receives.
    /// </summary>
    public enum DIR
    {
        pinOutput = 0,
        pinInput = 1,
    }

    /// <summary>
    /// Inp casts the control's result straight to this type. An int other than 0 or 1 still becomes
    /// a LOGIC without error and then equals neither Low nor High.
    /// </summary>
    public enum LOGIC
    {
        Low = 0,
        High = 1,
    }

    /// <summary>
    /// The control receives 5 and 6, not 0 and 1. A cast int other than these reaches the control
    /// without any managed-side check.
    /// </summary>
    public enum PICNIC_PORT
    {
        PortA = 5,
        PortB = 6,
    }

    #endregion

    #region Classes

    /// <summary>
    /// ComImport with this CLSID means new PICOCXClass(), or new PICOCX(), asks COM to create the
    /// registered object. That fails with COMException when no such class is registered. The
    /// ComSourceInterfaces string is a null-separated list that ends in a double null, and it names
    /// one event interface.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | global::System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    [global::System.Runtime.InteropServices.GuidAttribute("65729F99-7CF3-11d4-9C0A-0090CCA09F35")]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComSourceInterfacesAttribute("PICOCXLib._DPICOCXEvents\0\0")]
    public class PICOCXClass : _DPICOCX, PICOCX, _DPICOCXEvents_Event
    {
        /// <summary>
        /// Like every method in this class, this has no managed body; the runtime forwards the call
        /// to the COM object. The BStr marshalling turns the returned BSTR into a managed string.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        [global::System.Runtime.InteropServices.DispId(14)]
        public extern virtual string Receive();

        /// <summary>
        /// Each DispId in this class must equal the one on the same member of _DPICOCX, since calls
        /// are matched by DispId and not by name or order.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(16)]
        public extern virtual void ClearLcd();

        /// <summary>
        /// Data is copied into a BSTR for the call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(13)]
        public extern virtual void Transmit([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Data);

        /// <summary>
        /// Port goes over as its int value (5 or 6) and Pin as a 16-bit short, so an int pin number
        /// needs an explicit cast. The same holds for Dirp, GetDirp, Inp and Outp.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(10)]
        public extern virtual short ADinp(PICOCXLib.PICNIC_PORT Port, short Pin);

        /// <summary>
        /// Direction is sent as 0 for pinOutput or 1 for pinInput.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(11)]
        public extern virtual short Dirp(PICOCXLib.PICNIC_PORT Port, short Pin, PICOCXLib.DIR Direction);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(12)]
        public extern virtual short GetDirp(PICOCXLib.PICNIC_PORT Port, short Pin);

        /// <summary>
        /// Any int the control returns becomes a LOGIC, including values outside Low and High.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(8)]
        public extern virtual PICOCXLib.LOGIC Inp(PICOCXLib.PICNIC_PORT Port, short Pin);

        /// <summary>
        /// Level is sent as 0 for Low or 1 for High.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(9)]
        public extern virtual void Outp(PICOCXLib.PICNIC_PORT Port, short Pin, PICOCXLib.LOGIC Level);

        /// <summary>
        /// PosX and PosY are shorts, so int coordinates need a cast. The text is passed as a BSTR
        /// in the parameter named String.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(7)]
        public extern virtual void PutLcd(short PosX, short PosY, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string String);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(15)]
        public extern virtual void SetPos(short PosX, short PosY);

        /// <summary>
        /// -552 is the standard dispatch ID that OLE controls use for showing their About box.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(-552)]
        public extern virtual void AboutBox();
    }

    #endregion

    #region Interfaces

    /// <summary>
    /// InterfaceIsIDispatch routes every call through IDispatch::Invoke by DispId, so the order of
    /// members here does not matter. Each DispId must still match the control. This interface
    /// shares its IID with PICOCX.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [global::System.Runtime.InteropServices.GuidAttribute("65729F97-7CF3-11d4-9C0A-0090CCA09F35")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DPICOCX
    {
        /// <summary>
        /// The returned BSTR becomes a managed string, as on PICOCXClass.Receive.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(14)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Receive();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        void ClearLcd();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        void Transmit([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Data);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        short ADinp(PICOCXLib.PICNIC_PORT Port, short Pin);

        /// <summary>
        /// Like ADinp and GetDirp, this returns a short whose value comes straight from the
        /// control.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        short Dirp(PICOCXLib.PICNIC_PORT Port, short Pin, PICOCXLib.DIR Direction);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        short GetDirp(PICOCXLib.PICNIC_PORT Port, short Pin);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(8)]
        PICOCXLib.LOGIC Inp(PICOCXLib.PICNIC_PORT Port, short Pin);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(9)]
        void Outp(PICOCXLib.PICNIC_PORT Port, short Pin, PICOCXLib.LOGIC Level);

        /// <summary>
        /// Same DispId (7) and parameter marshalling as PICOCXClass.PutLcd; keep the two in step
        /// when either changes.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        void PutLcd(short PosX, short PosY, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string String);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(15)]
        void SetPos(short PosX, short PosY);

        /// <summary>
        /// Uses DispId -552, as PICOCXClass.AboutBox does.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-552)]
        void AboutBox();
    }

    /// <summary>
    /// This is the control's source (event) dispinterface, the one that ComSourceInterfaces names and
    /// Init looks up by its IID. The sink helper implements no event, so none is declared here.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [global::System.Runtime.InteropServices.GuidAttribute("65729F98-7CF3-11D4-9C0A-0090CCA09F35")]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DPICOCXEvents
    {
    }

    /// <summary>
    /// The managed face of _DPICOCXEvents. The runtime hands event connections made through it to
    /// _DPICOCXEvents_EventProvider.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(PICOCXLib._DPICOCXEvents), typeof(PICOCXLib._DPICOCXEvents_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public interface _DPICOCXEvents_Event
    {
    }

    /// <summary>
    /// The coclass interface: <c>new PICOCX()</c> creates a PICOCXClass. It shares _DPICOCX's IID.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("65729F97-7CF3-11d4-9C0A-0090CCA09F35")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(PICOCXLib.PICOCXClass))]
    public interface PICOCX : _DPICOCX, _DPICOCXEvents_Event
    {
    }

    #endregion
}
