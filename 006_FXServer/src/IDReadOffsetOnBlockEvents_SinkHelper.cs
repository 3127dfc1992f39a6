/*
 * Receives ValueChanged calls from the COM source through the event interface it implements. The
 * call is passed to the stored delegate, or ignored when none is set. The cookie records the
 * Advise registration.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace FXServer
{
    // Hidden from type-library browsers; without a class interface, COM sees only the event
    // interface.
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
#pragma warning disable 1591
    public sealed class IDReadOffsetOnBlockEvents_SinkHelper : FXServer.IDReadOffsetOnBlockEvents
    {
        public FXServer.IDReadOffsetOnBlockEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;
        public void ValueChanged(object Tag, object Value)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(Tag, Value);
            }
        }

        internal IDReadOffsetOnBlockEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
#pragma warning restore 1591
}
