/*
 * Serves as the sink object handed to the COM source through Advise. When the source raises
 * ValueChanged or Written, the call goes to the matching delegate stored here. The provider sets
 * only one delegate per helper, so calls for the other event are silently dropped.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDDat3AffectedAxisEvents_SinkHelper : IDDat3AffectedAxisEvents
    {
        public CydeRio.IDDat3AffectedAxisEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        public CydeRio.IDDat3AffectedAxisEvents_WrittenEventHandler m_WrittenDelegate = null;
        /// <summary>
        /// This is the Advise cookie for this helper's registration. It stays 0 until the provider
        /// stores the real value, and Unadvise uses it.
        /// </summary>
        public int m_dwCookie = 0;

        public void ValueChanged(short affectedAxis)
        {
            // A null check is needed because each helper carries only one of the two delegates.
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(affectedAxis);
            }
        }
        public void Written(short errorcode)
        {
            if (this.m_WrittenDelegate != null)
            {
                this.m_WrittenDelegate(errorcode);
            }
        }

        internal IDDat3AffectedAxisEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_WrittenDelegate = null;
        }
    }
}
