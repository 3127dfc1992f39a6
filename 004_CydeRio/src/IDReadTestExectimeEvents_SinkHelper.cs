/*
 * Receives the COM ValueChanged callback, which carries one int, and passes it to the stored
 * handler when one is set; m_dwCookie holds the Advise cookie used later to unadvise the sink.
 */
namespace CydeRio
{ 
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadTestExectimeEvents_SinkHelper : IDReadTestExectimeEvents
    {
        public IDReadTestExectimeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;
        public void ValueChanged(int time)
        {
            if (m_ValueChangedDelegate != null)
            {
                m_ValueChangedDelegate(time);
                return;
            }
        }

        internal IDReadTestExectimeEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
        }
    }
}
