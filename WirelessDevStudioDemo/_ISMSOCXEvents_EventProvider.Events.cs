/*
 * Maps each .NET event of _ISMSOCXEvents_Event onto the provider's add_ and remove_ methods, so
 * subscribing through the interface creates or removes one advised sink. It also tears down every
 * connection at once under the same lock those methods use.
 */
namespace WirelessDevStudioDemo
{
	/// <summary>
	/// The events of _ISMSOCXEvents_Event, implemented explicitly since C# keeps the names add_X
	/// and remove_X for the methods already written; each add and remove hands on to them.
	/// </summary>
	internal sealed partial class _ISMSOCXEvents_EventProvider
	{
		/// <summary>
		/// Each accessor only forwards, so locking and sink handling happen only in the named
		/// methods.
		/// </summary>
		event _ISMSOCXEvents_EventQueuedEventHandler _ISMSOCXEvents_Event.EventQueued
		{
			add { add_EventQueued(value); }
			remove { remove_EventQueued(value); }
		}

		event _ISMSOCXEvents_AsyncErrorEventHandler _ISMSOCXEvents_Event.AsyncError
		{
			add { add_AsyncError(value); }
			remove { remove_AsyncError(value); }
		}

		event _ISMSOCXEvents_DataArrivalEventHandler _ISMSOCXEvents_Event.DataArrival
		{
			add { add_DataArrival(value); }
			remove { remove_DataArrival(value); }
		}

		event _ISMSOCXEvents_HangedUpEventHandler _ISMSOCXEvents_Event.HangedUp
		{
			add { add_HangedUp(value); }
			remove { remove_HangedUp(value); }
		}

		event _ISMSOCXEvents_CallWaitingEventHandler _ISMSOCXEvents_Event.CallWaiting
		{
			add { add_CallWaiting(value); }
			remove { remove_CallWaiting(value); }
		}

		event _ISMSOCXEvents_CallEventHandler _ISMSOCXEvents_Event.Call
		{
			add { add_Call(value); }
			remove { remove_Call(value); }
		}

		event _ISMSOCXEvents_ClipEventHandler _ISMSOCXEvents_Event.Clip
		{
			add { add_Clip(value); }
			remove { remove_Clip(value); }
		}

		event _ISMSOCXEvents_SendErrorEventHandler _ISMSOCXEvents_Event.SendError
		{
			add { add_SendError(value); }
			remove { remove_SendError(value); }
		}

		event _ISMSOCXEvents_SentEventHandler _ISMSOCXEvents_Event.Sent
		{
			add { add_Sent(value); }
			remove { remove_Sent(value); }
		}

		event _ISMSOCXEvents_ReportEventHandler _ISMSOCXEvents_Event.Report
		{
			add { add_Report(value); }
			remove { remove_Report(value); }
		}

		event _ISMSOCXEvents_ReceiveHexEventHandler _ISMSOCXEvents_Event.ReceiveHex
		{
			add { add_ReceiveHex(value); }
			remove { remove_ReceiveHex(value); }
		}

		event _ISMSOCXEvents_ReceiveEventHandler _ISMSOCXEvents_Event.Receive
		{
			add { add_Receive(value); }
			remove { remove_Receive(value); }
		}

		/// <summary>
		/// Unadvises every sink still connected and releases the connection point. Dispose calls it.
		/// </summary>
		public void Finalize()
		{
			// This is the same monitor that Monitor.Enter(this) takes in the add and remove
			// methods, so teardown cannot run between their steps.
			lock (this)
			{
				// Null means nothing is connected or teardown has already run, so a second call
				// does nothing.
				if (m_ConnectionPoint == null)
				{
					return;
				}
				// Each sink was advised separately with its own cookie, so each needs its own
				// Unadvise.
				foreach (_ISMSOCXEvents_SinkHelper eventSinkHelper in m_aEventSinkHelpers)
				{
					m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
				}
				System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
				// With both fields null, a later add calls Init again and starts a fresh list.
				m_ConnectionPoint = null;
				m_aEventSinkHelpers = null;
			}
		}
	}
}
