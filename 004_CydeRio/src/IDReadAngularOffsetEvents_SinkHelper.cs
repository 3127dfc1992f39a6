/*
 * Serves as the sink object for one subscription. When the COM source calls ValueChanged, the call
 * goes to the delegate that the event provider assigned, and it is ignored when none is set.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadAngularOffsetEvents_SinkHelper : IDReadAngularOffsetEvents
    {
        public CydeRio.IDReadAngularOffsetEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        /// <summary>
        /// This is the Advise cookie for this registration, used later for Unadvise. It is 0 until
        /// the provider sets it.
        /// </summary>
        public int m_dwCookie = 0;

        /// <summary>
        /// The valid flag and the angle are forwarded as received, with no conversion.
        /// </summary>
        public void ValueChanged(short valid, int angle)
        {
            // The null check covers a helper that has no delegate assigned.
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(valid, angle);
            }
        }

        internal IDReadAngularOffsetEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
