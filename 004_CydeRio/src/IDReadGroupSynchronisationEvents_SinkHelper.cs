/*
 * Receives ValueChanged calls from the COM source on behalf of one subscription. The untyped index
 * and values objects are passed unchanged to the delegate stored by the provider.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDReadGroupSynchronisationEvents_SinkHelper : IDReadGroupSynchronisationEvents
    {
        public CydeRio.IDReadGroupSynchronisationEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        /// <summary>
        /// Advise cookie for this sink, passed to Unadvise when the subscription ends. It is 0
        /// until assigned.
        /// </summary>
        public int m_dwCookie = 0;

        public void ValueChanged(System.Object vtArrayIndex, System.Object vtArrayValues)
        {
            // A helper without a delegate drops the call instead of failing.
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        internal IDReadGroupSynchronisationEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
