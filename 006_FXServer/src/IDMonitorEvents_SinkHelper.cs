/*
 * Receives calls on the IDMonitorEvents interface and hands each one, with its arguments
 * unchanged, to the delegate in the matching public field. When that field is null the call does
 * nothing.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Acts as a helper class for dispatching events on the IDMonitorEvents outgoing
    /// interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None),
	 TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDMonitorEvents_SinkHelper : IDMonitorEvents
    {
        /// <summary>
        /// Public fields that the code registering this sink assigns. The class itself only reads
        /// them, and any that stay null silence their event.
        /// </summary>
        public IDMonitorEvents_ObjectCountsEventHandler  m_ObjectCountsDelegate;
        public IDMonitorEvents_RTSCommunicationTimesEventHandler  m_RTSCommunicationTimesDelegate;
        public IDMonitorEvents_NCKCommunicationTimesEventHandler  m_NCKCommunicationTimesDelegate;
        public IDMonitorEvents_ProcessInformationEventHandler  m_ProcessInformationDelegate;
        public IDMonitorEvents_ShortNCKCommunicationTimesEventHandler  m_ShortNCKCommunicationTimesDelegate;
        /// <summary>
        /// Kept for the code that advised this sink, to pass to Unadvise. The class itself does not
        /// read it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so only this assembly can create a sink. All handler slots start null.
        /// </summary>
        internal IDMonitorEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ObjectCountsDelegate = null;
            this.m_RTSCommunicationTimesDelegate = null;
            this.m_NCKCommunicationTimesDelegate = null;
            this.m_ProcessInformationDelegate = null;
            this.m_ShortNCKCommunicationTimesDelegate = null;
        }

        public void ObjectCounts(int ObjectType, int Count)
        {
            if (this.m_ObjectCountsDelegate != null)
                this.m_ObjectCountsDelegate(ObjectType, Count);
        }

        public void RTSCommunicationTimes(int SendTime, int ReceiveTime, int ProcessTime)
        {
            if (this.m_RTSCommunicationTimesDelegate != null)
                this.m_RTSCommunicationTimesDelegate(SendTime, ReceiveTime, ProcessTime);
        }

        /// <summary>
        /// Both values arrive as object and are forwarded as-is; the sink does not inspect them.
        /// </summary>
        public void NCKCommunicationTimes(object NCKTransferTimes, object NCKDataTransferedCounts)
        {
            if (this.m_NCKCommunicationTimesDelegate != null)
                this.m_NCKCommunicationTimesDelegate(NCKTransferTimes, NCKDataTransferedCounts);
        }

        /// <summary>
        /// All three values are unsigned, and they are passed on without conversion.
        /// </summary>
        public void ProcessInformation(uint Pid, uint CPULoad, uint IP_WaitCounter)
        {
            if (this.m_ProcessInformationDelegate != null)
                this.m_ProcessInformationDelegate(Pid, CPULoad, IP_WaitCounter);
        }

        public void ShortNCKCommunicationTimes(object NCKTransferTime, object NCKTransferSize)
        {
            if (this.m_ShortNCKCommunicationTimesDelegate != null)
                this.m_ShortNCKCommunicationTimesDelegate(NCKTransferTime, NCKTransferSize);
        }
    }
}
