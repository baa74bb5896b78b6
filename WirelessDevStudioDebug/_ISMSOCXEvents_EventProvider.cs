/*
 * Connects .NET delegate handlers to events raised by a COM object through its connection-point
 * interface. The constructor only stores the container. The first add_ call for any event looks up
 * one shared connection point and creates the helper list. Each add_ then registers a fresh sink
 * helper with Advise and keeps its cookie and handler. Each remove_ finds the matching helper,
 * calls Unadvise and drops it; when the last helper goes, the connection point is released so a
 * later add_ starts over. Every add and remove runs under lock(this), which keeps the three fields
 * consistent between threads.
 */
using System;
namespace WirelessDevStudioDebug
{
	
	internal sealed partial class _ISMSOCXEvents_EventProvider:_ISMSOCXEvents_Event, System.IDisposable
	{
		
		/// <summary>
		/// Set only by the constructor's cast and read only by Init, which asks it for the
		/// connection point.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
		
		/// <summary>
		/// Holds one sink helper per successful add_ call, for all event kinds together. It is null
		/// before the first add_ and again after the last matching remove_, so remove_ methods
		/// treat null as empty.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		/// <summary>
		/// A null value serves as the "not initialised" flag that every add_ method tests before
		/// Init, and it is reset to null when the last helper is removed.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Always called inside an add_ method's lock and only while m_ConnectionPoint is null. It
		/// fetches the connection point for one fixed interface ID and starts an empty helper list.
		/// </summary>
		private void  Init()
		{
			System.Guid tmpguid;
			byte[] tmpbytes = new byte[16];
			tmpbytes[0] = 228;
			tmpbytes[1] = 19;
			tmpbytes[2] = 226;
			tmpbytes[3] = 249;
			tmpbytes[4] = 129;
			tmpbytes[5] = 210;
			tmpbytes[6] = 64;
			tmpbytes[7] = 64;
			tmpbytes[8] = 150;
			tmpbytes[9] = 210;
			tmpbytes[10] = 136;
			tmpbytes[11] = 60;
			tmpbytes[12] = 87;
			tmpbytes[13] = 240;
			tmpbytes[14] = 108;
			tmpbytes[15] = 22;
			// The byte-array Guid constructor needs exactly 16 bytes and throws ArgumentException
			// for any other length.
			tmpguid = new System.Guid(tmpbytes);
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpguid, out m_ConnectionPoint);
			// The list is created only after the lookup returns, so add_ methods can rely on both
			// fields being set together.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		/// <summary>
		/// Each call advises a separate sink, even for a handler already added. Adding handler H
		/// twice makes two subscriptions, and H then needs two remove_AsyncError calls to stop.
		/// </summary>
		public void  add_AsyncError(_ISMSOCXEvents_AsyncErrorEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				// The cookie from Advise is the only key Unadvise accepts later, so it is stored
				// on the helper that owns it.
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_AsyncErrorDelegate = handler;
				// The helper is listed only after Advise succeeds. A failed Advise throws before
				// this line and leaves the list unchanged.
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// A linear search stops at the first helper whose AsyncError slot equals the handler. An
		/// unknown handler, or a call before any add_, changes nothing.
		/// </summary>
		public void  remove_AsyncError(_ISMSOCXEvents_AsyncErrorEventHandler handler)
		{
			lock (this)
			{
				// Taken before RemoveAt: a value of 1 means the list held only the helper being
				// removed, so it is now empty. With no list, nothing is held and it is 0.
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					// Helpers created for other events leave this slot null and are skipped.
					// Delegate.Equals matches on target and method, so an equal delegate built
					// separately still matches.
					if (null != eventSinkHelper.m_AsyncErrorDelegate && eventSinkHelper.m_AsyncErrorDelegate.Equals(handler))
					{
						// Removing inside the loop is safe only because the break below follows at
						// once, so shifted indices are never read.
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						// Example: add A, then add B (count 2). remove A sees count 2 and keeps
						// the connection. remove B sees count 1 and releases it, so the next add_
						// runs Init again.
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Follows the add_AsyncError pattern, but the handler goes into the DataArrival slot, and
		/// only remove_DataArrival looks at that slot.
		/// </summary>
		public void  add_DataArrival(_ISMSOCXEvents_DataArrivalEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_DataArrivalDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Finds and unadvises the first helper whose DataArrival slot equals the handler. It tears
		/// down the connection point when that helper was the last of any kind.
		/// </summary>
		public void  remove_DataArrival(_ISMSOCXEvents_DataArrivalEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_DataArrivalDelegate && eventSinkHelper.m_DataArrivalDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Registers a new sink carrying only the HangedUp handler. Its cookie and list entry
		/// follow the same rules as the other add_ methods.
		/// </summary>
		public void  add_HangedUp(_ISMSOCXEvents_HangedUpEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_HangedUpDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Matches on the HangedUp slot alone, so a HangedUp handler cannot remove a helper added
		/// for another event, even one with the same target.
		/// </summary>
		public void  remove_HangedUp(_ISMSOCXEvents_HangedUpEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_HangedUpDelegate && eventSinkHelper.m_HangedUpDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// The Call handler is stored after Advise succeeds, as in every add_ method.
		/// </summary>
		public void  add_Call(_ISMSOCXEvents_CallEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_CallDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Removes at most one helper per call. A Call handler added twice needs two calls.
		/// </summary>
		public void  remove_Call(_ISMSOCXEvents_CallEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_CallDelegate && eventSinkHelper.m_CallDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Shares the single connection point and helper list with every other event kind.
		/// </summary>
		public void  add_Clip(_ISMSOCXEvents_ClipEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ClipDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// The last-helper check counts helpers of all kinds. A remaining helper of another event
		/// keeps the connection alive.
		/// </summary>
		public void  remove_Clip(_ISMSOCXEvents_ClipEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_ClipDelegate && eventSinkHelper.m_ClipDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Calling this before any add_ triggers Init, just as the first call of any other add_
		/// method would.
		/// </summary>
		public void  add_SendError(_ISMSOCXEvents_SendErrorEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_SendErrorDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// When the list is null, count is 0 and the loop does not run, so Unadvise is never
		/// reached.
		/// </summary>
		public void  remove_SendError(_ISMSOCXEvents_SendErrorEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_SendErrorDelegate && eventSinkHelper.m_SendErrorDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Each Sent subscription keeps its own cookie, so removing one Sent handler leaves the
		/// others advised.
		/// </summary>
		public void  add_Sent(_ISMSOCXEvents_SentEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_SentDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Unadvise uses the cookie saved when this helper was advised, not one belonging to any
		/// other helper.
		/// </summary>
		public void  remove_Sent(_ISMSOCXEvents_SentEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_SentDelegate && eventSinkHelper.m_SentDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// The new helper's other delegate slots stay unset, and each remove_ method tests its own
		/// slot for null.
		/// </summary>
		public void  add_Report(_ISMSOCXEvents_ReportEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ReportDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Releasing through ReleaseComObject and nulling both fields happens only when the
		/// searched helper was the list's sole entry.
		/// </summary>
		public void  remove_Report(_ISMSOCXEvents_ReportEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_ReportDelegate && eventSinkHelper.m_ReportDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// Lazy Init here means constructing the provider costs no COM lookup until a handler is
		/// actually attached.
		/// </summary>
		public void  add_ReceiveHex(_ISMSOCXEvents_ReceiveHexEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ReceiveHexDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Equality is tested only against the ReceiveHex slot. A helper whose slot is null never
		/// matches, even for a null handler.
		/// </summary>
		public void  remove_ReceiveHex(_ISMSOCXEvents_ReceiveHexEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_ReceiveHexDelegate && eventSinkHelper.m_ReceiveHexDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// The helper is appended at the end, so a later remove_Receive of a duplicate handler
		/// takes the earliest-added one first.
		/// </summary>
		public void  add_Receive(_ISMSOCXEvents_ReceiveEventHandler handler)
		{
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ReceiveDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
		}
		
		/// <summary>
		/// Searches in list order and stops at the first Receive match. Later duplicates stay
		/// advised.
		/// </summary>
		public void  remove_Receive(_ISMSOCXEvents_ReceiveEventHandler handler)
		{
			lock (this)
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					_ISMSOCXEvents_SinkHelper eventSinkHelper = (_ISMSOCXEvents_SinkHelper) m_aEventSinkHelpers[index];
					if (null != eventSinkHelper.m_ReceiveDelegate && eventSinkHelper.m_ReceiveDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (count <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// The cast throws InvalidCastException when the object does not expose the
		/// connection-point container interface. No lookup happens until the first add_.
		/// </summary>
		public _ISMSOCXEvents_EventProvider(System.Object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.UCOMIConnectionPointContainer) container;
		}
		/// <summary>
		/// Runs Finalize directly, then SuppressFinalize stops the garbage collector from calling
		/// it a second time for this object.
		/// </summary>
		public void  Dispose()
		{
			Finalize();
			System.GC.SuppressFinalize(this);
		}
	}
}
