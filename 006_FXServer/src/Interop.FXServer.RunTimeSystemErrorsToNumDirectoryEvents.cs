/*
 * Connects COM connection-point events to .NET delegates for several event interfaces. Each event
 * provider wraps a container object. On the first subscription it finds the connection point for
 * its event interface. Each subscribed handler gets its own sink helper, which is advised on that
 * point and kept in a list. Removing a handler looks it up by delegate equality and unadvises it,
 * and removing the last one releases the connection point. Cleanup, run by Dispose, unadvises
 * whatever remains, while the sink helpers turn each incoming COM call into a call on the delegate
 * they hold.
 */
#pragma warning disable 1591


namespace FXServer
{

    internal sealed partial class IDRunTimeSystemErrorsEvents_EventProvider : IDRunTimeSystemErrorsEvents_Event, global::System.IDisposable
    {
        /// <summary>
        /// Set only by the constructor; Init queries it each time the connection point has to be
        /// looked up again after being released.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per subscribed handler. It stays null until the first add and
        /// becomes null again after the last removal or Cleanup, and remove treats null as "nothing
        /// subscribed".
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Called only from the add methods, while the monitor is held and only when
        /// m_ConnectionPoint is null. It fetches the connection point and starts a fresh, empty
        /// helper list.
        /// </summary>
        void Init()
        {
            global::System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            global::System.Guid guid;

            // The block is unchecked because 0xb70135c6 exceeds int.MaxValue and 0xe4a3 exceeds
            // short.MaxValue, so these constant casts would not compile in a checked context.
            unchecked
            {
                guid = new global::System.Guid((int)0xb70135c6, (short)0xe4a3, (short)0x4fe9, 0xbe, 0x5b, 0xef, 0x64, 0xe6, 0xed, 0xd7, 0x6b);
            }

            // FindConnectionPoint returns its result through an out parameter. If it throws,
            // m_ConnectionPoint keeps its old null value, so the next add calls Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);

            // The helper list is created only after the point has been stored, so both fields move
            // from null to set within the same locked call.
            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();

        }

        /// <summary>
        /// Null means no subscription is active; add uses this to decide whether Init must run
        /// first.
        /// </summary>
        global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;



        /// <summary>
        /// The cast throws InvalidCastException when the container does not implement
        /// IConnectionPointContainer. No COM call is made until the first handler is added.
        /// </summary>
        public IDRunTimeSystemErrorsEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }


        /// <summary>
        /// Every call creates and advises a new helper, even for a handler already present. Adding
        /// the same handler twice gives two entries and two cookies, so the handler then runs twice
        /// per event.
        /// </summary>
        public void add_ValueChanged(IDRunTimeSystemErrorsEvents_ValueChangedEventHandler handler)
        {

            // Locks on this, the same monitor Cleanup takes with lock(this), so add, remove and
            // Cleanup never interleave on one provider.
            global::System.Threading.Monitor.Enter(this);

            try
            {

                if (m_ConnectionPoint == null)
                    Init();


                IDRunTimeSystemErrorsEvents_SinkHelper sinkHelper = new IDRunTimeSystemErrorsEvents_SinkHelper();

                int cookie;

                // Advise registers the helper as a sink and returns a cookie. If it throws, the
                // helper never reaches the list, so remove and Cleanup never try to unadvise it.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // The cookie is the only handle Unadvise accepts, so it must be stored on the
                // helper that remove and Cleanup will later find.
                sinkHelper.m_dwCookie = cookie;

                sinkHelper.m_ValueChangedDelegate = handler;

                // The list is appended only after Advise succeeds, so every entry has a valid
                // cookie.
                m_aEventSinkHelpers.Add(sinkHelper);

            }

            finally
            {

                // Exiting in finally releases the monitor even when Init or Advise throws.
                global::System.Threading.Monitor.Exit(this);

            }



        }

        /// <summary>
        /// Searches front to back and unadvises only the first helper whose delegate equals the
        /// handler. A handler that was never added leaves the state unchanged.
        /// </summary>
        public void remove_ValueChanged(IDRunTimeSystemErrorsEvents_ValueChangedEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                // Verify that the helper object was initialized.
                if (m_aEventSinkHelpers != null)
                {

                    // Store the count of EventSinkHelpers.
                    int count = m_aEventSinkHelpers.Count;

                    // Loop around all EventSinkHelpers until we find the one that matches the input delegate.
                    int idx = 0;
                    // Guards the do-while, which would otherwise read index 0 of an empty list.
                    if (0 < count)
                    {
                        do
                        {

                            // The cast holds because the add method is the only code that puts
                            // entries in this list.
                            IDRunTimeSystemErrorsEvents_SinkHelper sinkHelper = (IDRunTimeSystemErrorsEvents_SinkHelper)m_aEventSinkHelpers[idx];

                            // Delegate Equals compares target and method. If the same handler was
                            // added twice, the list is [h1, h2]; one remove takes out h1 at index
                            // 0 and leaves h2 subscribed.
                            if (sinkHelper.m_ValueChangedDelegate != null && ((sinkHelper.m_ValueChangedDelegate.Equals(handler)) == true))
                            {

                                // The current element matches the input delegate, remove it.
                                m_aEventSinkHelpers.RemoveAt(idx);

                                // Remove the link to the managed object.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                                // Verify if this is the last EventSinkHelper.
                                if (count <= 1)
                                {
                                    // Release the connection point.
                                    if (global::System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);

                                    // Since there are no EventSinkHelpers any longer, reset members.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }

                                // The break is required: after RemoveAt the list is one shorter
                                // than the stale count, so continuing could read past its end.
                                break;


                            }

                            idx++;

                        } while (idx < count);
                    }
                }

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }


        }

        /// <summary>
        /// Explicit interface implementation routes += and -= on the interface-typed event to the
        /// public add and remove methods above.
        /// </summary>
        event IDRunTimeSystemErrorsEvents_ValueChangedEventHandler IDRunTimeSystemErrorsEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every remaining helper and releases the connection point. It returns early
        /// when nothing is connected, so a second Dispose does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // The list is not changed inside this loop, so enumerating it with foreach is
                // valid.
                foreach (IDRunTimeSystemErrorsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // ReleaseComObject throws ArgumentException for objects that are not COM objects,
                // so it is called only when IsComObject confirms one.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Clearing both fields returns the provider to its initial state; a later add
                // would call Init and connect again.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {

            this.Cleanup();
            // Tells the runtime not to run a finalizer for this object, since Cleanup has already
            // run.
            global::System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so COM sees only the event
    /// interface implemented here. FHidden marks the type hidden in type library browsers.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSystemBootMessageEvents_SinkHelper : IDReadSystemBootMessageEvents
    {
        /// <summary>
        /// Stays null from construction until the provider assigns the handler, which happens after
        /// Advise succeeds; a call arriving before then is ignored.
        /// </summary>
        public IDReadSystemBootMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Cookie returned by Advise, which the provider passes back to Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the event source through the event interface. It passes index and value
        /// through unchanged, and does nothing when no handler is set.
        /// </summary>
        public void ValueChanged(object index, object value)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(index, value);
                return;
            }

        }
        /// <summary>
        /// The internal constructor keeps creation inside this assembly, where the provider fills
        /// the cookie and delegate after construction.
        /// </summary>
        internal IDReadSystemBootMessageEvents_SinkHelper() { this.m_dwCookie = 0; this.m_ValueChangedDelegate = null; }
    }


    internal sealed partial class IDReadSystemBootMessageEvents_EventProvider : IDReadSystemBootMessageEvents_Event, global::System.IDisposable
    {

        /// <summary>
        /// Null means not connected. It is set by Init and cleared by the last remove or by
        /// Cleanup.
        /// </summary>
        global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// The cast object this provider asks for its connection point.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per handler, each with its own cookie; null both before the first add and
        /// after the last removal.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Works like the other providers' Init but looks up the connection point for this
        /// provider's own event interface id.
        /// </summary>
        void Init()
        {
            global::System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            global::System.Guid guid;

            unchecked
            {
                // The unchecked block lets hex constants above int.MaxValue and short.MaxValue be
                // cast to the signed types the Guid constructor takes.
                guid = new global::System.Guid((int)0xb3796c82, (short)0xd544, (short)0x42ee, 0x8d, 0xc8, 0xa1, 0xaf, 0x71, 0x4e, 0xc5, 0x22);
            }

            // If this throws, m_ConnectionPoint stays null, and the exception reaches the caller
            // of add after the finally block releases the monitor.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);

            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();

        }

        /// <summary>
        /// Only stores the container; connection happens lazily on first subscription.
        /// </summary>
        public IDReadSystemBootMessageEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }


        /// <summary>
        /// Each call subscribes a new helper. With an empty provider, the first call runs Init,
        /// advises helper A and stores it, leaving a list of one.
        /// </summary>
        public void add_ValueChanged(IDReadSystemBootMessageEvents_ValueChangedEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                if (m_ConnectionPoint == null)
                    Init();


                // A separate helper per handler lets each one be unadvised on its own by cookie.
                IDReadSystemBootMessageEvents_SinkHelper sinkHelper = new IDReadSystemBootMessageEvents_SinkHelper();

                int cookie;

                // Advise runs before the handler is stored on the helper, so an event arriving in
                // between finds a null delegate and is skipped.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;

                sinkHelper.m_ValueChangedDelegate = handler;

                // Entries are added only after a successful Advise.
                m_aEventSinkHelpers.Add(sinkHelper);

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }



        }

        /// <summary>
        /// Only the first helper whose delegate equals the handler is unadvised and removed.
        /// </summary>
        public void remove_ValueChanged(IDReadSystemBootMessageEvents_ValueChangedEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                // Verify that the helper object was initialized.
                if (m_aEventSinkHelpers != null)
                {

                    // Store the count of EventSinkHelpers.
                    int count = m_aEventSinkHelpers.Count;

                    // Loop around all EventSinkHelpers until we find the one that matches the input delegate.
                    int idx = 0;
                    // An empty list means nothing to remove; the do-while would otherwise index an
                    // empty list.
                    if (0 < count)
                    {
                        do
                        {

                            IDReadSystemBootMessageEvents_SinkHelper sinkHelper = (IDReadSystemBootMessageEvents_SinkHelper)m_aEventSinkHelpers[idx];

                            // Example: with handlers [a, b], removing b skips index 0, matches at
                            // index 1, unadvises b's cookie, and leaves [a] with the point still
                            // held because count was 2.
                            if (sinkHelper.m_ValueChangedDelegate != null && ((sinkHelper.m_ValueChangedDelegate.Equals(handler)) == true))
                            {

                                // The current element matches the input delegate, remove it.
                                m_aEventSinkHelpers.RemoveAt(idx);

                                // Remove the link to the managed object.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                                // Verify if this is the last EventSinkHelper.
                                if (count <= 1)
                                {
                                    // Release the connection point.
                                    if (global::System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);

                                    // Since there are no EventSinkHelpers any longer, reset members.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }

                                // Stops at the first match; the count read before RemoveAt no
                                // longer matches the list.
                                break;


                            }

                            idx++;

                        } while (idx < count);
                    }
                }

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }


        }

        /// <summary>
        /// Maps += and -= on the interface event to the public add and remove methods.
        /// </summary>
        event IDReadSystemBootMessageEvents_ValueChangedEventHandler IDReadSystemBootMessageEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every cookie still in the list, then releases the point. Because of the null
        /// check, calling it again after an earlier Cleanup, or when nothing was ever added, is
        /// harmless.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Each cookie is unadvised before the connection point is released, since Unadvise
                // needs the point to still be live.
                foreach (IDReadSystemBootMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Guards ReleaseComObject, which rejects objects that are not COM objects.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs Cleanup under the provider's lock, then suppresses finalization.
        /// </summary>
        public void Dispose()
        {

            this.Cleanup();
            global::System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// The COM-visible sink for the axis events. Only the event interface is exposed to COM, and
    /// the type is hidden in type libraries.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDServoControlledAxisEvents_SinkHelper : IDServoControlledAxisEvents
    {
        /// <summary>
        /// Each helper is created by one add method, which sets exactly one of these three
        /// delegates; the other two stay null.
        /// </summary>
        public IDServoControlledAxisEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDServoControlledAxisEvents_ReadOnceValueEventHandler m_ReadOnceValueDelegate;
        public IDServoControlledAxisEvents_WrittenEventHandler m_WrittenDelegate;
        /// <summary>
        /// Cookie from Advise, used later to unadvise this helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// All helpers share one connection point, so each one receives every event, but it
        /// forwards only when its own delegate for that event is set.
        /// </summary>
        public void ValueChanged(object index, object value)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(index, value);
                return;
            }

        }


        /// <summary>
        /// Example: with one ValueChanged handler and one ReadOnceValue handler, a ReadOnceValue
        /// call reaches both helpers, and only the second one invokes a delegate.
        /// </summary>
        public void ReadOnceValue(int index, object value)
        {
            if (m_ReadOnceValueDelegate != null)
            {
                m_ReadOnceValueDelegate(index, value);
                return;
            }

        }


        /// <summary>
        /// Forwards the written index and value to the handler, if one is set on this helper.
        /// </summary>
        public void Written(int index, int value)
        {
            if (m_WrittenDelegate != null)
            {
                m_WrittenDelegate(index, value);
                return;
            }

        }
        /// <summary>
        /// Starts with a zero cookie and all three delegates null, ready for exactly one add method
        /// to fill one of them.
        /// </summary>
        internal IDServoControlledAxisEvents_SinkHelper() { this.m_dwCookie = 0; this.m_ValueChangedDelegate = null; this.m_ReadOnceValueDelegate = null; this.m_WrittenDelegate = null; }
    }


    internal sealed partial class IDServoControlledAxisEvents_EventProvider : IDServoControlledAxisEvents_Event, global::System.IDisposable
    {
        /// <summary>
        /// The container queried by Init for the axis-events connection point.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// A single list shared by all three event kinds. Its entries differ only in which delegate
        /// field is set.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Shared by the three add methods; whichever runs first while disconnected performs the
        /// lookup.
        /// </summary>
        void Init()
        {
            global::System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            global::System.Guid guid;

            unchecked
            {
                // Constant casts above the signed ranges need the unchecked context.
                guid = new global::System.Guid((int)0x9c6d6564, (short)0xd10c, (short)0x4622, 0x87, 0x12, 0x3f, 0xe8, 0x8b, 0xbc, 0x58, 0xeb);
            }

            // The point found here is shared by all three event kinds.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);

            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();

        }

        /// <summary>
        /// Shared by the three event kinds, so it stays connected while any helper of any kind
        /// remains in the list.
        /// </summary>
        global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;



        /// <summary>
        /// No connection is made here; the first add of any of the three events connects.
        /// </summary>
        public IDServoControlledAxisEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }


        /// <summary>
        /// Subscribes a ValueChanged handler through its own helper on the shared point.
        /// </summary>
        public void add_ValueChanged(IDServoControlledAxisEvents_ValueChangedEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                if (m_ConnectionPoint == null)
                    Init();


                // Only m_ValueChangedDelegate is set on this helper, so it reacts to ValueChanged
                // alone.
                IDServoControlledAxisEvents_SinkHelper sinkHelper = new IDServoControlledAxisEvents_SinkHelper();

                int cookie;

                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;

                sinkHelper.m_ValueChangedDelegate = handler;

                m_aEventSinkHelpers.Add(sinkHelper);

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }



        }

        /// <summary>
        /// Matches only helpers whose ValueChanged delegate equals the handler; helpers for the
        /// other two events have a null field there and are skipped.
        /// </summary>
        public void remove_ValueChanged(IDServoControlledAxisEvents_ValueChangedEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                // Verify that the helper object was initialized.
                if (m_aEventSinkHelpers != null)
                {

                    // Store the count of EventSinkHelpers.
                    int count = m_aEventSinkHelpers.Count;

                    // Loop around all EventSinkHelpers until we find the one that matches the input delegate.
                    int idx = 0;
                    if (0 < count)
                    {
                        do
                        {

                            IDServoControlledAxisEvents_SinkHelper sinkHelper = (IDServoControlledAxisEvents_SinkHelper)m_aEventSinkHelpers[idx];

                            // The null test skips helpers created by add_ReadOnceValue or
                            // add_Written.
                            if (sinkHelper.m_ValueChangedDelegate != null && ((sinkHelper.m_ValueChangedDelegate.Equals(handler)) == true))
                            {

                                // The current element matches the input delegate, remove it.
                                m_aEventSinkHelpers.RemoveAt(idx);

                                // Remove the link to the managed object.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                                // Verify if this is the last EventSinkHelper.
                                if (count <= 1)
                                {
                                    // Release the connection point.
                                    if (global::System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);

                                    // Since there are no EventSinkHelpers any longer, reset members.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }

                                break;


                            }

                            idx++;

                        } while (idx < count);
                    }
                }

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }


        }


        /// <summary>
        /// Same sequence as add_ValueChanged, but the handler is stored in the ReadOnceValue slot
        /// of a new helper.
        /// </summary>
        public void add_ReadOnceValue(IDServoControlledAxisEvents_ReadOnceValueEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                if (m_ConnectionPoint == null)
                    Init();


                IDServoControlledAxisEvents_SinkHelper sinkHelper = new IDServoControlledAxisEvents_SinkHelper();

                int cookie;

                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;

                // Setting the delegate after Advise means an early callback is skipped by the
                // helper's null check.
                sinkHelper.m_ReadOnceValueDelegate = handler;

                m_aEventSinkHelpers.Add(sinkHelper);

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }



        }

        /// <summary>
        /// Matches only on the ReadOnceValue slot. Because the list is shared, the point is
        /// released only when the removed helper was the last one of any kind.
        /// </summary>
        public void remove_ReadOnceValue(IDServoControlledAxisEvents_ReadOnceValueEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                // Verify that the helper object was initialized.
                if (m_aEventSinkHelpers != null)
                {

                    // Store the count of EventSinkHelpers.
                    int count = m_aEventSinkHelpers.Count;

                    // Loop around all EventSinkHelpers until we find the one that matches the input delegate.
                    int idx = 0;
                    if (0 < count)
                    {
                        do
                        {

                            IDServoControlledAxisEvents_SinkHelper sinkHelper = (IDServoControlledAxisEvents_SinkHelper)m_aEventSinkHelpers[idx];

                            // Example: with [ValueChanged helper, ReadOnceValue helper], index 0
                            // fails the null test, index 1 matches, and since count was 2 the
                            // connection stays.
                            if (sinkHelper.m_ReadOnceValueDelegate != null && ((sinkHelper.m_ReadOnceValueDelegate.Equals(handler)) == true))
                            {

                                // The current element matches the input delegate, remove it.
                                m_aEventSinkHelpers.RemoveAt(idx);

                                // Remove the link to the managed object.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                                // Verify if this is the last EventSinkHelper.
                                if (count <= 1)
                                {
                                    // Release the connection point.
                                    if (global::System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);

                                    // Since there are no EventSinkHelpers any longer, reset members.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }

                                break;


                            }

                            idx++;

                        } while (idx < count);
                    }
                }

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }


        }


        /// <summary>
        /// Subscribes a Written handler; it shares the same connection point and list as the other
        /// two events.
        /// </summary>
        public void add_Written(IDServoControlledAxisEvents_WrittenEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                if (m_ConnectionPoint == null)
                    Init();


                IDServoControlledAxisEvents_SinkHelper sinkHelper = new IDServoControlledAxisEvents_SinkHelper();

                int cookie;

                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;

                // Only the Written slot is filled on this helper.
                sinkHelper.m_WrittenDelegate = handler;

                m_aEventSinkHelpers.Add(sinkHelper);

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }



        }

        /// <summary>
        /// Matches on the Written slot only, and removes at most one helper per call.
        /// </summary>
        public void remove_Written(IDServoControlledAxisEvents_WrittenEventHandler handler)
        {

            global::System.Threading.Monitor.Enter(this);

            try
            {

                // Verify that the helper object was initialized.
                if (m_aEventSinkHelpers != null)
                {

                    // Store the count of EventSinkHelpers.
                    int count = m_aEventSinkHelpers.Count;

                    // Loop around all EventSinkHelpers until we find the one that matches the input delegate.
                    int idx = 0;
                    if (0 < count)
                    {
                        do
                        {

                            IDServoControlledAxisEvents_SinkHelper sinkHelper = (IDServoControlledAxisEvents_SinkHelper)m_aEventSinkHelpers[idx];

                            // When the list holds only this helper, count is 1, so after removal
                            // the point is released and both fields are reset.
                            if (sinkHelper.m_WrittenDelegate != null && ((sinkHelper.m_WrittenDelegate.Equals(handler)) == true))
                            {

                                // The current element matches the input delegate, remove it.
                                m_aEventSinkHelpers.RemoveAt(idx);

                                // Remove the link to the managed object.
                                m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                                // Verify if this is the last EventSinkHelper.
                                if (count <= 1)
                                {
                                    // Release the connection point.
                                    if (global::System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                        global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);

                                    // Since there are no EventSinkHelpers any longer, reset members.
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }

                                break;


                            }

                            idx++;

                        } while (idx < count);
                    }
                }

            }

            finally
            {

                global::System.Threading.Monitor.Exit(this);

            }


        }

        /// <summary>
        /// Routes += and -= on the ValueChanged interface event to the public methods.
        /// </summary>
        event IDServoControlledAxisEvents_ValueChangedEventHandler IDServoControlledAxisEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Same routing for ReadOnceValue.
        /// </summary>
        event IDServoControlledAxisEvents_ReadOnceValueEventHandler IDServoControlledAxisEvents_Event.ReadOnceValue
        {
            add { this.add_ReadOnceValue(value); }
            remove { this.remove_ReadOnceValue(value); }
        }

        /// <summary>
        /// Same routing for Written.
        /// </summary>
        event IDServoControlledAxisEvents_WrittenEventHandler IDServoControlledAxisEvents_Event.Written
        {
            add { this.add_Written(value); }
            remove { this.remove_Written(value); }
        }

        /// <summary>
        /// Unadvises helpers of all three kinds in one pass, since they share the list and the
        /// point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Each cookie was issued by the same connection point, so all of them are
                // unadvised on it.
                foreach (IDServoControlledAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Disconnects every remaining handler of any event kind.
        /// </summary>
        public void Dispose()
        {

            this.Cleanup();
            global::System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// The COM-visible sink for the directory events. It exposes only the event interface and is
    /// hidden in type libraries.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDNumDirectoryEvents_SinkHelper : IDNumDirectoryEvents
    {
        /// <summary>
        /// Each delegate covers one event method below. A null delegate makes that method do
        /// nothing.
        /// </summary>
        public IDNumDirectoryEvents_CompletedEventHandler m_CompletedDelegate;
        public IDNumDirectoryEvents_FailedEventHandler m_FailedDelegate;
        public IDNumDirectoryEvents_ReadedFileEventHandler m_ReadedFileDelegate;
        public IDNumDirectoryEvents_DeletedPrgEventHandler m_DeletedPrgDelegate;
        public IDNumDirectoryEvents_DeleteFailedEventHandler m_DeleteFailedDelegate;
        public IDNumDirectoryEvents_MemorySizeEventHandler m_MemorySizeDelegate;
        public IDNumDirectoryEvents_DirectoryChangedEventHandler m_DirectoryChangedDelegate;
        public IDNumDirectoryEvents_FileExistReadEventHandler m_FileExistReadDelegate;
        public IDNumDirectoryEvents_ReadedFile2EventHandler m_ReadedFile2Delegate;
        /// <summary>
        /// Cookie from Advise for this helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Carries no arguments; it just invokes the handler when one is set.
        /// </summary>
        public void Completed()
        {
            if (m_CompletedDelegate != null)
            {
                m_CompletedDelegate();
                return;
            }

        }


        /// <summary>
        /// Passes both short arguments through unchanged.
        /// </summary>
        public void Failed(short kind, short errorCode)
        {
            if (m_FailedDelegate != null)
            {
                m_FailedDelegate(kind, errorCode);
                return;
            }

        }


        /// <summary>
        /// Forwards the five values in the order they arrive.
        /// </summary>
        public void ReadedFile(int size, int time, short year, string fileName, short state)
        {
            if (m_ReadedFileDelegate != null)
            {
                m_ReadedFileDelegate(size, time, year, fileName, state);
                return;
            }

        }


        /// <summary>
        /// Passes the index through unchanged.
        /// </summary>
        public void DeletedPrg(int index)
        {
            if (m_DeletedPrgDelegate != null)
            {
                m_DeletedPrgDelegate(index);
                return;
            }

        }


        /// <summary>
        /// Forwards the index and the error code as received.
        /// </summary>
        public void DeleteFailed(int index, short errorCode)
        {
            if (m_DeleteFailedDelegate != null)
            {
                m_DeleteFailedDelegate(index, errorCode);
                return;
            }

        }


        /// <summary>
        /// Both values arrive as object and are passed on without conversion.
        /// </summary>
        public void MemorySize(object newValue, object oldValue)
        {
            if (m_MemorySizeDelegate != null)
            {
                m_MemorySizeDelegate(newValue, oldValue);
                return;
            }

        }


        /// <summary>
        /// Passes the new and old values to the handler as they are.
        /// </summary>
        public void DirectoryChanged(object newValue, object oldValue)
        {
            if (m_DirectoryChangedDelegate != null)
            {
                m_DirectoryChangedDelegate(newValue, oldValue);
                return;
            }

        }


        /// <summary>
        /// Forwards the index and result as received.
        /// </summary>
        public void FileExistRead(int index, short result)
        {
            if (m_FileExistReadDelegate != null)
            {
                m_FileExistReadDelegate(index, result);
                return;
            }

        }


        /// <summary>
        /// Forwards all thirteen arguments in their received order, so the handler must accept the
        /// same order.
        /// </summary>
        public void ReadedFile2(int size, int time, short year, string fName, short fState, short fAttr, short month, short day, short hour, short min, short sec, string sName, string lName)
        {
            if (m_ReadedFile2Delegate != null)
            {
                m_ReadedFile2Delegate(size, time, year, fName, fState, fAttr, month, day, hour, min, sec, sName, lName);
                return;
            }

        }
        /// <summary>
        /// Starts with a zero cookie and every delegate null; each event stays ignored until its
        /// delegate is assigned.
        /// </summary>
        internal IDNumDirectoryEvents_SinkHelper() { this.m_dwCookie = 0; this.m_CompletedDelegate = null; this.m_FailedDelegate = null; this.m_ReadedFileDelegate = null; this.m_DeletedPrgDelegate = null; this.m_DeleteFailedDelegate = null; this.m_MemorySizeDelegate = null; this.m_DirectoryChangedDelegate = null; this.m_FileExistReadDelegate = null; this.m_ReadedFile2Delegate = null; }
    }
}
