/*
 * Sink object that receives ValueChanged calls from a COM source. The index and the values arrive
 * as untyped objects and are passed to the stored delegate as they are. The call is ignored when
 * no delegate has been set.
 */
namespace CydeRio
{
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDReadDriveAvailableEvents_SinkHelper : IDReadDriveAvailableEvents
    {
        public CydeRio.IDReadDriveAvailableEvents_ValueChangedEventHandler m_ValueChangedDelegate = null;
        /// <summary>
        /// Holds the cookie from Advise that identifies this registration. It is 0 until assigned.
        /// </summary>
        public int m_dwCookie = 0;

        public void ValueChanged(System.Object vtArrayIndex, System.Object vtArrayValues)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                // Both arguments are forwarded without being inspected, so the handler has to cast
                // them itself.
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        internal IDReadDriveAvailableEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
}
