/*
 * Bridges COM connection-point events to .NET delegates. The monitor and axis-calibration event
 * providers expose .NET events, and the axis-calibration and file-transfer sink helpers are the
 * objects the COM source actually calls. The first subscription to any provider event runs Init,
 * which asks the wrapped IConnectionPointContainer for one connection point and creates a helper
 * list. Each subscription then creates its own sink helper, advises it to that connection point
 * and keeps the returned cookie in the helper. Unsubscribing finds the first helper holding an
 * equal delegate, unadvises it by cookie and, once the list is empty, releases the connection
 * point so the next subscription starts over; Dispose unadvises every remaining helper.
 */
using System;
using System.Runtime.InteropServices;

namespace FXServer
{
	internal sealed partial class IDMonitorEvents_EventProvider : IDMonitorEvents_Event, IDisposable
	{
		/// <summary>
		/// Source of the connection point, set only by the constructor; it is kept for the
		/// provider's lifetime so Init can look the connection point up again after the last
		/// handler has been removed and the point released.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// One sink helper per subscribed handler, in subscription order. It is null before the
		/// first subscription and again after the last removal or Cleanup; Init creates it right
		/// after setting m_ConnectionPoint, and every path that clears one clears the other.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Connection point for the monitor event interface; the add_ methods test it for null to
		/// decide whether Init must run first.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point by the interface id built from the bytes below and starts
		/// an empty helper list. Callers hold the provider's monitor and call it only while
		/// m_ConnectionPoint is null.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pcpOut = null;
			Guid riid = new Guid(new byte[]
			{
				84,
				123,
				163,
				167,
				228,
				254,
				113,
				78,
				139,
				247,
				116,
				197,
				246,
				55,
				233,
				22
			});
			// This interop declaration turns a failing HRESULT into an exception, so an
			// unsupported interface throws here before either field is set, and the calling add_
			// method's finally still releases the monitor.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pcpOut);
			this.m_ConnectionPoint = pcpOut;
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Explicit interface events: += and -= on IDMonitorEvents_Event land in the public
		/// add_/remove_ methods below, which do all the COM work; the four events that follow are
		/// wired the same way.
		/// </summary>
		event IDMonitorEvents_ObjectCountsEventHandler IDMonitorEvents_Event.ObjectCounts
		{
			add { this.add_ObjectCounts(value); }
			remove { this.remove_ObjectCounts(value); }
		}

		event IDMonitorEvents_RTSCommunicationTimesEventHandler IDMonitorEvents_Event.RTSCommunicationTimes
		{
			add { this.add_RTSCommunicationTimes(value); }
			remove { this.remove_RTSCommunicationTimes(value); }
		}

		event IDMonitorEvents_NCKCommunicationTimesEventHandler IDMonitorEvents_Event.NCKCommunicationTimes
		{
			add { this.add_NCKCommunicationTimes(value); }
			remove { this.remove_NCKCommunicationTimes(value); }
		}

		event IDMonitorEvents_ProcessInformationEventHandler IDMonitorEvents_Event.ProcessInformation
		{
			add { this.add_ProcessInformation(value); }
			remove { this.remove_ProcessInformation(value); }
		}

		event IDMonitorEvents_ShortNCKCommunicationTimesEventHandler IDMonitorEvents_Event.ShortNCKCommunicationTimes
		{
			add { this.add_ShortNCKCommunicationTimes(value); }
			remove { this.remove_ShortNCKCommunicationTimes(value); }
		}

		/// <summary>
		/// Subscribes one handler by giving it its own sink helper. Subscribing the same delegate
		/// twice creates two helpers and two separate advisements.
		/// </summary>
		public void add_ObjectCounts(IDMonitorEvents_ObjectCountsEventHandler value)
		{
			// Locks on the instance itself, the same monitor that lock(this) in Cleanup takes, so
			// subscription, removal and cleanup on one provider never interleave.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					// The first subscription, or the first after the last handler was removed,
					// looks the connection point up again.
					this.Init();
				}
				IDMonitorEvents_SinkHelper sinkHelper = new IDMonitorEvents_SinkHelper();
				int dwCookie = 0;
				// Advise registers the helper with the COM source and yields the cookie that
				// Unadvise needs later; if it throws, this helper is never stored in the list.
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				// The delegate is set only after Advise, so an event arriving in between finds it
				// null and the helper's method does nothing.
				sinkHelper.m_ObjectCountsDelegate = value;
				// Keeping the helper in the list is what lets remove_ and Cleanup find its cookie
				// later.
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes one subscription: the first helper, in subscription order, whose ObjectCounts
		/// delegate equals value. Helpers made for other events have this field null and are
		/// skipped. A value that was never subscribed, or a call before any subscription, changes
		/// nothing.
		/// </summary>
		public void remove_ObjectCounts(IDMonitorEvents_ObjectCountsEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					// count is read before any removal, so the count <= 1 test below means the
					// list held exactly one helper and is now empty. With three helpers and a
					// match at index 1, RemoveAt leaves two and the connection point stays; with
					// one helper matched at index 0, the point is released.
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDMonitorEvents_SinkHelper sinkHelper = (IDMonitorEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							// Delegate equality compares target and method, so a new delegate
							// created from the same method on the same object matches the one that
							// was subscribed.
							if (sinkHelper.m_ObjectCountsDelegate != null && sinkHelper.m_ObjectCountsDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								// Unadvises with the cookie that Advise returned for this
								// particular helper, after it has left the list.
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									// Releasing the runtime callable wrapper and clearing both
									// fields returns the provider to its unsubscribed state, so a
									// later add_ runs Init again.
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								// Only the first match is removed; a delegate that was subscribed
								// twice needs two removals.
								break;
							}
							// Past the last index with no match, the loop ends and the state stays
							// as it was.
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same steps as add_ObjectCounts, but the new helper carries only the
		/// RTSCommunicationTimes delegate, so it forwards just that event.
		/// </summary>
		public void add_RTSCommunicationTimes(IDMonitorEvents_RTSCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDMonitorEvents_SinkHelper sinkHelper = new IDMonitorEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_RTSCommunicationTimesDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches only helpers whose RTSCommunicationTimes delegate is set and equal to value;
		/// removing the last helper releases the connection point as in remove_ObjectCounts.
		/// </summary>
		public void remove_RTSCommunicationTimes(IDMonitorEvents_RTSCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDMonitorEvents_SinkHelper sinkHelper = (IDMonitorEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_RTSCommunicationTimesDelegate != null && sinkHelper.m_RTSCommunicationTimesDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a fresh helper holding only the NCKCommunicationTimes delegate, running Init
		/// first if no connection point is held.
		/// </summary>
		public void add_NCKCommunicationTimes(IDMonitorEvents_NCKCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDMonitorEvents_SinkHelper sinkHelper = new IDMonitorEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_NCKCommunicationTimesDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for NCKCommunicationTimes handlers, with the same
		/// count-before-removal test for releasing the connection point.
		/// </summary>
		public void remove_NCKCommunicationTimes(IDMonitorEvents_NCKCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDMonitorEvents_SinkHelper sinkHelper = (IDMonitorEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_NCKCommunicationTimesDelegate != null && sinkHelper.m_NCKCommunicationTimesDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a fresh helper holding only the ProcessInformation delegate; the cookie is
		/// stored before the helper joins the list.
		/// </summary>
		public void add_ProcessInformation(IDMonitorEvents_ProcessInformationEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDMonitorEvents_SinkHelper sinkHelper = new IDMonitorEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_ProcessInformationDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for ProcessInformation handlers; a null list, from no subscription
		/// or an earlier release, makes this a no-op.
		/// </summary>
		public void remove_ProcessInformation(IDMonitorEvents_ProcessInformationEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDMonitorEvents_SinkHelper sinkHelper = (IDMonitorEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_ProcessInformationDelegate != null && sinkHelper.m_ProcessInformationDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a fresh helper holding only the ShortNCKCommunicationTimes delegate under the
		/// instance monitor.
		/// </summary>
		public void add_ShortNCKCommunicationTimes(IDMonitorEvents_ShortNCKCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDMonitorEvents_SinkHelper sinkHelper = new IDMonitorEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_ShortNCKCommunicationTimesDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for ShortNCKCommunicationTimes handlers; this delegate type is
		/// separate from the NCKCommunicationTimes one, so each is removed only through its own
		/// method.
		/// </summary>
		public void remove_ShortNCKCommunicationTimes(IDMonitorEvents_ShortNCKCommunicationTimesEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDMonitorEvents_SinkHelper sinkHelper = (IDMonitorEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_ShortNCKCommunicationTimesDelegate != null && sinkHelper.m_ShortNCKCommunicationTimesDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Only stores the source; no COM call happens until the first handler is added.
		/// </summary>
		public IDMonitorEvents_EventProvider(object inputObject)
		{
			// The cast throws InvalidCastException here when inputObject does not implement
			// IConnectionPointContainer.
			this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)inputObject;
		}

		/// <summary>
		/// Unadvises every helper still in the list, then releases the connection point and clears
		/// both fields. It returns at once when no connection point is held, so a second call, or a
		/// call before any subscription, does nothing.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				// Helpers are unadvised in list order and the list is dropped as a whole
				// afterwards; if an Unadvise throws, the loop stops and both fields keep their
				// values.
				foreach (IDMonitorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public teardown: Cleanup runs under the instance lock, then the object is marked as
		/// needing no finalization.
		/// </summary>
		public void Dispose()
		{
			this.Cleanup();
			System.GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Sink object the COM source calls for IDAxisCalibrationsEvents. ClassInterfaceType.None
	/// exposes only that interface to COM, and FHidden hides the type from type-library browsers.
	/// The provider creates one instance per subscription and sets a single delegate field, so each
	/// instance forwards one event and ignores the others.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDAxisCalibrationsEvents_SinkHelper : IDAxisCalibrationsEvents
	{
		/// <summary>
		/// The delegate fields are public so the provider can set them after Advise and compare
		/// them when removing; all start null.
		/// </summary>
		public IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler m_AxisCalibrationsReadDelegate;

		public IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler m_InterAxisCalibrationsReadDelegate;

		public IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler m_AxisCalibrationsWrittenDelegate;

		public IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler m_InterAxisCalibrationsWrittenDelegate;

		public IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler m_AxisCalibrationsClearDelegate;

		public IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler m_InterAxisCalibrationsClearDelegate;

		/// <summary>
		/// Cookie returned by Advise. It is zero until the provider stores it, and remove_ and
		/// Cleanup pass it to Unadvise for this helper.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Called by the COM source. The four object arguments arrive as marshaled variants and are
		/// handed to the handler unchanged, with cpuStatus and axisCount alongside.
		/// </summary>
		public void AxisCalibrationsRead(int cpuStatus, object values, object isMeasured, object intersectionPos, object tableInterpolation, int axisCount)
		{
			// The null check turns calls meant for other subscriptions, or calls arriving before
			// the delegate is set, into no-ops.
			if (this.m_AxisCalibrationsReadDelegate != null)
			{
				this.m_AxisCalibrationsReadDelegate(cpuStatus, values, isMeasured, intersectionPos, tableInterpolation, axisCount);
			}
		}

		/// <summary>
		/// Same signature and forwarding as AxisCalibrationsRead, for the inter-axis read event.
		/// </summary>
		public void InterAxisCalibrationsRead(int cpuStatus, object values, object isMeasured, object intersectionPos, object tableInterpolation, int axisCount)
		{
			if (this.m_InterAxisCalibrationsReadDelegate != null)
			{
				this.m_InterAxisCalibrationsReadDelegate(cpuStatus, values, isMeasured, intersectionPos, tableInterpolation, axisCount);
			}
		}

		/// <summary>
		/// Forwards cpuStatus and flags to the AxisCalibrationsWritten handler when this helper has
		/// one.
		/// </summary>
		public void AxisCalibrationsWritten(int cpuStatus, int flags)
		{
			if (this.m_AxisCalibrationsWrittenDelegate != null)
			{
				this.m_AxisCalibrationsWrittenDelegate(cpuStatus, flags);
			}
		}

		/// <summary>
		/// Forwards cpuStatus and status only when the inter-axis written delegate is set.
		/// </summary>
		public void InterAxisCalibrationsWritten(int cpuStatus, int status)
		{
			if (this.m_InterAxisCalibrationsWrittenDelegate != null)
			{
				this.m_InterAxisCalibrationsWrittenDelegate(cpuStatus, status);
			}
		}

		/// <summary>
		/// Forwards cpuStatus and status only when the clear delegate is set.
		/// </summary>
		public void AxisCalibrationsClear(int cpuStatus, int status)
		{
			if (this.m_AxisCalibrationsClearDelegate != null)
			{
				this.m_AxisCalibrationsClearDelegate(cpuStatus, status);
			}
		}

		/// <summary>
		/// Forwards cpuStatus and status only when the inter-axis clear delegate is set.
		/// </summary>
		public void InterAxisCalibrationsClear(int cpuStatus, int status)
		{
			if (this.m_InterAxisCalibrationsClearDelegate != null)
			{
				this.m_InterAxisCalibrationsClearDelegate(cpuStatus, status);
			}
		}

		/// <summary>
		/// Internal, so outside this assembly helpers cannot be created directly; the explicit
		/// assignments equal the fields' default values.
		/// </summary>
		internal IDAxisCalibrationsEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_AxisCalibrationsReadDelegate = null;
			this.m_InterAxisCalibrationsReadDelegate = null;
			this.m_AxisCalibrationsWrittenDelegate = null;
			this.m_InterAxisCalibrationsWrittenDelegate = null;
			this.m_AxisCalibrationsClearDelegate = null;
			this.m_InterAxisCalibrationsClearDelegate = null;
		}
	}

	internal sealed partial class IDAxisCalibrationsEvents_EventProvider : IDAxisCalibrationsEvents_Event, IDisposable
	{
		/// <summary>
		/// Same design as IDMonitorEvents_EventProvider, applied to the six axis-calibration
		/// events: the wrapped container, a connection point found on first subscription, and one
		/// helper per subscription.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Null before the first subscription and after the last removal or Cleanup, in step with
		/// m_ConnectionPoint.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Its null state makes the add_ methods call Init before advising.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point for the axis-calibration event interface, identified by
		/// the bytes below, and starts an empty helper list.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pcpOut = null;
			Guid riid = new Guid(new byte[]
			{
				181,
				181,
				80,
				34,
				176,
				39,
				155,
				64,
				146,
				66,
				211,
				187,
				58,
				58,
				109,
				194
			});
			// Throws if the source does not support the interface; the caller's finally still
			// releases the monitor.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pcpOut);
			this.m_ConnectionPoint = pcpOut;
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Each of the six explicit events forwards += and -= to its public add_/remove_ pair.
		/// </summary>
		event IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler IDAxisCalibrationsEvents_Event.AxisCalibrationsRead
		{
			add { this.add_AxisCalibrationsRead(value); }
			remove { this.remove_AxisCalibrationsRead(value); }
		}

		event IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler IDAxisCalibrationsEvents_Event.InterAxisCalibrationsRead
		{
			add { this.add_InterAxisCalibrationsRead(value); }
			remove { this.remove_InterAxisCalibrationsRead(value); }
		}

		event IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler IDAxisCalibrationsEvents_Event.AxisCalibrationsWritten
		{
			add { this.add_AxisCalibrationsWritten(value); }
			remove { this.remove_AxisCalibrationsWritten(value); }
		}

		event IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler IDAxisCalibrationsEvents_Event.InterAxisCalibrationsWritten
		{
			add { this.add_InterAxisCalibrationsWritten(value); }
			remove { this.remove_InterAxisCalibrationsWritten(value); }
		}

		event IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler IDAxisCalibrationsEvents_Event.AxisCalibrationsClear
		{
			add { this.add_AxisCalibrationsClear(value); }
			remove { this.remove_AxisCalibrationsClear(value); }
		}

		event IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler IDAxisCalibrationsEvents_Event.InterAxisCalibrationsClear
		{
			add { this.add_InterAxisCalibrationsClear(value); }
			remove { this.remove_InterAxisCalibrationsClear(value); }
		}

		/// <summary>
		/// Holds the instance monitor, runs Init when no connection point is held, then advises a
		/// new helper carrying only this delegate.
		/// </summary>
		public void add_AxisCalibrationsRead(IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				// The cookie written below is the only handle later used to Unadvise this helper.
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_AxisCalibrationsReadDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Scans in subscription order for the first helper whose AxisCalibrationsRead delegate
		/// equals value; a null list or no match leaves the state untouched.
		/// </summary>
		public void remove_AxisCalibrationsRead(IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_AxisCalibrationsReadDelegate != null && sinkHelper.m_AxisCalibrationsReadDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								// count was taken before RemoveAt, so this is true only when the
								// removed helper was the last one; then the connection point is
								// released and the next add_ runs Init again.
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							// Ends the scan after the last index without a match.
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same subscription steps, with the helper carrying only the InterAxisCalibrationsRead
		/// delegate.
		/// </summary>
		public void add_InterAxisCalibrationsRead(IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_InterAxisCalibrationsReadDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for InterAxisCalibrationsRead handlers, releasing the connection
		/// point when the list empties.
		/// </summary>
		public void remove_InterAxisCalibrationsRead(IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_InterAxisCalibrationsReadDelegate != null && sinkHelper.m_InterAxisCalibrationsReadDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a helper carrying only the AxisCalibrationsWritten delegate.
		/// </summary>
		public void add_AxisCalibrationsWritten(IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_AxisCalibrationsWrittenDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for AxisCalibrationsWritten handlers; helpers for other events are
		/// skipped by the null test.
		/// </summary>
		public void remove_AxisCalibrationsWritten(IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_AxisCalibrationsWrittenDelegate != null && sinkHelper.m_AxisCalibrationsWrittenDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a helper carrying only the InterAxisCalibrationsWritten delegate.
		/// </summary>
		public void add_InterAxisCalibrationsWritten(IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_InterAxisCalibrationsWrittenDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for InterAxisCalibrationsWritten handlers.
		/// </summary>
		public void remove_InterAxisCalibrationsWritten(IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_InterAxisCalibrationsWrittenDelegate != null && sinkHelper.m_InterAxisCalibrationsWrittenDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a helper carrying only the AxisCalibrationsClear delegate.
		/// </summary>
		public void add_AxisCalibrationsClear(IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_AxisCalibrationsClearDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for AxisCalibrationsClear handlers.
		/// </summary>
		public void remove_AxisCalibrationsClear(IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_AxisCalibrationsClearDelegate != null && sinkHelper.m_AxisCalibrationsClearDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Advises a helper carrying only the InterAxisCalibrationsClear delegate.
		/// </summary>
		public void add_InterAxisCalibrationsClear(IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IDAxisCalibrationsEvents_SinkHelper sinkHelper = new IDAxisCalibrationsEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
				sinkHelper.m_dwCookie = dwCookie;
				sinkHelper.m_InterAxisCalibrationsClearDelegate = value;
				this.m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// First-match removal for InterAxisCalibrationsClear handlers, with the same single-helper
		/// release as the other remove_ methods.
		/// </summary>
		public void remove_InterAxisCalibrationsClear(IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler value)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int count = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDAxisCalibrationsEvents_SinkHelper sinkHelper = (IDAxisCalibrationsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
							if (sinkHelper.m_InterAxisCalibrationsClearDelegate != null && sinkHelper.m_InterAxisCalibrationsClearDelegate.Equals(value))
							{
								this.m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								if (count <= 1)
								{
									if (Marshal.IsComObject(this.m_ConnectionPoint))
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								break;
							}
							if (++index >= count)
							{
								break;
							}
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Stores the source only; the cast throws InvalidCastException when inputObject does not
		/// implement IConnectionPointContainer.
		/// </summary>
		public IDAxisCalibrationsEvents_EventProvider(object inputObject)
		{
			this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)inputObject;
		}

		/// <summary>
		/// Unadvises all remaining helpers and releases the connection point; returns immediately
		/// when none is held, so repeated calls do nothing.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDAxisCalibrationsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Runs Cleanup, then marks the object as needing no finalization.
		/// </summary>
		public void Dispose()
		{
			this.Cleanup();
			System.GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Sink for IDFileTransferEvents with eleven event methods. As with the axis-calibration
	/// helper, COM sees only that interface, and each method invokes its delegate only when it is
	/// set.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDFileTransferEvents_SinkHelper : IDFileTransferEvents
	{
		/// <summary>
		/// All eleven delegate fields start null; a subscribing provider would set one per helper
		/// and compare it when removing.
		/// </summary>
		public IDFileTransferEvents_BytesTransferedEventHandler m_BytesTransferedDelegate;

		public IDFileTransferEvents_CompletedEventHandler m_CompletedDelegate;

		public IDFileTransferEvents_FailedEventHandler m_FailedDelegate;

		public IDFileTransferEvents_AllCompletedEventHandler m_AllCompletedDelegate;

		public IDFileTransferEvents_TransferStartedEventHandler m_TransferStartedDelegate;

		public IDFileTransferEvents_ProgDeletedEventHandler m_ProgDeletedDelegate;

		public IDFileTransferEvents_DownloadChannelClearedEventHandler m_DownloadChannelClearedDelegate;

		public IDFileTransferEvents_UploadChannelClearedEventHandler m_UploadChannelClearedDelegate;

		public IDFileTransferEvents_GenericIsoBlockErrorEventHandler m_GenericIsoBlockErrorDelegate;

		public IDFileTransferEvents_FileRenamedEventHandler m_FileRenamedDelegate;

		public IDFileTransferEvents_PasswordChangedEventHandler m_PasswordChangedDelegate;

		/// <summary>
		/// Cookie from Advise, needed to Unadvise this helper; zero until it is stored.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Passes both integers through unchanged to the handler.
		/// </summary>
		public void BytesTransfered(int first, int second)
		{
			if (this.m_BytesTransferedDelegate != null)
			{
				this.m_BytesTransferedDelegate(first, second);
			}
		}

		public void Completed(int first)
		{
			if (this.m_CompletedDelegate != null)
			{
				this.m_CompletedDelegate(first);
			}
		}

		/// <summary>
		/// The two short arguments are forwarded as 16-bit values without conversion.
		/// </summary>
		public void Failed(int first, short second, short third)
		{
			if (this.m_FailedDelegate != null)
			{
				this.m_FailedDelegate(first, second, third);
			}
		}

		/// <summary>
		/// The only parameterless event; it is forwarded only when its delegate is set.
		/// </summary>
		public void AllCompleted()
		{
			if (this.m_AllCompletedDelegate != null)
			{
				this.m_AllCompletedDelegate();
			}
		}

		public void TransferStarted(int first)
		{
			if (this.m_TransferStartedDelegate != null)
			{
				this.m_TransferStartedDelegate(first);
			}
		}

		public void ProgDeleted(int first)
		{
			if (this.m_ProgDeletedDelegate != null)
			{
				this.m_ProgDeletedDelegate(first);
			}
		}

		/// <summary>
		/// The short channel argument is forwarded unchanged.
		/// </summary>
		public void DownloadChannelCleared(short first)
		{
			if (this.m_DownloadChannelClearedDelegate != null)
			{
				this.m_DownloadChannelClearedDelegate(first);
			}
		}

		public void UploadChannelCleared(short first)
		{
			if (this.m_UploadChannelClearedDelegate != null)
			{
				this.m_UploadChannelClearedDelegate(first);
			}
		}

		/// <summary>
		/// third is a string marshaled from COM and may be null; it is forwarded as it arrives.
		/// </summary>
		public void GenericIsoBlockError(short first, short second, string third)
		{
			if (this.m_GenericIsoBlockErrorDelegate != null)
			{
				this.m_GenericIsoBlockErrorDelegate(first, second, third);
			}
		}

		/// <summary>
		/// Forwards an int and a short unchanged when the FileRenamed delegate is set.
		/// </summary>
		public void FileRenamed(int first, short second)
		{
			if (this.m_FileRenamedDelegate != null)
			{
				this.m_FileRenamedDelegate(first, second);
			}
		}

		public void PasswordChanged(int first)
		{
			if (this.m_PasswordChangedDelegate != null)
			{
				this.m_PasswordChangedDelegate(first);
			}
		}

		/// <summary>
		/// Internal constructor; the assignments equal the fields' default values, leaving every
		/// event a no-op until a delegate is set.
		/// </summary>
		internal IDFileTransferEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_BytesTransferedDelegate = null;
			this.m_CompletedDelegate = null;
			this.m_FailedDelegate = null;
			this.m_AllCompletedDelegate = null;
			this.m_TransferStartedDelegate = null;
			this.m_ProgDeletedDelegate = null;
			this.m_DownloadChannelClearedDelegate = null;
			this.m_UploadChannelClearedDelegate = null;
			this.m_GenericIsoBlockErrorDelegate = null;
			this.m_FileRenamedDelegate = null;
			this.m_PasswordChangedDelegate = null;
		}
	}
}
