/*
 * Receives the run-time system's COM event callbacks through the IDRunTimeSystemEvents interface
 * and hands each one to its matching delegate field. Each of the thirteen callbacks checks its own
 * field and does nothing when that field is null, so a sink can carry any subset of handlers.
 * m_dwCookie is a plain slot for the connection cookie of whatever code advises the sink; nothing
 * in this class reads it.
 */
using System;
using System.Runtime.InteropServices;

namespace FXServer
{
	/// <summary>
	/// ClassInterfaceType.None exposes only the implemented event interface to COM, and FHidden
	/// marks the type as hidden in the type library.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDRunTimeSystemEvents_SinkHelper : IDRunTimeSystemEvents
	{
		public IDRunTimeSystemEvents_CncApplikationLoadedEventHandler m_CncApplikationLoadedDelegate;
		public IDRunTimeSystemEvents_CncApplikationStateEventHandler m_CncApplikationStateDelegate;
		public IDRunTimeSystemEvents_PlcStateEventHandler m_PlcStateDelegate;
		public IDRunTimeSystemEvents_CncConfigurationEventHandler m_CncConfigurationDelegate;
		public IDRunTimeSystemEvents_FBPlcNameEventHandler m_FBPlcNameDelegate;
		public IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler m_RTSWaitForInteractionDelegate;
		public IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler m_ServerInitializationFinishedDelegate;
		public IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler m_ServerReinitializationStartedDelegate;
		public IDRunTimeSystemEvents_ScanNetworkChangedEventHandler m_ScanNetworkChangedDelegate;
		public IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler m_ScanNetworkCompletedDelegate;
		public IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler m_UploadSupportFileStartedDelegate;
		public IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler m_UploadSupportFileFinishedDelegate;
		public IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler m_RTSWaitForInteraction2Delegate;
		public int m_dwCookie;

		public void CncApplikationLoaded(short nAppNumber)
		{
			if (m_CncApplikationLoadedDelegate != null) m_CncApplikationLoadedDelegate(nAppNumber);
		}

		public void CncApplikationState(short nAppState)
		{
			if (m_CncApplikationStateDelegate != null) m_CncApplikationStateDelegate(nAppState);
		}

		public void PlcState(short nAppNumber, short nAppState)
		{
			if (m_PlcStateDelegate != null) m_PlcStateDelegate(nAppNumber, nAppState);
		}

		/// <summary>
		/// The seven configuration values arrive as untyped objects and are passed on without
		/// inspection.
		/// </summary>
		public void CncConfiguration(Object Config1, Object Config2, Object Config3, Object Config4, Object Config5, Object Config6, Object Config7)
		{
			if (m_CncConfigurationDelegate != null) m_CncConfigurationDelegate(Config1, Config2, Config3, Config4, Config5, Config6, Config7);
		}

		/// <summary>
		/// strName is passed by ref, so a value the handler assigns goes back to the COM caller;
		/// with no handler it goes back unchanged.
		/// </summary>
		public void FBPlcName(ref string strName)
		{
			if (m_FBPlcNameDelegate != null) m_FBPlcNameDelegate(ref strName);
		}

		public void RTSWaitForInteraction(short Channel, short nReason, short AxisMask, short nState, Object arrParam)
		{
			if (m_RTSWaitForInteractionDelegate != null) m_RTSWaitForInteractionDelegate(Channel, nReason, AxisMask, nState, arrParam);
		}

		public void ServerInitializationFinished()
		{
			if (m_ServerInitializationFinishedDelegate != null) m_ServerInitializationFinishedDelegate();
		}

		public void ServerReinitializationStarted()
		{
			if (m_ServerReinitializationStartedDelegate != null) m_ServerReinitializationStartedDelegate();
		}

		/// <summary>
		/// All five strings are passed by ref, so a handler may rewrite any of them and the new
		/// values flow back to the caller.
		/// </summary>
		public void ScanNetworkChanged(ref string strCardAddress, ref string strMessage, ref string strId, ref string strLinkSpeed, ref string strDuplex)
		{
			if (m_ScanNetworkChangedDelegate != null) m_ScanNetworkChangedDelegate(ref strCardAddress, ref strMessage, ref strId, ref strLinkSpeed, ref strDuplex);
		}

		public void ScanNetworkCompleted()
		{
			if (m_ScanNetworkCompletedDelegate != null) m_ScanNetworkCompletedDelegate();
		}

		public void UploadSupportFileStarted()
		{
			if (m_UploadSupportFileStartedDelegate != null) m_UploadSupportFileStartedDelegate();
		}

		public void UploadSupportFileFinished()
		{
			if (m_UploadSupportFileFinishedDelegate != null) m_UploadSupportFileFinishedDelegate();
		}

		/// <summary>
		/// Takes the same arguments as RTSWaitForInteraction plus nFBAxisNumber; the two use
		/// separate delegate fields, so a handler on one is not called for the other.
		/// </summary>
		public void RTSWaitForInteraction2(short Channel, short nReason, short AxisMask, short nState, Object arrParam, short nFBAxisNumber)
		{
			if (m_RTSWaitForInteraction2Delegate != null) m_RTSWaitForInteraction2Delegate(Channel, nReason, AxisMask, nState, arrParam, nFBAxisNumber);
		}

		/// <summary>
		/// The constructor is internal, so only this assembly creates sinks; every delegate starts
		/// null, so every callback does nothing until a field is assigned.
		/// </summary>
		internal IDRunTimeSystemEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_CncApplikationLoadedDelegate = null;
			m_CncApplikationStateDelegate = null;
			m_PlcStateDelegate = null;
			m_CncConfigurationDelegate = null;
			m_FBPlcNameDelegate = null;
			m_RTSWaitForInteractionDelegate = null;
			m_ServerInitializationFinishedDelegate = null;
			m_ServerReinitializationStartedDelegate = null;
			m_ScanNetworkChangedDelegate = null;
			m_ScanNetworkCompletedDelegate = null;
			m_UploadSupportFileStartedDelegate = null;
			m_UploadSupportFileFinishedDelegate = null;
			m_RTSWaitForInteraction2Delegate = null;
		}

	}


}
