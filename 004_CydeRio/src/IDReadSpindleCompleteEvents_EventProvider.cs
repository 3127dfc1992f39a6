/*
 * Bridges one COM event, ValueChanged, to .NET handlers. Each added handler gets its own sink
 * object advised on the container's connection point, which is looked up lazily on the first add.
 * The cookie returned by Advise is kept on the sink so that removal or Dispose can unadvise it.
 * The connection point and sink list exist only while at least one sink is registered: removing
 * the last one, or disposing, releases the connection point and nulls both fields, and the next
 * add starts over with Init.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;

namespace CydeRio
{
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSpindleCompleteEvents_SinkHelper : IDReadSpindleCompleteEvents
    {

        public IDReadSpindleCompleteEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        public int m_dwCookie;

        /// <summary>
        /// Both arguments pass through unchanged as object; the sink does not inspect them.
        /// </summary>
        public void ValueChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        internal IDReadSpindleCompleteEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadSpindleCompleteEvents_EventProvider : IDReadSpindleCompleteEvents_Event, IDisposable
    {

        /// <summary>
        /// Weak, so this provider alone does not keep the container alive; Init reads Target each
        /// time it runs.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;

        private System.Collections.ArrayList m_aEventSinkHelpers;

        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Builds the event interface's identifier from a fixed 16-byte array, asks the container
        /// for that interface's connection point, then starts an empty sink list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            System.Guid tmpIID = new System.Guid(new byte[] {
                        164,
                        8,
                        137,
                        181,
                        118,
                        244,
                        64,
                        70,
                        133,
                        23,
                        48,
                        35,
                        28,
                        148,
                        167,
                        96});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(m_wkConnectionPointContainer.Target));
            tmpConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_ValueChanged(IDReadSpindleCompleteEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDReadSpindleCompleteEvents_SinkHelper tmpSinkHelper = new IDReadSpindleCompleteEvents_SinkHelper();
                int tmpCookie = 0;
                // Advise runs before the delegate is stored, so a ValueChanged call arriving in
                // between hits the sink's null check and is dropped; if Advise throws, the sink
                // never enters the list.
                m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ValueChangedDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        public void remove_ValueChanged(IDReadSpindleCompleteEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // Count is taken before RemoveAt, so a tmpCount of 1 means the list is now
                    // empty. For example, with two handlers, removing one gives tmpCount 2 and
                    // just breaks, while removing the last gives 1 and falls through to release
                    // the connection point. Only the first sink whose delegate equals the handler
                    // is removed.
                    int tmpCount = m_aEventSinkHelpers.Count;
                    int i = 0;
                    for (; (i < tmpCount); i = (i + 1))
                    {
                        IDReadSpindleCompleteEvents_SinkHelper tmpSinkHelper = ((IDReadSpindleCompleteEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tmpSinkHelper.m_ValueChangedDelegate != null) 
                                    && tmpSinkHelper.m_ValueChangedDelegate.Equals(handler)))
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
        /// The cast throws InvalidCastException if the container does not implement
        /// IConnectionPointContainer; no connection is made until the first add.
        /// </summary>
        public IDReadSpindleCompleteEvents_EventProvider(object container)
        {
            m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)), false);
        }

        event IDReadSpindleCompleteEvents_ValueChangedEventHandler IDReadSpindleCompleteEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Does nothing if no connection point is held; otherwise it unadvises every sink by cookie
        /// before releasing the connection point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadSpindleCompleteEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
