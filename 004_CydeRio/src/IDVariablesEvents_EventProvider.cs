/*
 * Connects .NET handlers for ValueChanged and VariableWritten to a COM connection-point source.
 * Both events share one connection point and one list of sink helpers. Each added handler gets a
 * separate sink with only its own delegate field set, advised on that connection point and stored
 * with its cookie. The connection point is looked up lazily on the first add of either event. It
 * is released, and the list set to null, when the last sink of any kind is removed or on clean-up.
 * Changes to this state happen under lock (this).
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
	sealed internal partial class IDVariablesEvents_EventProvider : IDVariablesEvents_Event, IDisposable
	{
		event IDVariablesEvents_ValueChangedEventHandler IDVariablesEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		event IDVariablesEvents_VariableWrittenEventHandler IDVariablesEvents_Event.VariableWritten
		{
			add { this.add_VariableWritten(value); }
			remove { this.remove_VariableWritten(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				// Every sink, of either event, is unadvised with its own cookie.
				foreach (IDVariablesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
			// The 16 bytes form the interface id passed to FindConnectionPoint. The container,
			// held only weakly, must still be alive here.
			byte[] rgb = new byte[]{196, 10, 133, 31, 243, 40, 164, 74, 128, 61, 238, 220, 233, 109, 60, 179 };
			g = new Guid(rgb);
			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out pcp);
			m_ConnectionPoint = pcp;
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ValueChanged(IDVariablesEvents_ValueChangedEventHandler value)
		{
			IDVariablesEvents_SinkHelper sinkHelper;
			int cookie = 0;
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}

				sinkHelper = new IDVariablesEvents_SinkHelper();
				// Each add advises a new sink, even for a delegate already added, so that handler
				// then runs twice and needs two removes.
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ValueChangedDelegate = value;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_ValueChanged(IDVariablesEvents_ValueChangedEventHandler value)
		{
			// This is a quick exit without the lock. The check is repeated under the lock because
			// another thread may null the list in between.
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
					IDVariablesEvents_SinkHelper sinkHelper = (IDVariablesEvents_SinkHelper)m_aEventSinkHelpers[index];
					if ((null != sinkHelper.m_ValueChangedDelegate) && (sinkHelper.m_ValueChangedDelegate.Equals(value)))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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

		public void add_VariableWritten(IDVariablesEvents_VariableWrittenEventHandler value)
		{
			IDVariablesEvents_SinkHelper sinkHelper;
			int cookie = 0;
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}

				sinkHelper = new IDVariablesEvents_SinkHelper();
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_VariableWrittenDelegate = value;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_VariableWritten(IDVariablesEvents_VariableWrittenEventHandler value)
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
					IDVariablesEvents_SinkHelper sinkHelper = (IDVariablesEvents_SinkHelper)m_aEventSinkHelpers[index];
					// Sinks made for ValueChanged have a null VariableWritten delegate and are
					// skipped here, but they still count in count.
					if ((null != sinkHelper.m_VariableWrittenDelegate) && (sinkHelper.m_VariableWrittenDelegate.Equals(value)))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// count covers sinks of both events. With one handler of each, removing
						// the first sees 2 and keeps the connection point; removing the second
						// sees 1 and releases it.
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
		
		public IDVariablesEvents_EventProvider(Object objectWithConnectionPoints) {
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)objectWithConnectionPoints, false);
		}
	}
} // CydeRio
