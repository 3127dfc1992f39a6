/*
 * Bridges COM connection-point events to .NET events. Each event provider casts its source object
 * to IConnectionPointContainer and looks up one connection point on the first subscription. For
 * every delegate added, it advises a new sink helper and keeps that sink and its cookie in a list.
 * Sink helpers implement the COM source interfaces and pass each incoming call to the delegate
 * they hold, if any. Add, remove and Cleanup all lock the provider instance, so Init creates the
 * connection point and sink list together, and both are set to null together when the last sink is
 * removed or Dispose runs.
 */
namespace FXServer{
    using System;
    using System.Runtime.InteropServices;
    /// <summary><para>IDDriveParameterEvents Event Provider for mapping COM Connection Points to .NET Events.</para></summary>
// This is an internal class. DO NOT USE.
    internal sealed class IDDriveParameterEvents_EventProvider : IDDriveParameterEvents_Event, System.IDisposable {
        
        // Connection point container of the source object
        System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        // Arraylist of RCW Event Helpers
        // These are the publicly available delegates that the user wants us to invoke when the event gets fired.
        System.Collections.ArrayList m_aEventSinkHelpers;
        // Connection point for the event interface
        System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;


        /// <summary><para>Low level function used by Add/Remove delegates to initialize an event connection point and create the helper sink object that receives events from the embedded control.</para></summary>
        private void Init() {
            // The sixteen bytes build the interface ID that FindConnectionPoint asks the container
            // for. Advise later passes IDDriveParameterEvents_SinkHelper objects to that
            // connection point, so this ID and the sink type have to stay in step.
            System.Guid g = new System.Guid(new byte[] { 57, 75, 141, 32, 5, 181, 45, 67, 147, 224, 216, 167, 204, 77, 108, 51 });
            System.Runtime.InteropServices.ComTypes.IConnectionPoint cp = null;
        // A failing HRESULT makes this interop call throw, so the assignments below are skipped.
        // m_ConnectionPoint then stays null and the next add call runs Init again.
        m_ConnectionPointContainer.FindConnectionPoint(ref g, out cp);
        m_ConnectionPoint = cp;
        // The sink list is created only here, right after the connection point. Code that finds
        // m_ConnectionPoint set can therefore expect a list, and the remove methods and Cleanup
        // null both fields together.
        m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ValueChanged'.</para></summary>
        public void add_ValueChanged(IDDriveParameterEvents_ValueChangedEventHandler p_ValueChangedDelegate) {
            // Locks the provider itself, the same object Cleanup locks with lock (this).
            // Subscribing, unsubscribing and disposal on one provider therefore never interleave,
            // and the Exit in the finally releases the lock even when Init or Advise throws.
            System.Threading.Monitor.Enter(this);
            try {
                // Setup is lazy. No connection point exists until the first delegate is added, and
                // none exists again after the last sink is removed or Cleanup runs, so this check
                // re-creates both the connection point and the sink list in those cases.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Every subscription gets its own sink object and its own Advise. Adding the same
                // delegate twice therefore yields two advised sinks and two list entries, and each
                // needs its own remove call.
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        // Advise hands back the cookie that names this sink's connection. The cookie is kept on
        // the sink because Unadvise needs it in the remove methods and in Cleanup. If Advise
        // throws, the sink is never listed.
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only the ValueChanged field is set on this sink. That is how remove_ValueChanged tells
        // its own sinks apart from sinks added for the other events in the same shared list.
        eventSink.m_ValueChangedDelegate = p_ValueChangedDelegate;
        // The sink is listed only after Advise succeeded, so every entry in the list carries a
        // cookie from a completed Advise.
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ValueChanged'.</para></summary>
        public void remove_ValueChanged(IDDriveParameterEvents_ValueChangedEventHandler p_ValueChangedDelegate) {
            // Takes the same instance lock as the add methods and Cleanup. The finally below
            // releases it on every path, including the early return.
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means no subscription is active: nothing was ever added, the last
                // sink was already removed, or Cleanup ran. In that case the call does nothing.
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        // The count is read once. The loop relies on leaving right after a removal, either by the
        // break or, when this was the only sink, because i then reaches the count.
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        // An empty list skips the loop entirely. This happens when Init ran but Advise then threw.
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Sinks added for other events leave this field null and are skipped.
                        // Delegate Equals compares target and method, and for multicast delegates
                        // the whole invocation list. Trace with sinks [A, B] while removing B: i =
                        // 0 fails, i = 1 matches.
                        if ((((eventSink.m_ValueChangedDelegate != null)  
                                    && eventSink.m_ValueChangedDelegate.Equals(p_ValueChangedDelegate))  
                                == true)) {
                // The sink leaves the list before Unadvise runs. Its cookie is still read from the
                // eventSink local, so the removal does not lose it.
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                // If more than one sink existed at the start, only this one is dropped and the
                // connection point stays open for the rest. In the [A, B] trace the count is 2, so
                // the loop breaks here with A still advised.
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                // Reached only when the list held a single sink, and the connection point RCW is
                // then released. IsComObject guards ReleaseComObject, which throws
                // ArgumentException for an object that is not a COM object.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Nulling both fields returns the provider to its state after construction, so the
                // next add runs Init again. Here the count is 1 and i becomes 1 below, which ends
                // the loop.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            // Advances past sinks that did not match. In the single-sink case above, this step
            // just ends the loop.
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ParameterWritten'.</para></summary>
        public void add_ParameterWritten(IDDriveParameterEvents_ParameterWrittenEventHandler p_ParameterWrittenDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        eventSink.m_ParameterWrittenDelegate = p_ParameterWrittenDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ParameterWritten'.</para></summary>
        public void remove_ParameterWritten(IDDriveParameterEvents_ParameterWrittenEventHandler p_ParameterWrittenDelegate) {
            // Same lock discipline as remove_ValueChanged: the provider instance is held for the
            // whole search-and-unadvise.
            System.Threading.Monitor.Enter(this);
            try {
                // Same early exit as the other remove methods: without a sink list there is
                // nothing to unadvise.
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        // The cast holds because only this provider's add methods append to the
                        // list, and each appends an IDDriveParameterEvents_SinkHelper.
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Trace with sinks [V, P, P2], where P2 was added with a delegate equal to
                        // P. At i = 0 the ValueChanged sink has a null field here and is skipped;
                        // at i = 1 P matches. One call removes only the first equal sink, and P2
                        // stays advised.
                        if ((((eventSink.m_ParameterWrittenDelegate != null)  
                                    && eventSink.m_ParameterWrittenDelegate.Equals(p_ParameterWrittenDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                // In that trace numEventSinkHelpers is 3, so the break keeps the connection point
                // open for V and P2.
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ParameterToMemWritten'.</para></summary>
        public void add_ParameterToMemWritten(IDDriveParameterEvents_ParameterToMemWrittenEventHandler p_ParameterToMemWrittenDelegate) {
            // Same locking and lazy Init as add_ValueChanged; the only difference is which
            // delegate field the new sink receives.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // This sink carries only the ParameterToMemWritten delegate, so it is invisible to every
        // other remove method's match test.
        eventSink.m_ParameterToMemWrittenDelegate = p_ParameterToMemWrittenDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ParameterToMemWritten'.</para></summary>
        public void remove_ParameterToMemWritten(IDDriveParameterEvents_ParameterToMemWrittenEventHandler p_ParameterToMemWrittenDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        // Trace with one sink whose field equals the argument. RemoveAt(0) and Unadvise run, and
        // there is no break because 1 < 1 is false. The connection point is then released and both
        // fields nulled, and i becomes 1, which ends the loop.
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // A sink added with a null delegate never matches here, because the null
                        // check fails before Equals is tried.
                        if ((((eventSink.m_ParameterToMemWrittenDelegate != null)  
                                    && eventSink.m_ParameterToMemWrittenDelegate.Equals(p_ParameterToMemWrittenDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ChangeStateWritten'.</para></summary>
        public void add_ChangeStateWritten(IDDriveParameterEvents_ChangeStateWrittenEventHandler p_ChangeStateWrittenDelegate) {
            // A new sink is advised even when an equal ChangeStateWritten delegate is already
            // subscribed.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only this field is set, so the sink is matched solely by remove_ChangeStateWritten.
        eventSink.m_ChangeStateWrittenDelegate = p_ChangeStateWrittenDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ChangeStateWritten'.</para></summary>
        public void remove_ChangeStateWritten(IDDriveParameterEvents_ChangeStateWrittenEventHandler p_ChangeStateWrittenDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Trace with one sink whose field does not match. At i = 0 the test fails,
                        // i becomes 1 and the loop ends, leaving the connection point and list
                        // untouched.
                        if ((((eventSink.m_ChangeStateWrittenDelegate != null)  
                                    && eventSink.m_ChangeStateWrittenDelegate.Equals(p_ChangeStateWrittenDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'DriveParameterTableChanged'.</para></summary>
        public void add_DriveParameterTableChanged(IDDriveParameterEvents_DriveParameterTableChangedEventHandler p_DriveParameterTableChangedDelegate) {
            // Creates the connection point on the first subscription of any event, not just this
            // one, because all events share one connection point and one list.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // This sink forwards nothing but DriveParameterTableChanged from the provider's side,
        // since its other delegate fields keep their constructor defaults.
        eventSink.m_DriveParameterTableChangedDelegate = p_DriveParameterTableChangedDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'DriveParameterTableChanged'.</para></summary>
        public void remove_DriveParameterTableChanged(IDDriveParameterEvents_DriveParameterTableChangedEventHandler p_DriveParameterTableChangedDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Matching is by delegate equality, not by sink identity or cookie, so the
                        // caller must pass a delegate equal to the one it added.
                        if ((((eventSink.m_DriveParameterTableChangedDelegate != null)  
                                    && eventSink.m_DriveParameterTableChangedDelegate.Equals(p_DriveParameterTableChangedDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'DriveParameterTableMatch'.</para></summary>
        public void add_DriveParameterTableMatch(IDDriveParameterEvents_DriveParameterTableMatchEventHandler p_DriveParameterTableMatchDelegate) {
            // Same pattern again: lock, lazy Init, new sink, Advise, record cookie and delegate,
            // then list the sink.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only the DriveParameterTableMatch field is filled on this sink.
        eventSink.m_DriveParameterTableMatchDelegate = p_DriveParameterTableMatchDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'DriveParameterTableMatch'.</para></summary>
        public void remove_DriveParameterTableMatch(IDDriveParameterEvents_DriveParameterTableMatchEventHandler p_DriveParameterTableMatchDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Sinks for other events have a null field here and fall through to the
                        // increment.
                        if ((((eventSink.m_DriveParameterTableMatchDelegate != null)  
                                    && eventSink.m_DriveParameterTableMatchDelegate.Equals(p_DriveParameterTableMatchDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'DriveParameterTableCompleted'.</para></summary>
        public void add_DriveParameterTableCompleted(IDDriveParameterEvents_DriveParameterTableCompletedEventHandler p_DriveParameterTableCompletedDelegate) {
            // Subscribing here also keeps the connection point alive for the other events, since
            // removal releases it only when the list drops from one sink to none.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // The cookie is already stored above, so this sink can be unadvised even if it is never
        // matched by delegate.
        eventSink.m_DriveParameterTableCompletedDelegate = p_DriveParameterTableCompletedDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'DriveParameterTableCompleted'.</para></summary>
        public void remove_DriveParameterTableCompleted(IDDriveParameterEvents_DriveParameterTableCompletedEventHandler p_DriveParameterTableCompletedDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Trace with [T, C], where C holds the matching
                        // DriveParameterTableCompleted delegate. At i = 0 T fails, at i = 1 C
                        // matches and is removed, and the break leaves T advised.
                        if ((((eventSink.m_DriveParameterTableCompletedDelegate != null)  
                                    && eventSink.m_DriveParameterTableCompletedDelegate.Equals(p_DriveParameterTableCompletedDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ParameterWritten2'.</para></summary>
        public void add_ParameterWritten2(IDDriveParameterEvents_ParameterWritten2EventHandler p_ParameterWritten2Delegate) {
            // Same lock and lazy Init; a failure in Init or Advise propagates after the finally
            // releases the lock.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only the ParameterWritten2 field is set; the ParameterWritten field stays empty, so
        // remove_ParameterWritten never matches this sink.
        eventSink.m_ParameterWritten2Delegate = p_ParameterWritten2Delegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ParameterWritten2'.</para></summary>
        public void remove_ParameterWritten2(IDDriveParameterEvents_ParameterWritten2EventHandler p_ParameterWritten2Delegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Equality is tested on the ParameterWritten2 field alone, independent of
                        // any ParameterWritten subscription.
                        if ((((eventSink.m_ParameterWritten2Delegate != null)  
                                    && eventSink.m_ParameterWritten2Delegate.Equals(p_ParameterWritten2Delegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ChangedParameterStored'.</para></summary>
        public void add_ChangedParameterStored(IDDriveParameterEvents_ChangedParameterStoredEventHandler p_ChangedParameterStoredDelegate) {
            // One sink and one Advise per call, as in the other add methods.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // This sink carries only the ChangedParameterStored delegate.
        eventSink.m_ChangedParameterStoredDelegate = p_ChangedParameterStoredDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ChangedParameterStored'.</para></summary>
        public void remove_ChangedParameterStored(IDDriveParameterEvents_ChangedParameterStoredEventHandler p_ChangedParameterStoredDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The first equal sink in list order is the one removed; later equal sinks
                        // need further remove calls.
                        if ((((eventSink.m_ChangedParameterStoredDelegate != null)  
                                    && eventSink.m_ChangedParameterStoredDelegate.Equals(p_ChangedParameterStoredDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ChangedParameterValue'.</para></summary>
        public void add_ChangedParameterValue(IDDriveParameterEvents_ChangedParameterValueEventHandler p_ChangedParameterValueDelegate) {
            // Same locking and lazy setup as the other add methods.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only the ChangedParameterValue delegate is stored on this sink.
        eventSink.m_ChangedParameterValueDelegate = p_ChangedParameterValueDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ChangedParameterValue'.</para></summary>
        public void remove_ChangedParameterValue(IDDriveParameterEvents_ChangedParameterValueEventHandler p_ChangedParameterValueDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // A delegate that was never added finds no match, so the loop runs to the
                        // end and nothing changes.
                        if ((((eventSink.m_ChangedParameterValueDelegate != null)  
                                    && eventSink.m_ChangedParameterValueDelegate.Equals(p_ChangedParameterValueDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ParameterPercentCompleted'.</para></summary>
        public void add_ParameterPercentCompleted(IDDriveParameterEvents_ParameterPercentCompletedEventHandler p_ParameterPercentCompletedDelegate) {
            // Same pattern: lazy Init under the instance lock, then a new advised sink.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper eventSink = new IDDriveParameterEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only the ParameterPercentCompleted field is set on this sink.
        eventSink.m_ParameterPercentCompletedDelegate = p_ParameterPercentCompletedDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ParameterPercentCompleted'.</para></summary>
        public void remove_ParameterPercentCompleted(IDDriveParameterEvents_ParameterPercentCompletedEventHandler p_ParameterPercentCompletedDelegate) {
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDDriveParameterEvents_SinkHelper eventSink = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // When this is the provider's last sink, removing it also releases and
                        // nulls the shared connection point below.
                        if ((((eventSink.m_ParameterPercentCompletedDelegate != null)  
                                    && eventSink.m_ParameterPercentCompletedDelegate.Equals(p_ParameterPercentCompletedDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>The class constructor.</para></summary>
        public IDDriveParameterEvents_EventProvider(object pYourObjectWithEvents) {
            // Only stores the cast; no COM call happens until the first add. An argument that does
            // not implement IConnectionPointContainer makes the cast throw InvalidCastException
            // here, before any subscription.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pYourObjectWithEvents));
        }

        /// <summary>
        /// Explicit interface events can be reached only through an IDDriveParameterEvents_Event
        /// reference. Their accessors forward to the public add_ and remove_ methods, which hold
        /// all the locking and connection logic.
        /// </summary>
        event IDDriveParameterEvents_ValueChangedEventHandler IDDriveParameterEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Same forwarding as ValueChanged: += advises a new sink and -= removes the first sink
        /// holding an equal delegate.
        /// </summary>
        event IDDriveParameterEvents_ParameterWrittenEventHandler IDDriveParameterEvents_Event.ParameterWritten
        {
            add { this.add_ParameterWritten(value); }
            remove { this.remove_ParameterWritten(value); }
        }

        event IDDriveParameterEvents_ParameterToMemWrittenEventHandler IDDriveParameterEvents_Event.ParameterToMemWritten
        {
            add { this.add_ParameterToMemWritten(value); }
            remove { this.remove_ParameterToMemWritten(value); }
        }

        event IDDriveParameterEvents_ChangeStateWrittenEventHandler IDDriveParameterEvents_Event.ChangeStateWritten
        {
            add { this.add_ChangeStateWritten(value); }
            remove { this.remove_ChangeStateWritten(value); }
        }

        event IDDriveParameterEvents_DriveParameterTableChangedEventHandler IDDriveParameterEvents_Event.DriveParameterTableChanged
        {
            add { this.add_DriveParameterTableChanged(value); }
            remove { this.remove_DriveParameterTableChanged(value); }
        }

        event IDDriveParameterEvents_DriveParameterTableMatchEventHandler IDDriveParameterEvents_Event.DriveParameterTableMatch
        {
            add { this.add_DriveParameterTableMatch(value); }
            remove { this.remove_DriveParameterTableMatch(value); }
        }

        event IDDriveParameterEvents_DriveParameterTableCompletedEventHandler IDDriveParameterEvents_Event.DriveParameterTableCompleted
        {
            add { this.add_DriveParameterTableCompleted(value); }
            remove { this.remove_DriveParameterTableCompleted(value); }
        }

        event IDDriveParameterEvents_ParameterWritten2EventHandler IDDriveParameterEvents_Event.ParameterWritten2
        {
            add { this.add_ParameterWritten2(value); }
            remove { this.remove_ParameterWritten2(value); }
        }

        event IDDriveParameterEvents_ChangedParameterStoredEventHandler IDDriveParameterEvents_Event.ChangedParameterStored
        {
            add { this.add_ChangedParameterStored(value); }
            remove { this.remove_ChangedParameterStored(value); }
        }

        event IDDriveParameterEvents_ChangedParameterValueEventHandler IDDriveParameterEvents_Event.ChangedParameterValue
        {
            add { this.add_ChangedParameterValue(value); }
            remove { this.remove_ChangedParameterValue(value); }
        }

        event IDDriveParameterEvents_ParameterPercentCompletedEventHandler IDDriveParameterEvents_Event.ParameterPercentCompleted
        {
            add { this.add_ParameterPercentCompleted(value); }
            remove { this.remove_ParameterPercentCompleted(value); }
        }

        /// <summary>
        /// Unadvises every tracked sink and releases the connection point in one step, where the
        /// remove methods drop one sink per call. It takes the same lock as those methods.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // There is nothing to undo when no connection point exists: nothing was
                // subscribed, the last sink was already removed, or Cleanup already ran. A
                // repeated Dispose therefore does nothing.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each sink's own cookie ends its own connection. The entries are not removed one
                // by one, because the whole list is dropped below.
                foreach (IDDriveParameterEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // IsComObject guards ReleaseComObject, which accepts only COM objects.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Returns the provider to its state after construction, so a later add would call
                // Init again.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary><para>Releases the event connections.</para></summary>
        public void Dispose() {
            // Disposing runs the provider's clean-up logic directly and then suppresses the
            // runtime finalizer, so that logic runs only once.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary><para>IDGroupManagerEvents_SinkHelper</para></summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDGroupManagerEvents_SinkHelper : IDGroupManagerEvents {
        
        // Event delegate for the 'ErrorHandler' event member.
        public IDGroupManagerEvents_ErrorHandlerEventHandler m_ErrorHandlerDelegate;

        // Event delegate for the 'AssignmentChanged' event member.
        public IDGroupManagerEvents_AssignmentChangedEventHandler m_AssignmentChangedDelegate;
        // Cookie for advising the tool of events.
        public int m_dwCookie;

        /// <summary><para>Helper method of the source interface that calls into the event multicast delegate.</para></summary>
        public void ErrorHandler(string sBase, short Error) {
            // The provider's add methods set one delegate field per sink. A sink advised for
            // AssignmentChanged has a null m_ErrorHandlerDelegate, so an incoming ErrorHandler
            // call on it is ignored.
            if ((this.m_ErrorHandlerDelegate != null)) {
                // Both arguments pass straight through to every handler in the delegate's
                // invocation list. An exception thrown by a handler propagates out of this method.
                this.m_ErrorHandlerDelegate(sBase, Error);
                return;
            }
        }

        /// <summary><para>Helper method of the source interface that calls into the event multicast delegate.</para></summary>
        public void AssignmentChanged(short group, short NewLoc) {
            // Same null guard: only a sink created by add_AssignmentChanged holds this delegate.
            if ((this.m_AssignmentChangedDelegate != null)) {
                this.m_AssignmentChangedDelegate(group, NewLoc);
                return;
            }
        }
        
        /// <summary><para>The default constructor.</para></summary>
        internal IDGroupManagerEvents_SinkHelper() {
            // All fields start empty. add_ErrorHandler or add_AssignmentChanged fills m_dwCookie
            // after Advise and then sets one delegate field.
            this.m_dwCookie = 0;
            this.m_ErrorHandlerDelegate = null;
            this.m_AssignmentChangedDelegate = null;
        }
    }
    
    /// <summary><para>IDGroupManagerEvents Event Provider for mapping COM Connection Points to .NET Events.</para></summary>
// This is an internal class. DO NOT USE.
    internal sealed class IDGroupManagerEvents_EventProvider : IDGroupManagerEvents_Event, System.IDisposable {
        
        // Connection point container of the source object
        System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        // Arraylist of RCW Event Helpers
        // These are the publicly available delegates that the user wants us to invoke when the event gets fired.
        System.Collections.ArrayList m_aEventSinkHelpers;
        // Connection point for the event interface
        System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;


        /// <summary><para>Low level function used by Add/Remove delegates to initialize an event connection point and create the helper sink object that receives events from the embedded control.</para></summary>
        private void Init() {
            // Interface ID for this provider's connection point, built the same way as in the
            // drive-parameter provider. Advise passes IDGroupManagerEvents_SinkHelper objects to
            // the connection point it names.
            System.Guid g = new System.Guid(new byte[] { 45, 223, 36, 170, 209, 59, 250, 74, 169, 2, 10, 29, 53, 7, 191, 183 });
            System.Runtime.InteropServices.ComTypes.IConnectionPoint cp = null;
        // If the lookup throws, the assignments below are skipped, so m_ConnectionPoint stays null
        // and the next add retries.
        m_ConnectionPointContainer.FindConnectionPoint(ref g, out cp);
        m_ConnectionPoint = cp;
        // The list is created together with the connection point; both return to null together in
        // the remove methods and Cleanup.
        m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'ErrorHandler'.</para></summary>
        public void add_ErrorHandler(IDGroupManagerEvents_ErrorHandlerEventHandler p_ErrorHandlerDelegate) {
            // Locks the provider instance, the same object Cleanup locks, so concurrent
            // subscriptions cannot both run Init or corrupt the list.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // One sink per subscription, so adding the same ErrorHandler delegate twice yields
                // two advised sinks.
                IDGroupManagerEvents_SinkHelper eventSink = new IDGroupManagerEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only m_ErrorHandlerDelegate is set, which is what ErrorHandler on the sink checks before
        // forwarding.
        eventSink.m_ErrorHandlerDelegate = p_ErrorHandlerDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'ErrorHandler'.</para></summary>
        public void remove_ErrorHandler(IDGroupManagerEvents_ErrorHandlerEventHandler p_ErrorHandlerDelegate) {
            // Same lock as the add methods and Cleanup, released by the finally on every path.
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        // The count is read once. The loop ends after a removal either by the break or because i
        // reaches a count of 1.
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDGroupManagerEvents_SinkHelper eventSink = ((IDGroupManagerEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Trace with [E, A], where E holds the ErrorHandler delegate being
                        // removed. At i = 0 E matches; the count is 2, so the loop breaks and A
                        // stays advised.
                        if ((((eventSink.m_ErrorHandlerDelegate != null)  
                                    && eventSink.m_ErrorHandlerDelegate.Equals(p_ErrorHandlerDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                // With more than one sink, only the matched one is dropped and the shared
                // connection point stays open.
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                // Only the last remaining sink reaches this release of the connection point RCW.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Back to the constructed state: the next add runs Init and advises on a freshly
                // found connection point.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to add an event delegate for 'AssignmentChanged'.</para></summary>
        public void add_AssignmentChanged(IDGroupManagerEvents_AssignmentChangedEventHandler p_AssignmentChangedDelegate) {
            // Same lock and lazy Init as add_ErrorHandler.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDGroupManagerEvents_SinkHelper eventSink = new IDGroupManagerEvents_SinkHelper();
        int cookie = 0;
        this.m_ConnectionPoint.Advise(eventSink, out cookie);
        eventSink.m_dwCookie = cookie;
        // Only m_AssignmentChangedDelegate is set, so AssignmentChanged on this sink forwards and
        // ErrorHandler does nothing.
        eventSink.m_AssignmentChangedDelegate = p_AssignmentChangedDelegate;
        this.m_aEventSinkHelpers.Add(eventSink);
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>method that allows the Add/Remove delegates to remove an event delegate for 'AssignmentChanged'.</para></summary>
        public void remove_AssignmentChanged(IDGroupManagerEvents_AssignmentChangedEventHandler p_AssignmentChangedDelegate) {
            // An early return under the lock still releases it through the finally.
            System.Threading.Monitor.Enter(this);
            try {
                if (((this.m_aEventSinkHelpers != null)  
                            == false)) {
            return;
        }
        // An empty list, left when Init ran but Advise threw, skips the loop.
        int numEventSinkHelpers = this.m_aEventSinkHelpers.Count;
        int i = 0;
        if ((0 < numEventSinkHelpers)) {
                    do {
                        IDGroupManagerEvents_SinkHelper eventSink = ((IDGroupManagerEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Sinks added for ErrorHandler have a null field here and never match.
                        if ((((eventSink.m_AssignmentChangedDelegate != null)  
                                    && eventSink.m_AssignmentChangedDelegate.Equals(p_AssignmentChangedDelegate))  
                                == true)) {
                this.m_aEventSinkHelpers.RemoveAt(i);
                this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                // Trace with a single matching sink: 1 < 1 is false, so the connection point is
                // released, both fields are nulled, and i then reaches 1, ending the loop.
                if ((1 < numEventSinkHelpers)) {
                    break;
                }
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
            i = (i + 1);
                    } while ((i < numEventSinkHelpers));
        }
            }
            finally {
        System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary><para>The class constructor.</para></summary>
        public IDGroupManagerEvents_EventProvider(object pYourObjectWithEvents) {
            // Stores the cast only. A source that lacks IConnectionPointContainer throws
            // InvalidCastException here rather than at the first subscription.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pYourObjectWithEvents));
        }

        /// <summary>
        /// The explicit interface event forwards += and -= to the public methods, which do the
        /// locking and COM work.
        /// </summary>
        event IDGroupManagerEvents_ErrorHandlerEventHandler IDGroupManagerEvents_Event.ErrorHandler
        {
            add { this.add_ErrorHandler(value); }
            remove { this.remove_ErrorHandler(value); }
        }

        /// <summary>
        /// Same forwarding for AssignmentChanged.
        /// </summary>
        event IDGroupManagerEvents_AssignmentChangedEventHandler IDGroupManagerEvents_Event.AssignmentChanged
        {
            add { this.add_AssignmentChanged(value); }
            remove { this.remove_AssignmentChanged(value); }
        }

        /// <summary>
        /// Ends all remaining subscriptions at once under the same lock the add and remove methods
        /// use.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // No connection point means nothing is advised, so a second Dispose or a Dispose
                // without subscriptions returns here.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each cookie ends exactly the connection its sink was advised on.
                foreach (IDGroupManagerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // The RCW is released only if it really is a COM object, because ReleaseComObject
                // throws ArgumentException otherwise.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // After this a later add would run Init again.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary><para>Releases the event connections.</para></summary>
        public void Dispose() {
            // The clean-up logic runs once here, and the runtime finalizer is then suppressed.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary><para>IDReadSolicitedInputEvents_SinkHelper</para></summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSolicitedInputEvents_SinkHelper : IDReadSolicitedInputEvents {
        
        // Event delegate for the 'ValueChanged' event member.
        public IDReadSolicitedInputEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        // Cookie for advising the tool of events.
        public int m_dwCookie;

        /// <summary><para>Helper method of the source interface that calls into the event multicast delegate.</para></summary>
        public void ValueChanged(short Index, short Value) {
            // Forwards only when a delegate is set; a sink whose delegate is null ignores the
            // incoming call.
            if ((this.m_ValueChangedDelegate != null)) {
                // Index and Value pass through unchanged to every handler in the delegate's
                // invocation list.
                this.m_ValueChangedDelegate(Index, Value);
                return;
            }
        }
        
        /// <summary><para>The default constructor.</para></summary>
        internal IDReadSolicitedInputEvents_SinkHelper() {
            // Starts with no cookie and no delegate; whoever advises this sink is expected to set
            // both.
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
