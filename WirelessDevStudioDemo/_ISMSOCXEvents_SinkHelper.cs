/*
 * Implements the _ISMSOCXEvents callback interface by forwarding each callback to a matching
 * public delegate field. Each interface method checks its own field and, when it is set, calls it
 * with the arguments unchanged. Otherwise the method does nothing. Callers attach a handler by
 * assigning a field. m_dwCookie holds an int that only the constructor sets.
 */
using System.Runtime.InteropServices;

namespace WirelessDevStudioDemo
{
  /// <summary>
  /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM sees this
  /// class only through the interfaces it implements, here _ISMSOCXEvents.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  public sealed class _ISMSOCXEvents_SinkHelper : _ISMSOCXEvents
  {
    public _ISMSOCXEvents_EventQueuedEventHandler m_EventQueuedDelegate;
    public _ISMSOCXEvents_AsyncErrorEventHandler m_AsyncErrorDelegate;
    public _ISMSOCXEvents_DataArrivalEventHandler m_DataArrivalDelegate;
    public _ISMSOCXEvents_HangedUpEventHandler m_HangedUpDelegate;
    public _ISMSOCXEvents_CallWaitingEventHandler m_CallWaitingDelegate;
    public _ISMSOCXEvents_CallEventHandler m_CallDelegate;
    public _ISMSOCXEvents_ClipEventHandler m_ClipDelegate;
    public _ISMSOCXEvents_SendErrorEventHandler m_SendErrorDelegate;
    public _ISMSOCXEvents_SentEventHandler m_SentDelegate;
    public _ISMSOCXEvents_ReportEventHandler m_ReportDelegate;
    public _ISMSOCXEvents_ReceiveHexEventHandler m_ReceiveHexDelegate;
    public _ISMSOCXEvents_ReceiveEventHandler m_ReceiveDelegate;
    /// <summary>
    /// Zeroed by the constructor and otherwise neither read nor written here; any meaning it has
    /// comes from code that assigns it.
    /// </summary>
    public int m_dwCookie;

    public void EventQueued()
    {
      // An event whose handler field is null is dropped silently. Invoking a null delegate would
      // throw NullReferenceException into the caller of the interface method.
      if (m_EventQueuedDelegate != null)
      {
        m_EventQueuedDelegate();
      }
    }

    public void AsyncError(int Timestamp, int CommandID, int ErrorCode, string Description)
    {
      if (m_AsyncErrorDelegate != null)
      {
        m_AsyncErrorDelegate(Timestamp, CommandID, ErrorCode, Description);
      }
    }

    public void DataArrival()
    {
      if (m_DataArrivalDelegate != null)
      {
        m_DataArrivalDelegate();
      }
    }

    public void HangedUp()
    {
      if (m_HangedUpDelegate != null)
      {
        m_HangedUpDelegate();
      }
    }

    public void CallWaiting(string Address)
    {
      if (m_CallWaitingDelegate != null)
      {
        m_CallWaitingDelegate(Address);
      }
    }

    public void Call(string CallType)
    {
      if (m_CallDelegate != null)
      {
        m_CallDelegate(CallType);
      }
    }

    public void Clip(string Address)
    {
      if (m_ClipDelegate != null)
      {
        m_ClipDelegate(Address);
      }
    }

    public void SendError(int Error, int Timestamp, int BatchID, int MsgID, string Recipient, string Description)
    {
      if (m_SendErrorDelegate != null)
      {
        m_SendErrorDelegate(Error, Timestamp, BatchID, MsgID, Recipient, Description);
      }
    }

    /// <summary>
    /// VariantBool marshals the two flags as VARIANT_BOOL, where -1 is true and 0 is false. Without
    /// it, the default 4-byte BOOL marshaling would be used.
    /// </summary>
    public void Sent(int Timestamp, int BatchID, int MsgID, string Recipient, 
      [MarshalAs(UnmanagedType.VariantBool)] bool ReliableST, int SMSCTmstamp, [MarshalAs(UnmanagedType.VariantBool)] bool ReliableMRef, int MRef)
    {
      if (m_SentDelegate != null)
      {
        m_SentDelegate(Timestamp, BatchID, MsgID, Recipient, ReliableST, SMSCTmstamp, ReliableMRef, MRef);
      }
    }

    public void Report(int Status, int Reason, int MRef, string Recipient, int SMSCTmstamp, int Discharge, string Data)
    {
      if (m_ReportDelegate != null)
      {
        m_ReportDelegate(Status, Reason, MRef, Recipient, SMSCTmstamp, Discharge, Data);
      }
    }

    public void ReceiveHex(string HexMessage, string SCA)
    {
      if (m_ReceiveHexDelegate != null)
      {
        m_ReceiveHexDelegate(HexMessage, SCA);
      }
    }

    /// <summary>
    /// The three cat_ values are passed through untouched; no checking or reassembly happens here.
    /// </summary>
    public void Receive(string Sender, string Text, int Timestamp, string SCA, int cat_cnt, int cat_total, int cat_ref)
    {
      if (m_ReceiveDelegate != null)
      {
        m_ReceiveDelegate(Sender, Text, Timestamp, SCA, cat_cnt, cat_total, cat_ref);
      }
    }

    /// <summary>
    /// Because the constructor is internal, only code in this assembly can create the helper. All
    /// handlers start null, so every event is ignored until a field is assigned.
    /// </summary>
    internal _ISMSOCXEvents_SinkHelper()
    {
      m_dwCookie = 0;
      m_EventQueuedDelegate = null;
      m_AsyncErrorDelegate = null;
      m_DataArrivalDelegate = null;
      m_HangedUpDelegate = null;
      m_CallWaitingDelegate = null;
      m_CallDelegate = null;
      m_ClipDelegate = null;
      m_SendErrorDelegate = null;
      m_SentDelegate = null;
      m_ReportDelegate = null;
      m_ReceiveHexDelegate = null;
      m_ReceiveDelegate = null;
    }
  }
}
