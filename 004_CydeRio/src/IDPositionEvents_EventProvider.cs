/*
 * Maps six managed events (ValidAxisChanged, PositionChanged, DeltaChanged, OffsetChanged,
 * EndposChanged and ValuesChanged) onto one COM connection point of a weakly held source object.
 * Every add follows the same path. It looks up the connection point if none is held, advises a new
 * sink helper, stores the cookie, fills only that event's delegate field and appends the sink to
 * one list shared by all six events. Each remove unadvises the first sink whose field for its own
 * event equals the handler, releasing the connection point if that was the last sink of any kind.
 * All of these methods and Cleanup lock on the instance.
 */
namespace CydeRio
{

	using System;
	using System.Collections;
	using System.Runtime.InteropServices;
	using System.Threading;


	internal sealed partial class IDPositionEvents_EventProvider : IDPositionEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak so that subscriptions alone do not keep the source alive; Init casts Target and
		/// needs the source still reachable.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;

		/// <summary>
		/// Holds the sinks of all six events in subscription order; it is null until the first add
		/// and again after the last removal or Cleanup.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Non-null exactly while m_aEventSinkHelpers is non-null, because Init sets both fields
		/// and every release path nulls both.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Only called under the lock from an add when no connection point is held. It finds the
		/// connection point of the interface given by the bytes below and starts an empty list.
		/// </summary>
		private void Init()
		{
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			// Byte form of the event interface identifier; keep the bytes unchanged.
			Guid guidConnectionPoint = new Guid(new byte[]
			{
				225,
				110,
				251,
				138,
				100,
				189,
				212,
				17,
				191,
				110,
				68,
				69,
				83,
				84,
				0,
				0
			});
			((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref guidConnectionPoint, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		public void add_ValidAxisChanged(IDPositionEvents_ValidAxisChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				// Covers both the first add and any add after a remove has emptied the list.
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				// A new sink per subscription: adding the same handler twice gives two sinks and
				// two cookies, and each needs its own remove.
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                // The source may call any method of the sink, but only the ValidAxisChanged field
                // is set, so the other five callbacks on this sink do nothing.
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				// The cookie goes on the sink because Unadvise needs it during remove and Cleanup.
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_ValidAxisChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_ValidAxisChanged(IDPositionEvents_ValidAxisChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    // count is read once before the loop; the loop ends right after RemoveAt, so
                    // shifted indexes are never read.
                    for (int i = 0; i < count; i++)
                    {
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Only sinks made for ValidAxisChanged have this field set. Delegate
                        // equality compares target and method, so an equal delegate created later
                        // still matches.
                        if (positionEvents_SinkHelperObj.m_ValidAxisChangedDelegate != null && positionEvents_SinkHelperObj.m_ValidAxisChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
                            // The list is shared, so this releases only when the list held one
                            // sink before removal. For example, one ValidAxisChanged sink and one
                            // PositionChanged sink give count 2, which keeps the connection point
                            // for the latter.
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

		public void add_PositionChanged(IDPositionEvents_PositionChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                // Same path as add_ValidAxisChanged, except that only the PositionChanged field is
                // set afterwards.
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_PositionChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_PositionChanged(IDPositionEvents_PositionChangedEventHandler handler)
		{
            // The lock object is this instance, as in every other add, remove and Cleanup of this
            // class.
            object obj = null;
            obj = this;
			Monitor.Enter(obj);
			try
			{
                if (this.m_aEventSinkHelpers != null)
                {

                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Sinks made for the other five events keep this field null and are
                        // skipped.
                        if (positionEvents_SinkHelperObj.m_PositionChangedDelegate != null && positionEvents_SinkHelperObj.m_PositionChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
                            // After the last sink goes, both fields are null, and the next add of
                            // any event runs Init again.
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

		public void add_DeltaChanged(IDPositionEvents_DeltaChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				// Sink for DeltaChanged only; its other five delegate fields stay null from the
				// constructor.
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_DeltaChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_DeltaChanged(IDPositionEvents_DeltaChangedEventHandler handler)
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
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Removing a handler that was never added matches nothing and leaves the
                        // list and connection point as they were.
                        if (positionEvents_SinkHelperObj.m_DeltaChangedDelegate != null && positionEvents_SinkHelperObj.m_DeltaChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
                            // For example, a list holding only this DeltaChanged sink gives count
                            // 1, so the connection point is released and the list dropped.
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

		public void add_OffsetChanged(IDPositionEvents_OffsetChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                // If Advise throws, the sink is not added, and the finally block still releases
                // the lock.
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_OffsetChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_OffsetChanged(IDPositionEvents_OffsetChangedEventHandler handler)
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
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Only the first matching sink is removed, so a handler added twice needs
                        // two removes.
                        if (positionEvents_SinkHelperObj.m_OffsetChangedDelegate != null && positionEvents_SinkHelperObj.m_OffsetChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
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

		public void add_EndposChanged(IDPositionEvents_EndposChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				// Each EndposChanged subscription gets its own sink and cookie.
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_EndposChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_EndposChanged(IDPositionEvents_EndposChangedEventHandler handler)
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
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (positionEvents_SinkHelperObj.m_EndposChangedDelegate != null && positionEvents_SinkHelperObj.m_EndposChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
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

		public void add_ValuesChanged(IDPositionEvents_ValuesChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDPositionEvents_SinkHelper positionEvents_SinkHelper = new IDPositionEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(positionEvents_SinkHelper, out pdwCookie);
				positionEvents_SinkHelper.m_dwCookie = pdwCookie;
				positionEvents_SinkHelper.m_ValuesChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(positionEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(obj);
			}
		}

		public void remove_ValuesChanged(IDPositionEvents_ValuesChangedEventHandler handler)
		{
			object obj;
			Monitor.Enter(obj = this);
			try
			{
                // Null after the last removal or Cleanup, in which case there is nothing to
                // remove.
                if (null != this.m_aEventSinkHelpers)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        IDPositionEvents_SinkHelper positionEvents_SinkHelperObj = (IDPositionEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (positionEvents_SinkHelperObj.m_ValuesChangedDelegate != null && positionEvents_SinkHelperObj.m_ValuesChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise runs after RemoveAt, so the list no longer holds the sink
                            // even if Unadvise throws.
                            this.m_ConnectionPoint.Unadvise(positionEvents_SinkHelperObj.m_dwCookie);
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

		public IDPositionEvents_EventProvider(object objIn)
		{
			this.m_wkConnectionPointContainer = new WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)objIn, false);
		}

		/// <summary>
		/// The explicit interface events route to the public add_ and remove_ methods, so both
		/// paths share one lock and one list.
		/// </summary>
		event IDPositionEvents_ValidAxisChangedEventHandler IDPositionEvents_Event.ValidAxisChanged
		{
			add { this.add_ValidAxisChanged(value); }
			remove { this.remove_ValidAxisChanged(value); }
		}

		event IDPositionEvents_PositionChangedEventHandler IDPositionEvents_Event.PositionChanged
		{
			add { this.add_PositionChanged(value); }
			remove { this.remove_PositionChanged(value); }
		}

		event IDPositionEvents_DeltaChangedEventHandler IDPositionEvents_Event.DeltaChanged
		{
			add { this.add_DeltaChanged(value); }
			remove { this.remove_DeltaChanged(value); }
		}

		event IDPositionEvents_OffsetChangedEventHandler IDPositionEvents_Event.OffsetChanged
		{
			add { this.add_OffsetChanged(value); }
			remove { this.remove_OffsetChanged(value); }
		}

		event IDPositionEvents_EndposChangedEventHandler IDPositionEvents_Event.EndposChanged
		{
			add { this.add_EndposChanged(value); }
			remove { this.remove_EndposChanged(value); }
		}

		event IDPositionEvents_ValuesChangedEventHandler IDPositionEvents_Event.ValuesChanged
		{
			add { this.add_ValuesChanged(value); }
			remove { this.remove_ValuesChanged(value); }
		}

		private void Cleanup()
		{
			lock (this)
			{
				// There is nothing to undo if no connection point is held; this also makes
				// repeated Dispose calls do nothing.
				if (this.m_ConnectionPoint == null)
					return;
				// Unadvises every sink of all six events before the single release of the
				// connection point.
				foreach (IDPositionEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
