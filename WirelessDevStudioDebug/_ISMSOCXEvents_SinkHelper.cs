/*
 * Receives callbacks through the _ISMSOCXEvents interface and relays each one to a delegate held
 * in a public field of the same helper. Each interface method checks its own delegate and, when
 * one is set, calls it with the same arguments in the same order. When none is set, the callback
 * is silently dropped. Callers attach handlers by assigning the delegate fields after creating the
 * helper, and detach one by setting its field back to null.
 */
namespace WirelessDevStudioDebug {
    /// <summary>
    /// With no class interface generated, COM clients see this object only through the interfaces
    /// it implements, so callbacks arrive via _ISMSOCXEvents.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _ISMSOCXEvents_SinkHelper : _ISMSOCXEvents {
        
        /// <summary>
        /// Each delegate field is read at call time, so assigning or replacing it takes effect from
        /// the next callback; a combined delegate would call every handler in it.
        /// </summary>
        public _ISMSOCXEvents_AsyncErrorEventHandler m_AsyncErrorDelegate;
        
        public _ISMSOCXEvents_DataArrivalEventHandler m_DataArrivalDelegate;
        
        public _ISMSOCXEvents_HangedUpEventHandler m_HangedUpDelegate;
        
        public _ISMSOCXEvents_CallEventHandler m_CallDelegate;
        
        public _ISMSOCXEvents_ClipEventHandler m_ClipDelegate;
        
        public _ISMSOCXEvents_SendErrorEventHandler m_SendErrorDelegate;
        
        public _ISMSOCXEvents_SentEventHandler m_SentDelegate;
        
        public _ISMSOCXEvents_ReportEventHandler m_ReportDelegate;
        
        public _ISMSOCXEvents_ReceiveHexEventHandler m_ReceiveHexDelegate;
        
        public _ISMSOCXEvents_ReceiveEventHandler m_ReceiveDelegate;
        
        /// <summary>
        /// Holds an integer set by the code that owns the helper; this class only initializes it to
        /// zero.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Forwards all four values unchanged; with no handler assigned, the error is ignored
        /// rather than raised.
        /// </summary>
        public void AsyncError(int Timestamp, int CommandID, int ErrorCode, string Description) {
            if (this.m_AsyncErrorDelegate != null) {
                this.m_AsyncErrorDelegate(Timestamp, CommandID, ErrorCode, Description);
            }
        }
        
        /// <summary>
        /// Takes no arguments, so a handler learns only that the event fired.
        /// </summary>
        public void DataArrival() {
            if (this.m_DataArrivalDelegate != null) {
                this.m_DataArrivalDelegate();
            }
        }
        
        public void HangedUp() {
            if (this.m_HangedUpDelegate != null) {
                this.m_HangedUpDelegate();
            }
        }
        
        public void Call(string CallType) {
            if (this.m_CallDelegate != null) {
                this.m_CallDelegate(CallType);
            }
        }
        
        public void Clip(string Address) {
            if (this.m_ClipDelegate != null) {
                this.m_ClipDelegate(Address);
            }
        }
        
        public void SendError(int Error, int Timestamp, int BatchID, int MsgID, string Description) {
            if (this.m_SendErrorDelegate != null) {
                this.m_SendErrorDelegate(Error, Timestamp, BatchID, MsgID, Description);
            }
        }
        
        /// <summary>
        /// The seven values pass through in the declared order, which the handler's signature must
        /// match.
        /// </summary>
        public void Sent(int Timestamp, int BatchID, int MsgID, bool ReliableST, int SMSCTmstamp, bool ReliableMRef, int MRef) {
            if (this.m_SentDelegate != null) {
                this.m_SentDelegate(Timestamp, BatchID, MsgID, ReliableST, SMSCTmstamp, ReliableMRef, MRef);
            }
        }
        
        public void Report(int Status, int MRef, string Recipient, string Discharge, string Data) {
            if (this.m_ReportDelegate != null) {
                this.m_ReportDelegate(Status, MRef, Recipient, Discharge, Data);
            }
        }
        
        public void ReceiveHex(string HexMessage, string SCA) {
            if (this.m_ReceiveHexDelegate != null) {
                this.m_ReceiveHexDelegate(HexMessage, SCA);
            }
        }
        
        /// <summary>
        /// The three cat_ values are passed through untouched; this helper neither combines nor
        /// checks them.
        /// </summary>
        public void Receive(string Sender, string Text, string Timestamp, string SCA, int cat_cnt, int cat_total, int cat_ref) {
            if (this.m_ReceiveDelegate != null) {
                this.m_ReceiveDelegate(Sender, Text, Timestamp, SCA, cat_cnt, cat_total, cat_ref);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a helper; every field starts at zero
        /// or null, matching their default values, so a new helper forwards nothing until delegates
        /// are assigned.
        /// </summary>
        internal _ISMSOCXEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_AsyncErrorDelegate = null;
            this.m_DataArrivalDelegate = null;
            this.m_HangedUpDelegate = null;
            this.m_CallDelegate = null;
            this.m_ClipDelegate = null;
            this.m_SendErrorDelegate = null;
            this.m_SentDelegate = null;
            this.m_ReportDelegate = null;
            this.m_ReceiveHexDelegate = null;
            this.m_ReceiveDelegate = null;
        }
    }
}
