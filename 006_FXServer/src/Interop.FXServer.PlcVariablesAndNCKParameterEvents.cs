/*
 * Bridges two COM event sources, one for PLC variables and one for NCK parameters, to .NET events
 * using the standard connection-point pattern. Each event provider wraps the source object's
 * IConnectionPointContainer. It looks up one connection point when the first handler is added. For
 * every handler it creates a fresh sink helper, registers it with Advise and keeps it in a list
 * together with its cookie. The source calls back into the sink helpers, and each callback is
 * forwarded to the one delegate stored in that helper. Removing a handler finds its helper, calls
 * Unadvise with the cookie and, once the last helper is gone, releases the connection point;
 * Dispose unadvises whatever is left.
 */
namespace FXServer
{
    internal sealed partial class IDPlcVariablesEvents_EventProvider : IDPlcVariablesEvents_Event, System.IDisposable
    {
        /// <summary>
        /// COM object given to the constructor, cast to the connection-point container interface;
        /// Init asks it for the event connection point. It is kept for the provider's whole
        /// lifetime and never cleared, so Init can run again after the last handler has been
        /// removed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per subscribed handler, in subscription order. It is created together
        /// with m_ConnectionPoint in Init and set back to null together with it. The remove methods
        /// test this field for null, and Cleanup tests the connection point.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point for the event interface, fetched lazily. It is null before the first
        /// add, and again after the last handler is removed or Cleanup runs; the add methods treat
        /// null as the signal to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called only from the add methods, while they hold the lock. It looks up the connection
        /// point by the outgoing interface ID and starts an empty helper list. If
        /// FindConnectionPoint throws, the assignment below never runs, so the fields keep their
        /// old values and the calling add fails before any Advise.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pLocConnectionPoint;
            System.Guid guidSink;
            // Interface ID of the outgoing event interface whose connection point is wanted, built
            // from its 16 raw bytes.
            guidSink= new System.Guid(new byte[16] {50, 138, 137, 215, 177, 174, 221, 68, 156, 254, 149, 12, 122, 157, 173, 107});
            // The ComTypes signature returns void, so a failing HRESULT, such as the container
            // having no connection point for this ID, is raised as an exception rather than
            // returned as a null out value.
            m_ConnectionPointContainer.FindConnectionPoint(ref (guidSink),out(pLocConnectionPoint));
            m_ConnectionPoint=pLocConnectionPoint;
            m_aEventSinkHelpers= new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes one handler to Symbols. Each call creates its own sink helper and its own
        /// Advise registration, even when the same delegate is added twice. The source then calls
        /// each helper separately, and one remove undoes only one registration.
        /// </summary>
        public void add_Symbols(IDPlcVariablesEvents_SymbolsEventHandler NewDelegate)
        {
            lock(this)
            {
                // This is the first subscription, or the first after the connection was torn down,
                // so the connection point and list must exist before Advise uses them.
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                // Advise registers the helper with the COM source and returns a cookie that
                // identifies this one registration. If Advise throws, the exception leaves the
                // list as it was and the helper is not kept.
                m_ConnectionPoint.Advise(helper,out(cookie));
                // The cookie is stored on the helper because the remove methods and Cleanup read
                // it back from there to call Unadvise.
                helper.m_dwCookie=cookie;
                // Only the Symbols field is set; the remove methods each compare only their own
                // event's field.
                helper.m_SymbolsDelegate=NewDelegate;
                // The helper is added only after a successful Advise, so each helper in the list
                // has a cookie from the source.
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one handler from Symbols. It scans the list for the first helper whose
        /// Symbols delegate equals the given one, removes it and unadvises it; at most one helper
        /// goes per call. An unknown delegate, or a call made while no connection exists, changes
        /// nothing.
        /// </summary>
        public void remove_Symbols(IDPlcVariablesEvents_SymbolsEventHandler OldDelegate)
        {
            lock(this)
            {
                // Null means no connection has been set up yet, or it has already been torn down,
                // so there is nothing to unadvise.
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    // n is the count before any removal. The loop breaks straight after a removal,
                    // so the list shrinking under index i never causes a skip or an out-of-range
                    // read.
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            // Every Add call in this class stores a sink helper of this type, so
                            // the cast matches what the add methods put in.
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_SymbolsDelegate;
                            // Delegate.Equals compares target and method, so a new delegate built
                            // for the same method on the same object matches the one that was
                            // added. A null OldDelegate matches nothing.
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                // The helper is taken out of the list before Unadvise. If Unadvise
                                // then throws, the helper is already untracked and Cleanup will
                                // not visit it.
                                m_aEventSinkHelpers.RemoveAt(i);
                                // Tells the source to stop calling this helper, which is
                                // identified by the cookie Advise returned.
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // While other helpers remain registered, the connection point is
                                // kept. Example: for list [A, B, C], removing B goes like this:
                                // i=0 fails the compare, i=1 matches, B is removed and unadvised,
                                // and since n=3 > 1 the loop ends with [A, C] and the connection
                                // intact.
                                if ((n>1))
                                {
                                    break;
                                }
                                // Reached only when n was 1, so the helper just removed was the
                                // last one. ReleaseComObject is called only when the connection
                                // point really is a COM object, because it throws for plain
                                // managed objects.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Nulling both fields puts the provider back in its initial state:
                                // the next add calls Init again, and Cleanup returns at once.
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Same subscription steps as add_Symbols, storing the handler in the helper's
        /// ReadVariablesChanged field; each call yields its own Advise registration.
        /// </summary>
        public void add_ReadVariablesChanged(IDPlcVariablesEvents_ReadVariablesChangedEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                // A failed Advise throws before the cookie or delegate is stored, so no half-built
                // helper reaches the list.
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ReadVariablesChangedDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the first helper whose ReadVariablesChanged delegate equals OldDelegate, and
        /// tears the connection down if that helper was the only one left.
        /// </summary>
        public void remove_ReadVariablesChanged(IDPlcVariablesEvents_ReadVariablesChangedEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Only this event's field is compared, so a handler added for
                            // ReadVariablesChanged is not matched by removing the same delegate
                            // from another event.
                            tempObject1=helper.m_ReadVariablesChangedDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // n counts the helpers of every event, not only this one. The
                                // connection therefore stays open while any helper remains,
                                // whatever event it serves.
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes to AbortReadVariables through its own helper and Advise registration.
        /// </summary>
        public void add_AbortReadVariables(IDPlcVariablesEvents_AbortReadVariablesEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_AbortReadVariablesDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one AbortReadVariables handler; all other helpers and their registrations
        /// are left alone.
        /// </summary>
        public void remove_AbortReadVariables(IDPlcVariablesEvents_AbortReadVariablesEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_AbortReadVariablesDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                // Removal and Unadvise happen inside the same lock as the add
                                // methods, so an add running concurrently cannot see the list
                                // half-updated.
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                // Runs only after the last helper of any event was removed,
                                // releasing the wrapper before both fields are cleared.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a VariablesWritten handler; the lock serializes this with every other add and
        /// remove on the same provider.
        /// </summary>
        public void add_VariablesWritten(IDPlcVariablesEvents_VariablesWrittenEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_VariablesWrittenDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one VariablesWritten handler. If the same delegate was added twice, two
        /// calls are needed, one for each helper.
        /// </summary>
        public void remove_VariablesWritten(IDPlcVariablesEvents_VariablesWrittenEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_VariablesWrittenDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                // Release and field reset here mirror Cleanup, so later adds and
                                // Dispose behave the same whichever path tore the connection down.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes an InvalidReadList handler, calling Init first if no connection point exists.
        /// </summary>
        public void add_InvalidReadList(IDPlcVariablesEvents_InvalidReadListEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_InvalidReadListDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one InvalidReadList handler, matched by delegate equality on that field
        /// only.
        /// </summary>
        public void remove_InvalidReadList(IDPlcVariablesEvents_InvalidReadListEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_InvalidReadListDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with only this helper registered, n=1. The test fails,
                                // so the connection point is released and both fields become null.
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a VariablesWritten2 handler with a new helper and cookie.
        /// </summary>
        public void add_VariablesWritten2(IDPlcVariablesEvents_VariablesWritten2EventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_VariablesWritten2Delegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one VariablesWritten2 handler; a delegate that was never added leaves
        /// everything unchanged.
        /// </summary>
        public void remove_VariablesWritten2(IDPlcVariablesEvents_VariablesWritten2EventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_VariablesWritten2Delegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ReadOnceVariablesChanged handler; like every add here, it needs the
        /// container from the constructor to support this event's connection point.
        /// </summary>
        public void add_ReadOnceVariablesChanged(IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ReadOnceVariablesChangedDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ReadOnceVariablesChanged handler, releasing the connection if no
        /// helpers remain afterwards.
        /// </summary>
        public void remove_ReadOnceVariablesChanged(IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ReadOnceVariablesChangedDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ReadOnceInvalidReadList handler with its own helper and Advise
        /// registration.
        /// </summary>
        public void add_ReadOnceInvalidReadList(IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDPlcVariablesEvents_SinkHelper helper;
                helper= new IDPlcVariablesEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ReadOnceInvalidReadListDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ReadOnceInvalidReadList handler, using the same scan-remove-unadvise
        /// steps as the other remove methods.
        /// </summary>
        public void remove_ReadOnceInvalidReadList(IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDPlcVariablesEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDPlcVariablesEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ReadOnceInvalidReadListDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                // Reached only for the last remaining helper; afterwards a new add
                                // starts again from Init.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Stores the container and nothing more; no COM call happens until the first handler is
        /// added. The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public IDPlcVariablesEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer=((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        /// <summary>
        /// These explicit interface events route += and -= on the event interface to the public
        /// add_ and remove_ methods, so both paths share one lock and one helper list.
        /// </summary>
        event IDPlcVariablesEvents_AbortReadVariablesEventHandler IDPlcVariablesEvents_Event.AbortReadVariables
        {
            add { this.add_AbortReadVariables(value); }
            remove { this.remove_AbortReadVariables(value); }
        }

        event IDPlcVariablesEvents_InvalidReadListEventHandler IDPlcVariablesEvents_Event.InvalidReadList
        {
            add { this.add_InvalidReadList(value); }
            remove { this.remove_InvalidReadList(value); }
        }

        event IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler IDPlcVariablesEvents_Event.ReadOnceInvalidReadList
        {
            add { this.add_ReadOnceInvalidReadList(value); }
            remove { this.remove_ReadOnceInvalidReadList(value); }
        }

        event IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler IDPlcVariablesEvents_Event.ReadOnceVariablesChanged
        {
            add { this.add_ReadOnceVariablesChanged(value); }
            remove { this.remove_ReadOnceVariablesChanged(value); }
        }

        event IDPlcVariablesEvents_ReadVariablesChangedEventHandler IDPlcVariablesEvents_Event.ReadVariablesChanged
        {
            add { this.add_ReadVariablesChanged(value); }
            remove { this.remove_ReadVariablesChanged(value); }
        }

        event IDPlcVariablesEvents_SymbolsEventHandler IDPlcVariablesEvents_Event.Symbols
        {
            add { this.add_Symbols(value); }
            remove { this.remove_Symbols(value); }
        }

        event IDPlcVariablesEvents_VariablesWrittenEventHandler IDPlcVariablesEvents_Event.VariablesWritten
        {
            add { this.add_VariablesWritten(value); }
            remove { this.remove_VariablesWritten(value); }
        }

        event IDPlcVariablesEvents_VariablesWritten2EventHandler IDPlcVariablesEvents_Event.VariablesWritten2
        {
            add { this.add_VariablesWritten2(value); }
            remove { this.remove_VariablesWritten2(value); }
        }

        /// <summary>
        /// Unadvises every remaining helper and releases the connection point, holding the same
        /// lock as add and remove so it cannot interleave with them.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // A null connection point means nothing is registered. This also makes a second
                // Dispose return at once.
                if (this.m_ConnectionPoint == null)
                    return;
                // Helpers are unadvised in list order and the whole list is dropped afterwards
                // instead of removing them one by one. If an Unadvise throws, the loop stops there
                // and the fields below are not reset.
                foreach (IDPlcVariablesEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Same wrapper release as in the remove methods, guarded because ReleaseComObject
                // throws for objects that are not COM objects.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Public teardown: unregisters all handlers at once, whatever events they were added for.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            // Tells the garbage collector not to run a finalizer for this object, because Cleanup
            // has already done the teardown.
            System.GC.SuppressFinalize(this);
        }
        
    }
    /// <summary>
    /// COM-visible callback object for the NCK parameter source. ClassInterfaceType.None means COM
    /// sees only the IDNCKParameterEvents interface it implements, and FHidden hides the class in
    /// type library browsers. Each instance is created by one add method of the provider below. It
    /// has at most one delegate set, plus the cookie of its Advise registration, and forwards only
    /// the matching callback.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None),
     System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDNCKParameterEvents_SinkHelper : IDNCKParameterEvents
    {
        /// <summary>
        /// Public so the provider can set and compare the delegates directly. The constructor nulls
        /// them all and each add method sets exactly one.
        /// </summary>
        public IDNCKParameterEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDNCKParameterEvents_ParameterWrittenEventHandler m_ParameterWrittenDelegate;
        public IDNCKParameterEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;
        public IDNCKParameterEvents_ParameterStaticWrittenEventHandler m_ParameterStaticWrittenDelegate;
        public IDNCKParameterEvents_ParameterTableValueChangedEventHandler m_ParameterTableValueChangedDelegate;
        public IDNCKParameterEvents_ParameterTableCompletedEventHandler m_ParameterTableCompletedDelegate;
        /// <summary>
        /// Cookie from Advise, zero until the provider stores it. The provider passes it to
        /// Unadvise to cancel this helper's registration.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Called by the COM source. The arguments go through unchanged, with the object parameters
        /// holding whatever COM interop marshalled from the source. A helper created for another
        /// event has a null field here, so the call does nothing.
        /// </summary>
        public void ValueChanged(short Address, short Value, object TableIndex, object TableValue)
        {
            if ((m_ValueChangedDelegate!=null))
            {
                m_ValueChangedDelegate(Address, Value, TableIndex, TableValue);
            }
        }
        
        /// <summary>
        /// Forwards the result code to the ParameterWritten handler if this helper has one;
        /// otherwise the callback is ignored.
        /// </summary>
        public void ParameterWritten(short Result)
        {
            if ((m_ParameterWrittenDelegate!=null))
            {
                m_ParameterWrittenDelegate(Result);
            }
        }
        
        /// <summary>
        /// All eight arguments go to the ValueChanged2 handler in the same order; a helper without
        /// that handler ignores the call.
        /// </summary>
        public void ValueChanged2(short Address, short ErrorNum, string Name, object Value, object TableIndex, object TableValue, object LTime, int UserTag)
        {
            if ((m_ValueChanged2Delegate!=null))
            {
                m_ValueChanged2Delegate(Address, ErrorNum, Name, Value, TableIndex, TableValue, LTime, UserTag);
            }
        }
        /// <summary>
        /// Forwards ClientTag, Address and Result unchanged to the ParameterStaticWritten handler,
        /// if set.
        /// </summary>
        public void ParameterStaticWritten(int ClientTag, short Address, short Result)
        {
            if ((m_ParameterStaticWrittenDelegate!=null))
            {
                m_ParameterStaticWrittenDelegate(ClientTag, Address, Result);
            }
        }
        
        /// <summary>
        /// Forwards all seven arguments unchanged to the ParameterTableValueChanged handler, if
        /// set.
        /// </summary>
        public void ParameterTableValueChanged(short Address, short ErrorNum, string Name, object Value, object TableIndex, object TableValue, object LTime)
        {
            if ((m_ParameterTableValueChangedDelegate!=null))
            {
                m_ParameterTableValueChangedDelegate(Address, ErrorNum, Name, Value, TableIndex, TableValue, LTime);
            }
        }
        
        /// <summary>
        /// Forwards the int result to the ParameterTableCompleted handler, if set.
        /// </summary>
        public void ParameterTableCompleted(int Result)
        {
            if ((m_ParameterTableCompletedDelegate!=null))
            {
                m_ParameterTableCompletedDelegate(Result);
            }
        }
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly, here the provider's add
        /// methods, creates helpers. Every delegate starts null, which lets each callback and each
        /// remove method skip helpers that belong to other events.
        /// </summary>
        internal IDNCKParameterEvents_SinkHelper()
        {
            m_dwCookie=0;
            m_ValueChangedDelegate= null;
            m_ParameterWrittenDelegate= null;
            m_ValueChanged2Delegate= null;
            m_ParameterStaticWrittenDelegate= null;
            m_ParameterTableValueChangedDelegate= null;
            m_ParameterTableCompletedDelegate= null;
        }
    }
    
    internal sealed partial class IDNCKParameterEvents_EventProvider : IDNCKParameterEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Same connection-point bookkeeping as the PLC provider, for the NCK parameter source: the
        /// container from the constructor, the list of live helpers, and the lazily created
        /// connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called from the add methods under their lock when no connection point exists; it looks
        /// up this source's event connection point and starts a new helper list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pLocConnectionPoint;
            System.Guid guidSink;
            // Interface ID of the NCK parameter event interface, given as its 16 raw bytes.
            guidSink= new System.Guid(new byte[16] {225, 228, 75, 112, 208, 124, 200, 73, 152, 101, 158, 53, 46, 232, 213, 234});
            // A failing lookup is raised as an exception, leaving m_ConnectionPoint null so the
            // next add retries Init.
            m_ConnectionPointContainer.FindConnectionPoint(ref (guidSink),out(pLocConnectionPoint));
            m_ConnectionPoint=pLocConnectionPoint;
            m_aEventSinkHelpers= new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes a ValueChanged handler with a new helper and Advise registration. Adding the
        /// same delegate twice means the handler runs twice for each event.
        /// </summary>
        public void add_ValueChanged(IDNCKParameterEvents_ValueChangedEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                // Advise runs before the delegate is stored. A ValueChanged callback arriving in
                // between finds m_ValueChangedDelegate still null, and the helper's null check
                // drops it.
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ValueChangedDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes the first helper whose ValueChanged delegate equals OldDelegate, and
        /// releases the connection point if that helper was the only one.
        /// </summary>
        public void remove_ValueChanged(IDNCKParameterEvents_ValueChangedEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            // Helpers added for other NCK events keep this field null from the
                            // constructor, so they fail the null test and are passed over.
                            tempObject1=helper.m_ValueChangedDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with two helpers for different events, n=2, so after
                                // removing this one the connection point stays for the other
                                // helper.
                                if ((n>1))
                                {
                                    break;
                                }
                                // Only after the last helper is gone is the wrapper released and
                                // both fields cleared, so the next add starts from Init.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a ParameterWritten handler with its own helper and cookie.
        /// </summary>
        public void add_ParameterWritten(IDNCKParameterEvents_ParameterWrittenEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ParameterWrittenDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ParameterWritten handler; helpers for other events are skipped by the
        /// null test on this field.
        /// </summary>
        public void remove_ParameterWritten(IDNCKParameterEvents_ParameterWrittenEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ParameterWrittenDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ValueChanged2 handler. This is independent of any ValueChanged handler,
        /// since each uses a separate helper.
        /// </summary>
        public void add_ValueChanged2(IDNCKParameterEvents_ValueChanged2EventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ValueChanged2Delegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ValueChanged2 handler and unadvises its helper.
        /// </summary>
        public void remove_ValueChanged2(IDNCKParameterEvents_ValueChanged2EventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ValueChanged2Delegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ParameterStaticWritten handler with its own helper and cookie.
        /// </summary>
        public void add_ParameterStaticWritten(IDNCKParameterEvents_ParameterStaticWrittenEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ParameterStaticWrittenDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ParameterStaticWritten handler, matched by delegate equality.
        /// </summary>
        public void remove_ParameterStaticWritten(IDNCKParameterEvents_ParameterStaticWrittenEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ParameterStaticWrittenDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ParameterTableValueChanged handler with its own helper and cookie.
        /// </summary>
        public void add_ParameterTableValueChanged(IDNCKParameterEvents_ParameterTableValueChangedEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ParameterTableValueChangedDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ParameterTableValueChanged handler; the list order of the remaining
        /// helpers is kept.
        /// </summary>
        public void remove_ParameterTableValueChanged(IDNCKParameterEvents_ParameterTableValueChangedEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ParameterTableValueChangedDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes a ParameterTableCompleted handler with its own helper and cookie.
        /// </summary>
        public void add_ParameterTableCompleted(IDNCKParameterEvents_ParameterTableCompletedEventHandler NewDelegate)
        {
            lock(this)
            {
                if ((m_ConnectionPoint==null))
                {
                    Init();
                }
                IDNCKParameterEvents_SinkHelper helper;
                helper= new IDNCKParameterEvents_SinkHelper();
                int cookie=0;
                m_ConnectionPoint.Advise(helper,out(cookie));
                helper.m_dwCookie=cookie;
                helper.m_ParameterTableCompletedDelegate=NewDelegate;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one ParameterTableCompleted handler, releasing the connection if it was the
        /// last registered helper.
        /// </summary>
        public void remove_ParameterTableCompleted(IDNCKParameterEvents_ParameterTableCompletedEventHandler OldDelegate)
        {
            lock(this)
            {
                if ((m_aEventSinkHelpers!=null))
                {
                    int n;
                    int i;
                    n=m_aEventSinkHelpers.Count;
                    i=0;
                    if ((0<n))
                    {
                        do
                        {
                            IDNCKParameterEvents_SinkHelper helper;
                            object tempObject1;
                            helper=((IDNCKParameterEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                            tempObject1=helper.m_ParameterTableCompletedDelegate;
                            if (((tempObject1!=null)
                                        && ((((System.Delegate)(tempObject1)).Equals(OldDelegate))!=false)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((n>1))
                                {
                                    break;
                                }
                                if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint= null;
                                m_aEventSinkHelpers= null;
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i<n));
                    }
                }
            }
        }
        
        /// <summary>
        /// Only stores the container cast to IConnectionPointContainer; the cast throws if the
        /// object lacks that interface, and no COM call happens until the first add.
        /// </summary>
        public IDNCKParameterEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer=((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        /// <summary>
        /// These explicit interface events route += and -= to the add_ and remove_ methods above,
        /// so subscribers through the event interface share the same lock and list.
        /// </summary>
        event IDNCKParameterEvents_ValueChangedEventHandler IDNCKParameterEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDNCKParameterEvents_ParameterWrittenEventHandler IDNCKParameterEvents_Event.ParameterWritten
        {
            add { this.add_ParameterWritten(value); }
            remove { this.remove_ParameterWritten(value); }
        }

        event IDNCKParameterEvents_ValueChanged2EventHandler IDNCKParameterEvents_Event.ValueChanged2
        {
            add { this.add_ValueChanged2(value); }
            remove { this.remove_ValueChanged2(value); }
        }

        event IDNCKParameterEvents_ParameterStaticWrittenEventHandler IDNCKParameterEvents_Event.ParameterStaticWritten
        {
            add { this.add_ParameterStaticWritten(value); }
            remove { this.remove_ParameterStaticWritten(value); }
        }

        event IDNCKParameterEvents_ParameterTableValueChangedEventHandler IDNCKParameterEvents_Event.ParameterTableValueChanged
        {
            add { this.add_ParameterTableValueChanged(value); }
            remove { this.remove_ParameterTableValueChanged(value); }
        }

        event IDNCKParameterEvents_ParameterTableCompletedEventHandler IDNCKParameterEvents_Event.ParameterTableCompleted
        {
            add { this.add_ParameterTableCompleted(value); }
            remove { this.remove_ParameterTableCompleted(value); }
        }

        /// <summary>
        /// Unadvises all helpers still registered, whatever event they serve, then releases the
        /// connection point and clears both fields.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // With no connection point there is nothing to undo, so repeated Dispose calls
                // return here.
                if (this.m_ConnectionPoint == null)
                    return;
                // Uses the cookie stored on each helper when it was added; the list is dropped as
                // a whole afterwards.
                foreach (IDNCKParameterEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Public teardown for the NCK provider: runs Cleanup, then tells the garbage collector not
        /// to run a finalizer for this object.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            System.GC.SuppressFinalize(this);
        }
        
    }
}
