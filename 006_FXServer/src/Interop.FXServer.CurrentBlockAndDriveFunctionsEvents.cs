/*
 * Bridges COM connection-point events to .NET delegates. The event provider takes an object that
 * must implement IConnectionPointContainer. On the first subscription it looks up one connection
 * point. For each delegate added to any of its three events, it creates a separate sink helper,
 * advises it and keeps it, with its cookie, in a shared list. When the COM source calls a sink
 * method, the helper passes the arguments to the one delegate it holds. Removing the last helper,
 * or disposing, releases the connection point so that a later subscription reconnects, and the
 * drive-functions sink helper forwards its ten callbacks the same way.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;
    using System;
    
    /// <summary>
    ///IDCurrentBlockEvents_SinkHelper
    ///</summary>
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IDCurrentBlockEvents_SinkHelper : FXServer.IDCurrentBlockEvents
    {
        /// <summary>
        /// In the provider's add accessors only one of these three fields is set per helper, so
        /// each helper serves exactly one subscription.
        /// </summary>
        public IDCurrentBlockEvents_ValuesChangedEventHandler m_ValuesChangedDelegate;
        public IDCurrentBlockEvents_ValuesChanged2EventHandler m_ValuesChanged2Delegate;
        public IDCurrentBlockEvents_InterruptedBlockEventHandler m_InterruptedBlockDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this helper; the provider hands it back
        /// to Unadvise to disconnect exactly this sink.
        /// </summary>
        public int m_dwCookie;

#region ValuesChanged method

        /// <summary>
        ///ValuesChanged
        ///</summary>
		public void ValuesChanged(string sText, int lSequence, int lStatus, int lNumber)
		{
			// Every advised helper receives each event the source fires, so a helper made for
			// InterruptedBlock also gets this call and ignores it here because its delegate is
			// null.
			if ((m_ValuesChangedDelegate != null))
			{
				m_ValuesChangedDelegate(sText, lSequence, lStatus, lNumber);
				return;
			}
		}

#endregion

#region ValuesChanged2 method

        /// <summary>
        ///ValuesChanged2
        ///</summary>
		public void ValuesChanged2(string sText, int lSequence, int lStatus, int lNumber, 
				int lLineNumber)
		{
			// Same null check as ValuesChanged; the extra lLineNumber is passed through unchanged.
			if ((m_ValuesChanged2Delegate != null))
			{
				m_ValuesChanged2Delegate(sText, lSequence, lStatus, lNumber, lLineNumber);
				return;
			}
		}

#endregion

#region InterruptedBlock method

        /// <summary>
        ///InterruptedBlock
        ///</summary>
		public void InterruptedBlock(int lHandle, double prgNumber, int lLineNumber, int lBlockCounter, 
				double percent, string strBlockLength)
		{
			// Arguments, including the double values and the length string, reach the delegate
			// exactly as the COM source supplied them.
			if ((m_InterruptedBlockDelegate != null))
			{
				m_InterruptedBlockDelegate(lHandle, prgNumber, lLineNumber, lBlockCounter, percent, strBlockLength);
				return;
			}
		}

#endregion

        /// <summary>
        ///IDCurrentBlockEvents_SinkHelper
        ///</summary>
		internal IDCurrentBlockEvents_SinkHelper()
		{
			// The cookie stays 0 until the provider stores the value returned by Advise.
			m_dwCookie = 0;
			m_ValuesChangedDelegate = null;
			m_ValuesChanged2Delegate = null;
			m_InterruptedBlockDelegate = null;
		}

    }

    /// <summary>
    ///IDCurrentBlockEvents_EventProvider
    ///</summary>
	sealed partial class IDCurrentBlockEvents_EventProvider : FXServer.IDCurrentBlockEvents_Event, IDisposable
	{

#region Helper Methods

		
		/// <summary>
		/// Set once by the constructor and kept, so Init can find the connection point again after
		/// it has been released.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// One sink helper per subscribed delegate across all three events; null before the first
		/// add and again after the last remove or Cleanup.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null means not connected, and the add accessors take that as the signal to call Init.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Requests the connection point for the outgoing interface that the GUID names, then
		/// starts an empty helper list alongside it.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			System.Guid eventsGuid = new System.Guid(0xBA1947AA, 0x1640, 0x4AE5, 0x87, 0x21, 0x68, 0x39, 0x20, 0x23, 0x96, 0xB3);
			m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

#endregion

#region ValuesChanged Event

        /// <summary>
        ///ValuesChanged
        ///</summary>
		public event IDCurrentBlockEvents_ValuesChangedEventHandler ValuesChanged
		{
			add
			{
				// Locking on the provider serialises add, remove and Cleanup, so the list and the
				// connection point always change together.
				lock(this)
				{
					if ((m_ConnectionPoint == null))
					{
						Init();
					}
					FXServer.IDCurrentBlockEvents_SinkHelper helper = new FXServer.IDCurrentBlockEvents_SinkHelper();
					int dwCookie = 0;
					// Advise registers the helper with the COM source and returns the cookie
					// needed to unadvise it; if Advise throws, the helper is never added to the
					// list.
					m_ConnectionPoint.Advise(helper, out dwCookie);
					helper.m_dwCookie = dwCookie;
					helper.m_ValuesChangedDelegate = value;
					// Adding the same delegate twice creates two helpers and two advisories, so
					// the handler runs twice per event and needs two removes.
					m_aEventSinkHelpers.Add(helper);
				}
			}
			remove
			{
				lock(this)
				{
					// A remove before any add, or after the connection was released, finds a null
					// list and does nothing.
					if ((m_aEventSinkHelpers != null))
					{
						// Counts the helpers of all three events, since they share one list.
						int cnt = m_aEventSinkHelpers.Count;
						int index = 0;
						for (
						; (index < cnt); 
						index = (index + 1))
						{
							FXServer.IDCurrentBlockEvents_SinkHelper helper = ((FXServer.IDCurrentBlockEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							// Delegate equality picks the first helper holding an equal handler;
							// any later duplicates stay advised.
							if (((helper.m_ValuesChangedDelegate != null) 
										&& helper.m_ValuesChangedDelegate.Equals(value)))
							{
								// The loop breaks right after RemoveAt, so it never reads past the
								// shortened list using the stale cnt.
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// cnt is the count before removal, so 1 means this was the last
								// helper of any event; for example, with one ValuesChanged and one
								// InterruptedBlock helper, removing the first sees cnt 2 and keeps
								// the connection, and removing the second sees cnt 1 and releases
								// it.
								if ((cnt == 1))
								{
									// ReleaseComObject accepts only runtime callable wrappers,
									// hence the IsComObject check.
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									// Nulling both makes the next add call Init and reconnect
									// through the stored container.
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
						}
					}
				}
			}
		}

#endregion

#region ValuesChanged2 Event

        /// <summary>
        ///ValuesChanged2
        ///</summary>
		public event IDCurrentBlockEvents_ValuesChanged2EventHandler ValuesChanged2
		{
			// Same sequence as the ValuesChanged add accessor, except that the new helper carries
			// only the ValuesChanged2 delegate.
			add
			{
				lock(this)
				{
					if ((m_ConnectionPoint == null))
					{
						Init();
					}
					FXServer.IDCurrentBlockEvents_SinkHelper helper = new FXServer.IDCurrentBlockEvents_SinkHelper();
					int dwCookie = 0;
					m_ConnectionPoint.Advise(helper, out dwCookie);
					helper.m_dwCookie = dwCookie;
					helper.m_ValuesChanged2Delegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
			}
			// Mirrors the ValuesChanged remove accessor but matches on the ValuesChanged2 field;
			// the connection is still released only when the shared list held a single helper.
			remove
			{
				lock(this)
				{
					if ((m_aEventSinkHelpers != null))
					{
						int cnt = m_aEventSinkHelpers.Count;
						int index = 0;
						for (
						; (index < cnt); 
						index = (index + 1))
						{
							FXServer.IDCurrentBlockEvents_SinkHelper helper = ((FXServer.IDCurrentBlockEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((helper.m_ValuesChanged2Delegate != null) 
										&& helper.m_ValuesChanged2Delegate.Equals(value)))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if ((cnt == 1))
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
						}
					}
				}
			}
		}

#endregion

#region InterruptedBlock Event

        /// <summary>
        ///InterruptedBlock
        ///</summary>
		public event IDCurrentBlockEvents_InterruptedBlockEventHandler InterruptedBlock
		{
			// Same sequence as the other add accessors, with the helper carrying only the
			// InterruptedBlock delegate.
			add
			{
				lock(this)
				{
					if ((m_ConnectionPoint == null))
					{
						Init();
					}
					FXServer.IDCurrentBlockEvents_SinkHelper helper = new FXServer.IDCurrentBlockEvents_SinkHelper();
					int dwCookie = 0;
					m_ConnectionPoint.Advise(helper, out dwCookie);
					helper.m_dwCookie = dwCookie;
					helper.m_InterruptedBlockDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
			}
			// Matches on the InterruptedBlock field; helpers for the other two events are skipped
			// because their InterruptedBlock delegate is null.
			remove
			{
				lock(this)
				{
					if ((m_aEventSinkHelpers != null))
					{
						int cnt = m_aEventSinkHelpers.Count;
						int index = 0;
						for (
						; (index < cnt); 
						index = (index + 1))
						{
							FXServer.IDCurrentBlockEvents_SinkHelper helper = ((FXServer.IDCurrentBlockEvents_SinkHelper)(m_aEventSinkHelpers[index]));
							if (((helper.m_InterruptedBlockDelegate != null) 
										&& helper.m_InterruptedBlockDelegate.Equals(value)))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								if ((cnt == 1))
								{
									if (System.Runtime.InteropServices.Marshal.IsComObject(m_ConnectionPoint))
										System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
						}
					}
				}
			}
		}

#endregion

        /// <summary>
        ///IDCurrentBlockEvents_EventProvider
        ///</summary>
		public IDCurrentBlockEvents_EventProvider(object objectToGetEventPropertyFrom)
		{
			// The cast throws InvalidCastException if the object lacks IConnectionPointContainer;
			// nothing connects until the first add.
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(objectToGetEventPropertyFrom));
		}

#region IDisposable Members

		/// <summary>
		/// Unlike remove, tears down every subscription at once, whichever event each helper
		/// serves.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				// Returns at once when nothing is connected, so calling it again after a cleanup
				// does nothing.
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDCurrentBlockEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				// Afterwards the provider is back in its initial state, and a new add would call
				// Init and reconnect.
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

        /// <summary>
        ///Dispose
        ///</summary>
		public void Dispose()
		{
			// Cleanup unadvises every sink and releases the connection point.
			// Calling it and then suppressing the finalizer lets Dispose do that cleanup exactly
			// once.
			this.Cleanup();
			System.GC.SuppressFinalize(this);
		}

#endregion

    }

    /// <summary>
    ///IDDriveFunctionsEvents_SinkHelper
    ///</summary>
	[System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IDDriveFunctionsEvents_SinkHelper : FXServer.IDDriveFunctionsEvents
    {
        /// <summary>
        /// One delegate field per callback of the drive-functions interface; a callback whose field
        /// is null is ignored.
        /// </summary>
        public IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler m_AbsolutePositionWrittenDelegate;
        public IDDriveFunctionsEvents_TorqueDisabledEventHandler m_TorqueDisabledDelegate;
        public IDDriveFunctionsEvents_ReferenceDisabledEventHandler m_ReferenceDisabledDelegate;
        public IDDriveFunctionsEvents_HaltRunChangedEventHandler m_HaltRunChangedDelegate;
        public IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler m_ServoControlledAxisDisabledDelegate;
        public IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler m_ChangeStatusAllAssignedDriveCompletedDelegate;
        public IDDriveFunctionsEvents_EPSMTypeReadEventHandler m_EPSMTypeReadDelegate;
        public IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler m_EPSMCommandCompletedDelegate;
        public IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler m_WriteAxisHomeStatusCompletedDelegate;
        public IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler m_WriteSuspendCncControlCompletedDelegate;
        /// <summary>
        /// Cookie from Advise, kept so this sink can later be unadvised.
        /// </summary>
        public int m_dwCookie;

#region AbsolutePositionWritten method

        /// <summary>
        ///AbsolutePositionWritten
        ///</summary>
		public void AbsolutePositionWritten(int lHandle, int nerrorCode)
		{
			// Like the current-block helper, forwards only when a delegate was assigned and drops
			// the call otherwise.
			if ((m_AbsolutePositionWrittenDelegate != null))
			{
				m_AbsolutePositionWrittenDelegate(lHandle, nerrorCode);
				return;
			}
		}

#endregion

#region TorqueDisabled method

        /// <summary>
        ///TorqueDisabled
        ///</summary>
		public void TorqueDisabled(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_TorqueDisabledDelegate != null))
			{
				m_TorqueDisabledDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region ReferenceDisabled method

        /// <summary>
        ///ReferenceDisabled
        ///</summary>
		public void ReferenceDisabled(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_ReferenceDisabledDelegate != null))
			{
				m_ReferenceDisabledDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region HaltRunChanged method

        /// <summary>
        ///HaltRunChanged
        ///</summary>
		public void HaltRunChanged(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_HaltRunChangedDelegate != null))
			{
				m_HaltRunChangedDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region ServoControlledAxisDisabled method

        /// <summary>
        ///ServoControlledAxisDisabled
        ///</summary>
		public void ServoControlledAxisDisabled(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_ServoControlledAxisDisabledDelegate != null))
			{
				m_ServoControlledAxisDisabledDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region ChangeStatusAllAssignedDriveCompleted method

        /// <summary>
        ///ChangeStatusAllAssignedDriveCompleted
        ///</summary>
		public void ChangeStatusAllAssignedDriveCompleted(int lHandle)
		{
			if ((m_ChangeStatusAllAssignedDriveCompletedDelegate != null))
			{
				m_ChangeStatusAllAssignedDriveCompletedDelegate(lHandle);
				return;
			}
		}

#endregion

#region EPSMTypeRead method

        /// <summary>
        ///EPSMTypeRead
        ///</summary>
		public void EPSMTypeRead(int lHandle, short nDrive, object values, int errorCode)
		{
			// The values argument reaches the delegate as a plain object, with no inspection or
			// conversion here.
			if ((m_EPSMTypeReadDelegate != null))
			{
				m_EPSMTypeReadDelegate(lHandle, nDrive, values, errorCode);
				return;
			}
		}

#endregion

#region EPSMCommandCompleted method

        /// <summary>
        ///EPSMCommandCompleted
        ///</summary>
		public void EPSMCommandCompleted(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_EPSMCommandCompletedDelegate != null))
			{
				m_EPSMCommandCompletedDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region WriteAxisHomeStatusCompleted method

        /// <summary>
        ///WriteAxisHomeStatusCompleted
        ///</summary>
		public void WriteAxisHomeStatusCompleted(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_WriteAxisHomeStatusCompletedDelegate != null))
			{
				m_WriteAxisHomeStatusCompletedDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

#region WriteSuspendCncControlCompleted method

        /// <summary>
        ///WriteSuspendCncControlCompleted
        ///</summary>
		public void WriteSuspendCncControlCompleted(int lHandle, short nDrive, int nerrorCode)
		{
			if ((m_WriteSuspendCncControlCompletedDelegate != null))
			{
				m_WriteSuspendCncControlCompletedDelegate(lHandle, nDrive, nerrorCode);
				return;
			}
		}

#endregion

        /// <summary>
        ///IDDriveFunctionsEvents_SinkHelper
        ///</summary>
		internal IDDriveFunctionsEvents_SinkHelper()
		{
			// Every field starts at null or 0; a field stays unset until the code that creates the
			// helper assigns it.
			m_dwCookie = 0;
			m_AbsolutePositionWrittenDelegate = null;
			m_TorqueDisabledDelegate = null;
			m_ReferenceDisabledDelegate = null;
			m_HaltRunChangedDelegate = null;
			m_ServoControlledAxisDisabledDelegate = null;
			m_ChangeStatusAllAssignedDriveCompletedDelegate = null;
			m_EPSMTypeReadDelegate = null;
			m_EPSMCommandCompletedDelegate = null;
			m_WriteAxisHomeStatusCompletedDelegate = null;
			m_WriteSuspendCncControlCompletedDelegate = null;
		}

    }
}
