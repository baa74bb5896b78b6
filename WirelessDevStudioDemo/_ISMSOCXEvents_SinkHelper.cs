using System.Runtime.InteropServices;

namespace WirelessDevStudioDemo
{
  /// <summary>
  /// With no class interface, COM callers see this object only through _ISMSOCXEvents, so the event
  /// methods must keep that interface's signatures.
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
    public int m_dwCookie;

    public void EventQueued()
    {
      // A null delegate means no handler is registered, so the event is dropped silently instead
      // of throwing NullReferenceException back into the COM caller.
      if (m_EventQueuedDelegate != null)
      {
        m_EventQueuedDelegate();
        return;
      }
    }

    public void AsyncError(int a, int b, int c, string d)
    {
      if (m_AsyncErrorDelegate != null)
      {
        m_AsyncErrorDelegate(a, b, c, d);
        return;
      }
    }

    public void DataArrival()
    {
      if (m_DataArrivalDelegate != null)
      {
        m_DataArrivalDelegate();
        return;
      }
    }

    public void HangedUp()
    {
      if (m_HangedUpDelegate != null)
      {
        m_HangedUpDelegate();
        return;
      }
    }

    public void CallWaiting(string a)
    {
      if (m_CallWaitingDelegate != null)
      {
        m_CallWaitingDelegate(a);
        return;
      }
    }

    public void Call(string a)
    {
      if (m_CallDelegate != null)
      {
        m_CallDelegate(a);
        return;
      }
    }

    public void Clip(string a)
    {
      if (m_ClipDelegate != null)
      {
        m_ClipDelegate(a);
        return;
      }
    }

    public void SendError(int a, int b, int c, int d, string e, string f)
    {
      if (m_SendErrorDelegate != null)
      {
        m_SendErrorDelegate(a, b, c, d, e, f);
        return;
      }
    }

    /// <summary>
    /// VariantBool marshals these flags as COM VARIANT_BOOL, where true is -1 and 0 is false.
    /// Default bool marshaling would expect a 4-byte Win32 BOOL and mismatch the caller.
    /// </summary>
    public void Sent(int a, int b, int c, string d, 
      [MarshalAs(UnmanagedType.VariantBool)] bool e, int f, [MarshalAs(UnmanagedType.VariantBool)] bool g, int h)
    {
      if (m_SentDelegate != null)
      {
        m_SentDelegate(a, b, c, d, e, f, g, h);
        return;
      }
    }

    public void Report(int a, int b, int c, string d, int e, int f, string g)
    {
      if (m_ReportDelegate != null)
      {
        m_ReportDelegate(a, b, c, d, e, f, g);
        return;
      }
    }

    public void ReceiveHex(string a, string b)
    {
      if (m_ReceiveHexDelegate != null)
      {
        m_ReceiveHexDelegate(a, b);
        return;
      }
    }

    public void Receive(string a, string b, int c, string d, int e, int f, int g)
    {
      if (m_ReceiveDelegate != null)
      {
        m_ReceiveDelegate(a, b, c, d, e, f, g);
        return;
      }
    }

    /// <summary>
    /// Only code in this assembly can create the helper. Every delegate starts null, so all events
    /// are ignored until a handler is assigned.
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
