/*
 * Acts as the sink object registered with the COM source. When the source calls ValueChanged, the
 * integer value goes to the delegate set by the event provider, and the call is ignored when no
 * delegate is set.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadAccelerationEvents_SinkHelper : IDReadAccelerationEvents
    {
        public CydeRio.IDReadAccelerationEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        /// <summary>
        /// Holds the Advise cookie that the provider later passes to Unadvise. It is 0 until the
        /// provider assigns it.
        /// </summary>
        public int m_dwCookie = 0;

        public void ValueChanged(int acceleration)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(acceleration);
            }
        }

        internal IDReadAccelerationEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
