/*
 * COM sink for IDUniteTestEvents that the provider creates for each subscription, setting one
 * delegate field and the Advise cookie. Each callback, a string line or a pair of short values, is
 * forwarded unchanged only when its own delegate is set, so the other callback is dropped.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;
    
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDUniteTestEvents_SinkHelper : IDUniteTestEvents
    {
        public IDUniteTestEvents_lineEventHandler m_lineDelegate;
        
        public IDUniteTestEvents_FileTransferStatusEventHandler m_FileTransferStatusDelegate;
        
        public int m_dwCookie;
        
        internal IDUniteTestEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_lineDelegate = null;
            this.m_FileTransferStatusDelegate = null;
        }
        
        public void line(string line)
        {
            if (this.m_lineDelegate != null)
            {
                this.m_lineDelegate(line);
            }
        }
        
        public void FileTransferStatus(short type, short status)
        {
            if (this.m_FileTransferStatusDelegate != null)
            {
                this.m_FileTransferStatusDelegate(type, status);
            }
        }
    }
}
