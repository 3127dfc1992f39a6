// ReSharper disable once CheckNamespace
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

	/// <summary>
	/// Receives connection-point callbacks and forwards each one to the delegate stored in the
	/// matching field. A helper created by an event provider below has only one delegate set, so
	/// every other callback it receives returns without doing anything. ClassInterfaceType.None
	/// limits what COM sees to the implemented event interface, and FHidden keeps the class out of
	/// type-library browsers.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDNCKOscilloscopeEvents_SinkHelper : IDNCKOscilloscopeEvents
	{
		/// <summary>
		/// Left null except on a helper that was created for the ConfigSetupFinished event, so only
		/// that helper forwards this callback.
		/// </summary>
		public IDNCKOscilloscopeEvents_ConfigSetupFinishedEventHandler m_ConfigSetupFinishedDelegate;

		/// <summary>
		/// Holds the cookie that Advise returned for this helper. The provider passes it back to
		/// Unadvise so that exactly this sink is detached. It stays 0 until the provider stores the
		/// value.
		/// </summary>
		public int m_dwCookie;

		public IDNCKOscilloscopeEvents_SamplingStartedEventHandler m_SamplingStartedDelegate;

		public IDNCKOscilloscopeEvents_SamplingStoppedEventHandler m_SamplingStoppedDelegate;

		public IDNCKOscilloscopeEvents_RecordingValueChangedEventHandler m_RecordingValueChangedDelegate;

		public IDNCKOscilloscopeEvents_RecordingStartedEventHandler m_RecordingStartedDelegate;

		public IDNCKOscilloscopeEvents_RecordingStoppedEventHandler m_RecordingStoppedDelegate;

		public IDNCKOscilloscopeEvents_SamplingStartTimeEventHandler m_SamplingStartTimeDelegate;

		/// <summary>
		/// Each forwarding method checks its delegate for null first, so a callback for an event
		/// this helper was not registered for is a no-op rather than a NullReferenceException.
		/// </summary>
		public void ConfigSetupFinished(int requestId, short result)
		{
			if (this.m_ConfigSetupFinishedDelegate != null)
			{
				this.m_ConfigSetupFinishedDelegate(requestId, result);
			}
		}

		public void SamplingStarted(int requestId, short result)
		{
			if (this.m_SamplingStartedDelegate != null)
			{
				this.m_SamplingStartedDelegate(requestId, result);
			}
		}

		public void SamplingStopped(int requestId, short result)
		{
			if (this.m_SamplingStoppedDelegate != null)
			{
				this.m_SamplingStoppedDelegate(requestId, result);
			}
		}

		/// <summary>
		/// Both arguments are passed through as plain objects with no conversion or inspection, so
		/// the subscriber must know their runtime shape.
		/// </summary>
		public void RecordingValueChanged(object items, object values)
		{
			if (this.m_RecordingValueChangedDelegate != null)
			{
				this.m_RecordingValueChangedDelegate(items, values);
			}
		}

		public void RecordingStarted(int requestId)
		{
			if (this.m_RecordingStartedDelegate != null)
			{
				this.m_RecordingStartedDelegate(requestId);
			}
		}

		public void RecordingStopped(int requestId)
		{
			if (this.m_RecordingStoppedDelegate != null)
			{
				this.m_RecordingStoppedDelegate(requestId);
			}
		}

		/// <summary>
		/// Only the string is forwarded. A null startTime reaches the delegate unchanged.
		/// </summary>
		public void SamplingStartTime(string startTime)
		{
			if (this.m_SamplingStartTimeDelegate != null)
			{
				this.m_SamplingStartTimeDelegate(startTime);
			}
		}

		/// <summary>
		/// Internal, so only code in this assembly can create sinks. The explicit zero and null
		/// assignments match the field defaults, so a new helper forwards nothing until the
		/// provider sets one delegate.
		/// </summary>
		internal IDNCKOscilloscopeEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ConfigSetupFinishedDelegate = null;
			this.m_SamplingStartedDelegate = null;
			this.m_SamplingStoppedDelegate = null;
			this.m_RecordingValueChangedDelegate = null;
			this.m_RecordingStartedDelegate = null;
			this.m_RecordingStoppedDelegate = null;
			this.m_SamplingStartTimeDelegate = null;
		}
	}

	internal sealed partial class IDNCKOscilloscopeEvents_EventProvider : IDNCKOscilloscopeEvents_Event, IDisposable
	{
		/// <summary>
		/// Null until the first handler is added and again after the last one is removed or Cleanup
		/// runs. Each add and remove accessor tests this field, or the list below, to decide
		/// whether Init has to run.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// One SinkHelper for each add call, in the order they were added. It is created together
		/// with the connection point and set to null together with it, so the two are always both
		/// set or both null.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Set once by the constructor and never cleared, so Init can look up the connection point
		/// again after a full teardown.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Runs lazily under the monitor from any add accessor whose m_ConnectionPoint is null. It
		/// builds the event interface ID from the 16-byte array, asks the container for the
		/// matching connection point and starts an empty helper list.
		/// </summary>
		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				184,
				243,
				129,
				190,
				19,
				105,
				203,
				67,
				144,
				10,
				10,
				12,
				80,
				206,
				70,
				104
			});
			// If the container has no such connection point, the call fails here. In that case
			// m_ConnectionPoint stays null and no helper list is created.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		/// <summary>
		/// Adding a handler opens a separate COM advise connection for it, and removing it closes
		/// that connection. Adding the same delegate twice creates two sinks with two cookies, so
		/// the callback then fires twice.
		/// </summary>
		public event IDNCKOscilloscopeEvents_ConfigSetupFinishedEventHandler ConfigSetupFinished
		{
			add
			{
				// Every add, every remove and Cleanup take the same monitor on this instance, so
				// list edits and Advise/Unadvise calls never interleave.
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					// A new helper is used for every subscription, even when other handlers for
					// this event already exist, because each Advise call needs its own sink and
					// cookie.
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					// If Advise throws, the helper is never stored, the exception propagates to
					// the subscriber, and the finally block still releases the monitor.
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					// The delegate is stored after Advise returns. A callback that arrives in
					// between finds the field null and is ignored by the sink's null check.
					sinkHelper.m_ConfigSetupFinishedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			// Removes only the first helper whose delegate for this event equals value. A handler
			// that was never added, a null value, or a provider with no list leaves everything
			// unchanged.
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						// count is captured before any removal. Because the loop stops right after
						// removing a helper, the shift of later indices never matters.
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								// Delegate Equals compares target and method. A new delegate built
								// from the same method on the same object therefore matches the
								// one stored at add time.
								if (sinkHelper.m_ConfigSetupFinishedDelegate != null && sinkHelper.m_ConfigSetupFinishedDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(index);
									// The helper is removed from the list before Unadvise. If
									// Unadvise throws, the helper is already gone and the
									// connection point is not released.
									this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
									// count is the size before removal, so count <= 1 means the
									// list is now empty. For example, with three helpers and a
									// match at index 1, count is 3, so only that helper is removed
									// and the connection stays open. With a single helper, count
									// is 1, so the connection point is released and both fields
									// are reset. The next add then goes through Init again.
									if (count <= 1)
									{
										// ReleaseComObject applies only to runtime-callable
										// wrappers, so a managed IConnectionPoint is simply
										// dropped.
										if (Marshal.IsComObject(this.m_ConnectionPoint))
											Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same add/remove pattern as ConfigSetupFinished. The only difference is that the stored
		/// delegate lives in m_SamplingStartedDelegate.
		/// </summary>
		public event IDNCKOscilloscopeEvents_SamplingStartedEventHandler SamplingStarted
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_SamplingStartedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_SamplingStartedDelegate != null && sinkHelper.m_SamplingStartedDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern, using m_SamplingStoppedDelegate. All events share one connection point and
		/// one helper list, so removing the last handler of any event tears down the connection for
		/// all of them.
		/// </summary>
		public event IDNCKOscilloscopeEvents_SamplingStoppedEventHandler SamplingStopped
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_SamplingStoppedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_SamplingStoppedDelegate != null && sinkHelper.m_SamplingStoppedDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern, using m_RecordingValueChangedDelegate. Each handler gets its own advise
		/// connection, so every value-change callback is delivered once per added handler.
		/// </summary>
		public event IDNCKOscilloscopeEvents_RecordingValueChangedEventHandler RecordingValueChanged
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_RecordingValueChangedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_RecordingValueChangedDelegate != null && sinkHelper.m_RecordingValueChangedDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern, using m_RecordingStartedDelegate.
		/// </summary>
		public event IDNCKOscilloscopeEvents_RecordingStartedEventHandler RecordingStarted
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_RecordingStartedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_RecordingStartedDelegate != null && sinkHelper.m_RecordingStartedDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern, using m_RecordingStoppedDelegate.
		/// </summary>
		public event IDNCKOscilloscopeEvents_RecordingStoppedEventHandler RecordingStopped
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_RecordingStoppedDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_RecordingStoppedDelegate != null && sinkHelper.m_RecordingStoppedDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern, using m_SamplingStartTimeDelegate.
		/// </summary>
		public event IDNCKOscilloscopeEvents_SamplingStartTimeEventHandler SamplingStartTime
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDNCKOscilloscopeEvents_SinkHelper sinkHelper = new IDNCKOscilloscopeEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_SamplingStartTimeDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDNCKOscilloscopeEvents_SinkHelper sinkHelper = (IDNCKOscilloscopeEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_SamplingStartTimeDelegate != null && sinkHelper.m_SamplingStartTimeDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// The cast fails with an InvalidCastException if container does not expose
		/// IConnectionPointContainer. No connection point is looked up until the first add.
		/// </summary>
		public IDNCKOscilloscopeEvents_EventProvider(object container)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
		}

		/// <summary>
		/// Detaches every remaining sink and releases the connection point. The provider can be
		/// reused afterwards, because a later add finds m_ConnectionPoint null and calls Init
		/// again.
		/// </summary>
		private void Cleanup()
		{
			// Uses lock(this), which is the same monitor that the accessors take with
			// Monitor.Enter(this), so teardown cannot overlap an add or a remove.
			lock (this)
			{
				// Returns early when nothing was ever added or the last handler was already
				// removed. This makes repeated Cleanup or Dispose calls harmless.
				if (this.m_ConnectionPoint == null)
					return;
				// Each helper is unadvised with its own cookie. If one Unadvise throws, the rest
				// of the teardown is skipped and the fields keep their values.
				foreach (IDNCKOscilloscopeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				// Both fields are cleared together to keep the invariant that the connection point
				// and the helper list are set or unset as a pair.
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			// Cleanup unadvises every sink and releases the connection point.
			// SuppressFinalize then keeps the runtime from running the finalizer again later.
			this.Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Sink for the DAT-written events. It follows the same one-delegate-per-helper rule as the
	/// oscilloscope sink: only the field that the provider set forwards anything.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDWriteDATEvents_SinkHelper : IDWriteDATEvents
	{
		public IDWriteDATEvents_DATWrittenEventHandler m_DATWrittenDelegate;

		/// <summary>
		/// Cookie from Advise. The provider's remove and Cleanup pass it to Unadvise to detach this
		/// particular sink.
		/// </summary>
		public int m_dwCookie;

		public IDWriteDATEvents_ExtendedDATWrittenEventHandler m_ExtendedDATWrittenDelegate;

		/// <summary>
		/// requestId and result are forwarded unchanged. The sink does not interpret the result
		/// code.
		/// </summary>
		public void DATWritten(int requestId, int result)
		{
			if (this.m_DATWrittenDelegate != null)
			{
				this.m_DATWrittenDelegate(requestId, result);
			}
		}

		public void ExtendedDATWritten(int requestId, int result)
		{
			if (this.m_ExtendedDATWrittenDelegate != null)
			{
				this.m_ExtendedDATWrittenDelegate(requestId, result);
			}
		}

		/// <summary>
		/// All fields start empty. The provider assigns the cookie and exactly one delegate after
		/// Advise succeeds.
		/// </summary>
		internal IDWriteDATEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_DATWrittenDelegate = null;
			this.m_ExtendedDATWrittenDelegate = null;
		}
	}

	internal sealed partial class IDWriteDATEvents_EventProvider : IDWriteDATEvents_Event, IDisposable
	{
		/// <summary>
		/// Same lifecycle as the oscilloscope provider's field: null before the first add and after
		/// the last remove or Cleanup.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint;

		private ArrayList m_aEventSinkHelpers;

		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Same lazy lookup as the oscilloscope provider, but it uses this interface's own 16-byte
		/// ID, so it reaches a different connection point on the container.
		/// </summary>
		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				209,
				147,
				191,
				254,
				124,
				46,
				212,
				70,
				173,
				196,
				76,
				10,
				170,
				102,
				27,
				102
			});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}

		/// <summary>
		/// Each add creates and advises a separate sink, so duplicate subscriptions each receive
		/// the callback.
		/// </summary>
		public event IDWriteDATEvents_DATWrittenEventHandler DATWritten
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDWriteDATEvents_SinkHelper sinkHelper = new IDWriteDATEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_DATWrittenDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			// Removes the first matching DATWritten helper only. When it was the last entry, the
			// connection point is released and the next add goes through Init again.
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						// Captured before RemoveAt. A value of 1 here means the list has just
						// become empty.
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDWriteDATEvents_SinkHelper sinkHelper = (IDWriteDATEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_DATWrittenDelegate != null && sinkHelper.m_DATWrittenDelegate.Equals(value))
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
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same pattern as DATWritten, using m_ExtendedDATWrittenDelegate. Both events share the
		/// connection point, so the last removal of either event closes it.
		/// </summary>
		public event IDWriteDATEvents_ExtendedDATWrittenEventHandler ExtendedDATWritten
		{
			add
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					IDWriteDATEvents_SinkHelper sinkHelper = new IDWriteDATEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
					sinkHelper.m_dwCookie = cookie;
					sinkHelper.m_ExtendedDATWrittenDelegate = value;
					this.m_aEventSinkHelpers.Add(sinkHelper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int count = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (index < count)
						{
							while (true)
							{
								IDWriteDATEvents_SinkHelper sinkHelper = (IDWriteDATEvents_SinkHelper)this.m_aEventSinkHelpers[index];
								if (sinkHelper.m_ExtendedDATWrittenDelegate != null && sinkHelper.m_ExtendedDATWrittenDelegate.Equals(value))
								{
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
									// Example: with one DATWritten helper and one
									// ExtendedDATWritten helper, removing either handler sees
									// count 2 and keeps the connection open. Removing the
									// remaining one sees count 1 and releases it.
									if (count <= 1)
									{
										if (Marshal.IsComObject(this.m_ConnectionPoint))
											Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index++;
								if (index < count)
									continue;
								break;
							}
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Only stores the container. An invalid cast surfaces here, and the connection point
		/// lookup waits until the first add.
		/// </summary>
		public IDWriteDATEvents_EventProvider(object container)
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
		}

		/// <summary>
		/// Unadvises all remaining DAT sinks and releases the connection point under the shared
		/// monitor. When nothing is connected it returns at once, so calling it twice is harmless.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				// Enumerates the list without modifying it, which is safe because the lock keeps
				// the accessors from changing it concurrently.
				foreach (IDWriteDATEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			// Invokes Cleanup, then suppresses the runtime
			// finalizer so it does not run later.
			this.Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Sink for the status events. A subscriber receives a callback only through the one delegate
	/// field that the owning code set; the other methods return immediately.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDHomeStatusEvents_SinkHelper : IDHomeStatusEvents
	{
		/// <summary>
		/// Null unless this helper was created for the ValueChanged event.
		/// </summary>
		public IDHomeStatusEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		/// <summary>
		/// Cookie from Advise, kept so that this sink can be detached individually.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// Null unless this helper was created for the ReadOnceValue event.
		/// </summary>
		public IDHomeStatusEvents_ReadOnceValueEventHandler m_ReadOnceValueDelegate;

		public IDHomeStatusEvents_WrittenEventHandler m_WrittenDelegate;

		/// <summary>
		/// items and values are forwarded as untyped objects, exactly as received.
		/// </summary>
		public void ValueChanged(object items, object values)
		{
			if (this.m_ValueChangedDelegate != null)
			{
				this.m_ValueChangedDelegate(items, values);
			}
		}

		/// <summary>
		/// The single value object is passed through as received. Its type depends on what was
		/// read, and the sink does not check it.
		/// </summary>
		public void ReadOnceValue(int requestId, object value)
		{
			if (this.m_ReadOnceValueDelegate != null)
			{
				this.m_ReadOnceValueDelegate(requestId, value);
			}
		}

		/// <summary>
		/// The result code is forwarded without interpretation, like the other request-completion
		/// callbacks.
		/// </summary>
		public void Written(int requestId, int result)
		{
			if (this.m_WrittenDelegate != null)
			{
				this.m_WrittenDelegate(requestId, result);
			}
		}

		/// <summary>
		/// Starts with a zero cookie and no delegates, so the helper does nothing until it is
		/// advised and one handler is assigned.
		/// </summary>
		internal IDHomeStatusEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
			this.m_ReadOnceValueDelegate = null;
			this.m_WrittenDelegate = null;
		}
	}
}
