/*
 * Turns .NET event subscriptions on the numeric-directory event interface into COM
 * connection-point subscriptions. The constructor only remembers the source object weakly; the
 * first add calls Init, which finds the connection point for the event interface and creates the
 * helper list. Every add then creates a fresh sink helper, advises it and records it; every remove
 * finds the first helper holding an equal delegate, unadvises it and, when it was the last one,
 * releases the connection point so the next add starts over. Dispose unadvises whatever is left,
 * and all of these steps share one lock on the instance.
 */
namespace CydeRio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class IDNumDirectoryEvents_EventProvider : IDNumDirectoryEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak, so the provider alone does not keep the COM source alive; Init dereferences it, so
        /// the source must still be reachable when the first handler is added.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Sink helpers currently advised, in the order they were added; null before Init and again
        /// after the last handler is removed or Cleanup runs.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null doubles as the not-connected flag: every add method calls Init whenever it is null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Synchronized on an instance method locks on this object, the same monitor Cleanup takes
        /// with lock(this), so Init, all add and remove methods and Cleanup never interleave.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        private void Init()
        {
            // The event interface ID built from its 16 raw bytes; FindConnectionPoint looks up the
            // connection point for exactly this ID on the container.
            Guid riidEvent = new Guid(new byte[] { 0x24, 0x21, 0x86, 0xd9, 0x7c, 0x45, 0xcb, 0x4b, 0xbd, 150, 0x9d, 0xec, 40, 0x68, 0xb3, 0x93 });
            IConnectionPoint ppCP = null;
            ((IConnectionPointContainer) this.m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out ppCP);
            this.m_ConnectionPoint = ppCP;
            // A new empty list each time Init runs; Init runs only while the connection point is
            // null, and every path that nulls it also nulls or empties the list, so no advised
            // helper is lost.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each handler gets its own sink helper and its own Advise call, so adding the same
        /// delegate twice makes two connections with different cookies and the event reaches that
        /// delegate twice.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_Completed(IDNumDirectoryEvents_CompletedEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            // If Advise throws, the helper is never added to the list; the cookie it returns is
            // the one Unadvise needs later.
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_CompletedDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Same steps as add_Completed, storing the delegate in the helper's DeletedPrg slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_DeletedPrg(IDNumDirectoryEvents_DeletedPrgEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_DeletedPrgDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Same steps as add_Completed, using the DeleteFailed slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_DeleteFailed(IDNumDirectoryEvents_DeleteFailedEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_DeleteFailedDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Same steps as add_Completed, using the Failed slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_Failed(IDNumDirectoryEvents_FailedEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_FailedDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Same steps as add_Completed, using the MemorySize slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_MemorySize(IDNumDirectoryEvents_MemorySizeEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_MemorySizeDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Same steps as add_Completed, using the ReadedFile slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void add_ReadedFile(IDNumDirectoryEvents_ReadedFileEventHandler srcDelegate)
        {
            if (this.m_ConnectionPoint == null)
            {
                this.Init();
            }
            IDNumDirectoryEvents_SinkHelper helper1 = new IDNumDirectoryEvents_SinkHelper();
            int pdwCookie = 0;
            this.m_ConnectionPoint.Advise(helper1, out pdwCookie);
            helper1.m_dwCookie = pdwCookie;
            helper1.m_ReadedFileDelegate = srcDelegate;
            this.m_aEventSinkHelpers.Add(helper1);
        }

        /// <summary>
        /// Scans helpers in add order and removes only the first whose Completed delegate equals
        /// the argument, then returns; an unknown delegate, or a call before any add, changes
        /// nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_Completed(IDNumDirectoryEvents_CompletedEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    // The null test lets helpers with an empty Completed slot be skipped without
                    // calling Equals on null.
                    if (((helper1.m_CompletedDelegate != null) && helper1.m_CompletedDelegate.Equals(srcDelegate)) == true)
                    {
                        // The method returns right after RemoveAt, so the shifted indexes and the
                        // stale count are never used again.
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        // count is the size before removal, so 1 means the list is now empty: the
                        // connection point is released and both fields go null, and the next add
                        // runs Init again. Example: with 3 helpers, removing one leaves 2 and
                        // keeps the connection.
                        if (count <= 1)
                        {
                            // ReleaseComObject accepts only runtime-callable wrappers, hence the
                            // IsComObject check.
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same matching and teardown as remove_Completed, on the DeletedPrg slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_DeletedPrg(IDNumDirectoryEvents_DeletedPrgEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    if (((helper1.m_DeletedPrgDelegate != null) && helper1.m_DeletedPrgDelegate.Equals(srcDelegate)) == true)
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same matching and teardown as remove_Completed, on the DeleteFailed slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_DeleteFailed(IDNumDirectoryEvents_DeleteFailedEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    if (((helper1.m_DeleteFailedDelegate != null) && helper1.m_DeleteFailedDelegate.Equals(srcDelegate)) == true)
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same matching and teardown as remove_Completed, on the Failed slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_Failed(IDNumDirectoryEvents_FailedEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    if (((helper1.m_FailedDelegate != null) && helper1.m_FailedDelegate.Equals(srcDelegate)) == true)
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same matching and teardown as remove_Completed, on the MemorySize slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_MemorySize(IDNumDirectoryEvents_MemorySizeEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    if (((helper1.m_MemorySizeDelegate != null) && helper1.m_MemorySizeDelegate.Equals(srcDelegate)) == true)
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same matching and teardown as remove_Completed, on the ReadedFile slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        public void remove_ReadedFile(IDNumDirectoryEvents_ReadedFileEventHandler srcDelegate)
        {
            int count;
            if (this.m_aEventSinkHelpers != null)
            {
                count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDNumDirectoryEvents_SinkHelper helper1 = (IDNumDirectoryEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                    if (((helper1.m_ReadedFileDelegate != null) && helper1.m_ReadedFileDelegate.Equals(srcDelegate)) == true)
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper1.m_dwCookie);
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Explicit interface events route += and -= to the synchronized add and remove methods, so
        /// subscribers reach them only through an IDNumDirectoryEvents_Event reference.
        /// </summary>
        event IDNumDirectoryEvents_CompletedEventHandler IDNumDirectoryEvents_Event.Completed
        {
            add { this.add_Completed(value); }
            remove { this.remove_Completed(value); }
        }

        event IDNumDirectoryEvents_FailedEventHandler IDNumDirectoryEvents_Event.Failed
        {
            add { this.add_Failed(value); }
            remove { this.remove_Failed(value); }
        }

        event IDNumDirectoryEvents_ReadedFileEventHandler IDNumDirectoryEvents_Event.ReadedFile
        {
            add { this.add_ReadedFile(value); }
            remove { this.remove_ReadedFile(value); }
        }

        event IDNumDirectoryEvents_DeletedPrgEventHandler IDNumDirectoryEvents_Event.DeletedPrg
        {
            add { this.add_DeletedPrg(value); }
            remove { this.remove_DeletedPrg(value); }
        }

        event IDNumDirectoryEvents_DeleteFailedEventHandler IDNumDirectoryEvents_Event.DeleteFailed
        {
            add { this.add_DeleteFailed(value); }
            remove { this.remove_DeleteFailed(value); }
        }

        event IDNumDirectoryEvents_MemorySizeEventHandler IDNumDirectoryEvents_Event.MemorySize
        {
            add { this.add_MemorySize(value); }
            remove { this.remove_MemorySize(value); }
        }

        /// <summary>
        /// Unadvises every remaining helper by its cookie, then releases the connection point;
        /// returns at once when no connection exists, so a second call does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDNumDirectoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup runs under the instance lock; SuppressFinalize tells the garbage collector this
        /// object needs no finalization.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The cast makes a source without IConnectionPointContainer throw here rather than on the
        /// first add; nothing is connected until a handler is added.
        /// </summary>
        public IDNumDirectoryEvents_EventProvider(object objIn)
        {
            this.m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) objIn, false);
        }
    }
}
