/*
 * Connects .NET handlers for ValueChanged to a COM connection-point source. Each added handler
 * gets its own sink helper, which is advised separately on one shared connection point and kept in
 * a list together with its cookie. The connection point is looked up lazily on the first add. It
 * is released, and the list reset to null, when the last handler is removed or on clean-up, so a
 * later add looks it up again. Changes to this shared state are made under lock (this).
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
	sealed internal partial class IDDriveTestpointParameterEvents_EventProvider : IDDriveTestpointParameterEvents_Event, IDisposable
	{
		event IDDriveTestpointParameterEvents_ValueChangedEventHandler IDDriveTestpointParameterEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDDriveTestpointParameterEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Dispose runs the clean-up: every sink is unadvised and the connection point released;
		/// finalization is then suppressed.
		/// </summary>
		public void Dispose() { Cleanup(); GC.SuppressFinalize(this); }
		readonly private System.WeakReference m_wkConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint pcp=null;
			Guid g;
			// These 16 bytes form the interface id passed to FindConnectionPoint. The container
			// must still be alive at this point, because only a weak reference to it is held.
			byte[] rgb = new byte[]{210, 98, 75, 86, 38, 162, 30, 66, 165, 43, 62, 62, 43, 90, 77, 32 };
			g = new Guid(rgb);
			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out pcp);
			m_ConnectionPoint = pcp;
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ValueChanged(IDDriveTestpointParameterEvents_ValueChangedEventHandler value)
		{
			IDDriveTestpointParameterEvents_SinkHelper sinkHelper;
			int cookie = 0;
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}

				sinkHelper = new IDDriveTestpointParameterEvents_SinkHelper();
				// Each add advises a new sink, even for a delegate already added, so that handler
				// then runs twice and must be removed twice.
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ValueChangedDelegate = value;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_ValueChanged(IDDriveTestpointParameterEvents_ValueChangedEventHandler value)
		{
			if (null == m_aEventSinkHelpers)
			{
				return;
			}
			lock (this)
			{
				if (null == m_aEventSinkHelpers)
				{
					return;
				}

				int count = m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; index++)
				{
					IDDriveTestpointParameterEvents_SinkHelper sinkHelper = (IDDriveTestpointParameterEvents_SinkHelper)m_aEventSinkHelpers[index];
					if ((null != sinkHelper.m_ValueChangedDelegate) && (sinkHelper.m_ValueChangedDelegate.Equals(value)))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// count was read before RemoveAt, so 1 means the last sink has just gone.
						// With two handlers, the first removal keeps the connection point and the
						// second releases it.
						if (count == 1)
						{
							if (Marshal.IsComObject(m_ConnectionPoint))
								Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		}
		
		public IDDriveTestpointParameterEvents_EventProvider(Object objectWithConnectionPoints) {
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)objectWithConnectionPoints, false);
		}
	}
} // CydeRio
