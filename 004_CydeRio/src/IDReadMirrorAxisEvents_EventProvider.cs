/*
 * Forwards a COM ValueChanged callback that carries two object arguments to .NET handlers. The
 * sink helper is the object the connection point calls. The provider looks up the connection point
 * from the weakly held container on first use and advises one sink per handler. It unadvises and
 * releases the connection point when the last handler goes or on Dispose.
 */
namespace CydeRio
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    /// <summary>
    /// Sink handed to Advise; ValueChanged runs its delegate, if set, passing both objects through.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadMirrorAxisEvents_SinkHelper : IDReadMirrorAxisEvents
    {
        public IDReadMirrorAxisEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Cookie from Advise, later given to Unadvise.
        /// </summary>
        public int m_dwCookie;
        public void ValueChanged(object vtArrayIndex, object vtArrayValues)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
                return;
            }
        }

        internal IDReadMirrorAxisEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
        }
    }
    internal sealed partial class IDReadMirrorAxisEvents_EventProvider : IDReadMirrorAxisEvents_Event, IDisposable
    {
        /// <summary>
        /// Weak, so subscribing does not keep the container alive; Init requires it to still exist.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called under the lock only when no connection point is held: finds the one for this
        /// event interface by GUID and starts an empty list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid riidEvent;
            riidEvent = new Guid(new Byte[] {102, 193, 41, 242, 86, 128, 142, 77, 152, 39, 180, 20, 34, 231, 29, 72});
            ((IConnectionPointContainer) m_wkConnectionPointContainer.Target).FindConnectionPoint(ref riidEvent, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Advise runs before the sink is listed, so a failing Advise leaves the list unchanged.
        /// </summary>
        public void add_ValueChanged(IDReadMirrorAxisEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int cookie;
                IDReadMirrorAxisEvents_SinkHelper SinkHelper;
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                SinkHelper = new IDReadMirrorAxisEvents_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ValueChangedDelegate = handler;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
        }
        /// <summary>
        /// Removes one sink, the first whose delegate equals handler. count is read before
        /// RemoveAt, so with two sinks the connection point stays; with one it is released and both
        /// fields are nulled, and the next add runs Init again.
        /// </summary>
        public void remove_ValueChanged(IDReadMirrorAxisEvents_ValueChangedEventHandler handler)
        {
            lock (this)
            {
                int count;
                int index;
                IDReadMirrorAxisEvents_SinkHelper SinkHelper;
                if (m_aEventSinkHelpers != null)
                {
                    count = m_aEventSinkHelpers.Count;
                    index = 0;
                    if (index < count)
                    {
                        do
                        {
                            SinkHelper = (IDReadMirrorAxisEvents_SinkHelper) m_aEventSinkHelpers[index];
                            if ((SinkHelper.m_ValueChangedDelegate != null) && (SinkHelper.m_ValueChangedDelegate.Equals(handler) == true))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(SinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(m_ConnectionPoint))
                                        Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while (index < count);
                    }
                }
            }
        }
        /// <summary>
        /// The cast throws InvalidCastException if container is not an IConnectionPointContainer.
        /// </summary>
        public IDReadMirrorAxisEvents_EventProvider (object container)
        {
            m_wkConnectionPointContainer = new WeakReference(((IConnectionPointContainer) container), false);
        }

        event IDReadMirrorAxisEvents_ValueChangedEventHandler IDReadMirrorAxisEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Returns at once if nothing is advised; otherwise unadvises each sink by cookie and
        /// releases the connection point.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadMirrorAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Dispose runs the clean-up: every sink is unadvised and the connection point released;
            // finalization is then suppressed.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
