/*
 * Declares one delegate type for each event of the control, and these are the handler types of
 * _ISMSOCXEvents_Event. Each parameter list follows the dispinterface method of the same name in
 * order and type. The In attributes mark every argument as flowing only from the control to the
 * handler, and strings are marshalled from BSTRs. ComVisible(false) keeps all of them out of any
 * COM export.
 */
namespace WirelessDevStudioDemo {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// C# allows no TypeLibType attribute on a delegate, so the type library's hidden flag is not
    /// carried over. ComVisible(false) keeps this managed delegate from being exported back to COM.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_HangedUpEventHandler();
    
    /// <summary>
    /// Carries no arguments, so a handler has to query the component itself for any state behind
    /// the event.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_EventQueuedEventHandler();

    /// <summary>
    ///Fires when async routine ended with an error
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_AsyncErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] int CommandID, [System.Runtime.InteropServices.InAttribute()] int ErrorCode, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);

    /// <summary>
    ///Fires when data arrived
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_DataArrivalEventHandler();
    
    /// <summary>
    /// Parameter order and types must stay as the component's event signature defines them, because
    /// the event arguments are matched to these parameters by position. Recipient arrives as a BSTR
    /// and is marshalled to a managed string.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_SentEventHandler([System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] int BatchID, [System.Runtime.InteropServices.InAttribute()] int MsgID, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Recipient, [System.Runtime.InteropServices.InAttribute()] bool ReliableST, [System.Runtime.InteropServices.InAttribute()] int SMSCTmstamp, [System.Runtime.InteropServices.InAttribute()] bool ReliableMRef, [System.Runtime.InteropServices.InAttribute()] int MRef);

    /// <summary>
    /// Carries a single string like the Clip handler, but the two are distinct delegate types. A
    /// method group can be subscribed to either one, yet a delegate instance of one type cannot be
    /// passed where the other is expected.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_CallWaitingEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Address);

    /// <summary>
    /// CallType reaches the handler as the control sends it, with no parsing here.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_CallEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CallType);

    /// <summary>
    /// Address arrives as a BSTR and is handed over as a managed string.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_ClipEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Address);

    /// <summary>
    /// Six parameters in a fixed order: Error, Timestamp, BatchID, MsgID, Recipient, Description. A
    /// handler may rename them but must keep their types and positions, because arguments are
    /// matched by position.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_SendErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int Error, [System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] int BatchID, [System.Runtime.InteropServices.InAttribute()] int MsgID, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Recipient, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);

    /// <summary>
    /// Ints and strings alternate here. Recipient is the fourth argument and Data the seventh, so
    /// swapping any two int parameters would compile but deliver the wrong values.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_ReportEventHandler([System.Runtime.InteropServices.InAttribute()] int Status, [System.Runtime.InteropServices.InAttribute()] int Reason, [System.Runtime.InteropServices.InAttribute()] int MRef, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Recipient, [System.Runtime.InteropServices.InAttribute()] int SMSCTmstamp, [System.Runtime.InteropServices.InAttribute()] int Discharge, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Data);

    /// <summary>
    /// HexMessage stays a string and is not converted to bytes at this layer. SCA is the second
    /// argument.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_ReceiveHexEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string HexMessage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string SCA);

    /// <summary>
    /// Here Timestamp is an int, matching DispId 12. The three cat_ integers follow SCA in order
    /// and are not checked or combined.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_ReceiveEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Sender, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string SCA, [System.Runtime.InteropServices.InAttribute()] int cat_cnt, [System.Runtime.InteropServices.InAttribute()] int cat_total, [System.Runtime.InteropServices.InAttribute()] int cat_ref);
}
