/*
 * Declares the COM contract of the debug SMS control: the dispinterface the control calls for each
 * event, a .NET event interface over it, and one delegate type per event. Subscribing to an
 * _ISMSOCXEvents_Event event on the COM object goes through the event provider named in
 * ComEventInterface. The provider advises a sink helper on the dispinterface's connection point
 * and stores the delegate in it, with the arguments marshaled as declared here.
 */
namespace WirelessDevStudioDebug {
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: "new CSMSOCX()" creates CSMSOCXClass.
    /// </summary>
    [ComImport]
    [Guid("9B189F31-B47E-4EF2-8C81-D938A6FB67B9")]
    [CoClass(typeof(CSMSOCXClass))]
    public interface CSMSOCX : ISMSOCX, _ISMSOCXEvents_Event {
    }

    /// <summary>
    /// The debug control's event dispinterface; its GUID is the one the event provider's Init
    /// builds from bytes.
    /// </summary>
    [ComImport]
    [Guid("F9E213E4-D281-4040-96D2-883C57F06C16")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ISMSOCXEvents {
        /// <summary>
        /// The control invokes these through IDispatch by number, so each DispId, not the method's
        /// order or name, picks the method. Changing one breaks delivery of that event.
        /// </summary>
        [DispId(1)]
        void AsyncError(int Timestamp, int CommandID, int ErrorCode, [MarshalAs(UnmanagedType.BStr)] string Description);
        [DispId(2)]
        void DataArrival();
        [DispId(3)]
        void HangedUp();
        [DispId(4)]
        void Call([MarshalAs(UnmanagedType.BStr)] string CallType);
        [DispId(5)]
        void Clip([MarshalAs(UnmanagedType.BStr)] string Address);
        /// <summary>
        /// Unlike the demo wrapper's SendError event, this one has no Recipient argument.
        /// </summary>
        [DispId(6)]
        void SendError(int Error, int Timestamp, int BatchID, int MsgID, [MarshalAs(UnmanagedType.BStr)] string Description);
        /// <summary>
        /// VariantBool marshals the two flags as COM VARIANT_BOOL values: 16 bits wide, with -1 for
        /// true and 0 for false, rather than a 32-bit BOOL.
        /// </summary>
        [DispId(7)]
        void Sent(int Timestamp, int BatchID, int MsgID, [MarshalAs(UnmanagedType.VariantBool)] bool ReliableST, int SMSCTmstamp, [MarshalAs(UnmanagedType.VariantBool)] bool ReliableMRef, int MRef);
        /// <summary>
        /// Report here has no reason or sMSCTmstamp, and Discharge arrives as a string, where the
        /// demo's ReportEvent holds an int.
        /// </summary>
        [DispId(8)]
        void Report(int Status, int MRef, [MarshalAs(UnmanagedType.BStr)] string Recipient, [MarshalAs(UnmanagedType.BStr)] string Discharge, [MarshalAs(UnmanagedType.BStr)] string Data);
        [DispId(9)]
        void ReceiveHex([MarshalAs(UnmanagedType.BStr)] string HexMessage, [MarshalAs(UnmanagedType.BStr)] string SCA);
        /// <summary>
        /// Timestamp is a BSTR in this event, while the demo's ReceiveEvent stores an int.
        /// </summary>
        [DispId(10)]
        void Receive([MarshalAs(UnmanagedType.BStr)] string Sender, [MarshalAs(UnmanagedType.BStr)] string Text, [MarshalAs(UnmanagedType.BStr)] string Timestamp, [MarshalAs(UnmanagedType.BStr)] string SCA, int cat_cnt, int cat_total, int cat_ref);
    }

    /// <summary>
    /// The debug control's events as .NET events; on a COM object they go through the event
    /// provider.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(_ISMSOCXEvents), typeof(_ISMSOCXEvents_EventProvider))]
    public interface _ISMSOCXEvents_Event {
        /// <summary>
        /// Ten events, with no EventQueued or CallWaiting. The event provider implements this
        /// interface, and each event maps to the provider's add_ and remove_ methods of the same
        /// name.
        /// </summary>
        event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        event _ISMSOCXEvents_DataArrivalEventHandler DataArrival;
        event _ISMSOCXEvents_HangedUpEventHandler HangedUp;
        event _ISMSOCXEvents_CallEventHandler Call;
        event _ISMSOCXEvents_ClipEventHandler Clip;
        event _ISMSOCXEvents_SendErrorEventHandler SendError;
        event _ISMSOCXEvents_SentEventHandler Sent;
        event _ISMSOCXEvents_ReportEventHandler Report;
        event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        event _ISMSOCXEvents_ReceiveEventHandler Receive;
    }

    /// <summary>
    /// Each delegate mirrors its dispinterface method's parameters without the MarshalAs
    /// attributes. ComVisible(false) keeps these .NET-only types out of COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_AsyncErrorEventHandler(int Timestamp, int CommandID, int ErrorCode, string Description);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_DataArrivalEventHandler();
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_HangedUpEventHandler();
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_CallEventHandler(string CallType);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_ClipEventHandler(string Address);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_SendErrorEventHandler(int Error, int Timestamp, int BatchID, int MsgID, string Description);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_SentEventHandler(int Timestamp, int BatchID, int MsgID, bool ReliableST, int SMSCTmstamp, bool ReliableMRef, int MRef);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_ReportEventHandler(int Status, int MRef, string Recipient, string Discharge, string Data);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_ReceiveHexEventHandler(string HexMessage, string SCA);
    [ComVisible(false)]
    public delegate void _ISMSOCXEvents_ReceiveEventHandler(string Sender, string Text, string Timestamp, string SCA, int cat_cnt, int cat_total, int cat_ref);
}
