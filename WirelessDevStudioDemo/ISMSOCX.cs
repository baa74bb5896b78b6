/*
 * Declares the control's COM surface for a .NET client: a dispatch interface for connecting,
 * sending and queueing messages, reading and writing stored entries, and raw modem reads and
 * writes, plus the event dispinterface the control fires on. CSMSOCX joins the call interface with
 * the .NET event interface, and its CoClass attribute makes "new CSMSOCX()" create the control.
 * Subscribing to one of its events goes through the ComEventInterface mapping to
 * _ISMSOCXEvents_EventProvider, which connects sinks to the control's connection point. Every call
 * and event is matched by DispId, so each number must stay as the control defines it.
 */
namespace WirelessDevStudioDemo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch interface of the control, with just the members that the program calls. Calls
    /// bind by DispId, each the one CSMSOCXClass gives that member. The interface ID is not in
    /// these sources: the GUID below is a fixed one chosen here.
    /// </summary>
    [ComImport]
    [Guid("3A2B6C41-7D95-4E08-9F1A-52C6E8B04D17")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ISMSOCX
    {
        [DispId(1)]
        void Connect([In] [Out] [MarshalAs(UnmanagedType.BStr)] string cfgData, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string logFile, [In] int verbose_level);

        /// <summary>
        /// Only the mode value is passed; its meaning is set by the control.
        /// </summary>
        [DispId(2)]
        void Disconnect([In] int mode);

        /// <summary>
        /// DispId jumps from 2 to 4 because members the program never calls are not declared here.
        /// Binding uses the number, not the position in this interface, so the gap is harmless.
        /// </summary>
        [DispId(4)]
        int Send([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Msg, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Address, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Sender, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string SendDate, [In] bool flash, [In] bool request_report, out int Count, out int Timestamp, [In] bool allow_long_message);

        [DispId(5)]
        int SendHex([In] [Out] [MarshalAs(UnmanagedType.BStr)] string HexMessage, out int Count, out int Timestamp);

        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Memories();

        [DispId(12)]
        void Entries([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Memory, out int Used, out int Total);

        /// <summary>
        /// Name and Address are ref, so the values the control returns land in the caller's
        /// variables. In WriteEntry they are passed by value and only go in.
        /// </summary>
        [DispId(13)]
        void ReadEntry([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In] [Out] [MarshalAs(UnmanagedType.BStr)] ref string Name, [In] [Out] [MarshalAs(UnmanagedType.BStr)] ref string Address);

        [DispId(14)]
        void WriteEntry([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Memory, [In] int Index, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Name, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Address);

        [DispId(15)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Path();

        [DispId(16)]
        int SupportedFeatures();

        /// <summary>
        /// Takes the same message arguments as Send, in the same order. It has no Count or
        /// Timestamp; FlushQueue (DispId 32) returns those instead.
        /// </summary>
        [DispId(28)]
        int AddMessage([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Msg, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Address, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string Sender, [In] [Out] [MarshalAs(UnmanagedType.BStr)] string SendDate, [In] bool flash, [In] bool request_report, [In] bool allow_long_message);

        [DispId(29)]
        int AddMessageHex([In] [Out] [MarshalAs(UnmanagedType.BStr)] string HexMessage);

        [DispId(30)]
        void ClearQueue();

        /// <summary>
        /// The int result and the two out values come from the control.
        /// </summary>
        [DispId(32)]
        int FlushQueue(out int Count, out int Timestamp);

        [DispId(34)]
        void ModemWrite([In] [Out] [MarshalAs(UnmanagedType.BStr)] string Data);

        [DispId(35)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ModemRead([In] int nBytes, [In] int Timeout);
    }

    /// <summary>
    /// The coclass interface: "new CSMSOCX()" creates CSMSOCXClass.
    /// </summary>
    [ComImport]
    [Guid("3A2B6C41-7D95-4E08-9F1A-52C6E8B04D17")]
    [CoClass(typeof(CSMSOCXClass))]
    public interface CSMSOCX : ISMSOCX, _ISMSOCXEvents_Event
    {
    }

    /// <summary>
    /// The control's event dispinterface; its GUID is the one the event provider asks the
    /// connection point container for.
    /// </summary>
    [ComImport]
    [Guid("5C1556FB-1F46-4819-9DE5-2AD34E59FF53")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ISMSOCXEvents
    {
        /// <summary>
        /// The control fires each event by number, and the sink's IDispatch routes that number to
        /// the method with the same DispId.
        /// </summary>
        [DispId(1)]
        void EventQueued();

        [DispId(2)]
        void AsyncError(int Timestamp, int CommandID, int ErrorCode, [MarshalAs(UnmanagedType.BStr)] string Description);

        [DispId(3)]
        void DataArrival();

        [DispId(4)]
        void HangedUp();

        [DispId(5)]
        void CallWaiting([MarshalAs(UnmanagedType.BStr)] string Address);

        [DispId(6)]
        void Call([MarshalAs(UnmanagedType.BStr)] string CallType);

        [DispId(7)]
        void Clip([MarshalAs(UnmanagedType.BStr)] string Address);

        /// <summary>
        /// Recipient sits between MsgID and Description, so any handler has to accept six arguments
        /// in this order.
        /// </summary>
        [DispId(8)]
        void SendError(int Error, int Timestamp, int BatchID, int MsgID, [MarshalAs(UnmanagedType.BStr)] string Recipient, [MarshalAs(UnmanagedType.BStr)] string Description);

        /// <summary>
        /// VariantBool maps the COM VARIANT_BOOL, where true is -1, onto a .NET bool.
        /// </summary>
        [DispId(9)]
        void Sent(int Timestamp, int BatchID, int MsgID, [MarshalAs(UnmanagedType.BStr)] string Recipient, [MarshalAs(UnmanagedType.VariantBool)] bool ReliableST, int SMSCTmstamp, [MarshalAs(UnmanagedType.VariantBool)] bool ReliableMRef, int MRef);

        [DispId(10)]
        void Report(int Status, int Reason, int MRef, [MarshalAs(UnmanagedType.BStr)] string Recipient, int SMSCTmstamp, int Discharge, [MarshalAs(UnmanagedType.BStr)] string Data);

        [DispId(11)]
        void ReceiveHex([MarshalAs(UnmanagedType.BStr)] string HexMessage, [MarshalAs(UnmanagedType.BStr)] string SCA);

        /// <summary>
        /// Timestamp is an int here, while Sender, Text and SCA arrive as BSTRs. The three cat_
        /// values are passed through unchanged.
        /// </summary>
        [DispId(12)]
        void Receive([MarshalAs(UnmanagedType.BStr)] string Sender, [MarshalAs(UnmanagedType.BStr)] string Text, int Timestamp, [MarshalAs(UnmanagedType.BStr)] string SCA, int cat_cnt, int cat_total, int cat_ref);
    }

    /// <summary>
    /// The control's events as .NET events; on a COM object they go through the event provider.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(_ISMSOCXEvents), typeof(_ISMSOCXEvents_EventProvider))]
    public interface _ISMSOCXEvents_Event
    {
        /// <summary>
        /// Each event uses the matching delegate type, so a handler must fit the dispinterface
        /// signature of the method with the same name.
        /// </summary>
        event _ISMSOCXEvents_EventQueuedEventHandler EventQueued;
        event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        event _ISMSOCXEvents_DataArrivalEventHandler DataArrival;
        event _ISMSOCXEvents_HangedUpEventHandler HangedUp;
        event _ISMSOCXEvents_CallWaitingEventHandler CallWaiting;
        event _ISMSOCXEvents_CallEventHandler Call;
        event _ISMSOCXEvents_ClipEventHandler Clip;
        event _ISMSOCXEvents_SendErrorEventHandler SendError;
        event _ISMSOCXEvents_SentEventHandler Sent;
        event _ISMSOCXEvents_ReportEventHandler Report;
        event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        event _ISMSOCXEvents_ReceiveEventHandler Receive;
    }
}
