/*
 * Links .NET ValueChanged handlers to a COM object's connection point for the drive-available
 * event interface. The container is held through a weak reference. The connection point is looked
 * up only when the first handler is added, in Init. Each added handler gets its own sink helper,
 * which is advised on the connection point, and its cookie is stored so it can be unadvised later.
 * Removing the last handler, or calling Dispose, unadvises the sinks, releases the connection
 * point and resets the state, so a later add starts over from Init. All of this runs under a lock
 * on this.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using CydeRio;
namespace CydeRio
{
	internal sealed partial class IDReadDriveAvailableEvents_EventProvider : IDReadDriveAvailableEvents_Event, IDisposable
	{
		/// <summary>
		/// The weak reference does not keep the COM container alive; its Target is read only in
		/// Init.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;
		/// <summary>
		/// Holds one sink helper per added handler, in the order they were added. It is null before
		/// Init and after the last removal or Cleanup.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null means there is no connection. add_ValueChanged uses this to decide whether to call
		/// Init, and Cleanup returns early on it.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint icp = null;
			// The 16 bytes are given to Guid's byte-array constructor to name the source interface
			// asked of the container.
			System.Guid g = new System.Guid(new byte[]{
				217,
				234,
				20,
				102,
				128,
				34,
				43,
				73,
				136,
				153,
				140,
				142,
				81,
				127,
				178,
				92});
			(this.m_wkConnectionPointContainer.Target as System.Runtime.InteropServices.ComTypes.IConnectionPointContainer).FindConnectionPoint(ref g, out icp);
			this.m_ConnectionPoint = icp;
			// Any earlier helper list is replaced by an empty one, since the new connection point
			// holds none of its cookies.
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public void add_ValueChanged(IDReadDriveAvailableEvents_ValueChangedEventHandler eventHandler)
		{
			bool lockTaken = false;
			try
			{
				// The lockTaken form lets the finally block release the monitor only when it was
				// really acquired.
				System.Threading.Monitor.Enter(this, ref lockTaken);
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDReadDriveAvailableEvents_SinkHelper esh = new IDReadDriveAvailableEvents_SinkHelper();
				int dwCookie = 0;
				// If Advise throws, the helper has not been added to the list yet, so no stale
				// entry is left behind.
				this.m_ConnectionPoint.Advise(esh, out dwCookie);
				esh.m_dwCookie = dwCookie;
				esh.m_ValueChangedDelegate = eventHandler;
				this.m_aEventSinkHelpers.Add(esh);
			}
			finally
			{
				if (lockTaken)
				{
					System.Threading.Monitor.Exit(this);
				}
			}
		}
		public void remove_ValueChanged(IDReadDriveAvailableEvents_ValueChangedEventHandler eventHandler)
		{
			try
			{
				System.Threading.Monitor.Enter(this);
				if (this.m_aEventSinkHelpers != null)
				{
					// Count is read before RemoveAt. So count <= 1 below means the list is now
					// empty: with one handler, count is 1, the helper is removed, and the
					// connection point is released.
					int count = this.m_aEventSinkHelpers.Count;
					int num = 0;
					if (0 < count)
					{
						while (true)
						{
							IDReadDriveAvailableEvents_SinkHelper esh = this.m_aEventSinkHelpers[num] as IDReadDriveAvailableEvents_SinkHelper;
							// Delegate Equals compares target and method. Only the first match is
							// removed, so a handler added twice needs two removals.
							if (esh.m_ValueChangedDelegate != null && esh.m_ValueChangedDelegate.Equals(eventHandler))
							{
								this.m_aEventSinkHelpers.RemoveAt(num);
								this.m_ConnectionPoint.Unadvise(esh.m_dwCookie);
								if (count <= 1)
								{
									// ReleaseComObject throws on an object that is not a COM
									// object, so it is only called after this check.
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							num++;
							// If no helper matches, the method returns and changes nothing.
							if (num >= count)
								break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		public IDReadDriveAvailableEvents_EventProvider(object container)
		{
			// The cast throws InvalidCastException at construction if the container is not a
			// connection point container.
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container, false);
		}

		event IDReadDriveAvailableEvents_ValueChangedEventHandler IDReadDriveAvailableEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// This early return makes a second Dispose, or a Dispose with no handlers ever
				// added, do nothing.
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadDriveAvailableEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			this.Cleanup();
			System.GC.SuppressFinalize(this);
		}
	}
}
