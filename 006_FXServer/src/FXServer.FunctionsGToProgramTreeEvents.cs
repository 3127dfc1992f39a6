/*
 * Forwards events raised by a COM object to .NET delegates through COM connection points,
 * repeating one pattern for each event interface. Each provider wraps an object cast to
 * IConnectionPointContainer, and on the first added handler it looks up one connection point by a
 * fixed interface id and starts a list of sinks. Every added handler gets its own sink helper,
 * which is registered with Advise and keeps the returned cookie: the COM side calls the helper,
 * and the helper calls the delegate. Removing the last handler, or disposing, unadvises the sinks,
 * releases the connection point and resets the provider, so a later add connects again. Add,
 * remove and cleanup all lock on the provider instance.
 */
namespace FXServer {
	
	
	/// <summary>
	/// Sink object handed to the COM connection point. ClassInterfaceType.None exposes only the
	/// implemented event interface to COM, with no generated class interface, and FHidden marks the
	/// type as hidden in the type library.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDFunctionsGEvents_SinkHelper : IDFunctionsGEvents {
		
		/// <summary>
		/// Delegate this sink forwards to. The provider sets it right after Advise succeeds, and
		/// compares it with Equals when a handler is removed.
		/// </summary>
		public IDFunctionsGEvents_GFunctionsChangedEventHandler m_GFunctionsChangedDelegate;
		
		/// <summary>
		/// Cookie returned by Advise for this sink. The provider passes it back to Unadvise to cut
		/// exactly this one connection and no other.
		/// </summary>
		public int m_dwCookie;
		
		/// <summary>
		/// Called by the COM source through the event interface. It does nothing while no delegate
		/// is attached, for example in the short window between Advise and the delegate assignment.
		/// </summary>
		public void GFunctionsChanged(object vtArrayValue) {
			if ((m_GFunctionsChangedDelegate != null)) {
				m_GFunctionsChangedDelegate(vtArrayValue);
			}
		}
		
		/// <summary>
		/// Internal, so sinks are created only inside this assembly, such as by the provider. Both
		/// fields start empty until the provider fills them in.
		/// </summary>
		internal IDFunctionsGEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_GFunctionsChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDFunctionsGEvents_EventProvider : IDFunctionsGEvents_Event, System.IDisposable {
		
		/// <summary>
		/// Source object as passed to the constructor. It is kept for the provider's whole lifetime
		/// so Init can look up the connection point again after a full disconnect.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		/// <summary>
		/// Holds one sink helper per added handler, in the order they were added. It is null before
		/// the first add, and again after the last remove or after cleanup, which the remove method
		/// checks for.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		/// <summary>
		/// Acts as the connected flag: add calls Init while this is null, and Cleanup returns at
		/// once when it is null.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Looks up the connection point for this event interface and starts an empty sink list.
		/// The GUID built from the bytes below names the outgoing interface that the container must
		/// expose.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						136,
						194,
						57,
						119,
						241,
						43,
						150,
						77,
						175,
						62,
						15,
						153,
						11,
						111,
						227,
						29});
			// The result is stored in a local first. If the lookup throws, the field stays null
			// and the next add tries Init again.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			// A fresh list discards nothing here, because the list is only set to null at the same
			// moment the connection point is.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public void add_GFunctionsChanged(IDFunctionsGEvents_GFunctionsChangedEventHandler handler) {
			// Takes the same monitor as the lock in Cleanup, so adding, removing and cleanup never
			// interleave on one provider.
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				// A new helper is made for every handler, even one already added. Adding the same
				// delegate twice gives two connections, and the delegate is then called twice for
				// each event.
				IDFunctionsGEvents_SinkHelper helper = new IDFunctionsGEvents_SinkHelper();
				int dwCookie = 0;
				// The helper is registered before it holds the delegate. An event arriving in
				// between finds a null delegate and is dropped by the helper's null check.
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_GFunctionsChangedDelegate = handler;
				// The helper is only recorded after Advise has returned, so a failed Advise leaves
				// no helper in the list.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Removes at most one registration: the first helper whose delegate equals the handler. A
		/// handler that was never added, or a call made after the list was cleared, changes
		/// nothing.
		/// </summary>
		public void remove_GFunctionsChanged(IDFunctionsGEvents_GFunctionsChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					// helperCount is the size before any removal. Because the loop breaks right
					// after RemoveAt, the shifted indexes are never used.
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if ((0 < helperCount)) {
						do {
							IDFunctionsGEvents_SinkHelper helper = ((IDFunctionsGEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_GFunctionsChangedDelegate == null)) 
										&& helper.m_GFunctionsChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// A count above one means other helpers remain. With 3 helpers,
								// removing one leaves 2 and the connection stays open. With 1
								// helper the list becomes empty, so the connection point is
								// released and both fields become null, which makes the next add
								// run Init again.
								if ((helperCount > 1)) {
									break;
								}
								else {
									// ReleaseComObject applies only to runtime callable wrappers,
									// so it is skipped when the connection point is a plain
									// managed object.
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// The cast throws InvalidCastException here if the object does not implement
		/// IConnectionPointContainer. No connection is made until the first handler is added.
		/// </summary>
		public IDFunctionsGEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        /// <summary>
        /// Explicit interface event: code that holds the provider as its event interface uses +=
        /// and -=, which route to the add and remove methods above.
        /// </summary>
        event IDFunctionsGEvents_GFunctionsChangedEventHandler IDFunctionsGEvents_Event.GFunctionsChanged
        {
            add { this.add_GFunctionsChanged(value); }
            remove { this.remove_GFunctionsChanged(value); }
        }

        /// <summary>
        /// Unadvises every remaining helper by its cookie, then releases and clears the connection
        /// point and the list. It returns early when nothing is connected, so a second call does
        /// nothing.
        /// </summary>
        private void Cleanup()
        {
            // lock(this) takes the same monitor that Monitor.Enter(this) takes in add and remove.
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDFunctionsGEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // After this the provider is back in its initial state, so a handler added later
                // connects again through Init.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Calls Cleanup and then suppresses finalization, so the cleanup runs once now and the garbage
        /// collector does not run it a second time.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// The same sink pattern for value-change notifications. The COM source calls ValueChanged,
	/// which passes both arguments unchanged to the stored delegate.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDReadGroupSynchronisationEvents_SinkHelper : IDReadGroupSynchronisationEvents {
		
		/// <summary>
		/// Null until the provider assigns it after a successful Advise.
		/// </summary>
		public IDReadGroupSynchronisationEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		/// <summary>
		/// Connection cookie from Advise. It is needed later to unadvise only this sink.
		/// </summary>
		public int m_dwCookie;
		
		/// <summary>
		/// Both arguments arrive as object, so the handler must cast them itself. Nothing is
		/// forwarded while the delegate is null.
		/// </summary>
		public void ValueChanged(object value, object sender) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value, sender);
			}
		}
		
		internal IDReadGroupSynchronisationEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDReadGroupSynchronisationEvents_EventProvider : IDReadGroupSynchronisationEvents_Event, System.IDisposable {
		
		/// <summary>
		/// Kept so the connection point can be looked up again after every handler has been
		/// removed.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		/// <summary>
		/// One helper per added handler. It is null whenever no connection is open.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Runs on the first add, and on the first add after all handlers were removed or cleanup
		/// ran, since those are the only times the connection point is null.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						8,
						5,
						71,
						105,
						198,
						9,
						45,
						75,
						171,
						97,
						129,
						57,
						193,
						120,
						32,
						153});
			// Looks up the outgoing interface identified by the bytes above. A lookup that throws
			// leaves the field null.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public void add_ValueChanged(IDReadGroupSynchronisationEvents_ValueChangedEventHandler handler) {
			// Serializes this method with remove and Cleanup through the monitor on this instance.
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDReadGroupSynchronisationEvents_SinkHelper helper = new IDReadGroupSynchronisationEvents_SinkHelper();
				int dwCookie = 0;
				// Advise returns the cookie through its out parameter, and the helper keeps it for
				// remove and Cleanup.
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_ValueChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Matching uses delegate Equals, so a different delegate instance built for the same
		/// method and target also matches.
		/// </summary>
		public void remove_ValueChanged(IDReadGroupSynchronisationEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					// Guards the do-while, which would otherwise index into an empty list.
					if ((0 < helperCount)) {
						do {
							IDReadGroupSynchronisationEvents_SinkHelper helper = ((IDReadGroupSynchronisationEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_ValueChangedDelegate == null)) 
										&& helper.m_ValueChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// Only when this was the last helper is the connection point
								// itself released. Otherwise it stays open for the remaining
								// helpers.
								if ((helperCount > 1)) {
									break;
								}
								else {
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Stores the container only; the connection point is looked up later, on the first add.
		/// </summary>
		public IDReadGroupSynchronisationEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        /// <summary>
        /// Routes += and -= on the interface event to the add and remove methods.
        /// </summary>
        event IDReadGroupSynchronisationEvents_ValueChangedEventHandler IDReadGroupSynchronisationEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unlike remove, which drops one handler, this disconnects every handler at once.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadGroupSynchronisationEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// The provider can still be used after Dispose: a new add connects again through Init.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for drive-status value changes. One instance exists for each added handler.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDDriveStatusEvents_SinkHelper : IDDriveStatusEvents {
		
		public IDDriveStatusEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Forwards value and sender in that order, and only when a delegate is set.
		/// </summary>
		public void ValueChanged(object value, object sender) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value, sender);
			}
		}
		
		internal IDDriveStatusEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDDriveStatusEvents_EventProvider : IDDriveStatusEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		/// <summary>
		/// Null before the first add and after the connection is torn down.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Pairs the connection-point lookup with a new, empty sink list, so the two are always set
		/// up together.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						246,
						238,
						143,
						105,
						93,
						50,
						172,
						67,
						151,
						115,
						205,
						157,
						194,
						218,
						5,
						52});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		/// <summary>
		/// Serialized with remove and Cleanup through the monitor on this instance.
		/// </summary>
		public void add_ValueChanged(IDDriveStatusEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDDriveStatusEvents_SinkHelper helper = new IDDriveStatusEvents_SinkHelper();
				int dwCookie = 0;
				// If Advise throws, the finally block still releases the monitor and the helper is
				// never added to the list.
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_ValueChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Finds the first helper holding an equal delegate, unadvises it, and releases the
		/// connection point only if it was the last one.
		/// </summary>
		public void remove_ValueChanged(IDDriveStatusEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if ((0 < helperCount)) {
						do {
							IDDriveStatusEvents_SinkHelper helper = ((IDDriveStatusEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_ValueChangedDelegate == null)) 
										&& helper.m_ValueChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// Example: removing one of two handlers keeps the connection;
								// removing the only handler releases it.
								if ((helperCount > 1)) {
									break;
								}
								else {
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		public IDDriveStatusEvents_EventProvider(object container) {
			// The argument must implement IConnectionPointContainer or this cast throws.
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        event IDDriveStatusEvents_ValueChangedEventHandler IDDriveStatusEvents_Event.ValueChanged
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
                // Each helper still in the list holds an active cookie, so all of them are
                // unadvised before the connection point is released.
                foreach (IDDriveStatusEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for physical-axes value changes, following the same forward-if-set pattern.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDReadPhysicalAxesEvents_SinkHelper : IDReadPhysicalAxesEvents {
		
		public IDReadPhysicalAxesEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Called by the COM source; it returns without action while no handler is attached.
		/// </summary>
		public void ValueChanged(object value, object sender) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value, sender);
			}
		}
		
		internal IDReadPhysicalAxesEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDReadPhysicalAxesEvents_EventProvider : IDReadPhysicalAxesEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			// The sixteen bytes build the GUID of the outgoing interface looked up below.
			System.Guid eventsGuid = new System.Guid(new byte[] {
						157,
						56,
						82,
						169,
						124,
						23,
						24,
						72,
						164,
						124,
						193,
						192,
						49,
						89,
						126,
						79});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		/// <summary>
		/// Creates the connection on first use, then registers one new sink for this handler.
		/// </summary>
		public void add_ValueChanged(IDReadPhysicalAxesEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDReadPhysicalAxesEvents_SinkHelper helper = new IDReadPhysicalAxesEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_ValueChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Removes a single registration; remaining duplicates of the same handler stay connected.
		/// </summary>
		public void remove_ValueChanged(IDReadPhysicalAxesEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					// The do-while runs only when the list has at least one helper.
					if ((0 < helperCount)) {
						do {
							IDReadPhysicalAxesEvents_SinkHelper helper = ((IDReadPhysicalAxesEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_ValueChangedDelegate == null)) 
										&& helper.m_ValueChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if ((helperCount > 1)) {
									break;
								}
								else {
									// Releases the runtime callable wrapper only when the
									// connection point is a COM object.
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// No COM call happens here; the lookup is deferred to the first add.
		/// </summary>
		public IDReadPhysicalAxesEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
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
                // Iterates the helper list directly; the monitor held by lock keeps add and remove
                // from changing it meanwhile.
                foreach (IDReadPhysicalAxesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for active-line-number value changes, forwarding to one delegate.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDReadActiveLineNumberEvents_SinkHelper : IDReadActiveLineNumberEvents {
		
		public IDReadActiveLineNumberEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Passes value and sender through unchanged when a handler is attached.
		/// </summary>
		public void ValueChanged(object value, object sender) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value, sender);
			}
		}
		
		internal IDReadActiveLineNumberEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDReadActiveLineNumberEvents_EventProvider : IDReadActiveLineNumberEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Looks up the connection point and creates the helper list, leaving the connection point
		/// null if the lookup throws.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						28,
						144,
						187,
						253,
						159,
						234,
						9,
						72,
						143,
						229,
						169,
						21,
						181,
						111,
						60,
						40});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public void add_ValueChanged(IDReadActiveLineNumberEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDReadActiveLineNumberEvents_SinkHelper helper = new IDReadActiveLineNumberEvents_SinkHelper();
				int dwCookie = 0;
				// The cookie returned here is what later identifies this sink to Unadvise.
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_ValueChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		public void remove_ValueChanged(IDReadActiveLineNumberEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if ((0 < helperCount)) {
						do {
							IDReadActiveLineNumberEvents_SinkHelper helper = ((IDReadActiveLineNumberEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							// Compares the stored delegate, not the helper, against the handler
							// being removed.
							if (((!((helper.m_ValueChangedDelegate == null)) 
										&& helper.m_ValueChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if ((helperCount > 1)) {
									break;
								}
								else {
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									// Setting the list to null too makes later removes return at
									// once until a new add runs Init.
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Casts the container immediately, so a wrong type fails at construction rather than at
		/// the first add.
		/// </summary>
		public IDReadActiveLineNumberEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        event IDReadActiveLineNumberEvents_ValueChangedEventHandler IDReadActiveLineNumberEvents_Event.ValueChanged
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
                // Unadvises every handler still connected before the connection point is released.
                foreach (IDReadActiveLineNumberEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for history reads. Unlike the value-change sinks, it forwards four typed arguments.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDDriveHistoryEvents_SinkHelper : IDDriveHistoryEvents {
		
		public IDDriveHistoryEvents_HistoryReadEventHandler m_HistoryReadDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Forwards itemid, datatype, val and quality in that order when a delegate is set.
		/// </summary>
		public void HistoryRead(int itemid, short datatype, object val, short quality) {
			if ((m_HistoryReadDelegate != null)) {
				m_HistoryReadDelegate(itemid, datatype, val, quality);
			}
		}
		
		/// <summary>
		/// Both fields start empty; the provider sets the cookie and then the delegate.
		/// </summary>
		internal IDDriveHistoryEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_HistoryReadDelegate = null;
		}
	}
	
	internal sealed partial class IDDriveHistoryEvents_EventProvider : IDDriveHistoryEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Builds the interface GUID from bytes and looks up its connection point on the stored
		/// container.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						239,
						104,
						118,
						6,
						26,
						244,
						5,
						66,
						171,
						234,
						36,
						80,
						11,
						104,
						237,
						219});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		/// <summary>
		/// Adds one connection per call, with its own helper and cookie.
		/// </summary>
		public void add_HistoryRead(IDDriveHistoryEvents_HistoryReadEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDDriveHistoryEvents_SinkHelper helper = new IDDriveHistoryEvents_SinkHelper();
				int dwCookie = 0;
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_HistoryReadDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Matches handlers by Equals and removes only the first match.
		/// </summary>
		public void remove_HistoryRead(IDDriveHistoryEvents_HistoryReadEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if ((0 < helperCount)) {
						do {
							IDDriveHistoryEvents_SinkHelper helper = ((IDDriveHistoryEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_HistoryReadDelegate == null)) 
										&& helper.m_HistoryReadDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if ((helperCount > 1)) {
									break;
								}
								else {
									// Reached only when the removed helper was the last one.
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		public IDDriveHistoryEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        /// <summary>
        /// Lets subscribers use += and -= through the interface event, which forward to add and
        /// remove.
        /// </summary>
        event IDDriveHistoryEvents_HistoryReadEventHandler IDDriveHistoryEvents_Event.HistoryRead
        {
            add { this.add_HistoryRead(value); }
            remove { this.remove_HistoryRead(value); }
        }

        /// <summary>
        /// Returns at once when no connection is open; otherwise it unadvises all helpers and
        /// resets both fields.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDriveHistoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for end-position value changes, forwarding value and sender to one delegate.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDEndPositionEvents_SinkHelper : IDEndPositionEvents {
		
		public IDEndPositionEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Called from the COM side; a null delegate means the event is ignored.
		/// </summary>
		public void ValueChanged(object value, object sender) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value, sender);
			}
		}
		
		internal IDEndPositionEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
		}
	}
	
	internal sealed partial class IDEndPositionEvents_EventProvider : IDEndPositionEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Runs only while the connection point is null, so a connected provider never looks it up
		/// twice.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid eventsGuid = new System.Guid(new byte[] {
						103,
						106,
						208,
						218,
						233,
						83,
						172,
						70,
						155,
						45,
						83,
						94,
						115,
						189,
						121,
						191});
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		public void add_ValueChanged(IDEndPositionEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				// If this is the first sink, we need to actually create the connection
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				IDEndPositionEvents_SinkHelper helper = new IDEndPositionEvents_SinkHelper();
				int dwCookie = 0;
				// Registers the helper with the COM source and receives the cookie needed to undo
				// it.
				this.m_ConnectionPoint.Advise(helper, out dwCookie);
				helper.m_dwCookie = dwCookie;
				helper.m_ValueChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		public void remove_ValueChanged(IDEndPositionEvents_ValueChangedEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int helperCount = this.m_aEventSinkHelpers.Count;
					int index = 0;
					if ((0 < helperCount)) {
						do {
							IDEndPositionEvents_SinkHelper helper = ((IDEndPositionEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((!((helper.m_ValueChangedDelegate == null)) 
										&& helper.m_ValueChangedDelegate.Equals(handler)))) {
								m_aEventSinkHelpers.RemoveAt(index);
								this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// With other helpers left, the connection point stays open and the
								// loop simply stops.
								if ((helperCount > 1)) {
									break;
								}
								else {
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
							}
							index = (index + 1);
						}
						while ((index < helperCount));
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		
		/// <summary>
		/// Keeps the container so Init can find the connection point later.
		/// </summary>
		public IDEndPositionEvents_EventProvider(object container) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

        event IDEndPositionEvents_ValueChangedEventHandler IDEndPositionEvents_Event.ValueChanged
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
                foreach (IDEndPositionEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Disconnects every handler; a later add reconnects from scratch.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
	}
	
	/// <summary>
	/// Sink for program-tree events, the only sink in this file that carries two delegates, one per
	/// callback of its interface.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public sealed class IDReadProgramTreeEvents_SinkHelper : IDReadProgramTreeEvents {
		
		/// <summary>
		/// Forwarded to by ValueChanged; null means value-change callbacks are ignored.
		/// </summary>
		public IDReadProgramTreeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
		
		/// <summary>
		/// Forwarded to by MainProgramChanged, independently of the other delegate, so a sink can
		/// forward just one of the two callbacks.
		/// </summary>
		public IDReadProgramTreeEvents_MainProgramChangedEventHandler m_MainProgramChangedDelegate;
		
		public int m_dwCookie;
		
		/// <summary>
		/// Passes the string through when its delegate is set.
		/// </summary>
		public void ValueChanged(string value) {
			if ((m_ValueChangedDelegate != null)) {
				m_ValueChangedDelegate(value);
			}
		}
		
		/// <summary>
		/// Forwards sender and programName in that order when its delegate is set.
		/// </summary>
		public void MainProgramChanged(string sender, string programName) {
			if ((m_MainProgramChangedDelegate != null)) {
				m_MainProgramChangedDelegate(sender, programName);
			}
		}
		
		/// <summary>
		/// Cookie and both delegates start empty until they are assigned after Advise.
		/// </summary>
		internal IDReadProgramTreeEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ValueChangedDelegate = null;
			this.m_MainProgramChangedDelegate = null;
		}
	}
}
