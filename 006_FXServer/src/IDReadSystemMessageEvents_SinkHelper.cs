/*
 * COM sink that forwards each ValueChanged callback, with its index and string unchanged, to
 * m_ValueChangedDelegate when that field is set; the provider fills the field and stores the
 * Advise cookie in m_dwCookie after construction.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSystemMessageEvents_SinkHelper : IDReadSystemMessageEvents
    {
        public IDReadSystemMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public int m_dwCookie;

        internal IDReadSystemMessageEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }

        public void ValueChanged(short index, string ptr)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(index, ptr);
            }
        }
    }
}
