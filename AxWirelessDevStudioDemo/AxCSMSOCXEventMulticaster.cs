/*
 * Receives COM callbacks through the _ISMSOCXEvents interface and turns each into a .NET event on
 * the owning AxCSMSOCX wrapper. Every callback packs its arguments into an event-args object, or a
 * plain EventArgs when it has none, and passes it to the parent's matching Raise method with the
 * parent as sender. The parent reference set at construction is the only state, and all callbacks
 * share it.
 */
namespace AxWirelessDevStudioDemo {
    using System;
    
    
    public class AxCSMSOCXEventMulticaster : WirelessDevStudioDemo._ISMSOCXEvents {
        
        /// <summary>
        /// Every forwarded event goes to this object, and it is also the sender argument, so
        /// handlers see the wrapper rather than this multicaster.
        /// </summary>
        private AxCSMSOCX parent;
        
        /// <summary>
        /// Parent must be non-null before any callback arrives, because each method dereferences it
        /// without a check.
        /// </summary>
        public AxCSMSOCXEventMulticaster(AxCSMSOCX parent) {
            this.parent = parent;
        }
        
        public virtual void EventQueued() {
            // A fresh empty EventArgs is built on each call, since this notification carries no
            // payload.
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnEventQueued(parent, e);
        }
        
        public virtual void AsyncError(int timestamp, int commandID, int errorCode, string description) {
            _ISMSOCXEvents_AsyncErrorEvent e = new _ISMSOCXEvents_AsyncErrorEvent(timestamp, commandID, errorCode, description);
            parent.RaiseOnAsyncError(parent, e);
        }
        
        public virtual void DataArrival() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDataArrival(parent, e);
        }
        
        public virtual void HangedUp() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnHangedUp(parent, e);
        }
        
        public virtual void CallWaiting(string address) {
            _ISMSOCXEvents_CallWaitingEvent e = new _ISMSOCXEvents_CallWaitingEvent(address);
            parent.RaiseOnCallWaiting(parent, e);
        }
        
        public virtual void Call(string callType) {
            _ISMSOCXEvents_CallEvent e = new _ISMSOCXEvents_CallEvent(callType);
            parent.RaiseOnCall(parent, e);
        }
        
        public virtual void Clip(string address) {
            _ISMSOCXEvents_ClipEvent e = new _ISMSOCXEvents_ClipEvent(address);
            parent.RaiseOnClip(parent, e);
        }
        
        /// <summary>
        /// Callbacks take their arguments in different orders (here error comes before timestamp),
        /// so each event class's constructor arguments must be passed in that class's parameter
        /// order.
        /// </summary>
        public virtual void SendError(int error, int timestamp, int batchID, int msgID, string recipient, string description) {
            _ISMSOCXEvents_SendErrorEvent e = new _ISMSOCXEvents_SendErrorEvent(error, timestamp, batchID, msgID, recipient, description);
            parent.RaiseOnSendError(parent, e);
        }
        
        public virtual void Sent(int timestamp, int batchID, int msgID, string recipient, bool reliableST, int sMSCTmstamp, bool reliableMRef, int mRef) {
            _ISMSOCXEvents_SentEvent e = new _ISMSOCXEvents_SentEvent(timestamp, batchID, msgID, recipient, reliableST, sMSCTmstamp, reliableMRef, mRef);
            parent.RaiseOnSent(parent, e);
        }
        
        /// <summary>
        /// All seven values pass through unchanged, and no status or reason codes are converted
        /// here.
        /// </summary>
        public virtual void Report(int status, int reason, int mRef, string recipient, int sMSCTmstamp, int discharge, string data) {
            _ISMSOCXEvents_ReportEvent e = new _ISMSOCXEvents_ReportEvent(status, reason, mRef, recipient, sMSCTmstamp, discharge, data);
            parent.RaiseOnReport(parent, e);
        }
        
        public virtual void ReceiveHex(string hexMessage, string sCA) {
            _ISMSOCXEvents_ReceiveHexEvent e = new _ISMSOCXEvents_ReceiveHexEvent(hexMessage, sCA);
            parent.RaiseOnReceiveHex(parent, e);
        }
        
        /// <summary>
        /// Parameters go to the event class in the same order the callback receives them.
        /// </summary>
        public virtual void Receive(string sSender, string text, int timestamp, string sCA, int cat_cnt, int cat_total, int cat_ref) {
            _ISMSOCXEvents_ReceiveEvent e = new _ISMSOCXEvents_ReceiveEvent(sSender, text, timestamp, sCA, cat_cnt, cat_total, cat_ref);
            parent.RaiseOnReceive(parent, e);
        }
    }
}
