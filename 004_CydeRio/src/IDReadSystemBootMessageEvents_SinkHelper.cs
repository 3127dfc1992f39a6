/*
 * Sink object for one subscription. The COM source calls ValueChanged with an index and values
 * typed as object, and this helper sends them, unchanged, to the delegate that the provider
 * assigned.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSystemBootMessageEvents_SinkHelper : IDReadSystemBootMessageEvents
    {
        public CydeRio.IDReadSystemBootMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        /// <summary>
        /// Holds the Advise cookie so that the provider can Unadvise exactly this sink. It is 0
        /// until assigned.
        /// </summary>
        public int m_dwCookie = 0;

        public void ValueChanged(System.Object vtArrayIndex, System.Object vtArrayValues)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                // The arguments go through as plain objects, so casting them to concrete types is
                // left to the handler.
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        internal IDReadSystemBootMessageEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
