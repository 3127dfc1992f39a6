/*
 * Bridges .NET event subscriptions to a COM connection point for the IDDriveFunctionsEvents source
 * interface, covering ten drive events. The provider is built around an IConnectionPointContainer
 * and looks up the connection point lazily, on the first subscription. Each handler added gets its
 * own sink helper, advised separately on the one shared connection point. The helper keeps the
 * returned cookie and sits in an ArrayList until its handler is removed. Removing the last helper
 * of any event releases the connection point, so the next subscription looks it up again. All add
 * and remove paths and Cleanup lock on the provider instance, and Dispose disconnects whatever is
 * still advised.
 */
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Threading;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// All ten events share one connection point and one helper list. The events are implemented
    /// explicitly further down, and each one forwards to a public add_ or remove_ method.
    /// </summary>
    internal sealed class IDDriveFunctionsEvents_EventProvider : IDDriveFunctionsEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and never cleared. Init asks it for the connection point
        /// each time the point has been released.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per active subscription, for all ten events together. Init sets it at the same
        /// moment as m_ConnectionPoint, and every release path nulls both together. It is therefore
        /// non-null exactly when the connection point is.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected, and each add method takes that as the signal to call Init
        /// before advising.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the event interface identified by the GUID below and
        /// starts a fresh, empty helper list. It only runs with the monitor held and while
        /// m_ConnectionPoint is null. If the lookup throws, neither field is assigned and the next
        /// add tries again.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // The Guid(byte[]) constructor reads the 16 bytes in Guid memory layout, with the
            // first three groups little-endian. The bytes must stay exactly as written to name the
            // source interface.
            Guid IID_IDDriveFunctionsEvents = new Guid(new Byte[] { 0xaf,0xc6,0x5a,0xd3,0xfa,0xdb,0x30,0x4f,0xa1,0x1e,0xb2,0xd5,0xa1,0x1d,0x9e,0x0d });
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_IDDriveFunctionsEvents, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;
            // Replacing the list here loses nothing, because Init only runs when the previous list
            // was nulled together with the connection point.
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Subscribes one handler: connects if needed, advises a new sink helper, records the
        /// cookie and the handler on it, and appends it to the list. Adding the same handler twice
        /// creates two helpers with two cookies, and each later remove takes off only one of them.
        /// </summary>
        public void add_AbsolutePositionWritten(IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler eventHandler)
        {
            // Monitor.Enter(this) takes the same lock as lock(this) in Cleanup. Subscription
            // changes and cleanup therefore never interleave on one provider.
            Monitor.Enter(this);
            try
            {
                // Lazy connect: the first subscription, or the first one after every helper was
                // removed, performs the container lookup.
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the COM source and returns the cookie for this one
                // connection. If Advise throws, the helper never reaches the list.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The handler is stored after Advise, so for a moment the helper is connected
                // while this slot is still empty. Only this one event slot is filled on this
                // helper.
                sinkHelper.m_AbsolutePositionWrittenDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Finds the first helper whose AbsolutePositionWritten slot equals the given handler and
        /// disconnects it. Delegate.Equals compares target and method, so a newly created delegate
        /// for the same method on the same object still matches. An unknown handler, or a call
        /// before any add, changes nothing.
        /// </summary>
        public void remove_AbsolutePositionWritten(IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                // A null list means never connected or already released, so there is nothing to
                // unadvise.
                if ((m_aEventSinkHelpers != null))
                {
                    // count is read before RemoveAt, and the loop breaks right after a removal, so
                    // the old bound is never used to index the shortened list.
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Helpers created for other events have this slot null and are skipped.
                        if (((sinkHelper.m_AbsolutePositionWrittenDelegate != null) 
                                    && sinkHelper.m_AbsolutePositionWrittenDelegate.Equals(eventHandler)))
                        {
                            // The entry leaves the list before Unadvise is called with its cookie.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // count is the size before removal, so count <= 1 means the list is
                            // now empty. Example: with one helper, count is 1 and the connection
                            // point is released. With three helpers, count is 3 and the other two
                            // stay connected.
                            if ((count <= 1))
                            {
                                // ReleaseComObject applies only to a runtime-callable wrapper,
                                // hence the IsComObject check.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Nulling both fields restores the not-connected state, so the
                                // next add calls Init again.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Only one matching helper is removed per call.
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Same flow as add_AbsolutePositionWritten, but the handler goes into the TorqueDisabled
        /// slot of a fresh helper that shares the same connection point and list.
        /// </summary>
        public void add_TorqueDisabled(IDDriveFunctionsEvents_TorqueDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                // Each subscription is its own COM connection, so N handlers across these events
                // mean N Advise calls on one connection point.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_TorqueDisabledDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Mirrors remove_AbsolutePositionWritten but matches on the TorqueDisabled slot. Helpers
        /// for other events are left alone.
        /// </summary>
        public void remove_TorqueDisabled(IDDriveFunctionsEvents_TorqueDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_TorqueDisabledDelegate != null) 
                                    && sinkHelper.m_TorqueDisabledDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Fires only when this was the last helper of any event, not just the
                            // last TorqueDisabled one.
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ReferenceDisabled handler through its own advised helper, connecting first if no
        /// helper of any event is active.
        /// </summary>
        public void add_ReferenceDisabled(IDDriveFunctionsEvents_ReferenceDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ReferenceDisabledDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes the first helper holding an equal ReferenceDisabled delegate and unadvises its
        /// cookie. It releases the connection point only if the list held just that helper.
        /// </summary>
        public void remove_ReferenceDisabled(IDDriveFunctionsEvents_ReferenceDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // The null test lets Equals run only on helpers that actually carry a
                        // ReferenceDisabled handler.
                        if (((sinkHelper.m_ReferenceDisabledDelegate != null) 
                                    && sinkHelper.m_ReferenceDisabledDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a HaltRunChanged handler. A new helper is created even if an equal handler is
        /// already subscribed.
        /// </summary>
        public void add_HaltRunChanged(IDDriveFunctionsEvents_HaltRunChangedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                // The out cookie is the only link between this helper and its COM connection, and
                // the matching remove needs it for Unadvise.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_HaltRunChangedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one HaltRunChanged subscription, found by delegate equality. Nothing happens if
        /// the list is null or holds no match.
        /// </summary>
        public void remove_HaltRunChanged(IDDriveFunctionsEvents_HaltRunChangedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_HaltRunChangedDelegate != null) 
                                    && sinkHelper.m_HaltRunChangedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            // Unadvise uses the cookie recorded when this helper was advised.
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ServoControlledAxisDisabled handler under the instance lock. Init runs first when
        /// m_ConnectionPoint is null.
        /// </summary>
        public void add_ServoControlledAxisDisabled(IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ServoControlledAxisDisabledDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one ServoControlledAxisDisabled subscription. The shared connection point
        /// survives while helpers for any other event remain.
        /// </summary>
        public void remove_ServoControlledAxisDisabled(IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ServoControlledAxisDisabledDelegate != null) 
                                    && sinkHelper.m_ServoControlledAxisDisabledDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Example: list holding this helper and one TorqueDisabled helper
                            // gives count 2, so only this cookie is unadvised and the connection
                            // stays open.
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ChangeStatusAllAssignedDriveCompleted handler via a new helper on the shared
        /// connection point.
        /// </summary>
        public void add_ChangeStatusAllAssignedDriveCompleted(IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ChangeStatusAllAssignedDriveCompletedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes the first helper whose ChangeStatusAllAssignedDriveCompleted slot equals the
        /// handler. It drops the connection point when that helper was the only entry.
        /// </summary>
        public void remove_ChangeStatusAllAssignedDriveCompleted(IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ChangeStatusAllAssignedDriveCompletedDelegate != null) 
                                    && sinkHelper.m_ChangeStatusAllAssignedDriveCompletedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds an EPSMTypeRead handler. The helper is appended only after Advise succeeds and its
        /// cookie is stored.
        /// </summary>
        public void add_EPSMTypeRead(IDDriveFunctionsEvents_EPSMTypeReadEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_EPSMTypeReadDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one EPSMTypeRead subscription, matched by Delegate.Equals. A second equal
        /// subscription, if any, stays in place.
        /// </summary>
        public void remove_EPSMTypeRead(IDDriveFunctionsEvents_EPSMTypeReadEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_EPSMTypeReadDelegate != null) 
                                    && sinkHelper.m_EPSMTypeReadDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds an EPSMCommandCompleted handler through its own helper and cookie.
        /// </summary>
        public void add_EPSMCommandCompleted(IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_EPSMCommandCompletedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one EPSMCommandCompleted subscription. When it was the last entry, both fields
        /// return to null.
        /// </summary>
        public void remove_EPSMCommandCompleted(IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_EPSMCommandCompletedDelegate != null) 
                                    && sinkHelper.m_EPSMCommandCompletedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a WriteAxisHomeStatusCompleted handler. The first add after a full removal
        /// reconnects through Init.
        /// </summary>
        public void add_WriteAxisHomeStatusCompleted(IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_WriteAxisHomeStatusCompletedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one WriteAxisHomeStatusCompleted subscription, leaving helpers for other events
        /// connected.
        /// </summary>
        public void remove_WriteAxisHomeStatusCompleted(IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_WriteAxisHomeStatusCompletedDelegate != null) 
                                    && sinkHelper.m_WriteAxisHomeStatusCompletedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a WriteSuspendCncControlCompleted handler, the last of the ten add methods, with
        /// the same lock and lazy-connect flow.
        /// </summary>
        public void add_WriteSuspendCncControlCompleted(IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDDriveFunctionsEvents_SinkHelper sinkHelper = new IDDriveFunctionsEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_WriteSuspendCncControlCompletedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one WriteSuspendCncControlCompleted subscription. The count check works exactly
        /// as in the other remove methods.
        /// </summary>
        public void remove_WriteSuspendCncControlCompleted(IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDDriveFunctionsEvents_SinkHelper sinkHelper = ((IDDriveFunctionsEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_WriteSuspendCncControlCompletedDelegate != null) 
                                    && sinkHelper.m_WriteSuspendCncControlCompletedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Only stores the container, cast to IConnectionPointContainer, so an object without that
        /// interface throws InvalidCastException here. No COM call is made until the first handler
        /// is added.
        /// </summary>
        public IDDriveFunctionsEvents_EventProvider(System.Object container)
        {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        /// <summary>
        /// Routes += and -= on IDDriveFunctionsEvents_Event to the public methods above. Both ways
        /// of subscribing therefore share one lock and one helper list.
        /// </summary>
        event IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler IDDriveFunctionsEvents_Event.AbsolutePositionWritten
        {
            add { this.add_AbsolutePositionWritten(value); }
            remove { this.remove_AbsolutePositionWritten(value); }
        }

        /// <summary>
        /// TorqueDisabled subscriptions from the interface land in add_TorqueDisabled and
        /// remove_TorqueDisabled.
        /// </summary>
        event IDDriveFunctionsEvents_TorqueDisabledEventHandler IDDriveFunctionsEvents_Event.TorqueDisabled
        {
            add { this.add_TorqueDisabled(value); }
            remove { this.remove_TorqueDisabled(value); }
        }

        /// <summary>
        /// Interface event for ReferenceDisabled, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_ReferenceDisabledEventHandler IDDriveFunctionsEvents_Event.ReferenceDisabled
        {
            add { this.add_ReferenceDisabled(value); }
            remove { this.remove_ReferenceDisabled(value); }
        }

        /// <summary>
        /// Interface event for HaltRunChanged, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_HaltRunChangedEventHandler IDDriveFunctionsEvents_Event.HaltRunChanged
        {
            add { this.add_HaltRunChanged(value); }
            remove { this.remove_HaltRunChanged(value); }
        }

        /// <summary>
        /// Interface event for ServoControlledAxisDisabled, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler IDDriveFunctionsEvents_Event.ServoControlledAxisDisabled
        {
            add { this.add_ServoControlledAxisDisabled(value); }
            remove { this.remove_ServoControlledAxisDisabled(value); }
        }

        /// <summary>
        /// Interface event for ChangeStatusAllAssignedDriveCompleted, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler IDDriveFunctionsEvents_Event.ChangeStatusAllAssignedDriveCompleted
        {
            add { this.add_ChangeStatusAllAssignedDriveCompleted(value); }
            remove { this.remove_ChangeStatusAllAssignedDriveCompleted(value); }
        }

        /// <summary>
        /// Interface event for EPSMTypeRead, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_EPSMTypeReadEventHandler IDDriveFunctionsEvents_Event.EPSMTypeRead
        {
            add { this.add_EPSMTypeRead(value); }
            remove { this.remove_EPSMTypeRead(value); }
        }

        /// <summary>
        /// Interface event for EPSMCommandCompleted, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler IDDriveFunctionsEvents_Event.EPSMCommandCompleted
        {
            add { this.add_EPSMCommandCompleted(value); }
            remove { this.remove_EPSMCommandCompleted(value); }
        }

        /// <summary>
        /// Interface event for WriteAxisHomeStatusCompleted, forwarded unchanged.
        /// </summary>
        event IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler IDDriveFunctionsEvents_Event.WriteAxisHomeStatusCompleted
        {
            add { this.add_WriteAxisHomeStatusCompleted(value); }
            remove { this.remove_WriteAxisHomeStatusCompleted(value); }
        }

        /// <summary>
        /// Interface event for WriteSuspendCncControlCompleted, the last of the ten forwarded
        /// events.
        /// </summary>
        event IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler IDDriveFunctionsEvents_Event.WriteSuspendCncControlCompleted
        {
            add { this.add_WriteSuspendCncControlCompleted(value); }
            remove { this.remove_WriteSuspendCncControlCompleted(value); }
        }

        /// <summary>
        /// Disconnects every remaining helper, whatever its event, then releases the connection
        /// point and nulls both fields. It returns at once if never connected or already cleaned,
        /// so a second call does nothing. A later add reconnects through Init.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // Because both fields are nulled together, a null connection point also means the
                // list is null and must not be enumerated.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each cookie recorded by an add method is unadvised. The helpers stay in the list
                // until the list itself is dropped below.
                foreach (IDDriveFunctionsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // After this, remove calls see a null list and return without action.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Unadvises every sink and releases the connection point. SuppressFinalize then stops the
            // garbage collector from running it a second time.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
