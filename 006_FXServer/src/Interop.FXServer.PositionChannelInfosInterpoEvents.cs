/*
 * Turns COM connection-point callbacks into .NET events for three source interfaces:
 * IDPositionEvents, IDReadChannelInfosEvents and IDInterpoEvents. Each event provider keeps the
 * connection-point container passed to its constructor. On the first add, under the instance lock,
 * Init looks up one connection point by IID and creates the helper list. Every add then advises a
 * fresh sink helper and stores the cookie on it, and every remove finds the matching helper,
 * unadvises it, and releases the connection point once the list would be empty. Dispose runs
 * Cleanup, which unadvises whatever helpers remain and releases the connection point under the
 * same lock. The sink helpers are the objects the server calls back, and each passes a callback on
 * to its one delegate when that delegate is set.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Threading;

    internal sealed partial class IDPositionEvents_EventProvider : IDPositionEvents_Event, IDisposable
    {
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per subscribed delegate across all eleven events. Each helper carries
        /// the one delegate it was created for, and every other delegate slot stays null. The list
        /// and m_ConnectionPoint are either both null or both set, and Init and the last remove
        /// switch them together.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A single connection point is shared by every event on this provider. Each add calls
        /// Advise once on it, so the server calls every helper for every event, and a helper
        /// ignores events whose delegate slot is null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        // Methods
        public event IDPositionEvents_DeltaChangedEventHandler DeltaChanged
        {
            // All twelve add accessors in this provider run this same sequence. The only
            // difference is which delegate slot of the new helper they fill, so a change to the
            // steps here must be repeated in each of the others.
            add
            {
                // Locks on this instance. Subscribe, unsubscribe and lazy Init are therefore
                // serialized across all events of the provider, which keeps the helper list and
                // the connection point consistent.
                Monitor.Enter(this);
                // The try starts only after Monitor.Enter has returned, so finally never exits a
                // lock that is not held. An exception from Init or Advise reaches the subscriber
                // after the lock has been released.
                try
                {
                    // The connection point is created lazily on the first subscription, or again
                    // after the last unsubscribe released it.
                    if (this.m_ConnectionPoint == null)
                    {
                        // When Init returns, both m_ConnectionPoint and m_aEventSinkHelpers are
                        // set, and the Add at the end of this block depends on that. If Init
                        // throws, the add fails before any helper exists.
                        this.Init();
                    }
                    // A new helper is made for every subscription, even a repeated one. Each
                    // subscription therefore has its own cookie and can be unadvised on its own.
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise runs before the helper is added to the list. If Advise throws,
                    // nothing is recorded and the lock is still released by finally. The returned
                    // cookie is the only handle Unadvise accepts later.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    // The cookie is kept on the helper itself. That is how remove and Cleanup find
                    // it again without a separate map from delegates to cookies.
                    helper.m_dwCookie = pdwCookie;
                    // The delegate is set after Advise, so the helper can see a callback in
                    // between while its slot is still null; the sink helper checks for null before
                    // invoking and skips such a callback. Adding the same delegate twice creates
                    // two helpers and two advisements.
                    helper.m_DeltaChangedDelegate = value;
                    // A helper enters the list only after Advise has succeeded, so the list
                    // matches the advisements that remove and Cleanup later undo. A null value
                    // still produces an advised helper with a null slot. Remove skips null slots,
                    // so that helper stays in the list until Cleanup unadvises it.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            // Remove takes the same instance monitor as add and Cleanup, so the list cannot change
            // while this loop searches it.
            remove
            {
                Monitor.Enter(this);
                try
                {
                    // A null list means nothing is subscribed, and the remove does nothing.
                    // Removing a delegate that was never added is silently ignored as well.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is the size of the whole list across every event, not just the
                        // DeltaChanged subscribers. Example: two DeltaChanged helpers and one
                        // PositionChanged helper give count = 3. Removing a DeltaChanged delegate
                        // matches at i = 0, removes and unadvises that helper, and because 3 > 1
                        // the connection point stays for the other two.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            // If value is null, Equals(null) returns false for every helper, so
                            // removing a null handler changes nothing.
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Matches the first helper whose slot for this event equals the given
                            // delegate, using delegate equality, which compares target and method.
                            // A delegate added twice needs two removes. A delegate subscribed to a
                            // different event never matches here, because that slot is null.
                            if ((helper.m_DeltaChangedDelegate != null) && helper.m_DeltaChangedDelegate.Equals(value))
                            {
                                // Removing at i and then breaking straight away keeps the loop
                                // bound count valid. Continuing the loop after RemoveAt would
                                // index past the end of the shrunken list.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise uses the cookie stored by add. After this the server
                                // stops calling this helper.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count was taken before RemoveAt, so count <= 1 means the list is
                                // now empty. Only then is the shared connection point released and
                                // both fields nulled. The next add of any event calls Init again
                                // and gets a fresh connection point.
                                if (count <= 1)
                                {
                                    // Releases this wrapper's reference to the connection point
                                    // only after the final Unadvise, so no advisement is left on a
                                    // released object.
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    // Setting both fields to null together puts the provider back
                                    // in the state Init checks for. The next add of any event sees
                                    // m_ConnectionPoint as null and rebuilds both fields.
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Subscribing and unsubscribing work as in DeltaChanged. Only m_EndposChangedDelegate is
        /// filled and compared, so a handler subscribed here can only be removed through
        /// EndposChanged.
        /// </summary>
        public event IDPositionEvents_EndposChangedEventHandler EndposChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise is called on the connection point that all events share. Even though
                    // this subscription is for EndposChanged, the helper is registered for every
                    // callback of the interface.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_EndposChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Delegate equality compares target and method. A new delegate built
                            // from the same method on the same object therefore matches, and the
                            // subscriber does not need to keep the original instance to
                            // unsubscribe.
                            if ((helper.m_EndposChangedDelegate != null) && helper.m_EndposChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// OffsetChanged adds one more helper to the shared list. This raises the count that every
        /// remove compares against 1 before it tears the connection down.
        /// </summary>
        public event IDPositionEvents_OffsetChangedEventHandler OffsetChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Only m_OffsetChangedDelegate is assigned. Every other slot of this helper
                    // keeps the null set by its constructor.
                    helper.m_OffsetChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // The search stops at the first match in list order. Add appends and
                            // RemoveAt keeps the order, so that is subscription order, and with
                            // duplicates the oldest OffsetChanged subscription goes first.
                            if ((helper.m_OffsetChangedDelegate != null) && helper.m_OffsetChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        public event IDPositionEvents_PositionChangedEventHandler PositionChanged
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Whichever event subscribes first creates the connection point. Example:
                    // after a DeltaChanged add, a PositionChanged add finds m_ConnectionPoint set,
                    // skips Init and only advises a second helper.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_PositionChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_PositionChangedDelegate != null) && helper.m_PositionChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with one PositionChanged helper left and nothing else
                                // subscribed, count is 1, so the connection point is released
                                // after its Unadvise. With one PositionChanged and one
                                // ValuesChanged helper, count is 2 and the connection point stays.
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOnceDeltaChanged has its own slot, separate from DeltaChanged. Subscribing one
        /// handler to both events creates two helpers and two advisements, and each is removed only
        /// through its own event.
        /// </summary>
        public event IDPositionEvents_ReadOnceDeltaChangedEventHandler ReadOnceDeltaChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // If the same delegate is added twice, two helpers are created that both hold
                    // it in m_ReadOnceDeltaChangedDelegate. Two removes are needed before it is
                    // fully unsubscribed.
                    helper.m_ReadOnceDeltaChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // The null test comes first, so helpers created for other events are
                            // passed over without calling Equals on a null slot.
                            if ((helper.m_ReadOnceDeltaChangedDelegate != null) && helper.m_ReadOnceDeltaChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOnceEndposChanged follows the same lock, lazy Init, Advise and cookie sequence, with
        /// m_ReadOnceEndposChangedDelegate as its slot.
        /// </summary>
        public event IDPositionEvents_ReadOnceEndposChangedEventHandler ReadOnceEndposChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    // If Advise throws, the new helper is dropped and the list keeps its size. A
                    // connection point that Init has just created stays held with an empty list.
                    // The next add reuses it, and Cleanup later releases it even though no helper
                    // was unadvised.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ReadOnceEndposChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReadOnceEndposChangedDelegate != null) && helper.m_ReadOnceEndposChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The cookie passed here is the one the server returned for this
                                // helper alone. Other helpers, including those of the same event,
                                // stay advised.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOnceOffsetChanged uses m_ReadOnceOffsetChangedDelegate. Apart from that slot its
        /// accessors match the ones above step for step.
        /// </summary>
        public event IDPositionEvents_ReadOnceOffsetChangedEventHandler ReadOnceOffsetChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ReadOnceOffsetChangedDelegate = value;
                    // The list grows by one on every successful add. It is never trimmed except by
                    // remove, which drops one helper, or by the last remove and Cleanup, which
                    // drop the whole list.
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReadOnceOffsetChangedDelegate != null) && helper.m_ReadOnceOffsetChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is read once before the loop, so this test refers to the
                                // size of the list when remove began. The break that follows
                                // ensures the old count is never used against the shorter list.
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOncePositionChanged fills and compares only m_ReadOncePositionChangedDelegate.
        /// </summary>
        public event IDPositionEvents_ReadOncePositionChangedEventHandler ReadOncePositionChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The slot is written while the lock is still held, so a concurrent remove
                    // cannot see this helper before its delegate and cookie are both set.
                    helper.m_ReadOncePositionChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReadOncePositionChangedDelegate != null) && helper.m_ReadOncePositionChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: one ReadOncePositionChanged helper and one
                                // ValidAxisChanged helper give count = 2. Removing the first
                                // leaves the connection point open. Removing the second then sees
                                // count = 1 and releases it.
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOnceValidAxisChanged has its own m_ReadOnceValidAxisChangedDelegate slot and
        /// otherwise shares every step with the accessors above.
        /// </summary>
        public event IDPositionEvents_ReadOnceValidAxisChangedEventHandler ReadOnceValidAxisChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // A handler with several methods in its invocation list still occupies a
                    // single helper and a single advisement.
                    helper.m_ReadOnceValidAxisChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Removal matches the delegate as a whole. A multicast delegate is
                            // found only when an equal multicast delegate is passed, not by
                            // passing one of its parts.
                            if ((helper.m_ReadOnceValidAxisChangedDelegate != null) && helper.m_ReadOnceValidAxisChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ReadOnceValuesChanged uses m_ReadOnceValuesChangedDelegate. Like every event here, it
        /// shares the list and the connection point with the other eleven.
        /// </summary>
        public event IDPositionEvents_ReadOnceValuesChangedEventHandler ReadOnceValuesChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The helper's cookie and slot are both set before it is added to the list, so
                    // any helper in the list already has the cookie that remove or Cleanup will
                    // pass to Unadvise.
                    helper.m_ReadOnceValuesChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ReadOnceValuesChangedDelegate != null) && helper.m_ReadOnceValuesChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // This check is made for every event on the full shared count. A
                                // remove on ReadOnceValuesChanged can therefore release the
                                // connection point only when no subscriber of any event remains.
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ValidAxisChanged uses m_ValidAxisChangedDelegate and is otherwise identical to the other
        /// add and remove pairs.
        /// </summary>
        public event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Assigning the delegate after Advise is harmless here because the lock is
                    // held. Remove and Cleanup cannot run until this add has finished.
                    helper.m_ValidAxisChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_ValidAxisChangedDelegate != null) && helper.m_ValidAxisChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise goes through m_ConnectionPoint, which is still set at
                                // this point. Only a count of 1 or less leads to it being released
                                // on the lines below.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// ValuesChanged is the last event on this provider, with slot m_ValuesChangedDelegate. Any
        /// change made to one pair of accessors has to be made to all twelve.
        /// </summary>
        public event IDPositionEvents_ValuesChangedEventHandler ValuesChanged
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
                    IDPositionEvents_SinkHelper helper = new IDPositionEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // As in every add, a repeated subscription of the same delegate gives another
                    // helper with its own cookie.
                    helper.m_ValuesChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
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
                        for (int i = 0; i < count; i++)
                        {
                            IDPositionEvents_SinkHelper helper = (IDPositionEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Only helpers whose m_ValuesChangedDelegate is set can match here.
                            // Helpers that were added with a null value are never found by this
                            // search.
                            if ((helper.m_ValuesChangedDelegate != null) && helper.m_ValuesChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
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
                    Monitor.Exit(this);
                }
            }
        }

        public IDPositionEvents_EventProvider(object container)
        {
            // The cast throws InvalidCastException when container does not implement
            // IConnectionPointContainer, so the failure shows at construction and not at first
            // subscription. Only the container is kept; no connection is made yet.
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
        }

        /// <summary>
        /// Cleanup uses lock(this), the same monitor that Monitor.Enter(this) takes in the
        /// accessors, so it cannot interleave with an add or a remove.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // The two fields are set and cleared together, so a null connection point means
                // the list is null as well. In that case nothing is subscribed, and Cleanup on an
                // unused provider, or a second call, returns here.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each helper still in the list is unadvised with its own cookie, including
                // helpers whose delegate slot is null. The list is not emptied item by item; it is
                // simply dropped below.
                foreach (IDPositionEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // IsComObject is false when the connection point is a managed object. Then no
                // reference count is released, because ReleaseComObject applies only to runtime
                // callable wrappers.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Dispose can be called more than once. A later call reaches Cleanup with
        /// m_ConnectionPoint already null and returns at once.
        /// </summary>
        public void Dispose()
        {
            // Runs the cleanup, then suppresses the later GC call so no finalizer runs. Cleanup
            // unadvises the live sinks and releases m_ConnectionPoint.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The add accessors call Init while they hold the instance lock, and only when
        /// m_ConnectionPoint is null. In that path it never replaces a live connection point.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint ppCP = null;
            // The IID of the source interface whose connection point is requested. The byte array
            // is laid out the way the Guid(byte[]) constructor expects.
            Guid guid = new Guid(new byte[] { 0x9b, 0xcd, 0xe7, 0xd0, 0x9d, 0xba, 0xa4, 0x48, 0xa1, 0xbb, 230, 0xcd, 200, 0x1b, 0x98, 0xa9 });
            // FindConnectionPoint throws on a failing HRESULT, for example when the server does
            // not expose this source interface. In that case the list stays null and the add that
            // called Init fails.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out ppCP);
            // The field is assigned only after FindConnectionPoint has returned. A failed lookup
            // therefore leaves m_ConnectionPoint null, and the next add tries Init again.
            this.m_ConnectionPoint = ppCP;
            // A fresh list is created each time, because the last remove nulls it when the
            // connection point is released.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
    }
}
namespace FXServer
{
    using System.Collections;
    using System.Runtime;
    using System.Runtime.InteropServices;
    using System;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;

    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented event interface to COM; the hidden
    /// type-library flag keeps this helper out of browsing tools. The server calls it through the
    /// connection point.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadChannelInfosEvents_SinkHelper : IDReadChannelInfosEvents
    {
        // Fields
        public int m_dwCookie;
        /// <summary>
        /// Holds the subscriber's delegate, or null until add sets it. Invoking is skipped while it
        /// is null.
        /// </summary>
        public IDReadChannelInfosEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        // Methods
        internal IDReadChannelInfosEvents_SinkHelper()
        {
            // A zero cookie and a null delegate mark a helper that has not been advised yet. The
            // provider's add overwrites both right after Advise.
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        /// <summary>
        /// Called by the server on each value change. inx and val arrive as boxed VARIANT contents
        /// and are passed through unchanged.
        /// </summary>
        public void ValueChanged(object inx, object val)
        {
            // Guards against a callback that arrives after Advise but before the delegate has been
            // assigned.
            if (this.m_ValueChangedDelegate != null)
            {
                // Invoking the delegate runs every method in its invocation list. A multicast
                // handler passed to a single add is served by this one helper.
                this.m_ValueChangedDelegate(inx, val);
            }
        }
    }
}
namespace FXServer
{
    using System.Runtime.InteropServices;
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Threading;

    internal sealed partial class IDReadChannelInfosEvents_EventProvider : IDReadChannelInfosEvents_Event, IDisposable
    {
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one IDReadChannelInfosEvents_SinkHelper per successful add. It is null whenever
        /// m_ConnectionPoint is null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Set by Init and cleared together with the list. A null value tells the next add to call
        /// Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        // Methods
        public event IDReadChannelInfosEvents_ValueChangedEventHandler ValueChanged
        {
            // Same pattern as the position events: lazy Init under the instance lock, one Advise
            // per subscriber, and the cookie kept for Unadvise.
            add
            {
                // This is the same instance monitor that Cleanup takes through lock(this).
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDReadChannelInfosEvents_SinkHelper helper = new IDReadChannelInfosEvents_SinkHelper();
                    int pdwCookie = 0;
                    // With a single event on this interface, every helper in the list holds a
                    // ValueChanged delegate unless it was added with null.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ValueChangedDelegate = value;
                    // Adding the same delegate twice yields two helpers, and two removes are then
                    // needed.
                    this.m_aEventSinkHelpers.Add(helper);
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
                        // count is read before removal, so count <= 1 below means the last
                        // subscriber has just left.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadChannelInfosEvents_SinkHelper helper = (IDReadChannelInfosEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Equality compares target and method. An equivalent delegate built
                            // again from the same method therefore unsubscribes the original.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    // The connection point is released only after the last
                                    // Unadvise. A later add starts over through Init.
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Example: with two ValueChanged subscribers, the first remove
                                // sees count = 2 and keeps the connection point. The second sees
                                // count = 1 and releases it.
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

        public IDReadChannelInfosEvents_EventProvider(object container)
        {
            // An InvalidCastException here means the passed object does not implement
            // IConnectionPointContainer. No connection is attempted until the first add.
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
        }

        /// <summary>
        /// Unadvises every helper still listed and releases the connection point under the instance
        /// lock. Returns at once if nothing was subscribed or Cleanup has already run.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadChannelInfosEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // The reference is released only for runtime callable wrappers. A managed
                // connection point is simply dropped.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Runs the cleanup, which walks m_aEventSinkHelpers and calls Unadvise for each, then
            // suppresses the later GC call so no finalizer runs.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The add accessor calls this under the lock when m_ConnectionPoint is null. It creates
        /// the connection point and the list together.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint ppCP = null;
            // The IID of the channel-info source interface, in Guid(byte[]) layout, passed to
            // FindConnectionPoint.
            Guid guid = new Guid(new byte[] { 0x35, 2, 0x58, 7, 0x10, 0xc4, 0x51, 0x41, 0xa4, 150, 0xcd, 0x6c, 0xdf, 0xdb, 0x5d, 0x31 });
            // A failing HRESULT surfaces as an exception here. m_ConnectionPoint stays null, and
            // the add that called Init fails.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
    }
}
namespace FXServer
{
    using System.Runtime.InteropServices;
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Hidden COM-visible sink whose only COM interface is the interpolation event interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDInterpoEvents_SinkHelper : IDInterpoEvents
    {
        // Fields
        public int m_dwCookie;
        /// <summary>
        /// Set by the provider's add after Advise. The helper passes callbacks to this delegate and
        /// to nothing else.
        /// </summary>
        public IDInterpoEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;

        // Methods
        internal IDInterpoEvents_SinkHelper()
        {
            // The constructor is internal, so these helpers are created by code in this assembly,
            // such as the provider's add.
            this.m_dwCookie = 0;
            this.m_ValuesChangedDelegate = null;
        }

        /// <summary>
        /// pChgTime is forwarded as received, with no conversion applied.
        /// </summary>
        public void ValuesChanged(object pChgTime)
        {
            // Because of this check, a helper that was added with a null handler receives
            // callbacks and simply ignores them.
            if (this.m_ValuesChangedDelegate != null)
            {
                this.m_ValuesChangedDelegate(pChgTime);
            }
        }
    }
}
namespace FXServer
{
    using System.Runtime.InteropServices;
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Threading;

    internal sealed partial class IDInterpoEvents_EventProvider : IDInterpoEvents_Event, IDisposable
    {
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One IDInterpoEvents_SinkHelper per successful add. It is null whenever m_ConnectionPoint
        /// is null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value here tells the next add to call Init for a fresh connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        // Methods
        public event IDInterpoEvents_ValuesChangedEventHandler ValuesChanged
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Init runs only while no connection point is held, and it creates both the
                    // connection point and the list together.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDInterpoEvents_SinkHelper helper = new IDInterpoEvents_SinkHelper();
                    int pdwCookie = 0;
                    // If Advise throws, the helper is discarded and never listed. The lock is
                    // still released by finally.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ValuesChangedDelegate = value;
                    // The helper is listed only after its cookie and delegate are set, so remove
                    // and Cleanup always find a usable cookie on it.
                    this.m_aEventSinkHelpers.Add(helper);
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
                        // count taken before RemoveAt; a value of 1 means the list is now empty
                        // and the connection is torn down.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDInterpoEvents_SinkHelper helper = (IDInterpoEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A helper added with a null handler never matches, and passing null
                            // as value matches nothing either.
                            if ((helper.m_ValuesChangedDelegate != null) && helper.m_ValuesChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Only this helper's advisement ends. Other subscribers of
                                // ValuesChanged keep receiving callbacks.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Both fields are null again, so a later add goes through Init
                                    // and starts from an empty list.
                                    this.m_aEventSinkHelpers = null;
                                }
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
        /// Only the container is stored. The connection point lookup waits for the first
        /// subscription.
        /// </summary>
        public IDInterpoEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
        }

        /// <summary>
        /// Uses the same monitor as the accessors. Returns early when no connection point is held,
        /// which makes repeated calls harmless.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Helpers are unadvised in subscription order, each with the cookie stored by its
                // add.
                foreach (IDInterpoEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Runs the cleanup, which walks m_aEventSinkHelpers and calls Unadvise for each, then
            // suppresses the later GC call so no finalizer runs.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Finds the connection point by IID on the stored container and creates a new empty helper
        /// list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint ppCP = null;
            // The IID of the interpolation source interface, in Guid(byte[]) layout, passed to
            // FindConnectionPoint.
            Guid guid = new Guid(new byte[] { 0x38, 240, 0xa5, 0x1c, 0x47, 0x99, 0xe9, 0x44, 0xb5, 11, 8, 0x92, 0x99, 0xbf, 0x47, 0x9c });
            // A container that does not expose this interface makes this call throw, and the
            // provider stays unconnected.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            // The list is created only after the connection point has been assigned, so a failed
            // lookup leaves both fields null.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
    }
}
