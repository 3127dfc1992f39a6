/*
 * Bridges the COM connection point for program-tree events to two .NET events, ValueChanged and
 * MainProgramChanged, which share one connection point and one list of sinks. On first use, an add
 * for either event looks up the connection point. Each add then advises a fresh sink and stores
 * the cookie and only that event's delegate on it. Removes search the shared list for a sink that
 * holds the handler in the matching field. When the last sink of either kind is removed, or on
 * Dispose, the point is released and the list is dropped, so the next add calls Init again.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;

namespace FXServer
{
	internal sealed partial class IDReadProgramTreeEvents_EventProvider : 
		IDReadProgramTreeEvents_Event, IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers ;
	
		private IConnectionPoint m_ConnectionPoint ;

		/// <summary>
		/// The first add for either event reaches this; there is a single IID, so one connection
		/// point serves both events.
		/// </summary>
		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid g_IID_IDReadProgramTreeEvents = new Guid(new Byte[] { 214,211,189,199,218,39,198,69,168,197,124,13,60,19,72,113 });
			m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_IDReadProgramTreeEvents , out pCP) ;
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new ArrayList();
		}
	
		public void add_ValueChanged (IDReadProgramTreeEvents_ValueChangedEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadProgramTreeEvents_SinkHelper eventSinkHelper = new IDReadProgramTreeEvents_SinkHelper()  ;

				int cookie ;
				// Each sink is advised separately, so a callback reaches every sink; this method
				// assigns only the ValueChanged field.
				m_ConnectionPoint.Advise( eventSinkHelper, out cookie) ;
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ValueChangedDelegate = handler ;
				m_aEventSinkHelpers.Add( eventSinkHelper ) ;
			}
		}

		public void remove_ValueChanged (IDReadProgramTreeEvents_ValueChangedEventHandler handler)
		{
			lock (this)
			{
				if ( m_aEventSinkHelpers == null )
				{
                    return;
				}

				int helperCount = m_aEventSinkHelpers.Count;
				for (int i = 0; i < helperCount; i++)
				{
					IDReadProgramTreeEvents_SinkHelper sinkHelper = (IDReadProgramTreeEvents_SinkHelper) m_aEventSinkHelpers[i]; 
					if (sinkHelper.m_ValueChangedDelegate != null && sinkHelper.m_ValueChangedDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// helperCount counts sinks of both events before RemoveAt, so the point is
						// released only when this was the very last sink, not just the last of one
						// kind.
						if (helperCount == 1)
						{
							if (Marshal.IsComObject(m_ConnectionPoint))
								Marshal.ReleaseComObject( m_ConnectionPoint ) ;
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		public void add_MainProgramChanged (IDReadProgramTreeEvents_MainProgramChangedEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadProgramTreeEvents_SinkHelper eventSinkHelper = new IDReadProgramTreeEvents_SinkHelper()  ;

				int cookie ;
				m_ConnectionPoint.Advise( eventSinkHelper, out cookie) ;
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_MainProgramChangedDelegate = handler ;
				m_aEventSinkHelpers.Add( eventSinkHelper ) ;
			}
		}

		public void remove_MainProgramChanged (IDReadProgramTreeEvents_MainProgramChangedEventHandler handler)
		{
			lock (this)
			{
				if ( m_aEventSinkHelpers == null )
				{
                    return;
				}

				int helperCount = m_aEventSinkHelpers.Count;
				for (int i = 0; i < helperCount; i++)
				{
					IDReadProgramTreeEvents_SinkHelper sinkHelper = (IDReadProgramTreeEvents_SinkHelper) m_aEventSinkHelpers[i]; 
					// The null test skips sinks made by add_ValueChanged, whose MainProgramChanged
					// field this file never assigns.
					if (sinkHelper.m_MainProgramChangedDelegate != null && sinkHelper.m_MainProgramChangedDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (helperCount == 1)
						{
							if (Marshal.IsComObject(m_ConnectionPoint))
								Marshal.ReleaseComObject( m_ConnectionPoint ) ;
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		/// <summary>
		/// The cast throws if the object does not implement IConnectionPointContainer; nothing else
		/// happens until the first add.
		/// </summary>
		public IDReadProgramTreeEvents_EventProvider(Object objectWithConnectionPoints)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) objectWithConnectionPoints;
		}


		/// <summary>
		/// These explicit implementations route the interface events through the add_ and remove_
		/// methods, so every subscription change takes the same lock.
		/// </summary>
		event IDReadProgramTreeEvents_ValueChangedEventHandler IDReadProgramTreeEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		event IDReadProgramTreeEvents_MainProgramChangedEventHandler IDReadProgramTreeEvents_Event.MainProgramChanged
		{
			add { this.add_MainProgramChanged(value); }
			remove { this.remove_MainProgramChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadProgramTreeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Cleanup unadvises every sink and releases the connection point; SuppressFinalize stops
		/// the runtime from finalizing the object.
		/// </summary>
		public void Dispose ()
		{
			Cleanup ();
			GC.SuppressFinalize (this);
		}
	}
}
