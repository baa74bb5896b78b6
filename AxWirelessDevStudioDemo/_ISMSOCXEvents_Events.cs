/*
 * Defines one data class for each wrapper event that has arguments, nine in all. Each constructor
 * copies its parameters into same-named public fields and does nothing else. There is no check and
 * no conversion, so a null string stays null and any int is kept. The fields stay writable after
 * construction.
 */
namespace AxWirelessDevStudioDemo {
    
    
    /// <summary>
    /// Event objects that the multicaster hands to the wrapper's events: one public field for
    /// each argument of the control's event, in the order the control gives them.
    /// </summary>
    public class _ISMSOCXEvents_AsyncErrorEvent {
        /// <summary>
        /// timestamp is a bare int; this class fixes no unit or base for it.
        /// </summary>
        public int timestamp;
        public int commandID;
        public int errorCode;
        public string description;
        public _ISMSOCXEvents_AsyncErrorEvent(int timestamp, int commandID, int errorCode, string description) {
            this.timestamp = timestamp;
            this.commandID = commandID;
            this.errorCode = errorCode;
            this.description = description;
        }
    }

    /// <summary>
    /// CallWaitingEvent, CallEvent and ClipEvent each wrap a single string and differ only in the
    /// field name.
    /// </summary>
    public class _ISMSOCXEvents_CallWaitingEvent {
        public string address;
        public _ISMSOCXEvents_CallWaitingEvent(string address) {
            this.address = address;
        }
    }

    public class _ISMSOCXEvents_CallEvent {
        public string callType;
        public _ISMSOCXEvents_CallEvent(string callType) {
            this.callType = callType;
        }
    }

    public class _ISMSOCXEvents_ClipEvent {
        public string address;
        public _ISMSOCXEvents_ClipEvent(string address) {
            this.address = address;
        }
    }

    /// <summary>
    /// The argument order differs from AsyncErrorEvent: error comes first and timestamp second.
    /// Both are ints, so a call with the two swapped still compiles and stores each value in the
    /// other's field.
    /// </summary>
    public class _ISMSOCXEvents_SendErrorEvent {
        public int error;
        public int timestamp;
        public int batchID;
        public int msgID;
        public string recipient;
        public string description;
        public _ISMSOCXEvents_SendErrorEvent(int error, int timestamp, int batchID, int msgID, string recipient, string description) {
            this.error = error;
            this.timestamp = timestamp;
            this.batchID = batchID;
            this.msgID = msgID;
            this.recipient = recipient;
            this.description = description;
        }
    }

    public class _ISMSOCXEvents_SentEvent {
        public int timestamp;
        public int batchID;
        public int msgID;
        public string recipient;
        public bool reliableST;
        public int sMSCTmstamp;
        public bool reliableMRef;
        public int mRef;
        /// <summary>
        /// Takes five ints and two bools by position. As with SendErrorEvent, swapped arguments of
        /// one type compile and go to the wrong fields.
        /// </summary>
        public _ISMSOCXEvents_SentEvent(int timestamp, int batchID, int msgID, string recipient, bool reliableST, int sMSCTmstamp, bool reliableMRef, int mRef) {
            this.timestamp = timestamp;
            this.batchID = batchID;
            this.msgID = msgID;
            this.recipient = recipient;
            this.reliableST = reliableST;
            this.sMSCTmstamp = sMSCTmstamp;
            this.reliableMRef = reliableMRef;
            this.mRef = mRef;
        }
    }

    public class _ISMSOCXEvents_ReportEvent {
        public int status;
        public int reason;
        public int mRef;
        public string recipient;
        public int sMSCTmstamp;
        public int discharge;
        public string data;
        /// <summary>
        /// discharge is stored here as an int, and recipient and data as strings, exactly as
        /// passed.
        /// </summary>
        public _ISMSOCXEvents_ReportEvent(int status, int reason, int mRef, string recipient, int sMSCTmstamp, int discharge, string data) {
            this.status = status;
            this.reason = reason;
            this.mRef = mRef;
            this.recipient = recipient;
            this.sMSCTmstamp = sMSCTmstamp;
            this.discharge = discharge;
            this.data = data;
        }
    }

    public class _ISMSOCXEvents_ReceiveHexEvent {
        public string hexMessage;
        public string sCA;
        /// <summary>
        /// hexMessage is kept as the text given; nothing here parses or checks the hex.
        /// </summary>
        public _ISMSOCXEvents_ReceiveHexEvent(string hexMessage, string sCA) {
            this.hexMessage = hexMessage;
            this.sCA = sCA;
        }
    }

    public class _ISMSOCXEvents_ReceiveEvent {
        public string sSender;
        public string text;
        public int timestamp;
        public string sCA;
        public int cat_cnt;
        public int cat_total;
        public int cat_ref;
        /// <summary>
        /// cat_cnt, cat_total and cat_ref are stored as given, with no check that one lies within
        /// another.
        /// </summary>
        public _ISMSOCXEvents_ReceiveEvent(string sSender, string text, int timestamp, string sCA, int cat_cnt, int cat_total, int cat_ref) {
            this.sSender = sSender;
            this.text = text;
            this.timestamp = timestamp;
            this.sCA = sCA;
            this.cat_cnt = cat_cnt;
            this.cat_total = cat_total;
            this.cat_ref = cat_ref;
        }
    }
}
