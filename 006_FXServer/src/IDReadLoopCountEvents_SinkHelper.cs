/*
 * COM sink for IDReadLoopCountEvents: the provider sets one of its two delegate fields and stores
 * the Advise cookie in m_dwCookie, and each incoming callback is forwarded with its arguments only
 * if its own field is set, so a sink built for one event ignores the other.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;
    
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadLoopCountEvents_SinkHelper : IDReadLoopCountEvents
    {
        public IDReadLoopCountEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        public IDReadLoopCountEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;
        
        public int m_dwCookie;
        
        internal IDReadLoopCountEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_ValueChanged2Delegate = null;
        }
        
        public void ValueChanged(short index, short count)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(index, count);
            }
        }
        
        public void ValueChanged2(int index, int count)
        {
            if (this.m_ValueChanged2Delegate != null)
            {
                this.m_ValueChanged2Delegate(index, count);
            }
        }
    }
}
