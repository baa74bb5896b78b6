/*
 * Connects managed handlers to a COM object's outgoing event interface through its connection
 * point. The first add_ call looks up the connection point. Each add_ call then advises a fresh
 * sink helper that carries one delegate, and records the cookie the connection point returns. All
 * event kinds share one helper list and one connection point. The matching remove_ call unadvises
 * the first helper holding an equal delegate, and releases the connection point once the list has
 * emptied; every add and remove holds this instance's monitor.
 */
using System;
using System.Runtime.InteropServices;

namespace WirelessDevStudioDemo
{
	internal sealed partial class _ISMSOCXEvents_EventProvider :
											 _ISMSOCXEvents_Event, IDisposable
	{
		/// <summary>
		/// The object passed to the constructor, kept for the provider's whole life so Init can
		/// look up the connection point again after the last handler was removed and the connection
		/// point released.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Sink helpers of every event kind, in the order they were added. It is null before the
		/// first add; Init creates it next to m_ConnectionPoint, and each releasing path clears
		/// both together.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Every add_ method tests this for null to decide whether Init must run before advising.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Runs only from add_ methods, under their lock. It asks the container for the connection
		/// point of the interface whose id is the byte table below, then starts an empty helper
		/// list.
		/// </summary>
		private void Init()
		{
			// The Guid(byte[]) constructor needs exactly 16 bytes and throws ArgumentException for
			// any other length.
			Guid siid = new Guid(new byte[] {0xfb, 0x56, 0x15, 0x5c, 
				0x46, 0x1f, 0x19, 0x48, 0x9d, 0xe5, 0x2a, 0xd3, 0x4e, 0x59, 0xff, 0x53});
			// A failure here surfaces as an exception from the calling add_ method before any sink
			// helper is created.
			m_ConnectionPointContainer.FindConnectionPoint(ref siid, out m_ConnectionPoint);
			// Created only after the lookup returns, so a failed lookup leaves no list behind.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Only casts the container; no COM call happens until the first handler is added. An
		/// object that does not support the connection point container interface makes this cast
		/// throw InvalidCastException.
		/// </summary>
		public _ISMSOCXEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.UCOMIConnectionPointContainer)(container));
		}

		/// <summary>
		/// Registers one handler. Example: adding the same handler twice creates two helpers with
		/// two cookies, so remove_EventQueued must be called twice to take both out.
		/// </summary>
		public void add_EventQueued(_ISMSOCXEvents_EventQueuedEventHandler handler)
		{
			// Monitor.Enter with Exit in the finally block acts as lock(this); it keeps Init,
			// Advise and the list update from interleaving with another add or remove on this
			// provider.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					// First handler of any kind, or the first after the list emptied: look up the
					// connection point and make a new list.
					Init();
				}
				// One helper per handler, so each registration has its own cookie and can be
				// unadvised on its own.
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				// Advise hands the helper to the COM object and returns the cookie Unadvise needs
				// later. If it throws, the helper never reaches the list, and the finally block
				// still releases the lock.
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_EventQueuedDelegate = handler;
				// remove_ methods find cookies only through this list, so a helper missing from it
				// could not be unadvised by this class.
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Unregisters the first helper whose EventQueued delegate equals handler. Delegate
		/// equality compares target and method, so a new delegate built from the same method on the
		/// same object matches. An unknown handler leaves everything unchanged.
		/// </summary>
		public void remove_EventQueued(_ISMSOCXEvents_EventQueuedEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				// The count is taken before removal. It covers sinks of every event kind, not only
				// this one. With no list, before the first add or after the last remove, it is 0.
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				// Nothing registered at all, before the first add or after the last remove: return
				// without touching the null connection point.
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					// The null test skips helpers made for other event kinds, whose EventQueued
					// field was never set.
					if (eventSinkHelper.m_EventQueuedDelegate != null && eventSinkHelper.m_EventQueuedDelegate.Equals(handler))
					{
						// The helper leaves the list before Unadvise, so if Unadvise throws it is
						// already gone and the exception passes out through the finally block.
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						// cnt counts helpers before the removal, so cnt <= 1 means the list is now
						// empty. Example: with one Call and one Sent helper, removing Call sees
						// cnt 2 and the connection point stays; removing Sent next sees cnt 1 and
						// it is released.
						if (cnt <= 1)
						{
							// With both fields null after this, the next add_ call of any kind
							// runs Init again.
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						// Stops at the first match; a duplicate registration stays until another
						// remove call.
						break;
					}
					// No RemoveAt happened on this path, so cnt still equals the list length and
					// the index stays in range.
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_EventQueued, but the handler goes into the helper's AsyncError field;
		/// its other delegate fields stay null.
		/// </summary>
		public void add_AsyncError(_ISMSOCXEvents_AsyncErrorEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_AsyncErrorDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches only on the AsyncError field, so a helper made by another add_ method is never
		/// removed here.
		/// </summary>
		public void remove_AsyncError(_ISMSOCXEvents_AsyncErrorEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_AsyncErrorDelegate != null && eventSinkHelper.m_AsyncErrorDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						// Unadvise uses the cookie recorded when this helper was advised, not its
						// position in the list.
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a DataArrival handler by the same lazy Init, Advise, cookie and list sequence.
		/// </summary>
		public void add_DataArrival(_ISMSOCXEvents_DataArrivalEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// A handler never added for DataArrival makes the loop run to cnt and return with no
		/// change.
		/// </summary>
		public void remove_DataArrival(_ISMSOCXEvents_DataArrivalEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_DataArrivalDelegate != null && eventSinkHelper.m_DataArrivalDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a HangedUp handler; the helper's cookie is set before the helper joins the
		/// list.
		/// </summary>
		public void add_HangedUp(_ISMSOCXEvents_HangedUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same scan as the other remove_ methods, testing only the HangedUp field.
		/// </summary>
		public void remove_HangedUp(_ISMSOCXEvents_HangedUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_HangedUpDelegate != null && eventSinkHelper.m_HangedUpDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							// Reached only when this HangedUp helper was the last one of any kind
							// in the list.
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a CallWaiting handler; Init runs only when no connection point is held.
		/// </summary>
		public void add_CallWaiting(_ISMSOCXEvents_CallWaitingEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_ISMSOCXEvents_SinkHelper eventSinkHelper = new _ISMSOCXEvents_SinkHelper();
				int cookie = 0;
				m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_CallWaitingDelegate = handler;
				m_aEventSinkHelpers.Add(eventSinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes one CallWaiting registration; every other kind's helpers keep their cookies and
		/// list order.
		/// </summary>
		public void remove_CallWaiting(_ISMSOCXEvents_CallWaitingEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_CallWaitingDelegate != null && eventSinkHelper.m_CallWaitingDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a Call handler with its own helper and cookie.
		/// </summary>
		public void add_Call(_ISMSOCXEvents_CallEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches the Call field by delegate equality and unadvises just that helper.
		/// </summary>
		public void remove_Call(_ISMSOCXEvents_CallEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_CallDelegate != null && eventSinkHelper.m_CallDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a Clip handler by the shared sequence.
		/// </summary>
		public void add_Clip(_ISMSOCXEvents_ClipEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// With an empty or null list cnt is 0 and the method returns before reading any helper.
		/// </summary>
		public void remove_Clip(_ISMSOCXEvents_ClipEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_ClipDelegate != null && eventSinkHelper.m_ClipDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a SendError handler; if Advise fails, the list stays as it was.
		/// </summary>
		public void add_SendError(_ISMSOCXEvents_SendErrorEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first equal SendError helper; later duplicates remain registered.
		/// </summary>
		public void remove_SendError(_ISMSOCXEvents_SendErrorEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_SendErrorDelegate != null && eventSinkHelper.m_SendErrorDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a Sent handler by the shared sequence.
		/// </summary>
		public void add_Sent(_ISMSOCXEvents_SentEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches only helpers whose Sent field holds an equal delegate.
		/// </summary>
		public void remove_Sent(_ISMSOCXEvents_SentEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_SentDelegate != null && eventSinkHelper.m_SentDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a Report handler; every add shares the one connection point.
		/// </summary>
		public void add_Report(_ISMSOCXEvents_ReportEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Releases the connection point only when the removed Report helper was the list's sole
		/// entry.
		/// </summary>
		public void remove_Report(_ISMSOCXEvents_ReportEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_ReportDelegate != null && eventSinkHelper.m_ReportDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a ReceiveHex handler by the shared sequence.
		/// </summary>
		public void add_ReceiveHex(_ISMSOCXEvents_ReceiveHexEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes one ReceiveHex registration by delegate equality.
		/// </summary>
		public void remove_ReceiveHex(_ISMSOCXEvents_ReceiveHexEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_ReceiveHexDelegate != null && eventSinkHelper.m_ReceiveHexDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a Receive handler; it needs no earlier call, since Init runs on demand.
		/// </summary>
		public void add_Receive(_ISMSOCXEvents_ReceiveEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches the Receive field only, so a ReceiveHex registration is never taken out here.
		/// </summary>
		public void remove_Receive(_ISMSOCXEvents_ReceiveEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int index = 0;
				int cnt = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				if (index >= cnt)
				{
					return;
				}
				do {
					_ISMSOCXEvents_SinkHelper eventSinkHelper = ((_ISMSOCXEvents_SinkHelper)(m_aEventSinkHelpers[index]));
					if (eventSinkHelper.m_ReceiveDelegate != null && eventSinkHelper.m_ReceiveDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
						if (cnt <= 1)
						{
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index = index + 1;
				} while (index < cnt);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Runs Finalize, then GC.SuppressFinalize so the runtime does not queue this object for
		/// finalization afterwards.
		/// </summary>
		public void Dispose()
		{
			Finalize();
			System.GC.SuppressFinalize(this);
		}
	}
}
