/*
 * Bridges two managed events, ErrorHandler and AssignmentChanged, to a COM connection point on a
 * weakly held source object. The sink helper implements the event interface and forwards each
 * callback to its own delegate field when that field is set. The provider finds the connection
 * point on the first add. Each add then advises a fresh sink with one delegate filled and stores
 * the sink and its cookie in a shared list. Remove unadvises the first matching sink, and when the
 * list empties the connection point is released, with all calls serialized on the instance's
 * monitor.
 */
namespace CydeRio
{
	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Threading;


	/// <summary>
	/// Hidden from type-library browsers and given no class interface, so COM reaches it only
	/// through the implemented event interface.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDGroupManagerEvents_SinkHelper : IDGroupManagerEvents
	{
        /// <summary>
        /// Set only for an ErrorHandler subscription; a sink made for AssignmentChanged leaves this
        /// null, so its ErrorHandler callback is dropped.
        /// </summary>
        public IDGroupManagerEvents_ErrorHandlerEventHandler m_ErrorHandlerDelegate;

        public IDGroupManagerEvents_AssignmentChangedEventHandler m_AssignmentChangedDelegate;

        /// <summary>
        /// Advise cookie, written after Advise returns and later passed back to Unadvise.
        /// </summary>
        public int m_dwCookie;

		/// <summary>
		/// Called through COM; a null delegate means this sink was advised for the other event, so
		/// the call is ignored.
		/// </summary>
		public void ErrorHandler(string errorText, short errorCode)
		{
            if (this.m_ErrorHandlerDelegate != null)
            {
                this.m_ErrorHandlerDelegate(errorText, errorCode);
            }
		}

		public void AssignmentChanged(short CncNumber, short AxisGroup)
		{
            if (this.m_AssignmentChangedDelegate != null)
            {
                this.m_AssignmentChangedDelegate(CncNumber, AxisGroup);
            }
		}

		internal IDGroupManagerEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ErrorHandlerDelegate = null;
			this.m_AssignmentChangedDelegate = null;
		}
	}

	internal sealed partial class IDGroupManagerEvents_EventProvider : IDGroupManagerEvents_Event, IDisposable
	{
		/// <summary>
		/// Held weakly so that subscriptions do not keep the source object alive.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;

		/// <summary>
		/// Sinks for both events share this list; it is null before the first add and after the
		/// last removal or Cleanup.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Runs under the lock whenever m_ConnectionPoint is null. It finds the connection point
		/// for the interface identified by the bytes below and starts an empty sink list.
		/// </summary>
		private void Init()
		{
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid guid = new Guid(new byte[]
			{
				46,
				141,
				105,
				227,
				251,
				175,
				194,
				78,
				187,
				162,
				247,
				63,
				119,
				64,
				51,
				225
			});
            // Target becomes null once the source is collected, so Init relies on the source still
            // being alive.
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer connectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target;
            connectionPointContainer.FindConnectionPoint(ref guid,out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ErrorHandler(IDGroupManagerEvents_ErrorHandlerEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDGroupManagerEvents_SinkHelper groupManagerEvents_SinkHelper = new IDGroupManagerEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise makes the source call this sink for every event on the interface,
                // including AssignmentChanged, which this sink ignores because that delegate stays
                // null.
                this.m_ConnectionPoint.Advise(groupManagerEvents_SinkHelper, out pdwCookie);
				groupManagerEvents_SinkHelper.m_dwCookie = pdwCookie;
				groupManagerEvents_SinkHelper.m_ErrorHandlerDelegate = handler;
				this.m_aEventSinkHelpers.Add(groupManagerEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_ErrorHandler(IDGroupManagerEvents_ErrorHandlerEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    // count is read before any removal; the loop breaks right after RemoveAt, so
                    // shifted indexes are never read.
                    for (int i = 0; i < count; i++)
                    {
                        IDGroupManagerEvents_SinkHelper groupManagerEvents_SinkHelperObj = (IDGroupManagerEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (groupManagerEvents_SinkHelperObj.m_ErrorHandlerDelegate != null && groupManagerEvents_SinkHelperObj.m_ErrorHandlerDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(groupManagerEvents_SinkHelperObj.m_dwCookie);
                            // Both events share the list, so the connection point is released only
                            // when the last sink of either kind goes. For example, one
                            // ErrorHandler sink and one AssignmentChanged sink give count 2 here,
                            // so the connection point stays.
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

		public void add_AssignmentChanged(IDGroupManagerEvents_AssignmentChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					// A removal that emptied the list also nulled the connection point, so this
					// runs Init again.
					this.Init();
				}
                IDGroupManagerEvents_SinkHelper groupManagerEvents_SinkHelper = new IDGroupManagerEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(groupManagerEvents_SinkHelper, out pdwCookie);
				groupManagerEvents_SinkHelper.m_dwCookie = pdwCookie;
				groupManagerEvents_SinkHelper.m_AssignmentChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(groupManagerEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_AssignmentChanged(IDGroupManagerEvents_AssignmentChangedEventHandler handler)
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
                        IDGroupManagerEvents_SinkHelper groupManagerEvents_SinkHelperObj = (IDGroupManagerEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Sinks made for ErrorHandler keep this field null and are skipped.
                        if (groupManagerEvents_SinkHelperObj.m_AssignmentChangedDelegate != null && groupManagerEvents_SinkHelperObj.m_AssignmentChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(groupManagerEvents_SinkHelperObj.m_dwCookie);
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

		public IDGroupManagerEvents_EventProvider(object objIn)
		{
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objIn, false);
		}

		event IDGroupManagerEvents_ErrorHandlerEventHandler IDGroupManagerEvents_Event.ErrorHandler
		{
			add { this.add_ErrorHandler(value); }
			remove { this.remove_ErrorHandler(value); }
		}

		event IDGroupManagerEvents_AssignmentChangedEventHandler IDGroupManagerEvents_Event.AssignmentChanged
		{
			add { this.add_AssignmentChanged(value); }
			remove { this.remove_AssignmentChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// Returns early when nothing is connected, so Cleanup may run more than once.
				if (this.m_ConnectionPoint == null)
					return;
				// Unadvises every remaining sink of both kinds before the connection point is
				// released.
				foreach (IDGroupManagerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
