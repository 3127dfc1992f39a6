/*
 * Links the managed CommandWritten event to a COM connection point on a weakly held source object.
 * Init finds the connection point on the first subscription. Each add then advises a new sink
 * holding the handler and records the sink and its cookie in a list. Remove unadvises the first
 * sink with an equal delegate; when that sink was the last, it releases the connection point and
 * drops the list. Add, remove and Cleanup all lock on the instance.
 */
namespace CydeRio
{
	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Threading;


	internal sealed partial class IDMdiCommandEvents_EventProvider : IDMdiCommandEvents_Event, IDisposable
	{
		private WeakReference m_wkConnectionPointContainer;

		private ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Called with the lock held whenever no connection point exists, including after the last
		/// remove, and replaces the sink list with a new empty one.
		/// </summary>
		private void Init()
		{
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			// Identifier of the outgoing interface requested from the container; the bytes must
			// stay as they are.
			Guid guidConnectionPoint = new Guid(new byte[]
			{
				98,
				228,
				229,
				4,
				144,
				119,
				108,
				69,
				137,
				77,
				171,
				172,
				28,
				69,
				254,
				195
			});
			((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref guidConnectionPoint, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		public void add_CommandWritten(IDMdiCommandEvents_CommandWrittenEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDMdiCommandEvents_SinkHelper mdiCommandEvents_SinkHelper = new IDMdiCommandEvents_SinkHelper();
                int pdwCookie = 0;
                // If Advise throws, the sink is never added, and the finally block still releases
                // the lock.
                this.m_ConnectionPoint.Advise(mdiCommandEvents_SinkHelper, out pdwCookie);
				mdiCommandEvents_SinkHelper.m_dwCookie = pdwCookie;
				mdiCommandEvents_SinkHelper.m_CommandWrittenDelegate = handler;
				this.m_aEventSinkHelpers.Add(mdiCommandEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_CommandWritten(IDMdiCommandEvents_CommandWrittenEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    // Removing a handler that was never added matches no sink and changes nothing.
                    for (int i = 0; i < count; i++)
                    {
                        IDMdiCommandEvents_SinkHelper mdiCommandEvents_SinkHelperObj = (IDMdiCommandEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (mdiCommandEvents_SinkHelperObj.m_CommandWrittenDelegate != null && mdiCommandEvents_SinkHelperObj.m_CommandWrittenDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(mdiCommandEvents_SinkHelperObj.m_dwCookie);
                            // count is the size before removal. With two sinks it is 2, so the
                            // connection point stays for the remaining one.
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

		public IDMdiCommandEvents_EventProvider(object objIn)
		{
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objIn, false);
		}

		event IDMdiCommandEvents_CommandWrittenEventHandler IDMdiCommandEvents_Event.CommandWritten
		{
			add { this.add_CommandWritten(value); }
			remove { this.remove_CommandWritten(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// A null connection point means nothing is advised; the early return also makes a
				// second Dispose harmless.
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDMdiCommandEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
