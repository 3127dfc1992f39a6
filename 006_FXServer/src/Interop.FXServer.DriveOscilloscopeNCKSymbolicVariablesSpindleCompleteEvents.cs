/*
 * Bridges COM connection-point events from a COM source object to .NET delegates. Each event
 * provider keeps a lazily found IConnectionPoint and a list of sink helpers. Every add call
 * creates a new sink, calls Advise on the connection point and stores the returned cookie, with
 * the handler in one delegate slot. Every remove call finds the first sink whose slot equals the
 * handler, calls Unadvise and drops it, and releases the connection point once the list empties.
 * Subscription, removal and Cleanup all lock the provider instance itself, so they never run at
 * the same time on one provider. The sink helpers' methods are what the COM source calls, and each
 * forwards to its delegate slot only when that slot is set.
 */
namespace FXServer
{
	internal sealed partial class IDDriveOscilloscopeEvents_EventProvider : IDDriveOscilloscopeEvents_Event, System.IDisposable
	{
		/// <summary>
		/// Set once by the constructor. Init asks it for the connection point each time the
		/// provider goes from no subscriptions to one.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// One sink helper per successful add call, across all twelve events, in subscription
		/// order. It is null before the first add, after the last remove and after Cleanup.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// A null value means no live connection. Each add method uses null as its signal to call
		/// Init, and remove and Cleanup set it back to null after releasing it.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Called only from the add methods, inside the monitor they already hold. It is not
		/// guarded against a second call, so callers check m_ConnectionPoint first.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
			// These 16 bytes are passed to the Guid(byte[]) constructor, which requires exactly 16
			// bytes. The result identifies the outgoing interface requested from the container.
			System.Guid guid = new System.Guid(new byte[]
			{
				152,
				5,
				65,
				41,
				124,
				243,
				239,
				78,
				138,
				118,
				212,
				171,
				236,
				0,
				94,
				54
			});
			// If the container has no connection point for this identifier, the interop call
			// throws. The assignment below is then skipped, so m_ConnectionPoint stays null and
			// the next add call tries Init again.
			m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			// A fresh empty list is created on every Init. Helpers from an earlier, fully released
			// connection are never carried over.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Each call makes a separate COM subscription, even for a delegate already added. For
		/// example, adding handler H twice gives two helpers, two Advise calls and two cookies, so
		/// H is then called twice per event and needs two remove calls.
		/// </summary>
		public void add_SamplingStarted(IDDriveOscilloscopeEvents_SamplingStartedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// This is the lazy connection step. If Init throws, the finally block still
				// releases the monitor and nothing is added.
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				// The helper object itself is handed to the COM source as the event sink. The
				// source calls its methods directly when it raises events.
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				// Advise runs before the helper is added to the list. A failing Advise therefore
				// leaves the list unchanged, and no untracked entry remains.
				m_ConnectionPoint.Advise(helper, out cookie);
				// The cookie is the only handle Unadvise accepts, so it is stored on the helper
				// for the later remove or Cleanup.
				helper.m_dwCookie = cookie;
				// Only this one delegate slot is filled. The remove methods use that slot to tell
				// which event a helper belongs to.
				helper.m_SamplingStartedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes at most one subscription: the first helper in list order whose SamplingStarted
		/// slot equals the handler. A handler that was never added, or a call made while the list
		/// is null, does nothing.
		/// </summary>
		public void remove_SamplingStarted(IDDriveOscilloscopeEvents_SamplingStartedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The list is null when nothing was ever added, or when the last subscription was
				// already removed or cleaned up.
				if (m_aEventSinkHelpers != null)
				{
					// The count is taken before any removal. The check further down compares
					// against this pre-removal size.
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						// Linear scan by index. The loop leaves through a break either on the
						// first match or after the last index.
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							// Helpers for other events have a null slot here, so the null test
							// skips them. Delegate Equals matches on the same target and method,
							// not only the same instance.
							if (helper.m_SamplingStartedDelegate != null && helper.m_SamplingStartedDelegate.Equals(eventHandler))
							{
								// The entry is taken out of the list before Unadvise is called
								// with its stored cookie.
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// Because count is the size before removal, count <= 1 means the
								// list is now empty. For example, with one subscriber count is 1,
								// so the connection point is released. With three subscribers
								// count is 3, so only the one sink is unadvised and the connection
								// stays open.
								if (count <= 1)
								{
									// ReleaseComObject throws for objects that are not COM
									// objects, so it is called only after IsComObject confirms a
									// runtime callable wrapper.
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									// Nulling both fields returns the provider to its initial
									// state. The next add call then runs Init and finds a new
									// connection point.
									m_aEventSinkHelpers = null;
									break;
								}
								// Only the first match is removed, even if the same handler was
								// added more than once.
								break;
							}
							index++;
							// Every entry was checked without a match, so the scan ends and
							// nothing changes.
							if (index >= count)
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
		/// Subscribes in the same way as add_SamplingStarted, but fills the SamplingStopped slot. A
		/// helper made here is therefore found only by remove_SamplingStopped.
		/// </summary>
		public void add_SamplingStopped(IDDriveOscilloscopeEvents_SamplingStoppedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_SamplingStoppedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Unsubscribes one SamplingStopped handler with the same first-match scan. If this removes
		/// the provider's last helper of any event, the shared connection point is released.
		/// </summary>
		public void remove_SamplingStopped(IDDriveOscilloscopeEvents_SamplingStoppedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							// The list mixes helpers of all events. A handler equal to one added
							// for another event is not matched here, because only this slot is
							// compared.
							if (helper.m_SamplingStoppedDelegate != null && helper.m_SamplingStoppedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the ConfigSetupFinished slot on a new helper. It shares the same single connection
		/// point as every other event of this provider.
		/// </summary>
		public void add_ConfigSetupFinished(IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_ConfigSetupFinishedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first helper whose ConfigSetupFinished slot equals the handler. Releasing
		/// the connection point depends on the total helper count, not on how many
		/// ConfigSetupFinished handlers remain.
		/// </summary>
		public void remove_ConfigSetupFinished(IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_ConfigSetupFinishedDelegate != null && helper.m_ConfigSetupFinishedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the RecordingStarted slot. The lazy Init here means the first subscription to any
		/// event opens the connection.
		/// </summary>
		public void add_RecordingStarted(IDDriveOscilloscopeEvents_RecordingStartedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_RecordingStartedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first RecordingStarted match. After it, the list keeps its remaining helpers
		/// in their original order.
		/// </summary>
		public void remove_RecordingStarted(IDDriveOscilloscopeEvents_RecordingStartedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_RecordingStartedDelegate != null && helper.m_RecordingStartedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the RecordingStopped slot on a new, separately advised helper.
		/// </summary>
		public void add_RecordingStopped(IDDriveOscilloscopeEvents_RecordingStoppedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_RecordingStoppedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first RecordingStopped match. A call that finds nothing leaves both fields
		/// unchanged.
		/// </summary>
		public void remove_RecordingStopped(IDDriveOscilloscopeEvents_RecordingStoppedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_RecordingStoppedDelegate != null && helper.m_RecordingStoppedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the RecordingCompleted slot on a new, separately advised helper.
		/// </summary>
		public void add_RecordingCompleted(IDDriveOscilloscopeEvents_RecordingCompletedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_RecordingCompletedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first RecordingCompleted match, with the same last-helper release as the
		/// other remove methods.
		/// </summary>
		public void remove_RecordingCompleted(IDDriveOscilloscopeEvents_RecordingCompletedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_RecordingCompletedDelegate != null && helper.m_RecordingCompletedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the RecordingValueChanged slot on a new, separately advised helper.
		/// </summary>
		public void add_RecordingValueChanged(IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_RecordingValueChangedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first RecordingValueChanged match, with the same last-helper release as the
		/// other remove methods.
		/// </summary>
		public void remove_RecordingValueChanged(IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_RecordingValueChangedDelegate != null && helper.m_RecordingValueChangedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the MeasurePointListChanged slot on a new, separately advised helper.
		/// </summary>
		public void add_MeasurePointListChanged(IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_MeasurePointListChangedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first MeasurePointListChanged match, with the same last-helper release as
		/// the other remove methods.
		/// </summary>
		public void remove_MeasurePointListChanged(IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_MeasurePointListChangedDelegate != null && helper.m_MeasurePointListChangedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the RecordingFailed slot on a new, separately advised helper.
		/// </summary>
		public void add_RecordingFailed(IDDriveOscilloscopeEvents_RecordingFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_RecordingFailedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first RecordingFailed match, with the same last-helper release as the other
		/// remove methods.
		/// </summary>
		public void remove_RecordingFailed(IDDriveOscilloscopeEvents_RecordingFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_RecordingFailedDelegate != null && helper.m_RecordingFailedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the MeasurePointListFailed slot on a new, separately advised helper.
		/// </summary>
		public void add_MeasurePointListFailed(IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_MeasurePointListFailedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first MeasurePointListFailed match, with the same last-helper release as the
		/// other remove methods.
		/// </summary>
		public void remove_MeasurePointListFailed(IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_MeasurePointListFailedDelegate != null && helper.m_MeasurePointListFailedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the ConfigSetupChanged slot on a new, separately advised helper.
		/// </summary>
		public void add_ConfigSetupChanged(IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_ConfigSetupChangedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first ConfigSetupChanged match, with the same last-helper release as the
		/// other remove methods.
		/// </summary>
		public void remove_ConfigSetupChanged(IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_ConfigSetupChangedDelegate != null && helper.m_ConfigSetupChangedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Fills the ConfigSetupFailed slot on a new, separately advised helper.
		/// </summary>
		public void add_ConfigSetupFailed(IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveOscilloscopeEvents_SinkHelper helper = new IDDriveOscilloscopeEvents_SinkHelper();
				int cookie = default(int);
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_ConfigSetupFailedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first ConfigSetupFailed match, with the same last-helper release as the
		/// other remove methods.
		/// </summary>
		public void remove_ConfigSetupFailed(IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDDriveOscilloscopeEvents_SinkHelper helper = (IDDriveOscilloscopeEvents_SinkHelper)m_aEventSinkHelpers[index];
							if (helper.m_ConfigSetupFailedDelegate != null && helper.m_ConfigSetupFailedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Only stores the container. No COM connection is made until the first add call. The cast
		/// throws InvalidCastException if the object does not implement IConnectionPointContainer.
		/// </summary>
		public IDDriveOscilloscopeEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		/// <summary>
		/// Explicit interface events route += and -= on IDDriveOscilloscopeEvents_Event into the
		/// add_ and remove_ methods above, so each += becomes one Advise call.
		/// </summary>
		event IDDriveOscilloscopeEvents_SamplingStartedEventHandler IDDriveOscilloscopeEvents_Event.SamplingStarted
		{
			add { this.add_SamplingStarted(value); }
			remove { this.remove_SamplingStarted(value); }
		}

		event IDDriveOscilloscopeEvents_SamplingStoppedEventHandler IDDriveOscilloscopeEvents_Event.SamplingStopped
		{
			add { this.add_SamplingStopped(value); }
			remove { this.remove_SamplingStopped(value); }
		}

		event IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler IDDriveOscilloscopeEvents_Event.ConfigSetupFinished
		{
			add { this.add_ConfigSetupFinished(value); }
			remove { this.remove_ConfigSetupFinished(value); }
		}

		event IDDriveOscilloscopeEvents_RecordingStartedEventHandler IDDriveOscilloscopeEvents_Event.RecordingStarted
		{
			add { this.add_RecordingStarted(value); }
			remove { this.remove_RecordingStarted(value); }
		}

		event IDDriveOscilloscopeEvents_RecordingStoppedEventHandler IDDriveOscilloscopeEvents_Event.RecordingStopped
		{
			add { this.add_RecordingStopped(value); }
			remove { this.remove_RecordingStopped(value); }
		}

		event IDDriveOscilloscopeEvents_RecordingCompletedEventHandler IDDriveOscilloscopeEvents_Event.RecordingCompleted
		{
			add { this.add_RecordingCompleted(value); }
			remove { this.remove_RecordingCompleted(value); }
		}

		event IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler IDDriveOscilloscopeEvents_Event.RecordingValueChanged
		{
			add { this.add_RecordingValueChanged(value); }
			remove { this.remove_RecordingValueChanged(value); }
		}

		event IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler IDDriveOscilloscopeEvents_Event.MeasurePointListChanged
		{
			add { this.add_MeasurePointListChanged(value); }
			remove { this.remove_MeasurePointListChanged(value); }
		}

		event IDDriveOscilloscopeEvents_RecordingFailedEventHandler IDDriveOscilloscopeEvents_Event.RecordingFailed
		{
			add { this.add_RecordingFailed(value); }
			remove { this.remove_RecordingFailed(value); }
		}

		event IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler IDDriveOscilloscopeEvents_Event.MeasurePointListFailed
		{
			add { this.add_MeasurePointListFailed(value); }
			remove { this.remove_MeasurePointListFailed(value); }
		}

		event IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler IDDriveOscilloscopeEvents_Event.ConfigSetupChanged
		{
			add { this.add_ConfigSetupChanged(value); }
			remove { this.remove_ConfigSetupChanged(value); }
		}

		event IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler IDDriveOscilloscopeEvents_Event.ConfigSetupFailed
		{
			add { this.add_ConfigSetupFailed(value); }
			remove { this.remove_ConfigSetupFailed(value); }
		}

		/// <summary>
		/// Ends every subscription at once. It takes the same monitor that the add and remove
		/// methods enter, so it cannot interleave with them.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				// A null connection point means the provider was never connected or is already
				// released. This makes a second Dispose call a no-op.
				if (this.m_ConnectionPoint == null)
					return;
				// Each helper's stored cookie is unadvised in list order. The list itself is not
				// changed while it is enumerated.
				foreach (IDDriveOscilloscopeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
					System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
				// After this reset, a later add would run Init again and reconnect.
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Calls Cleanup and then suppresses finalization, so no finalizer runs later for this
		/// object.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			System.GC.SuppressFinalize(this);
		}
	}
}
namespace FXServer
{
	/// <summary>
	/// ClassInterfaceType.None exposes only the implemented event interface to COM, not a generated
	/// class interface. FHidden marks the type as hidden in the type library.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDReadNCKSymbolicVariablesEvents_SinkHelper : IDReadNCKSymbolicVariablesEvents
	{
		/// <summary>
		/// The one handler this sink forwards to. It stays null until the owning provider assigns
		/// it after Advise.
		/// </summary>
		public IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		/// <summary>
		/// Holds the Advise cookie that the provider later passes to Unadvise. It is 0 until
		/// assigned.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Called by the COM source through the event interface. The three arguments are passed to
		/// the delegate unchanged, and nothing happens while the slot is null.
		/// </summary>
		public void ValueChanged(object sender, object source, short zeitstempel)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(sender, source, zeitstempel);
			}
		}

		/// <summary>
		/// Internal, so only code in this assembly, such as the event provider, creates sinks.
		/// </summary>
		internal IDReadNCKSymbolicVariablesEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}
}
namespace FXServer
{
	internal sealed partial class IDReadNCKSymbolicVariablesEvents_EventProvider : IDReadNCKSymbolicVariablesEvents_Event, System.IDisposable
	{
		/// <summary>
		/// Supplied by the constructor and queried by Init.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// One helper per add_ValueChanged call. It is null while no subscription is active.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// A null value means no live connection and triggers Init on the next add.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Lazily looks up this provider's connection point. If the lookup throws, the fields stay
		/// unchanged and the next add tries again.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
			// The Guid(byte[]) constructor needs exactly 16 bytes. These select the outgoing
			// interface this provider subscribes to.
			System.Guid guid = new System.Guid(new byte[]
			{
				221,
				50,
				133,
				221,
				12,
				99,
				11,
				64,
				176,
				31,
				133,
				194,
				108,
				234,
				118,
				49
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Every call creates and advises its own sink, so subscribing the same delegate twice
		/// delivers each event to it twice.
		/// </summary>
		public void add_ValueChanged(IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadNCKSymbolicVariablesEvents_SinkHelper helper = new IDReadNCKSymbolicVariablesEvents_SinkHelper();
				int cookie = default(int);
				// Advise comes before the list add, so a throwing Advise leaves no tracked helper
				// behind.
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_ValueChangedDelegate = eventHandler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes only the first helper whose delegate equals the handler. It does nothing if the
		/// list is null or nothing matches.
		/// </summary>
		public void remove_ValueChanged(IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler eventHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					if (0 < count)
					{
						while (true)
						{
							IDReadNCKSymbolicVariablesEvents_SinkHelper helper = (IDReadNCKSymbolicVariablesEvents_SinkHelper)m_aEventSinkHelpers[index];
							// The null check skips a helper whose slot was never set. Equals
							// compares the delegate's target and method.
							if (helper.m_ValueChangedDelegate != null && helper.m_ValueChangedDelegate.Equals(eventHandler))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// count is the pre-removal size. With one helper it is 1, so the
								// list is now empty and the connection point is released and
								// cleared.
								if (count <= 1)
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
								break;
							}
							index++;
							if (index >= count)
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
		/// Stores the container only. No subscription exists until add_ValueChanged runs, and the
		/// cast fails for objects that do not implement IConnectionPointContainer.
		/// </summary>
		public IDReadNCKSymbolicVariablesEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		/// <summary>
		/// Makes += and -= on the interface event go through the locked add and remove methods.
		/// </summary>
		event IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler IDReadNCKSymbolicVariablesEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Unadvises every remaining helper by its cookie, then releases and clears the connection
		/// point, all under the provider's monitor. It returns at once if nothing is connected.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadNCKSymbolicVariablesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
					System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Runs Cleanup and then suppresses finalization. Calling it again is harmless because
		/// Cleanup returns when m_ConnectionPoint is null.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			System.GC.SuppressFinalize(this);
		}
	}
}
namespace FXServer
{
	/// <summary>
	/// Same COM exposure attributes as the other sink. This sink has two delegate slots, one for
	/// each method of its event interface.
	/// </summary>
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public sealed class IDReadSpindleCompleteEvents_SinkHelper : IDReadSpindleCompleteEvents
	{
		/// <summary>
		/// Forwarded to by ValueChanged. It is null unless a caller assigns it.
		/// </summary>
		public IDReadSpindleCompleteEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		/// <summary>
		/// Forwarded to by ValueChanged2. It is separate from the ValueChanged slot, so one sink
		/// can carry either handler or both.
		/// </summary>
		public IDReadSpindleCompleteEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;

		/// <summary>
		/// Holds the connection cookie assigned after Advise. It stays 0 until then.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Passes the sender and value through unchanged when the slot is set, and ignores the call
		/// otherwise.
		/// </summary>
		public void ValueChanged(object sender, object value)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(sender, value);
			}
		}

		/// <summary>
		/// Same pass-through as ValueChanged, but for the second event method and its own slot.
		/// </summary>
		public void ValueChanged2(object sender, object value)
		{
			if (m_ValueChanged2Delegate != null)
			{
				m_ValueChanged2Delegate(sender, value);
			}
		}

		/// <summary>
		/// Starts with no cookie and both slots empty. Events arriving before assignment are
		/// dropped by the null checks.
		/// </summary>
		internal IDReadSpindleCompleteEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
			m_ValueChanged2Delegate = null;
		}
	}
}
