namespace WirelessDevStudioDemo {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Flag value 16 is TypeLibTypeFlags.FHidden, which marks the type as hidden in type-library
    /// browsers. ComVisible(false) keeps this managed delegate from being exported back to COM.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_HangedUpEventHandler();
    
    /// <summary>
    /// Carries no arguments, so a handler has to query the component itself for any state behind
    /// the event.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_EventQueuedEventHandler();

    /// <summary>
    ///Fires when async routine ended with an error
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_AsyncErrorEventHandler([System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] int CommandID, [System.Runtime.InteropServices.InAttribute()] int ErrorCode, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);

    /// <summary>
    ///Fires when data arrived
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_DataArrivalEventHandler();
    
    /// <summary>
    /// Parameter order and types must stay as the component's event signature defines them, because
    /// the event arguments are matched to these parameters by position. Recipient arrives as a BSTR
    /// and is marshalled to a managed string.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISMSOCXEvents_SentEventHandler([System.Runtime.InteropServices.InAttribute()] int Timestamp, [System.Runtime.InteropServices.InAttribute()] int BatchID, [System.Runtime.InteropServices.InAttribute()] int MsgID, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Recipient, [System.Runtime.InteropServices.InAttribute()] bool ReliableST, [System.Runtime.InteropServices.InAttribute()] int SMSCTmstamp, [System.Runtime.InteropServices.InAttribute()] bool ReliableMRef, [System.Runtime.InteropServices.InAttribute()] int MRef);
}
