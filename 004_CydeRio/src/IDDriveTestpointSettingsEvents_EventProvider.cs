/*
 * Connects .NET handlers for ValueChanged and SettingsWritten to a COM connection-point source.
 * Both events share one connection point and one list of sink helpers. Each added handler gets its
 * own sink with only the matching delegate field set, advised separately and stored with its
 * cookie. The connection point is looked up lazily on the first add of either event. It is
 * released, and the list set to null, when the last sink of any kind is removed or on clean-up.
 * The connection point and the list are changed under lock (this).
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
	sealed internal partial class IDDriveTestpointSettingsEvents_EventProvider : IDDriveTestpointSettingsEvents_Event, IDisposable
	{
		event IDDriveTestpointSettingsEvents_ValueChangedEventHandler IDDriveTestpointSettingsEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		event IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler IDDriveTestpointSettingsEvents_Event.SettingsWritten
		{
			add { this.add_SettingsWritten(value); }
			remove { this.remove_SettingsWritten(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// Nothing is advised while the connection point is null, so a repeated clean-up
				// returns here.
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDDriveTestpointSettingsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				// ReleaseComObject throws for objects that are not COM wrappers, hence the
				// IsComObject check.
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
		/// <summary>
		/// The reference is weak, so the provider does not keep the source object alive; Init reads
		/// its Target and needs it to still exist.
		/// </summary>
		readonly private System.WeakReference m_wkConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint pcp=null;
			Guid g;
			byte[] rgb = new byte[]{36, 28, 175, 159, 255, 100, 226, 72, 154, 52, 117, 171, 181, 194, 104, 134 };
			g = new Guid(rgb);
			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out pcp);
			m_ConnectionPoint = pcp;
			m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ValueChanged(IDDriveTestpointSettingsEvents_ValueChangedEventHandler value)
		{
			IDDriveTestpointSettingsEvents_SinkHelper sinkHelper;
			int cookie = 0;
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}

				sinkHelper = new IDDriveTestpointSettingsEvents_SinkHelper();
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ValueChangedDelegate = value;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_ValueChanged(IDDriveTestpointSettingsEvents_ValueChangedEventHandler value)
		{
			// This is a quick exit without the lock when nothing is connected. The test is
			// repeated under the lock because another thread may set the list to null in between.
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
					IDDriveTestpointSettingsEvents_SinkHelper sinkHelper = (IDDriveTestpointSettingsEvents_SinkHelper)m_aEventSinkHelpers[index];
					// Sinks made for SettingsWritten have a null ValueChanged delegate and are
					// skipped here, yet they are still included in count.
					if ((null != sinkHelper.m_ValueChangedDelegate) && (sinkHelper.m_ValueChangedDelegate.Equals(value)))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// count covers sinks of both events. With one ValueChanged and one
						// SettingsWritten handler, removing the first sees 2 and keeps the
						// connection point; removing the second then sees 1 and releases it.
						if (count == 1)
						{
							if (Marshal.IsComObject(m_ConnectionPoint))
								Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						// Only the first match is removed. Leaving the loop also stops it from
						// indexing past the list that RemoveAt has just shortened.
						break;
					}
				}
			}
		}

		public void add_SettingsWritten(IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler value)
		{
			IDDriveTestpointSettingsEvents_SinkHelper sinkHelper;
			int cookie = 0;
			lock (this)
			{
				if (null == m_ConnectionPoint)
				{
					Init();
				}

				sinkHelper = new IDDriveTestpointSettingsEvents_SinkHelper();
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_SettingsWrittenDelegate = value;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
		}

		public void remove_SettingsWritten(IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler value)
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
					IDDriveTestpointSettingsEvents_SinkHelper sinkHelper = (IDDriveTestpointSettingsEvents_SinkHelper)m_aEventSinkHelpers[index];
					if ((null != sinkHelper.m_SettingsWrittenDelegate) && (sinkHelper.m_SettingsWrittenDelegate.Equals(value)))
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
		
		public IDDriveTestpointSettingsEvents_EventProvider(Object objectWithConnectionPoints) {
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)objectWithConnectionPoints, false);
		}
	}
} // CydeRio
