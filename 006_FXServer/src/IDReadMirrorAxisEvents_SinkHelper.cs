/*
 * Implements the event interface so the COM source can call ValueChanged on it. The call is
 * forwarded to the one stored delegate and dropped while that delegate is null. The cookie records
 * the Advise registration.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace FXServer
{
#pragma warning disable 1591    
    /// <summary>
    /// No class interface is generated, so COM sees only the event interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadMirrorAxisEvents_SinkHelper : FXServer.IDReadMirrorAxisEvents
    {
        public FXServer.IDReadMirrorAxisEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;
        public void ValueChanged(object Tag, object Value)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(Tag, Value);
            }
        }

        internal IDReadMirrorAxisEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
#pragma warning restore 1591    
}
