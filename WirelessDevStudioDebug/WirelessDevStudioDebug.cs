/*
 * Declares the managed interop view of a native ActiveX control: a creatable COM class,
 * CSMSOCXClass, and the dual interface ISMSOCX that it exposes. Writing new CSMSOCXClass() makes
 * the runtime activate the COM object registered under the class GUID. Each method call is then
 * marshaled to that object, with strings converted to BSTRs. Event subscriptions on the class are
 * forwarded to the control through the source interface named in ComSourceInterfaces. The
 * declarations hold no logic of their own, so what each call does, and in what order calls are
 * accepted, is decided by the native control.
 */
namespace WirelessDevStudioDebug {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The runtime binds this class to the registered COM object by this GUID, so the GUID must
    /// match the control's registered class ID.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("58134EBB-5DD9-44E7-83CA-EBAE38FE3AC1")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("WirelessDevStudioDebug._ISMSOCXEvents\0\0")]
    public class CSMSOCXClass : ISMSOCX, CSMSOCX, _ISMSOCXEvents_Event {
        /// <summary>
        /// InternalCall hands each call to the runtime's COM dispatch, which is why these methods
        /// have no managed body.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Connect([In, Out, MarshalAs(UnmanagedType.BStr)] string cfgData, [In, Out, MarshalAs(UnmanagedType.BStr)] string logFile, [In] int verbose_level);
        /// <summary>
        /// The mode value is passed through unchanged; no integer argument in this file is checked
        /// or range-limited in managed code.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void Disconnect([In] int mode);
        /// <summary>
        /// Each class member repeats the DispId and signature of its ISMSOCX counterpart. The two
        /// must agree, because callers of CSMSOCXClass compile against the class-side declaration
        /// while the runtime dispatches through the interface.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int QueryStatus();
        /// <summary>
        /// Count and Timestamp are written by the control and come back only through the out
        /// parameters, separately from the int return value. SendHex and FlushQueue return the same
        /// pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern int Send([In, Out, MarshalAs(UnmanagedType.BStr)] string Msg, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] bool flash, [In] bool request_report, out int Count, out int Timestamp);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int SendHex([In, Out, MarshalAs(UnmanagedType.BStr)] string HexMessage, out int Count, out int Timestamp);
        /// <summary>
        /// Type and Timeout are plain integers whose units and allowed values belong to the
        /// control.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Dial([In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] int Type, [In] int Timeout);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void Answer();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void Hangup();
        /// <summary>
        /// BStr return marshaling turns the control's BSTR into a managed string, and a null BSTR
        /// comes back as null rather than as an empty string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string QueryConnInfo();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(10)]
        public virtual extern string QuerySCA();
        /// <summary>
        /// A bool in a COM interface method marshals as VARIANT_BOOL by default, so the control's
        /// -1 and 0 map to true and false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern bool IsConnected();
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string Memories();
        /// <summary>
        /// The control fills Used and Total for the memory named by Memory, and they reach the
        /// caller through out parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void Entries([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, out int Used, out int Total);
        /// <summary>
        /// Name and Address are ref here, unlike in WriteEntry, so the values the control writes
        /// are returned into the caller's variables, and the caller's current values are also sent
        /// in.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ReadEntry([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Name, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Address);
        /// <summary>
        /// Memory and Index take the same form as in ReadEntry, while Name and Address are inputs
        /// only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern void WriteEntry([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In, Out, MarshalAs(UnmanagedType.BStr)] string Name, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address);
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Path();
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int SupportedFeatures();
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Reset();
        /// <summary>
        /// Flags and Class are forwarded as raw integers, with no managed translation.
        /// </summary>
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CallForwarding([In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] int Flags, [In] int Class);
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int SupportedClasses();
        [DispId(22)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ChangePIN([In, Out, MarshalAs(UnmanagedType.BStr)] string OldPIN, [In, Out, MarshalAs(UnmanagedType.BStr)] string NewPIN);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern void DiscoverDevice();
        [DispId(24)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSeedKey();
        /// <summary>
        /// AddMessage takes the same message, address and flag arguments as Send but has no Count
        /// or Timestamp outputs. FlushQueue is the queue member that returns that pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern int AddMessage([In, Out, MarshalAs(UnmanagedType.BStr)] string Msg, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] bool flash, [In] bool request_report);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern int AddMessageHex([In, Out, MarshalAs(UnmanagedType.BStr)] string HexMessage);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        public virtual extern void ClearQueue();
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int FlushQueue(out int Count, out int Timestamp);
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ModemWrite([In, Out, MarshalAs(UnmanagedType.BStr)] string Data);
        /// <summary>
        /// nBytes and Timeout are passed unchanged, and the result arrives as a BSTR converted to a
        /// managed string.
        /// </summary>
        [DispId(30)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ModemRead([In] int nBytes, [In] int Timeout);
        /// <summary>
        /// Late-bound callers reach this member by DispId 31, so its managed name alone does not
        /// determine which native member is invoked.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        public virtual extern int Type();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        public virtual extern int GetCredits();
        /// <summary>
        /// mt is sent as a VARIANT_BOOL flag; its meaning is defined by the control.
        /// </summary>
        [DispId(33)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Decode([In, Out, MarshalAs(UnmanagedType.BStr)] string Hex, [In] bool mt);

        /// <summary>
        /// These extern events have no backing field, so the class keeps no handler list of its
        /// own. Adding or removing a handler is forwarded to the control's event source named in
        /// ComSourceInterfaces.
        /// </summary>
        public virtual extern event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        public virtual extern event _ISMSOCXEvents_DataArrivalEventHandler DataArrival;
        public virtual extern event _ISMSOCXEvents_HangedUpEventHandler HangedUp;
        public virtual extern event _ISMSOCXEvents_CallEventHandler Call;
        public virtual extern event _ISMSOCXEvents_ClipEventHandler Clip;
        public virtual extern event _ISMSOCXEvents_SendErrorEventHandler SendError;
        public virtual extern event _ISMSOCXEvents_SentEventHandler Sent;
        public virtual extern event _ISMSOCXEvents_ReportEventHandler Report;
        public virtual extern event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        public virtual extern event _ISMSOCXEvents_ReceiveEventHandler Receive;
    }

    /// <summary>
    /// The TypeLibType flags are carried over from the control's type library, and the interface
    /// GUID must match the registered interface ID or the cast to ISMSOCX will fail.
    /// </summary>
    [ComImport]
    [Guid("9B189F31-B47E-4EF2-8C81-D938A6FB67B9")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ISMSOCX {
        /// <summary>
        /// ISMSOCX carries no InterfaceType attribute, so the runtime treats it as dual and makes
        /// early-bound calls through the vtable in declaration order. Moving, inserting or removing
        /// a member here shifts every later slot and sends calls to the wrong native method.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Connect([In, Out, MarshalAs(UnmanagedType.BStr)] string cfgData, [In, Out, MarshalAs(UnmanagedType.BStr)] string logFile, [In] int verbose_level);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void Disconnect([In] int mode);
        /// <summary>
        /// PreserveSig is not set, so each member's declared return value is the COM retval. A
        /// failing HRESULT from the control is raised as an exception instead of being returned.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int QueryStatus();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        int Send([In, Out, MarshalAs(UnmanagedType.BStr)] string Msg, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] bool flash, [In] bool request_report, out int Count, out int Timestamp);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SendHex([In, Out, MarshalAs(UnmanagedType.BStr)] string HexMessage, out int Count, out int Timestamp);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Dial([In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] int Type, [In] int Timeout);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Answer();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void Hangup();
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string QueryConnInfo();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        string QuerySCA();
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool IsConnected();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(12)]
        string Memories();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        void Entries([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, out int Used, out int Total);
        /// <summary>
        /// ref string marshals as a BSTR pointer, which lets the control hand back new Name and
        /// Address strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        void ReadEntry([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Name, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Address);
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void WriteEntry([In, Out, MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In, Out, MarshalAs(UnmanagedType.BStr)] string Name, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address);
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Path();
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SupportedFeatures();
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Reset();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        void CallForwarding([In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] int Flags, [In] int Class);
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SupportedClasses();
        [DispId(22)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ChangePIN([In, Out, MarshalAs(UnmanagedType.BStr)] string OldPIN, [In, Out, MarshalAs(UnmanagedType.BStr)] string NewPIN);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        void DiscoverDevice();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(24)]
        string GetSeedKey();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        int AddMessage([In, Out, MarshalAs(UnmanagedType.BStr)] string Msg, [In, Out, MarshalAs(UnmanagedType.BStr)] string Address, [In] bool flash, [In] bool request_report);
        [DispId(26)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int AddMessageHex([In, Out, MarshalAs(UnmanagedType.BStr)] string HexMessage);
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ClearQueue();
        /// <summary>
        /// The int return and the two out values are three separate results. Count and Timestamp
        /// are only assigned if the call returns without an exception.
        /// </summary>
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int FlushQueue(out int Count, out int Timestamp);
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ModemWrite([In, Out, MarshalAs(UnmanagedType.BStr)] string Data);
        [DispId(30)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ModemRead([In] int nBytes, [In] int Timeout);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        int Type();
        [DispId(32)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetCredits();
        /// <summary>
        /// Decode occupies the last vtable slot. Any member added to the control would have to go
        /// after it here, and also into CSMSOCXClass with the same DispId in both places.
        /// </summary>
        [DispId(33)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string Decode([In, Out, MarshalAs(UnmanagedType.BStr)] string Hex, [In] bool mt);
    }
}
