/*
 * Bridges COM connection-point callbacks to .NET delegates for one event, ReadOnceDynOpC. The
 * provider wraps an object that exposes IConnectionPointContainer. The first add looks up the
 * connection point, and each handler then gets its own sink, advised on that point, which keeps
 * the returned cookie. Removing the last handler, or disposing, releases the point so that a later
 * add starts over.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;

namespace FXServer
{
	 internal sealed partial class IDReadDynOpCEvents_EventProvider

		: IDReadDynOpCEvents_Event, IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers ;
	
		private IConnectionPoint m_ConnectionPoint ;

		/// <summary>
		/// Runs only when m_ConnectionPoint is null, so the list and the connection point are
		/// created together and later dropped together.
		/// </summary>
		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid g_IID_IDReadDynOpCEvents = new Guid(new Byte[] { 29,159,47,40,70,15,248,74,145,103,39,35,39,213,241,11 });
			m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_IDReadDynOpCEvents , out pCP) ;
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ReadOnceDynOpC(IDReadDynOpCEvents_ReadOnceDynOpCEventHandler handler)
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				// Advise runs before the delegate is set, so a callback that arrives in between
				// reaches a sink with a null delegate, and the sink's null check drops it.
				IDReadDynOpCEvents_SinkHelper eventSinkHelper = new IDReadDynOpCEvents_SinkHelper()  ;

				int cookie ;
				m_ConnectionPoint.Advise( eventSinkHelper, out cookie) ;
				eventSinkHelper.m_dwCookie = cookie;
				eventSinkHelper.m_ReadOnceDynOpCDelegate = handler ;
				m_aEventSinkHelpers.Add( eventSinkHelper ) ;
			}
		}

		public void remove_ReadOnceDynOpC(IDReadDynOpCEvents_ReadOnceDynOpCEventHandler handler)
		{
			lock (this)
			{
				// The list is null if nothing was ever added, or after the last removal or
				// Cleanup, so removing then does nothing.
				if ( m_aEventSinkHelpers == null )
				{
                    return;
				}

				int helperCount = m_aEventSinkHelpers.Count;
				for (int i = 0; i < helperCount; i++)
				{
					IDReadDynOpCEvents_SinkHelper sinkHelper = (IDReadDynOpCEvents_SinkHelper) m_aEventSinkHelpers[i]; 
					// Only the first sink whose delegate equals the handler is removed, so a
					// handler added twice needs two removes; an unknown handler changes nothing.
					if (sinkHelper.m_ReadOnceDynOpCDelegate != null && sinkHelper.m_ReadOnceDynOpCDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// helperCount was taken before RemoveAt, so a value of 1 means the list is
						// now empty.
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

		public IDReadDynOpCEvents_EventProvider(Object objectWithConnectionPoints)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) objectWithConnectionPoints;
		}

        
		event IDReadDynOpCEvents_ReadOnceDynOpCEventHandler IDReadDynOpCEvents_Event.ReadOnceDynOpC
		{
			add { this.add_ReadOnceDynOpC(value); }
			remove { this.remove_ReadOnceDynOpC(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				// Unadvises every remaining sink before the release; a second call finds
				// m_ConnectionPoint null and returns.
				foreach (IDReadDynOpCEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose ()
		{
			Cleanup ();
			GC.SuppressFinalize (this);
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDReadDynOpCEvents_SinkHelper : IDReadDynOpCEvents
	{
		public IDReadDynOpCEvents_ReadOnceDynOpCEventHandler m_ReadOnceDynOpCDelegate;
		public int m_dwCookie;

		/// <summary>
		/// Called through the IDReadDynOpCEvents interface; passes the arguments unchanged to the
		/// one stored delegate.
		/// </summary>
		public void ReadOnceDynOpC(int hGroupHandle, short OpCValueCount, Object pOpCValue)
		{
			if (m_ReadOnceDynOpCDelegate != null) m_ReadOnceDynOpCDelegate(hGroupHandle, OpCValueCount, pOpCValue);
		}

		internal IDReadDynOpCEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ReadOnceDynOpCDelegate = null;
		}
	}

}
