/*
 * Manages .NET subscriptions to a COM object's physical-axes ValueChanged event through a
 * connection point. The first add calls Init, which finds the connection point on the weakly held
 * container and starts an empty helper list. Each add then advises a new sink helper and records
 * its cookie and handler. A removal unadvises the first helper whose delegate equals the handler,
 * and tears the connection down once that helper was the last one. Dispose does the same teardown
 * for every helper still listed. Every step locks on this.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using CydeRio;
namespace CydeRio
{
	internal sealed partial class IDReadPhysicalAxesEvents_EventProvider : IDReadPhysicalAxesEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak, so subscribing does not extend the lifetime of the COM container.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;
		/// <summary>
		/// Has one entry per add_ValueChanged call; entries are removed one at a time by
		/// remove_ValueChanged.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Stays non-null from Init until the last helper is removed or Cleanup runs.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint icp = null;
			// These bytes are the interface ID that FindConnectionPoint is asked for.
			System.Guid g = new System.Guid(new byte[]
			{
				49, 
				123, 
				186, 
				206, 
				122, 
				165, 
				174, 
				71, 
				183, 
				58, 
				151, 
				199, 
				254, 
				182, 
				16, 
				253
			});
			(this.m_wkConnectionPointContainer.Target as System.Runtime.InteropServices.ComTypes.IConnectionPointContainer).FindConnectionPoint(ref g, out icp);
			this.m_ConnectionPoint = icp;
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public void add_ValueChanged(IDReadPhysicalAxesEvents_ValueChangedEventHandler eventHandler)
		{
			bool lockTaken = false;
			try
			{
				System.Threading.Monitor.Enter(this, ref lockTaken);
				// The connection is made lazily, so a provider whose event is never subscribed
				// never touches the container.
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDReadPhysicalAxesEvents_SinkHelper esh = new IDReadPhysicalAxesEvents_SinkHelper();
				int dwCookie = 0;
				// The cookie from Advise is the only key Unadvise accepts, so it is stored on the
				// helper.
				this.m_ConnectionPoint.Advise(esh, out dwCookie);
				esh.m_dwCookie = dwCookie;
				// The handler is stored after Advise succeeds; calls coming in before then reach a
				// null delegate and are ignored by the helper.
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
		public void remove_ValueChanged(IDReadPhysicalAxesEvents_ValueChangedEventHandler eventHandler)
		{
			try
			{
				System.Threading.Monitor.Enter(this);
				// A null list means nothing is subscribed, so removal is then a no-op.
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int num = 0;
					if (0 < count)
					{
						while (true)
						{
							IDReadPhysicalAxesEvents_SinkHelper esh = this.m_aEventSinkHelpers[num] as IDReadPhysicalAxesEvents_SinkHelper;
							// Helpers with a null delegate are skipped instead of compared.
							if (esh.m_ValueChangedDelegate != null && esh.m_ValueChangedDelegate.Equals(eventHandler))
							{
								this.m_aEventSinkHelpers.RemoveAt(num);
								this.m_ConnectionPoint.Unadvise(esh.m_dwCookie);
								// Uses the count from before removal: a value of 1 means the
								// helper just removed was the only one.
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									// Clearing both fields makes the next add run Init again.
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							num++;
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
		public IDReadPhysicalAxesEvents_EventProvider(object container)
		{
			// The container must implement IConnectionPointContainer, or the cast throws here.
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container, false);
		}

		event IDReadPhysicalAxesEvents_ValueChangedEventHandler IDReadPhysicalAxesEvents_Event.ValueChanged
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
				// Unadvises each remaining sink by its cookie before the connection point is
				// released.
				foreach (IDReadPhysicalAxesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				// After this, Cleanup and remove_ValueChanged both return without effect.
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
