/*
 * Connects .NET delegates to COM connection-point events raised by an FXServer object. Each
 * EventProvider wraps a connection-point container. On the first subscription it looks up the
 * connection point for one source interface, then gives every added handler a fresh SinkHelper,
 * which it Advises and keeps in a list together with its cookie. A SinkHelper implements the
 * source interface and forwards each COM callback to the delegate stored in it. Removing a handler
 * Unadvises the first matching helper, and when the list becomes empty the connection point is
 * released, so the next add starts over; Dispose disconnects everything at once, and every
 * subscription change locks the provider.
 */
namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    internal sealed partial class IDReadSolicitedInputEvents_EventProvider : FXServer.IDReadSolicitedInputEvents_Event, IDisposable
    {
        /// <summary>
        /// Container passed to the constructor; it is kept for the provider's lifetime and is asked
        /// for the connection point again each time Init runs.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per live subscription, in the order added. It is null before the first
        /// add and again after the last remove or Cleanup, which is why remove and Cleanup test it
        /// before use.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point found by Init; null means not connected, and the add accessor tests
        /// this field, not the list, to decide whether Init must run.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
	
        /// <summary>
        /// Looks up the connection point for this provider's source interface and starts an empty
        /// helper list; it is called only from add accessors, under the lock, while
        /// m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // The 16 bytes form the interface ID handed to FindConnectionPoint; the Guid(byte[])
            // constructor requires exactly 16 bytes.
            Guid tempGuid = new Guid(new byte[]{0x80, 0x7c, 0xbd, 0xe3, 0xa0, 0x43, 0xee, 0x49, 0xa7, 0xde, 0x2d, 0x22, 0xf0, 0x80, 0xba, 0x98});
            // Under the ComTypes declaration a failing result, such as a container that does not
            // offer this interface, is raised as an exception, so neither field is assigned and
            // the calling add fails before any helper exists.
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;

            // The previous list is replaced only when the connection point was null, and remove
            // and Cleanup null both fields together, so the list dropped here holds no connected
            // helper.
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a handler by making sure a connection point exists, then giving the handler
        /// its own sink helper and COM connection. Adding the same delegate twice creates two
        /// helpers and two connections, so it is then invoked twice per event.
        /// </summary>
        public void add_ValueChanged(IDReadSolicitedInputEvents_ValueChangedEventHandler value)
        {
            // Every accessor and Cleanup lock this same provider instance, so the list and the
            // connection point only ever change under one lock.
            lock (this)
            {
                // Lazy connect: the constructor looks nothing up; the first add, or the first add
                // after the list emptied or Cleanup ran, does it here.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                // A new helper for every handler, even for the same event, so each cookie maps to
                // exactly one delegate.
                FXServer.IDReadSolicitedInputEvents_SinkHelper tempSinkHelper = new FXServer.IDReadSolicitedInputEvents_SinkHelper();
                int cookie = 0;
                // Advise registers the helper with the COM server and returns the cookie for this
                // connection. If it throws, the helper is never stored, but a connection point
                // just found by Init stays cached.
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                // The delegate is set after Advise; a callback reaching the helper in between
                // finds a null delegate and is skipped by the helper's null check.
                tempSinkHelper.m_ValueChangedDelegate = value;
                // Only helpers whose Advise returned normally enter the list, so every entry has a
                // cookie that Unadvise can use.
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Unsubscribes one handler: scans the list from the front for the first helper whose
        /// ValueChanged delegate equals value, disconnects it and stops. Delegates compare by
        /// target and method, so a new delegate built from the same object and method matches. With
        /// no match or no list, nothing changes and no error is raised.
        /// </summary>
        public void remove_ValueChanged(IDReadSolicitedInputEvents_ValueChangedEventHandler value)
        {
            lock (this)
            {

                // Null when nothing was ever added, or after the last remove or Cleanup.
                if (m_aEventSinkHelpers != null)
                {
                    // count is read before any removal and compared with 1 afterwards, so count <=
                    // 1 means the helper just removed was the only one left.
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        // The loop is entered only when count is above zero, so index 0 exists on
                        // the first pass.
                        do 
                        {
                            FXServer.IDReadSolicitedInputEvents_SinkHelper tempSink = (FXServer.IDReadSolicitedInputEvents_SinkHelper) m_aEventSinkHelpers[index];
                            // Helpers whose ValueChanged slot is null are passed over; passing a
                            // null value therefore never matches.
                            if (tempSink.m_ValueChangedDelegate != null && tempSink.m_ValueChangedDelegate.Equals(value))
                            {

                                // The entry leaves the list first; the cookie read from tempSink
                                // is still used for Unadvise below.
                                m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise with the stored cookie tells the server to stop calling
                                // this particular helper.
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // Example: with helpers for handlers A and B, removing B matches
                                // at index 1 with count 2, so the connection point stays; removing
                                // A next gives count 1, so it is released and both fields become
                                // null.
                                if (count <= 1)
                                {
                                    // ReleaseComObject accepts only runtime callable wrappers and
                                    // throws for other objects, hence the IsComObject test; a
                                    // managed connection point is simply dropped.
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    // Nulling both fields returns the provider to its constructed
                                    // state, so the next add runs Init again.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                    break;
                                }
                                // Both breaks end the scan after the first match, so a delegate
                                // added twice needs two removes.
                                break;
                            }
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }
		
		#region IDisposable Members

		/// <summary>
		/// Casts the argument to IConnectionPointContainer; for a COM object that is a
		/// QueryInterface, and an object without the interface throws InvalidCastException here
		/// rather than at the first subscription. No connection point is looked up yet.
		/// </summary>
		public IDReadSolicitedInputEvents_EventProvider(Object connectionPointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
		}

		/// <summary>
		/// Subscriptions made with += and -= through the interface are routed to add_ValueChanged
		/// and remove_ValueChanged, so they take the same lock and use the same helper list.
		/// </summary>
		event IDReadSolicitedInputEvents_ValueChangedEventHandler IDReadSolicitedInputEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Disconnects every remaining helper at once and releases the connection point, leaving
		/// the same state as removing the last handler.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				// A provider that never connected or is already cleaned up returns here, so a
				// second Dispose does nothing.
				if (this.m_ConnectionPoint == null)
					return;
				// Each helper holds its own cookie and is Unadvised separately; the delegates stay
				// in the helpers, but the server is told to stop calling them.
				foreach (IDReadSolicitedInputEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				// After this, an add runs Init again, so the provider can still take new
				// subscriptions.
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public entry point for Cleanup.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			
			// Take this object off the finalization queue to prevent finalization code for this object
			//  from executing a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
    }
}

namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    /// <summary>
    /// Receives the memory source interface's callbacks from the COM server and forwards each to
    /// the delegate stored for it. The provider below fills only one delegate slot per helper, so
    /// the other callback on that helper does nothing. ClassInterfaceType.None exposes only the
    /// implemented interface to COM, and FHidden marks the type hidden in type library browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDDriveMemoryEvents_SinkHelper : FXServer.IDDriveMemoryEvents
    {
        /// <summary>
        /// Set by add_MemoryRead; it stays null on helpers created for MemoryValueChanged.
        /// </summary>
        public FXServer.IDDriveMemoryEvents_MemoryReadEventHandler m_MemoryReadDelegate;

        /// <summary>
        /// Set by add_MemoryValueChanged; it stays null on helpers created for MemoryRead.
        /// </summary>
        public FXServer.IDDriveMemoryEvents_MemoryValueChangedEventHandler m_MemoryValueChangedDelegate;

        /// <summary>
        /// Cookie returned by Advise for this helper's connection, later passed to Unadvise; zero
        /// until the provider stores it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the COM server. The field is read once into a local, so the null test and the
        /// call use the same delegate even if the field changes between them.
        /// </summary>
        public void MemoryRead(short regAdress, object regValue)
        {
            FXServer.IDDriveMemoryEvents_MemoryReadEventHandler tempDelegate = m_MemoryReadDelegate;
            if (tempDelegate != null)
            {
                // The register address and value are passed through unchanged; any exception from
                // the handler propagates out of this method.
                tempDelegate(regAdress, regValue);

            }
        }

        /// <summary>
        /// Same forwarding as MemoryRead, with the old and new register values passed in that
        /// order.
        /// </summary>
        public void MemoryValueChanged(short regAdress, object oldregValue, object newregValue)
        {
            FXServer.IDDriveMemoryEvents_MemoryValueChangedEventHandler tempDelegate = m_MemoryValueChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(regAdress, oldregValue, newregValue);

            }
        }

        /// <summary>
        /// Internal, so only this assembly creates helpers; the fields start at their defaults
        /// until add sets the cookie and one delegate.
        /// </summary>
        internal IDDriveMemoryEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_MemoryReadDelegate = null;
            m_MemoryValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDDriveMemoryEvents_EventProvider : FXServer.IDDriveMemoryEvents_Event, IDisposable
    {
        /// <summary>
        /// Container whose connection point is looked up lazily, as in the other providers.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list holds the helpers for both memory events; each helper has only its own event's
        /// delegate slot filled.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Shared by both events: it is released only when the last helper of either kind is
        /// removed.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
	
        /// <summary>
        /// Same lazy lookup as the other providers, with this source interface's ID.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            Guid tempGuid = new Guid(new byte[]{0x83, 0x3a, 0x63, 0x88, 0x6f, 0x30, 0x3b, 0x42, 0x9a, 0xcc, 0x27, 0x47, 0xb2, 0x27, 0x75, 0x30});
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;

            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Creates and Advises a helper whose only delegate is the MemoryRead handler; Init runs
        /// first when no connection point is held.
        /// </summary>
        public void add_MemoryRead(IDDriveMemoryEvents_MemoryReadEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDDriveMemoryEvents_SinkHelper tempSinkHelper = new FXServer.IDDriveMemoryEvents_SinkHelper();
                int cookie = 0;
                // The cookie returned here is what remove_MemoryRead and Cleanup later pass to
                // Unadvise.
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_MemoryReadDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Looks only at the MemoryRead slot, so a helper added for MemoryValueChanged is skipped
        /// by the null test even if it holds the same delegate object.
        /// </summary>
        public void remove_MemoryRead(IDDriveMemoryEvents_MemoryReadEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    // This count covers helpers of both events: with one MemoryRead and one
                    // MemoryValueChanged helper it is 2, so removing the MemoryRead handler keeps
                    // the connection point for the other.
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDDriveMemoryEvents_SinkHelper tempSink = (FXServer.IDDriveMemoryEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_MemoryReadDelegate != null && tempSink.m_MemoryReadDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // Reached only when the list held a single helper, which has just
                                // been removed, so no subscriber of either event remains.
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }

        /// <summary>
        /// Same as add_MemoryRead but fills the MemoryValueChanged slot of a new helper.
        /// </summary>
        public void add_MemoryValueChanged(IDDriveMemoryEvents_MemoryValueChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDDriveMemoryEvents_SinkHelper tempSinkHelper = new FXServer.IDDriveMemoryEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_MemoryValueChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Matches only on the MemoryValueChanged slot and removes the first such helper; the
        /// connection point is released only if that empties the shared list.
        /// </summary>
        public void remove_MemoryValueChanged(IDDriveMemoryEvents_MemoryValueChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDDriveMemoryEvents_SinkHelper tempSink = (FXServer.IDDriveMemoryEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_MemoryValueChangedDelegate != null && tempSink.m_MemoryValueChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // count was taken before removal across both events, so this is
                                // true only when nothing else is subscribed.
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }
		
		#region IDisposable Members

		/// <summary>
		/// Only stores the container; the connection point is found on the first add of either
		/// event.
		/// </summary>
		public IDDriveMemoryEvents_EventProvider(Object connectionPointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
		}

		/// <summary>
		/// Interface subscriptions to MemoryRead are routed to the locked accessors.
		/// </summary>
		event IDDriveMemoryEvents_MemoryReadEventHandler IDDriveMemoryEvents_Event.MemoryRead
		{
			add { this.add_MemoryRead(value); }
			remove { this.remove_MemoryRead(value); }
		}

		/// <summary>
		/// Interface subscriptions to MemoryValueChanged are routed to the locked accessors.
		/// </summary>
		event IDDriveMemoryEvents_MemoryValueChangedEventHandler IDDriveMemoryEvents_Event.MemoryValueChanged
		{
			add { this.add_MemoryValueChanged(value); }
			remove { this.remove_MemoryValueChanged(value); }
		}

		/// <summary>
		/// Unadvises helpers of both events in one pass, then releases the shared connection point.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDDriveMemoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public entry point for Cleanup of both memory events.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			
			// Take this object off the finalization queue to prevent finalization code for this object
			//  from executing a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
    }
}

namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    /// <summary>
    /// Forwards the four axis callbacks to delegates; each callback carries an old and a new value
    /// as objects, passed on unchanged. The provider fills one slot per helper, so on any given
    /// helper three of the four methods do nothing.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadDuplicateAxisEvents_SinkHelper : FXServer.IDReadDuplicateAxisEvents
    {
        /// <summary>
        /// Filled only on helpers created by add_ValidChanged.
        /// </summary>
        public FXServer.IDReadDuplicateAxisEvents_ValidChangedEventHandler m_ValidChangedDelegate;

        /// <summary>
        /// Filled only on helpers created by add_PositionChanged.
        /// </summary>
        public FXServer.IDReadDuplicateAxisEvents_PositionChangedEventHandler m_PositionChangedDelegate;

        /// <summary>
        /// Filled only on helpers created by add_DeltaChanged.
        /// </summary>
        public FXServer.IDReadDuplicateAxisEvents_DeltaChangedEventHandler m_DeltaChangedDelegate;

        /// <summary>
        /// Filled only on helpers created by add_OffsetChanged.
        /// </summary>
        public FXServer.IDReadDuplicateAxisEvents_OffsetChangedEventHandler m_OffsetChangedDelegate;

        /// <summary>
        /// Connection cookie from Advise, used by the provider to Unadvise this helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The local copy keeps the null test and the call on the same delegate.
        /// </summary>
        public void ValidChanged(object varOld, object varNew)
        {
            FXServer.IDReadDuplicateAxisEvents_ValidChangedEventHandler tempDelegate = m_ValidChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(varOld, varNew);

            }
        }

        /// <summary>
        /// Same pattern as ValidChanged for the position values.
        /// </summary>
        public void PositionChanged(object varOld, object varNew)
        {
            FXServer.IDReadDuplicateAxisEvents_PositionChangedEventHandler tempDelegate = m_PositionChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(varOld, varNew);

            }
        }

        /// <summary>
        /// Same pattern for the delta values.
        /// </summary>
        public void DeltaChanged(object varOld, object varNew)
        {
            FXServer.IDReadDuplicateAxisEvents_DeltaChangedEventHandler tempDelegate = m_DeltaChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(varOld, varNew);

            }
        }

        /// <summary>
        /// Same pattern for the offset values.
        /// </summary>
        public void OffsetChanged(object varOld, object varNew)
        {
            FXServer.IDReadDuplicateAxisEvents_OffsetChangedEventHandler tempDelegate = m_OffsetChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(varOld, varNew);

            }
        }

        /// <summary>
        /// All slots start null; the provider sets exactly one of them after Advise.
        /// </summary>
        internal IDReadDuplicateAxisEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValidChangedDelegate = null;
            m_PositionChangedDelegate = null;
            m_DeltaChangedDelegate = null;
            m_OffsetChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadDuplicateAxisEvents_EventProvider : FXServer.IDReadDuplicateAxisEvents_Event, IDisposable
    {
        /// <summary>
        /// Container asked for the axis event connection point on first use.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds helpers for all four axis events in one list, in the order they were added.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Kept until the list of all four events' helpers is empty or Cleanup runs.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
	
        /// <summary>
        /// Lazy lookup for the axis source interface.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            Guid tempGuid = new Guid(new byte[]{0x9b, 0xdf, 0x2a, 0xd6, 0x43, 0xc7, 0x4e, 0x42, 0x85, 0x68, 0x4d, 0x5a, 0xcd, 0x4c, 0x9, 0xf7});
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;

            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each add creates a helper and a separate COM connection, so four handlers on four events
        /// mean four connections.
        /// </summary>
        public void add_ValidChanged(IDReadDuplicateAxisEvents_ValidChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSinkHelper = new FXServer.IDReadDuplicateAxisEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_ValidChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Matches only the ValidChanged slot; handlers of the other three events are never removed
        /// here.
        /// </summary>
        public void remove_ValidChanged(IDReadDuplicateAxisEvents_ValidChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSink = (FXServer.IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_ValidChangedDelegate != null && tempSink.m_ValidChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // Example: with one handler on each of the four events, count is
                                // 4, so removing the ValidChanged handler leaves the connection
                                // point for the other three.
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }

        /// <summary>
        /// Subscribes a PositionChanged handler through a new helper.
        /// </summary>
        public void add_PositionChanged(IDReadDuplicateAxisEvents_PositionChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSinkHelper = new FXServer.IDReadDuplicateAxisEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_PositionChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper whose PositionChanged delegate equals value.
        /// </summary>
        public void remove_PositionChanged(IDReadDuplicateAxisEvents_PositionChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSink = (FXServer.IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_PositionChangedDelegate != null && tempSink.m_PositionChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }

        /// <summary>
        /// Subscribes a DeltaChanged handler through a new helper.
        /// </summary>
        public void add_DeltaChanged(IDReadDuplicateAxisEvents_DeltaChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSinkHelper = new FXServer.IDReadDuplicateAxisEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_DeltaChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper whose DeltaChanged delegate equals value.
        /// </summary>
        public void remove_DeltaChanged(IDReadDuplicateAxisEvents_DeltaChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSink = (FXServer.IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_DeltaChangedDelegate != null && tempSink.m_DeltaChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }

        /// <summary>
        /// Subscribes an OffsetChanged handler through a new helper.
        /// </summary>
        public void add_OffsetChanged(IDReadDuplicateAxisEvents_OffsetChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSinkHelper = new FXServer.IDReadDuplicateAxisEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_OffsetChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper whose OffsetChanged delegate equals value; as in the others,
        /// the connection point goes only when the shared list empties.
        /// </summary>
        public void remove_OffsetChanged(IDReadDuplicateAxisEvents_OffsetChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDReadDuplicateAxisEvents_SinkHelper tempSink = (FXServer.IDReadDuplicateAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_OffsetChangedDelegate != null && tempSink.m_OffsetChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }
		
		#region IDisposable Members

		/// <summary>
		/// Stores the container only; the cast fails immediately if the object lacks
		/// IConnectionPointContainer.
		/// </summary>
		public IDReadDuplicateAxisEvents_EventProvider(Object connectionPointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
		}

		/// <summary>
		/// Each of these four explicit events forwards to its locked add and remove accessors.
		/// </summary>
		event IDReadDuplicateAxisEvents_ValidChangedEventHandler IDReadDuplicateAxisEvents_Event.ValidChanged
		{
			add { this.add_ValidChanged(value); }
			remove { this.remove_ValidChanged(value); }
		}

		event IDReadDuplicateAxisEvents_PositionChangedEventHandler IDReadDuplicateAxisEvents_Event.PositionChanged
		{
			add { this.add_PositionChanged(value); }
			remove { this.remove_PositionChanged(value); }
		}

		event IDReadDuplicateAxisEvents_DeltaChangedEventHandler IDReadDuplicateAxisEvents_Event.DeltaChanged
		{
			add { this.add_DeltaChanged(value); }
			remove { this.remove_DeltaChanged(value); }
		}

		event IDReadDuplicateAxisEvents_OffsetChangedEventHandler IDReadDuplicateAxisEvents_Event.OffsetChanged
		{
			add { this.add_OffsetChanged(value); }
			remove { this.remove_OffsetChanged(value); }
		}

		/// <summary>
		/// Unadvises the helpers of all four events, then releases the connection point.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadDuplicateAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public entry point for Cleanup of the axis events.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			
			// Take this object off the finalization queue to prevent finalization code for this object
			//  from executing a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
    }
}

namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    /// <summary>
    /// Forwards two program status callbacks: one with old and new values, one with an integer
    /// index and a new value.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDProgStatusEvents_SinkHelper : FXServer.IDProgStatusEvents
    {
        /// <summary>
        /// Filled only on helpers created by add_ValuesChanged.
        /// </summary>
        public FXServer.IDProgStatusEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;

        /// <summary>
        /// Filled only on helpers created by add_ReadOnceValuesChanged.
        /// </summary>
        public FXServer.IDProgStatusEvents_ReadOnceValuesChangedEventHandler m_ReadOnceValuesChangedDelegate;

        /// <summary>
        /// Cookie from Advise, passed to Unadvise on removal or Cleanup.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Reads the delegate once and skips the call when no ValuesChanged handler is stored on
        /// this helper.
        /// </summary>
        public void ValuesChanged(object varOld, object varNew)
        {
            FXServer.IDProgStatusEvents_ValuesChangedEventHandler tempDelegate = m_ValuesChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(varOld, varNew);

            }
        }

        /// <summary>
        /// The index and new value are passed through as received; no range check is done here.
        /// </summary>
        public void ReadOnceValuesChanged(int valueIndex, object newVal)
        {
            FXServer.IDProgStatusEvents_ReadOnceValuesChangedEventHandler tempDelegate = m_ReadOnceValuesChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(valueIndex, newVal);

            }
        }

        /// <summary>
        /// Both delegate slots start null, and the cookie stays zero until Advise returns.
        /// </summary>
        internal IDProgStatusEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValuesChangedDelegate = null;
            m_ReadOnceValuesChangedDelegate = null;
        }
    }

    internal sealed partial class IDProgStatusEvents_EventProvider : FXServer.IDProgStatusEvents_Event, IDisposable
    {
        /// <summary>
        /// Container used to look up the program status connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Helpers for both status events share this list, which controls when the connection point
        /// is released.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
	
        /// <summary>
        /// Lazy lookup for the program status source interface.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            Guid tempGuid = new Guid(new byte[]{0x92, 0x61, 0xf4, 0xee, 0x97, 0x25, 0xf3, 0x4e, 0xab, 0x2c, 0xff, 0xa9, 0x9, 0xd9, 0x8, 0x51});
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;

            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a ValuesChanged handler with its own helper and cookie.
        /// </summary>
        public void add_ValuesChanged(IDProgStatusEvents_ValuesChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDProgStatusEvents_SinkHelper tempSinkHelper = new FXServer.IDProgStatusEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_ValuesChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper matching on the ValuesChanged slot only.
        /// </summary>
        public void remove_ValuesChanged(IDProgStatusEvents_ValuesChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDProgStatusEvents_SinkHelper tempSink = (FXServer.IDProgStatusEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_ValuesChangedDelegate != null && tempSink.m_ValuesChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // count includes ReadOnceValuesChanged helpers, so a remaining
                                // handler of that event keeps the connection alive.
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }

        /// <summary>
        /// Subscribes a ReadOnceValuesChanged handler with its own helper and cookie.
        /// </summary>
        public void add_ReadOnceValuesChanged(IDProgStatusEvents_ReadOnceValuesChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDProgStatusEvents_SinkHelper tempSinkHelper = new FXServer.IDProgStatusEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_ReadOnceValuesChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper matching on the ReadOnceValuesChanged slot only.
        /// </summary>
        public void remove_ReadOnceValuesChanged(IDProgStatusEvents_ReadOnceValuesChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDProgStatusEvents_SinkHelper tempSink = (FXServer.IDProgStatusEvents_SinkHelper) m_aEventSinkHelpers[index];
                            // Helpers added for ValuesChanged have a null slot here and are
                            // skipped.
                            if (tempSink.m_ReadOnceValuesChangedDelegate != null && tempSink.m_ReadOnceValuesChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }
		
		#region IDisposable Members

		/// <summary>
		/// Stores the container; the connection point is looked up on the first add.
		/// </summary>
		public IDProgStatusEvents_EventProvider(Object connectionPointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
		}

		/// <summary>
		/// Routes interface subscriptions for ValuesChanged to the locked accessors.
		/// </summary>
		event IDProgStatusEvents_ValuesChangedEventHandler IDProgStatusEvents_Event.ValuesChanged
		{
			add { this.add_ValuesChanged(value); }
			remove { this.remove_ValuesChanged(value); }
		}

		/// <summary>
		/// Routes interface subscriptions for ReadOnceValuesChanged to the locked accessors.
		/// </summary>
		event IDProgStatusEvents_ReadOnceValuesChangedEventHandler IDProgStatusEvents_Event.ReadOnceValuesChanged
		{
			add { this.add_ReadOnceValuesChanged(value); }
			remove { this.remove_ReadOnceValuesChanged(value); }
		}

		/// <summary>
		/// Unadvises all status helpers and releases the connection point.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDProgStatusEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public entry point for Cleanup of the status events.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			
			// Take this object off the finalization queue to prevent finalization code for this object
			//  from executing a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
    }
}

namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    /// <summary>
    /// Forwards the single exectime callback, which carries only an integer index, to its delegate.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadTestExectimeEvents_SinkHelper : FXServer.IDReadTestExectimeEvents
    {
        /// <summary>
        /// Set by add_ValueChanged after Advise; null until then.
        /// </summary>
        public FXServer.IDReadTestExectimeEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        /// <summary>
        /// Cookie from Advise, used to Unadvise this helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The index is passed through unchanged; without a stored delegate the call does nothing.
        /// </summary>
        public void ValueChanged(int valueIndex)
        {
            FXServer.IDReadTestExectimeEvents_ValueChangedEventHandler tempDelegate = m_ValueChangedDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(valueIndex);

            }
        }

        /// <summary>
        /// Starts with no delegate and a zero cookie.
        /// </summary>
        internal IDReadTestExectimeEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadTestExectimeEvents_EventProvider : FXServer.IDReadTestExectimeEvents_Event, IDisposable
    {
        /// <summary>
        /// Container for the exectime event connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Each entry serves one ValueChanged handler; with a single event, every helper has its
        /// slot filled.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
	
        /// <summary>
        /// Lazy lookup for the exectime source interface.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            Guid tempGuid = new Guid(new byte[]{0x2f, 0x4e, 0x37, 0x78, 0x8c, 0xac, 0xed, 0x49, 0xb1, 0x19, 0xda, 0x5e, 0x39, 0xf8, 0xcd, 0xba});
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;

            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a handler through a new helper; the same delegate added twice gets two
        /// connections.
        /// </summary>
        public void add_ValueChanged(IDReadTestExectimeEvents_ValueChangedEventHandler value)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                FXServer.IDReadTestExectimeEvents_SinkHelper tempSinkHelper = new FXServer.IDReadTestExectimeEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tempSinkHelper, out cookie);
                tempSinkHelper.m_dwCookie = cookie;
                tempSinkHelper.m_ValueChangedDelegate = value;
                m_aEventSinkHelpers.Add(tempSinkHelper);

            }

        }

        /// <summary>
        /// Removes the first helper whose delegate equals value.
        /// </summary>
        public void remove_ValueChanged(IDReadTestExectimeEvents_ValueChangedEventHandler value)
        {
            lock (this)
            {

                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;

                    if (0 < count)
                    {
                        do 
                        {
                            FXServer.IDReadTestExectimeEvents_SinkHelper tempSink = (FXServer.IDReadTestExectimeEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if (tempSink.m_ValueChangedDelegate != null && tempSink.m_ValueChangedDelegate.Equals(value))
                            {

                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tempSink.m_dwCookie);
                                // With only one event here, this means the last ValueChanged
                                // handler has been removed.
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
                            index += 1;
                        }
                        while (index < count);

                    }
                }
            }

        }
		
		#region IDisposable Members

		/// <summary>
		/// Stores the container without looking up the connection point yet.
		/// </summary>
		public IDReadTestExectimeEvents_EventProvider(Object connectionPointContainer)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
		}

		/// <summary>
		/// Routes interface subscriptions to the locked accessors.
		/// </summary>
		event IDReadTestExectimeEvents_ValueChangedEventHandler IDReadTestExectimeEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Unadvises every exectime helper and releases the connection point.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadTestExectimeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Public entry point for Cleanup of the exectime event.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			
			// Take this object off the finalization queue to prevent finalization code for this object
			//  from executing a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
    }
}

namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    using System.Collections;
    /// <summary>
    /// Forwards the MDI command callback, which reports a register address, to a single delegate
    /// slot.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDMdiCommandEvents_SinkHelper : FXServer.IDMdiCommandEvents
    {
        /// <summary>
        /// Delegate called by CommandWritten; it stays null until set, and the callback is then
        /// ignored.
        /// </summary>
        public FXServer.IDMdiCommandEvents_CommandWrittenEventHandler m_CommandWrittenDelegate;

        /// <summary>
        /// Cookie for this helper's connection, zero until set from Advise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The address is passed through as received; the local copy keeps the test and the call on
        /// one delegate.
        /// </summary>
        public void CommandWritten(short registerAdress)
        {
            FXServer.IDMdiCommandEvents_CommandWrittenEventHandler tempDelegate = m_CommandWrittenDelegate;
            if (tempDelegate != null)
            {
                tempDelegate(registerAdress);

            }
        }

        /// <summary>
        /// Internal constructor, so only this assembly creates helpers; the slot and cookie start
        /// at their defaults.
        /// </summary>
        internal IDMdiCommandEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_CommandWrittenDelegate = null;
        }
    }
}
