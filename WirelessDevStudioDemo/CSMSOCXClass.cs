/*
 * Declares a creatable COM class so C# code can construct it with new, call its forty dispatch
 * members and subscribe to its twelve events. No managed logic runs here, because every method and
 * event is extern. The runtime routes each call through COM to the registered class named by the
 * GUID and marshals strings as BSTRs. The class keeps no managed state, so any connection state or
 * required call order is held by the COM object. Results come back through return values, out
 * parameters and events raised from the COM side.
 */
namespace WirelessDevStudioDemo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport means the runtime creates the object from the CLSID in the Guid attribute, so that
    /// GUID must match the registered class or creation fails. ClassInterfaceType.None stops the
    /// runtime from generating a class interface, so members are reached through the interfaces
    /// listed in the base list. FCanCreate marks the type as creatable.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("67869E75-1564-47F1-B6F3-7AB0E487E0A6")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfacesAttribute("WirelessDevStudioDemo._ISMSOCXEvents\0\0")]
    public class CSMSOCXClass : ISMSOCX, CSMSOCX, _ISMSOCXEvents_Event
    {
        
        /// <summary>
        /// Callers and the COM object match members by DispId rather than by declaration order.
        /// Each number must stay with its method; swapping two numbers would silently call the
        /// wrong member.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(1)]
        public virtual extern void Connect([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string cfgData, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string logFile, [InAttribute()] int verbose_level);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(2)]
        public virtual extern void Disconnect([InAttribute()] int mode);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(3)]
        public virtual extern int QueryStatus();

        /// <summary>
        /// The [In, Out] BSTR strings are passed by value, so the COM side cannot change the
        /// caller's variables. The only data coming back are the int return value and the Count and
        /// Timestamp out parameters, which the caller must read after the call.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        public virtual extern int Send([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Msg, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Sender, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string SendDate, [InAttribute()] bool flash, [InAttribute()] bool request_report, out int Count, out int Timestamp, [InAttribute()] bool allow_long_message);

        /// <summary>
        /// Same result shape as Send, an int return plus Count and Timestamp, but the whole message
        /// is supplied as one hex string instead of separate text and address fields.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern int SendHex([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string HexMessage, out int Count, out int Timestamp);

        /// <summary>
        /// Type and Timeout are plain ints handed to the COM object unchanged; nothing here checks
        /// their range or units.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        public virtual extern void Dial([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address, [InAttribute()] int Type, [InAttribute()] int Timeout);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        public virtual extern void Answer();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(8)]
        public virtual extern void Hangup();

        /// <summary>
        /// The returned BSTR is copied into a new managed string, so later calls do not alter a
        /// string already returned.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string QueryConnInfo();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(10)]
        public virtual extern bool IsConnected();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Memories();

        /// <summary>
        /// Both counts come back as out ints for the memory named by the Memory string.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(12)]
        public virtual extern void Entries([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Memory, out int Used, out int Total);

        /// <summary>
        /// This is the only member with ref strings, so the COM side can replace Name and Address.
        /// The language requires both variables to be assigned before the call.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(13)]
        public virtual extern void ReadEntry([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Memory, [InAttribute()] int Index, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] ref string Name, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] ref string Address);

        /// <summary>
        /// This is the write counterpart of ReadEntry, but all strings are by value, so nothing is
        /// returned to the caller.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(14)]
        public virtual extern void WriteEntry([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Memory, [InAttribute()] int Index, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Name, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(15)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Path();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(16)]
        public virtual extern int SupportedFeatures();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(17)]
        public virtual extern void Reset();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(18)]
        public virtual extern void CallForwarding([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address, [InAttribute()] int Flags, [InAttribute()] int Class);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(19)]
        public virtual extern int SupportedClasses();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(20)]
        public virtual extern void ChangePIN([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string OldPIN, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string NewPIN);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(21)]
        public virtual extern void DiscoverDevice();

        /// <summary>
        /// The single string argument goes in and a new BSTR comes back as the result.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSeedKey([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Seed);

        /// <summary>
        /// The message text goes in, and the result comes back as an int plus the UCS2 flag as an
        /// out bool.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(23)]
        public virtual extern int CheckMessage([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Msg, out bool UCS2);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(24)]
        public virtual extern void MultipartyToggle([InAttribute()] bool On);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(25)]
        public virtual extern void MultipartyControl([InAttribute()] int Command, [InAttribute()] int Index);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(26)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string VoiceCallList();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(27)]
        public virtual extern void CallDeflect([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address);

        /// <summary>
        /// Takes the same inputs as Send but has no Count and Timestamp outs. Those two values come
        /// back from FlushQueue, which returns the same int, Count and Timestamp shape as Send.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(28)]
        public virtual extern int AddMessage([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Msg, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Address, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Sender, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string SendDate, [InAttribute()] bool flash, [InAttribute()] bool request_report, [InAttribute()] bool allow_long_message);

        /// <summary>
        /// This is the hex-string form of AddMessage, mirroring the Send and SendHex pair.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(29)]
        public virtual extern int AddMessageHex([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string HexMessage);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(30)]
        public virtual extern void ClearQueue();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(31)]
        public virtual extern void ClearInternalQueue();

        /// <summary>
        /// The out values are assigned by the COM call, so they are only meaningful after it
        /// returns without throwing.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(32)]
        public virtual extern int FlushQueue(out int Count, out int Timestamp);

        /// <summary>
        /// Returns the queue length as an int, for checking between AddMessage and FlushQueue
        /// calls.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(33)]
        public virtual extern int QueueLen();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(34)]
        public virtual extern void ModemWrite([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string Data);

        /// <summary>
        /// nBytes and Timeout are forwarded as ints, and the data read comes back as a managed
        /// string copied from the BSTR.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(35)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ModemRead([InAttribute()] int nBytes, [InAttribute()] int Timeout);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(36)]
        public virtual extern int Type();

        /// <summary>
        /// The result is a single-precision float, so fractional values are kept only to about
        /// seven significant digits.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(37)]
        public virtual extern float GetCredits();

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(38)]
        public virtual extern void LicenseKey([InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string SerialKey, [InAttribute()] [OutAttribute()] [MarshalAs(UnmanagedType.BStr)] string ActivationKey);

        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(39)]
        public virtual extern void DispatchEvent();

        /// <summary>
        /// This is dispatch member 40 and a plain COM call. Releasing the runtime callable wrapper
        /// is a separate step handled by the runtime or Marshal.ReleaseComObject.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [DispIdAttribute(40)]
        public virtual extern void Dispose();

        /// <summary>
        /// Each extern event hooks its handler to the COM source interface on add and unhooks it on
        /// remove. The handlers run when the COM object raises the event, with parameters set by
        /// each delegate type.
        /// </summary>
        public virtual extern event _ISMSOCXEvents_EventQueuedEventHandler EventQueued;
        public virtual extern event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        public virtual extern event _ISMSOCXEvents_DataArrivalEventHandler DataArrival;
        public virtual extern event _ISMSOCXEvents_HangedUpEventHandler HangedUp;
        public virtual extern event _ISMSOCXEvents_CallWaitingEventHandler CallWaiting;
        public virtual extern event _ISMSOCXEvents_CallEventHandler Call;
        public virtual extern event _ISMSOCXEvents_ClipEventHandler Clip;
        public virtual extern event _ISMSOCXEvents_SendErrorEventHandler SendError;
        public virtual extern event _ISMSOCXEvents_SentEventHandler Sent;
        public virtual extern event _ISMSOCXEvents_ReportEventHandler Report;
        public virtual extern event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        /// <summary>
        /// Receive and ReceiveHex are separate events, matching the text and hex pairs in
        /// Send/SendHex and AddMessage/AddMessageHex, so a handler on one does not see data raised
        /// on the other.
        /// </summary>
        public virtual extern event _ISMSOCXEvents_ReceiveEventHandler Receive;
    }
}
