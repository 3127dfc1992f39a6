/*
 * Receives COM file-transfer event calls and forwards each one to a matching .NET delegate field.
 * Each of the ten event methods checks its own delegate and does nothing when that delegate is
 * null, so unused events can be left unset. Whoever registers this object as an event sink fills
 * in the delegates it needs and keeps the cookie in m_dwCookie.
 */
using CydeRio;
using System.Runtime.InteropServices;
namespace CydeRio
{
	/// <summary>
	/// ClassInterface None stops COM interop from making a class interface, so callers see only the
	/// event interface. FHidden hides the type in type-library browsers.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDFileTransferEvents_SinkHelper : IDFileTransferEvents
	{
		/// <summary>
		/// Each delegate field is public so that the registering code can set it directly. Null
		/// means calls to that event are dropped.
		/// </summary>
		public IDFileTransferEvents_BytesTransferedEventHandler m_BytesTransferedDelegate;
		public IDFileTransferEvents_CompletedEventHandler m_CompletedDelegate;
		public IDFileTransferEvents_FailedEventHandler m_FailedDelegate;
		public IDFileTransferEvents_AllCompletedEventHandler m_AllCompletedDelegate;
		public IDFileTransferEvents_TransferStartedEventHandler m_TransferStartedDelegate;
		public IDFileTransferEvents_ProgDeletedEventHandler m_ProgDeletedDelegate;
		public IDFileTransferEvents_DownloadChannelClearedEventHandler m_DownloadChannelClearedDelegate;
		public IDFileTransferEvents_UploadChannelClearedEventHandler m_UploadChannelClearedDelegate;
		public IDFileTransferEvents_GenericIsoBlockErrorEventHandler m_GenericIsoBlockErrorDelegate;
		public IDFileTransferEvents_FileRenamedEventHandler m_FileRenamedDelegate;
		/// <summary>
		/// Holds the connection cookie returned when this object is advised on a connection point.
		/// It is zero until the registering code sets it.
		/// </summary>
		public int m_dwCookie;
		/// <summary>
		/// Both values are passed on unchanged, with no checks on the handle or the byte count.
		/// </summary>
		public void BytesTransfered(int lHandle, int lBytes)
		{
			if (this.m_BytesTransferedDelegate != null)
			{
				this.m_BytesTransferedDelegate(lHandle, lBytes);
			}
		}
		public void Completed(int lHandle)
		{
			if (this.m_CompletedDelegate != null)
			{
				this.m_CompletedDelegate(lHandle);
			}
		}
		/// <summary>
		/// nSeq and nReason are passed on unchanged as the server sends them.
		/// </summary>
		public void Failed(int lHandle, short nSeq, short nReason)
		{
			if (this.m_FailedDelegate != null)
			{
				this.m_FailedDelegate(lHandle, nSeq, nReason);
			}
		}
		public void AllCompleted()
		{
			if (this.m_AllCompletedDelegate != null)
			{
				this.m_AllCompletedDelegate();
			}
		}
		public void TransferStarted(int lHandle)
		{
			if (this.m_TransferStartedDelegate != null)
			{
				this.m_TransferStartedDelegate(lHandle);
			}
		}
		public void ProgDeleted(int lHandle)
		{
			if (this.m_ProgDeletedDelegate != null)
			{
				this.m_ProgDeletedDelegate(lHandle);
			}
		}
		public void DownloadChannelCleared(short errorcode)
		{
			if (this.m_DownloadChannelClearedDelegate != null)
			{
				this.m_DownloadChannelClearedDelegate(errorcode);
			}
		}
		public void UploadChannelCleared(short errorcode)
		{
			if (this.m_UploadChannelClearedDelegate != null)
			{
				this.m_UploadChannelClearedDelegate(errorcode);
			}
		}
		/// <summary>
		/// The text is passed through as received and may be null.
		/// </summary>
		public void GenericIsoBlockError(short errorLine, short errorNumber, string text)
		{
			if (this.m_GenericIsoBlockErrorDelegate != null)
			{
				this.m_GenericIsoBlockErrorDelegate(errorLine, errorNumber, text);
			}
		}
		public void FileRenamed(short errorcode)
		{
			if (this.m_FileRenamedDelegate != null)
			{
				this.m_FileRenamedDelegate(errorcode);
			}
		}
		/// <summary>
		/// The internal constructor means only code in this assembly can create a sink. All fields
		/// start cleared, so no event is forwarded until a delegate is assigned.
		/// </summary>
		internal IDFileTransferEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_BytesTransferedDelegate = null;
			this.m_CompletedDelegate = null;
			this.m_FailedDelegate = null;
			this.m_AllCompletedDelegate = null;
			this.m_TransferStartedDelegate = null;
			this.m_ProgDeletedDelegate = null;
			this.m_DownloadChannelClearedDelegate = null;
			this.m_UploadChannelClearedDelegate = null;
			this.m_GenericIsoBlockErrorDelegate = null;
			this.m_FileRenamedDelegate = null;
		}
	}
}
