/*
 * Turns subscriptions to a managed ValuesChanged event into COM connection-point advisories on a
 * source object that is held only through a weak reference. The first add finds the connection
 * point in Init. Each add then advises a new sink helper and keeps it, with its cookie, in a list.
 * Remove unadvises the first sink holding an equal delegate and releases the connection point once
 * the list is empty, so a later add starts over. Add, remove and Cleanup all take the instance's
 * monitor, so they never interleave.
 */
namespace CydeRio
{

	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Threading;


	internal sealed partial class IDCurrentBlockEvents_EventProvider : IDCurrentBlockEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak so that this provider does not keep the source alive; Init casts Target and needs
		/// the source still reachable.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;

		private ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			// Identifier of the outgoing event interface passed to FindConnectionPoint; keep the
			// bytes unchanged.
			Guid guidConnectionPoint = new Guid(new byte[]
			{
				38,
				48,
				54,
				162,
				128,
				83,
				101,
				65,
				130,
				252,
				225,
				232,
				176,
				202,
				214,
				133
			});
			((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref guidConnectionPoint, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ValuesChanged(IDCurrentBlockEvents_ValuesChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				// One sink per handler: adding the same delegate twice makes two advisories, and
				// each must be removed separately.
				IDCurrentBlockEvents_SinkHelper currentBlockEvents_SinkHelper = new IDCurrentBlockEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(currentBlockEvents_SinkHelper, out pdwCookie);
				// Unadvise needs this cookie, so it is kept on the sink for use by remove and
				// Cleanup.
				currentBlockEvents_SinkHelper.m_dwCookie = pdwCookie;
				currentBlockEvents_SinkHelper.m_ValuesChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(currentBlockEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_ValuesChanged(IDCurrentBlockEvents_ValuesChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDCurrentBlockEvents_SinkHelper currentBlockEvents_SinkHelperObj = (IDCurrentBlockEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Delegate equality compares target and method, so an equal delegate
                        // created later still matches; only the first match is removed.
                        if (currentBlockEvents_SinkHelperObj.m_ValuesChangedDelegate != null && currentBlockEvents_SinkHelperObj.m_ValuesChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(currentBlockEvents_SinkHelperObj.m_dwCookie);
                            // count is the size before RemoveAt. With one sink, count is 1, so the
                            // connection point is released and both fields go null, and the next
                            // add runs Init again.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public IDCurrentBlockEvents_EventProvider(object objIn)
		{
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objIn, false);
		}

		event IDCurrentBlockEvents_ValuesChangedEventHandler IDCurrentBlockEvents_Event.ValuesChanged
		{
			add { this.add_ValuesChanged(value); }
			remove { this.remove_ValuesChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// Nothing is advised, or it was already released, so a second Dispose does
				// nothing.
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDCurrentBlockEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
		public void Dispose()
		{
			this.Cleanup();
			GC.SuppressFinalize(this);
		}
	}
}
