/*
 * Receives the three transfer event calls as a COM sink and forwards each one to its matching
 * delegate field, skipping any call whose field is null. Whoever advises the sink sets the
 * delegates and stores the returned cookie in m_dwCookie for a later Unadvise.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class IDDripfeedTransferEvents_SinkHelper : IDDripfeedTransferEvents
    {

        public IDDripfeedTransferEvents_ActivateStatusEventHandler m_ActivateStatusDelegate;

        public IDDripfeedTransferEvents_TransferStatusEventHandler m_TransferStatusDelegate;

        public IDDripfeedTransferEvents_TransferFinishedEventHandler m_TransferFinishedDelegate;

        /// <summary>
        /// Connection cookie; it stays 0 until it is set after advising.
        /// </summary>
        public int m_dwCookie;

        public void ActivateStatus(short progression, short errorcode)
        {
            if (m_ActivateStatusDelegate != null)
            {
                m_ActivateStatusDelegate(progression, errorcode);
            }
        }

        public void TransferStatus(int bytes, short errorcode, short errorSequence)
        {
            if (m_TransferStatusDelegate != null)
            {
                m_TransferStatusDelegate(bytes, errorcode, errorSequence);
            }
        }

        public void TransferFinished(short errorcode)
        {
            if (m_TransferFinishedDelegate != null)
            {
                m_TransferFinishedDelegate(errorcode);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly creates instances; every delegate starts null,
        /// so all three event methods do nothing until one is assigned.
        /// </summary>
        internal IDDripfeedTransferEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ActivateStatusDelegate = null;
            m_TransferStatusDelegate = null;
            m_TransferFinishedDelegate = null;
        }
    }
}
