namespace FXServer
{
    using System.Runtime.InteropServices;

	/// <summary>
	/// A COM sink object whose callbacks forward to whichever delegate fields are set. A field that
	/// was never set is skipped, so events without a subscriber are ignored silently.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDBlockAHeadEvents_SinkHelper : IDBlockAHeadEvents
	{
		#region Advise sink support

		/// <summary>
		/// Storage for delegate.
		/// </summary>
		public IDBlockAHeadEvents_LineChangedEventHandler m_LineChangedDelegate;

		/// <summary>
		/// Storage for delegate.
		/// </summary>
		public IDBlockAHeadEvents_StatusChangedEventHandler m_StatusChangedDelegate;

		/// <summary>
		/// Storage for delegate.
		/// </summary>
		public IDBlockAHeadEvents_LineChanged2EventHandler m_LineChanged2Delegate;

		/// <summary>
		/// Cookie an IConnectionPoint.Advise() call.
		/// </summary>
		public int m_dwCookie;

        /// <summary>
        /// Dispatch forwarding for non-default interface event.
        /// </summary>
        public void LineChanged(short Sender, short lLineNumber, string bsNewStatement)
        {
            // Checks for null so that callbacks for events this helper was not created for are
            // dropped.
            if (m_LineChangedDelegate != null)
            {
                m_LineChangedDelegate(Sender, lLineNumber, bsNewStatement);
            }
        }

        /// <summary>
        /// Dispatch forwarding for non-default interface event.
        /// </summary>
        public void StatusChanged(short Sender, short State)
        {
            // Checks for null so that callbacks for events this helper was not created for are
            // dropped.
            if (m_StatusChangedDelegate != null)
            {
                m_StatusChangedDelegate(Sender, State);
            }
        }

        /// <summary>
        /// Dispatch forwarding for non-default interface event.
        /// </summary>
        public void LineChanged2(short Sender, short BlockNumber, string bsNewStatement, int BreakStatus)
        {
            // Checks for null so that callbacks for events this helper was not created for are
            // dropped.
            if (m_LineChanged2Delegate != null)
            {
                m_LineChanged2Delegate(Sender, BlockNumber, bsNewStatement, BreakStatus);
            }
        }
		#endregion

		#region Constructor.

		/// <summary>
		/// Constructor for the sink helper.
		/// </summary>
		internal IDBlockAHeadEvents_SinkHelper()
		{
			// initialize member vars.
			m_dwCookie = 0;
			// All delegates start as null. Only the one the provider assigns will forward events.
			m_LineChangedDelegate = null;

			m_StatusChangedDelegate = null;

			m_LineChanged2Delegate = null;
		}
		#endregion
	}
}
