/*
 * Maps the single ValueChanged event of IDReadSystemMessageEvents_Event onto a COM connection
 * point of the object given to the constructor. add_ValueChanged finds the connection point on
 * first use, then advises a new sink holding the handler and records it. remove_ValueChanged
 * unadvises the first sink whose delegate equals the handler and releases the connection point
 * when none remain. Dispose runs Cleanup, which unadvises any remaining sinks, and every step
 * holds lock(this).
 */
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class IDReadSystemMessageEvents_EventProvider : IDReadSystemMessageEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null before the first add and after the last removal or Cleanup; the early return in
        /// remove_ValueChanged relies on this.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint pCP = null;
            // Interface ID passed to FindConnectionPoint to select the connection point of the
            // event interface.
            Guid gUID = new Guid(new byte[]
				{
					0x43,
					0xca,
					0x7c,
					0xc9,
					0x34,
					0xe2,
					0xf6,
					0x4a,
					0x8f,
					0x54,
					0xe0,
					0x55,
					0xd7,
					220,
					130,
					0x97
				});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref gUID, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_ValueChanged(IDReadSystemMessageEvents_ValueChangedEventHandler handler)
        {
            int dwCookie;
            lock (this)
            {
                // This also runs again after the list was emptied, because the last removal nulls
                // m_ConnectionPoint.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDReadSystemMessageEvents_SinkHelper helper = new IDReadSystemMessageEvents_SinkHelper();
                // A fresh sink per add means the same handler added twice is called twice per
                // event and needs two removals.
                this.m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        public void remove_ValueChanged(IDReadSystemMessageEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null)
                {
                    return;
                }
                int count = this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    IDReadSystemMessageEvents_SinkHelper helper = (IDReadSystemMessageEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                    if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        // count was read before RemoveAt, so 1 here means the removed sink was the
                        // last one; the connection point is released and the next add starts over
                        // in Init.
                        if (count <= 1)
                        {
                            if (Marshal.IsComObject(this.m_ConnectionPoint))
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        // break leaves the loop after the first match, before the shortened list
                        // is indexed again.
                        break;
                    }
                }
            }
        }

        public IDReadSystemMessageEvents_EventProvider(object RCWofConnectionPointContainter)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)RCWofConnectionPointContainter;
        }

        event IDReadSystemMessageEvents_ValueChangedEventHandler IDReadSystemMessageEvents_Event.ValueChanged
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
                foreach (IDReadSystemMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
