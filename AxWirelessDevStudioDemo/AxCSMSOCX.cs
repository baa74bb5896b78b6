/*
 * Wraps the SMS ActiveX control for Windows Forms. Calls go down one path: a public method checks
 * that ocx is set and passes its arguments and results through unchanged. Events go up another
 * path: CreateSink hooks the control's .NET events to a multicaster, which calls the RaiseOn
 * methods, which fire the public events. ocx must be set before CreateSink runs, because the event
 * source is the same object cast to the event interface. DetachSink undoes exactly what CreateSink
 * hooked, using the same multicaster.
 */
namespace AxWirelessDevStudioDemo {
    
    
    /// <summary>
    /// Windows Forms host of the SMS control. Each method hands on to the control and throws
    /// InvalidActiveXStateException while there is none. The control's events reach the
    /// multicaster through its .NET events and come out here with this wrapper as sender. On
    /// Mono there is no COM: the control is created with CreateObject from its ProgID, and no
    /// window is made for it.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{67869e75-1564-47f1-b6f3-7ab0e487e0a6}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxCSMSOCX : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Set once when the class is initialized: the Mono.Runtime type resolves only under Mono,
        /// so this is true there and false on the .NET Framework. The constructor and CreateHandle
        /// both branch on it.
        /// </summary>
        private static readonly bool onMono = System.Type.GetType("Mono.Runtime") != null;
        
        /// <summary>
        /// Null until AttachInterfaces runs or, on Mono, until the constructor creates the object.
        /// Every public method checks it before use, and CreateSink casts it to get the event
        /// source.
        /// </summary>
        private WirelessDevStudioDemo.ISMSOCX ocx;
        
        /// <summary>
        /// Replaced on every CreateSink. DetachSink must see the same instance, because -= with a
        /// method group removes only a delegate bound to the same target object.
        /// </summary>
        private AxCSMSOCXEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Null while no events are hooked. DetachSink clears it, so a second call returns at once.
        /// </summary>
        private WirelessDevStudioDemo._ISMSOCXEvents_Event sinkedEvents;
        
        public AxCSMSOCX() : 
                base("67869e75-1564-47f1-b6f3-7ab0e487e0a6") {
            // Under Mono the control object is created and hooked here, in the constructor,
            // because CreateHandle below does nothing there. On the .NET Framework both steps are
            // left to AxHost.
            if (onMono) {
                // Creates the object from its ProgID on the local machine, as the empty server
                // name asks. The cast throws InvalidCastException if the object does not implement
                // ISMSOCX.
                this.ocx = ((WirelessDevStudioDemo.ISMSOCX)(Microsoft.VisualBasic.Interaction.CreateObject("WirelessDevStudioDemo.CSMSOCX", "")));
                // Must follow the assignment above, since CreateSink reads ocx.
                this.CreateSink();
            }
        }
        
        /// <summary>
        /// EventQueued, DataArrival and HangedUp carry plain EventArgs. Each other event passes an
        /// object whose public fields hold the control's arguments.
        /// </summary>
        public event System.EventHandler EventQueued;
        
        public event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        
        public event System.EventHandler DataArrival;
        
        public event System.EventHandler HangedUp;
        
        public event _ISMSOCXEvents_CallWaitingEventHandler CallWaiting;
        
        public event _ISMSOCXEvents_CallEventHandler Call;
        
        public event _ISMSOCXEvents_ClipEventHandler Clip;
        
        public event _ISMSOCXEvents_SendErrorEventHandler SendError;
        
        public event _ISMSOCXEvents_SentEventHandler Sent;
        
        public event _ISMSOCXEvents_ReportEventHandler Report;
        
        public event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        
        public event _ISMSOCXEvents_ReceiveEventHandler Receive;
        
        public virtual void Connect(string cfgData, string logFile, int verbose_level) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Connect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Connect(cfgData, logFile, verbose_level);
        }
        
        public virtual void Disconnect(int mode) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Disconnect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Disconnect(mode);
        }
        
        /// <summary>
        /// count and timestamp are whatever the control writes into them. The wrapper adds no check
        /// or conversion, and the int result is the control's own.
        /// </summary>
        public virtual int Send(string msg, string address, string sender, string sendDate, bool flash, bool request_report, out int count, out int timestamp, bool allow_long_message) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Send", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Send(msg, address, sender, sendDate, flash, request_report, out count, out timestamp, allow_long_message);
        }
        
        public virtual int SendHex(string hexMessage, out int count, out int timestamp) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("SendHex", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SendHex(hexMessage, out count, out timestamp);
        }
        
        public virtual string Memories() {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Memories", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Memories();
        }
        
        public virtual void Entries(string memory, out int used, out int total) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Entries", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Entries(memory, out used, out total);
        }
        
        /// <summary>
        /// name and address go in with the caller's values and come back with whatever the control
        /// leaves in them.
        /// </summary>
        public virtual void ReadEntry(string memory, int index, ref string name, ref string address) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("ReadEntry", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ReadEntry(memory, index, ref name, ref address);
        }
        
        public virtual void WriteEntry(string memory, int index, string name, string address) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("WriteEntry", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.WriteEntry(memory, index, name, address);
        }
        
        public virtual string Path() {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("Path", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Path();
        }
        
        public virtual int SupportedFeatures() {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("SupportedFeatures", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SupportedFeatures();
        }
        
        /// <summary>
        /// Takes the same message arguments as Send but has no count or timestamp outputs; of the
        /// queue methods, only FlushQueue has those two outputs.
        /// </summary>
        public virtual int AddMessage(string msg, string address, string sender, string sendDate, bool flash, bool request_report, bool allow_long_message) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("AddMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.AddMessage(msg, address, sender, sendDate, flash, request_report, allow_long_message);
        }
        
        public virtual int AddMessageHex(string hexMessage) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("AddMessageHex", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.AddMessageHex(hexMessage);
        }
        
        public virtual void ClearQueue() {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("ClearQueue", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ClearQueue();
        }
        
        public virtual int FlushQueue(out int count, out int timestamp) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("FlushQueue", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.FlushQueue(out count, out timestamp);
        }
        
        public virtual void ModemWrite(string data) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("ModemWrite", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ModemWrite(data);
        }
        
        /// <summary>
        /// nBytes and timeout go to the control as given; this wrapper sets no limit or unit for
        /// either.
        /// </summary>
        public virtual string ModemRead(int nBytes, int timeout) {
            if ((this.ocx == null)) {
                throw new InvalidActiveXStateException("ModemRead", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ModemRead(nBytes, timeout);
        }
        
        /// <summary>
        /// Skipping base.CreateHandle on Mono leaves the wrapper without a window handle. The
        /// control object there comes from the constructor, not from AxHost activation.
        /// </summary>
        protected override void CreateHandle() {
            if (!onMono) {
                base.CreateHandle();
            }
        }
        
        /// <summary>
        /// Needs ocx set and implementing the control's event interface. If ocx lacks that
        /// interface, the cast below throws InvalidCastException. If ocx is null, sinkedEvents is
        /// null and the first += throws NullReferenceException. It must not run twice without
        /// DetachSink in between: each run makes a new multicaster and hooks every event again, and
        /// only the latest multicaster's handlers can be unhooked.
        /// </summary>
        protected override void CreateSink() {
            this.eventMulticaster = new AxCSMSOCXEventMulticaster(this);
            this.sinkedEvents = ((WirelessDevStudioDemo._ISMSOCXEvents_Event)(this.ocx));
            this.sinkedEvents.EventQueued += this.eventMulticaster.EventQueued;
            this.sinkedEvents.AsyncError += this.eventMulticaster.AsyncError;
            this.sinkedEvents.DataArrival += this.eventMulticaster.DataArrival;
            this.sinkedEvents.HangedUp += this.eventMulticaster.HangedUp;
            this.sinkedEvents.CallWaiting += this.eventMulticaster.CallWaiting;
            this.sinkedEvents.Call += this.eventMulticaster.Call;
            this.sinkedEvents.Clip += this.eventMulticaster.Clip;
            this.sinkedEvents.SendError += this.eventMulticaster.SendError;
            this.sinkedEvents.Sent += this.eventMulticaster.Sent;
            this.sinkedEvents.Report += this.eventMulticaster.Report;
            this.sinkedEvents.ReceiveHex += this.eventMulticaster.ReceiveHex;
            this.sinkedEvents.Receive += this.eventMulticaster.Receive;
        }
        
        /// <summary>
        /// Unhooks the same twelve events CreateSink hooked, from the multicaster stored then. An
        /// event added to one method and not the other would stay connected or never connect.
        /// </summary>
        protected override void DetachSink() {
            if ((this.sinkedEvents == null)) {
                return;
            }
            this.sinkedEvents.EventQueued -= this.eventMulticaster.EventQueued;
            this.sinkedEvents.AsyncError -= this.eventMulticaster.AsyncError;
            this.sinkedEvents.DataArrival -= this.eventMulticaster.DataArrival;
            this.sinkedEvents.HangedUp -= this.eventMulticaster.HangedUp;
            this.sinkedEvents.CallWaiting -= this.eventMulticaster.CallWaiting;
            this.sinkedEvents.Call -= this.eventMulticaster.Call;
            this.sinkedEvents.Clip -= this.eventMulticaster.Clip;
            this.sinkedEvents.SendError -= this.eventMulticaster.SendError;
            this.sinkedEvents.Sent -= this.eventMulticaster.Sent;
            this.sinkedEvents.Report -= this.eventMulticaster.Report;
            this.sinkedEvents.ReceiveHex -= this.eventMulticaster.ReceiveHex;
            this.sinkedEvents.Receive -= this.eventMulticaster.Receive;
            this.sinkedEvents = null;
        }
        
        /// <summary>
        /// ocx must be set here before CreateSink runs, since CreateSink reads it. GetOcx returns
        /// the activated instance, and the cast throws InvalidCastException if that instance lacks
        /// ISMSOCX.
        /// </summary>
        protected override void AttachInterfaces() {
            this.ocx = ((WirelessDevStudioDemo.ISMSOCX)(this.GetOcx()));
        }
        
        /// <summary>
        /// Shows the pattern of every RaiseOn method: the sender and event object pass through
        /// untouched, and an event with no subscriber is dropped. Handlers run one after another on
        /// the caller's thread. An exception in one stops the rest and reaches the caller.
        /// </summary>
        internal void RaiseOnEventQueued(object sender, System.EventArgs e) {
            if ((this.EventQueued != null)) {
                this.EventQueued(sender, e);
            }
        }
        
        /// <summary>
        /// The same e object reaches every AsyncError handler, so a field changed by one handler is
        /// what the next one reads.
        /// </summary>
        internal void RaiseOnAsyncError(object sender, _ISMSOCXEvents_AsyncErrorEvent e) {
            if ((this.AsyncError != null)) {
                this.AsyncError(sender, e);
            }
        }
        
        internal void RaiseOnDataArrival(object sender, System.EventArgs e) {
            if ((this.DataArrival != null)) {
                this.DataArrival(sender, e);
            }
        }
        
        internal void RaiseOnHangedUp(object sender, System.EventArgs e) {
            if ((this.HangedUp != null)) {
                this.HangedUp(sender, e);
            }
        }
        
        internal void RaiseOnCallWaiting(object sender, _ISMSOCXEvents_CallWaitingEvent e) {
            if ((this.CallWaiting != null)) {
                this.CallWaiting(sender, e);
            }
        }
        
        internal void RaiseOnCall(object sender, _ISMSOCXEvents_CallEvent e) {
            if ((this.Call != null)) {
                this.Call(sender, e);
            }
        }
        
        internal void RaiseOnClip(object sender, _ISMSOCXEvents_ClipEvent e) {
            if ((this.Clip != null)) {
                this.Clip(sender, e);
            }
        }
        
        internal void RaiseOnSendError(object sender, _ISMSOCXEvents_SendErrorEvent e) {
            if ((this.SendError != null)) {
                this.SendError(sender, e);
            }
        }
        
        internal void RaiseOnSent(object sender, _ISMSOCXEvents_SentEvent e) {
            if ((this.Sent != null)) {
                this.Sent(sender, e);
            }
        }
        
        internal void RaiseOnReport(object sender, _ISMSOCXEvents_ReportEvent e) {
            if ((this.Report != null)) {
                this.Report(sender, e);
            }
        }
        
        internal void RaiseOnReceiveHex(object sender, _ISMSOCXEvents_ReceiveHexEvent e) {
            if ((this.ReceiveHex != null)) {
                this.ReceiveHex(sender, e);
            }
        }
        
        /// <summary>
        /// Receive is the last of the twelve events wired through CreateSink. Adding an event means
        /// changing the public event, CreateSink, DetachSink and a RaiseOn method together.
        /// </summary>
        internal void RaiseOnReceive(object sender, _ISMSOCXEvents_ReceiveEvent e) {
            if ((this.Receive != null)) {
                this.Receive(sender, e);
            }
        }
    }
}
