/*
 * Exposes the ten COM file-transfer events as .NET events by advising one sink object per added
 * handler on a connection point found through the container. The connection point and the sink
 * list are created together on the first add. They are released together when the last sink of any
 * event kind is removed or when Dispose runs, after which another add starts over. Each add stores
 * the Advise cookie on its sink, and each remove finds the first sink holding an equal delegate,
 * unadvises that cookie and drops the sink. Add, remove and clean-up all lock on this instance, so
 * they run one at a time.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;

namespace CydeRio
{
    internal sealed partial class IDFileTransferEvents_EventProvider : IDFileTransferEvents_Event, IDisposable
    {

        /// <summary>
        /// Held weakly, so this provider does not by itself keep the COM container alive; only Init
        /// reads its Target.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Holds one IDFileTransferEvents_SinkHelper per added handler across all ten events; it is
        /// null before the first add and again after the last removal or Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Set together with the sink list in Init and cleared together with it; the add methods
        /// test this field to decide whether Init must run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Lazily sets up both fields; it is called only from the add methods, inside their lock,
        /// while m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Identifier of the outgoing event interface, built from a fixed 16-byte array;
            // FindConnectionPoint looks up the container's connection point for exactly this
            // interface.
            System.Guid tmpIID = new System.Guid(new byte[] {
                        235,
                        133,
                        88,
                        43,
                        60,
                        68,
                        229,
                        75,
                        140,
                        197,
                        146,
                        164,
                        255,
                        127,
                        33,
                        241});
            // The container is read through the weak reference at this point, so it has to still
            // be reachable when the first handler is added.
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(m_wkConnectionPointContainer.Target));
            tmpConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            // A fresh list is made on each Init, so sinks from a torn-down connection never carry
            // over.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call creates its own sink, even when the same handler is added twice, so every add
        /// needs its own remove; the sink gets only its BytesTransfered delegate assigned here.
        /// </summary>
        public void add_BytesTransfered(IDFileTransferEvents_BytesTransferedEventHandler handler)
        {
            lock (this)
            {
                // A null connection point means either that no handler has been added yet or that
                // the last one was removed, so the list is rebuilt as well.
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                // Advise registers the sink with the COM object and hands back the cookie that
                // Unadvise needs later; if Advise throws, nothing is added to the list.
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_BytesTransferedDelegate = handler;
                // Listing the sink is what lets remove and Cleanup find its cookie again.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Does nothing when no sink list exists or no sink holds an equal delegate; otherwise only
        /// the first match is unadvised and removed, so a handler added twice needs two removes.
        /// </summary>
        public void remove_BytesTransfered(IDFileTransferEvents_BytesTransferedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // Captured before RemoveAt changes Count, so below it still counts the removed
                    // sink: a tmpCount of 1 means the list has just become empty.
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same instance method matches the stored one; sinks made by the
                        // other add methods are not given this delegate.
                        if (((tmpSinkHelper.m_BytesTransferedDelegate != null) 
                                    && tmpSinkHelper.m_BytesTransferedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Stops COM calls to this sink using the cookie that Advise returned.
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // tmpCount counts sinks of every event kind, so the connection point
                            // stays open while any handler of any event remains: with three
                            // handlers registered, tmpCount is 3 and the loop just ends here.
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            // Reached only when the removed sink was the last one; the runtime
                            // callable wrapper is released if this is a COM object and both fields
                            // are nulled, so the next add runs Init again.
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            // With the list nulled, later removes return at once until an add
                            // recreates it.
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as add_BytesTransfered, but the handler goes into the sink's Completed
        /// delegate; the lazy Init runs here too if this is the first handler of any event.
        /// </summary>
        public void add_Completed(IDFileTransferEvents_CompletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_CompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Matches only on the Completed delegate, but the tear-down test below counts every listed
        /// sink, so removing the last Completed handler leaves the connection open while handlers
        /// of other events remain.
        /// </summary>
        public void remove_Completed(IDFileTransferEvents_CompletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_CompletedDelegate != null) 
                                    && tmpSinkHelper.m_CompletedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Example: with one Completed and one Failed handler listed, tmpCount
                            // is 2; removing the Completed one breaks here and the Failed sink
                            // keeps receiving calls.
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Makes one new sink and gets one Advise cookie per call; the handler is placed in the
        /// Failed delegate after Advise has returned.
        /// </summary>
        public void add_Failed(IDFileTransferEvents_FailedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_FailedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Scans in insertion order and drops the first sink whose Failed delegate equals the
        /// handler; with no match the method returns quietly.
        /// </summary>
        public void remove_Failed(IDFileTransferEvents_FailedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_FailedDelegate != null) 
                                    && tmpSinkHelper.m_FailedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            // Once the last sink is gone, the connection point wrapper is released
                            // and both fields are reset, matching the state before any add.
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Init runs only when no connection point is held, so after a full tear-down the first
        /// AllCompleted handler looks the connection point up again through the weak reference.
        /// </summary>
        public void add_AllCompleted(IDFileTransferEvents_AllCompletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_AllCompletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// The sink leaves the list before Unadvise, and the loop breaks after the first match on
        /// both paths, so the index shift from RemoveAt never affects the scan.
        /// </summary>
        public void remove_AllCompleted(IDFileTransferEvents_AllCompletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_AllCompletedDelegate != null) 
                                    && tmpSinkHelper.m_AllCompletedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same order of lock, lazy Init, Advise and then list; the cookie is stored on
        /// the sink before the sink is listed, so removal can find it.
        /// </summary>
        public void add_TransferStarted(IDFileTransferEvents_TransferStartedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_TransferStartedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// When called with null or with a handler that was never added, no sink matches and
        /// nothing changes.
        /// </summary>
        public void remove_TransferStarted(IDFileTransferEvents_TransferStartedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_TransferStartedDelegate != null) 
                                    && tmpSinkHelper.m_TransferStartedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Registers a ProgDeleted handler through its own sink; adding the same handler twice
        /// yields two sinks with two cookies.
        /// </summary>
        public void add_ProgDeleted(IDFileTransferEvents_ProgDeletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ProgDeletedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Unadvises only the first equal ProgDeleted sink, then releases the connection point if
        /// the list held only that sink before removal.
        /// </summary>
        public void remove_ProgDeleted(IDFileTransferEvents_ProgDeletedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_ProgDeletedDelegate != null) 
                                    && tmpSinkHelper.m_ProgDeletedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same add sequence; the handler goes into the DownloadChannelCleared delegate of a new
        /// sink.
        /// </summary>
        public void add_DownloadChannelCleared(IDFileTransferEvents_DownloadChannelClearedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_DownloadChannelClearedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Returns without effect when the sink list is null, as it is before the first add and
        /// after the last removal or Cleanup.
        /// </summary>
        public void remove_DownloadChannelCleared(IDFileTransferEvents_DownloadChannelClearedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_DownloadChannelClearedDelegate != null) 
                                    && tmpSinkHelper.m_DownloadChannelClearedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same add sequence, storing the handler in the UploadChannelCleared delegate; the lock
        /// keeps Init from running twice when two threads add at once.
        /// </summary>
        public void add_UploadChannelCleared(IDFileTransferEvents_UploadChannelClearedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_UploadChannelClearedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Like the other removes, this tears the connection down only when its sink was the sole
        /// entry in the shared list.
        /// </summary>
        public void remove_UploadChannelCleared(IDFileTransferEvents_UploadChannelClearedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_UploadChannelClearedDelegate != null) 
                                    && tmpSinkHelper.m_UploadChannelClearedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Creates and advises a sink carrying only the GenericIsoBlockError handler; an exception
        /// from Init or Advise leaves the list unchanged.
        /// </summary>
        public void add_GenericIsoBlockError(IDFileTransferEvents_GenericIsoBlockErrorEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_GenericIsoBlockErrorDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Compares GenericIsoBlockError delegates only; tmpCount below again refers to the whole
        /// mixed list.
        /// </summary>
        public void remove_GenericIsoBlockError(IDFileTransferEvents_GenericIsoBlockErrorEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_GenericIsoBlockErrorDelegate != null) 
                                    && tmpSinkHelper.m_GenericIsoBlockErrorDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Last of the ten add methods, with the same sequence: lock, Init if needed, Advise, keep
        /// the cookie and handler on the sink, then list it.
        /// </summary>
        public void add_FileRenamed(IDFileTransferEvents_FileRenamedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFileTransferEvents_SinkHelper tmpSinkHelper = new IDFileTransferEvents_SinkHelper();
                int tmpCookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_FileRenamedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Unadvises the first sink whose FileRenamed delegate equals the handler, and releases the
        /// connection point only if that was the only sink listed.
        /// </summary>
        public void remove_FileRenamed(IDFileTransferEvents_FileRenamedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDFileTransferEvents_SinkHelper tmpSinkHelper = ((IDFileTransferEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_FileRenamedDelegate != null) 
                                    && tmpSinkHelper.m_FileRenamedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount > 1))
                            {
                                break;
                            }
                            if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only records the container; no COM call happens until the first handler is added. The
        /// cast throws InvalidCastException when the container does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public IDFileTransferEvents_EventProvider(object container)
        {
            m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)), false);
        }

        /// <summary>
        /// The interface events are implemented explicitly and forward to the public add_ and
        /// remove_ methods, so += and -= through IDFileTransferEvents_Event go through the locking
        /// logic above.
        /// </summary>
        event IDFileTransferEvents_BytesTransferedEventHandler IDFileTransferEvents_Event.BytesTransfered
        {
            add { this.add_BytesTransfered(value); }
            remove { this.remove_BytesTransfered(value); }
        }

        /// <summary>
        /// Same forwarding for Completed; removal uses delegate equality, so -= with an equivalent
        /// delegate finds the sink.
        /// </summary>
        event IDFileTransferEvents_CompletedEventHandler IDFileTransferEvents_Event.Completed
        {
            add { this.add_Completed(value); }
            remove { this.remove_Completed(value); }
        }

        event IDFileTransferEvents_FailedEventHandler IDFileTransferEvents_Event.Failed
        {
            add { this.add_Failed(value); }
            remove { this.remove_Failed(value); }
        }

        event IDFileTransferEvents_AllCompletedEventHandler IDFileTransferEvents_Event.AllCompleted
        {
            add { this.add_AllCompleted(value); }
            remove { this.remove_AllCompleted(value); }
        }

        event IDFileTransferEvents_TransferStartedEventHandler IDFileTransferEvents_Event.TransferStarted
        {
            add { this.add_TransferStarted(value); }
            remove { this.remove_TransferStarted(value); }
        }

        event IDFileTransferEvents_ProgDeletedEventHandler IDFileTransferEvents_Event.ProgDeleted
        {
            add { this.add_ProgDeleted(value); }
            remove { this.remove_ProgDeleted(value); }
        }

        event IDFileTransferEvents_DownloadChannelClearedEventHandler IDFileTransferEvents_Event.DownloadChannelCleared
        {
            add { this.add_DownloadChannelCleared(value); }
            remove { this.remove_DownloadChannelCleared(value); }
        }

        event IDFileTransferEvents_UploadChannelClearedEventHandler IDFileTransferEvents_Event.UploadChannelCleared
        {
            add { this.add_UploadChannelCleared(value); }
            remove { this.remove_UploadChannelCleared(value); }
        }

        event IDFileTransferEvents_GenericIsoBlockErrorEventHandler IDFileTransferEvents_Event.GenericIsoBlockError
        {
            add { this.add_GenericIsoBlockError(value); }
            remove { this.remove_GenericIsoBlockError(value); }
        }

        event IDFileTransferEvents_FileRenamedEventHandler IDFileTransferEvents_Event.FileRenamed
        {
            add { this.add_FileRenamed(value); }
            remove { this.remove_FileRenamed(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink by its cookie, then releases the connection point and
        /// clears both fields; it returns at once if nothing is connected, so a second call just
        /// returns.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Iterates the list directly; Unadvise does not change it, and the lock keeps add
                // and remove calls from other threads out meanwhile.
                foreach (IDFileTransferEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Marshal.IsComObject guards ReleaseComObject, which accepts only COM wrapper
                // objects.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Dispose runs the clean-up: every sink is unadvised and the connection point released;
        /// finalization is then suppressed.
        /// </summary>
        public void Dispose()
        {
            // Clean-up takes the same lock as add and remove, so a concurrent add waits, then
            // finds a null connection point and runs Init again.
            this.Cleanup();
            // Dispose can run more than once, because Cleanup returns early once the fields are
            // cleared.
            System.GC.SuppressFinalize(this);
        }
    }
}
