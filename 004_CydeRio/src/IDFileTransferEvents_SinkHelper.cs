using CydeRio;
using System.Runtime.InteropServices;
namespace CydeRio
{
	/// <summary>
	/// One instance per advised subscription; each event method forwards only to the delegate set
	/// on this sink.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDFileTransferEvents_SinkHelper : IDFileTransferEvents
	{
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
		/// Cookie returned by Advise, needed to Unadvise this sink; 0 until advised.
		/// </summary>
		public int m_dwCookie;
		/// <summary>
		/// Each callback checks its delegate for null, because a sink usually carries only the one
		/// handler it was created for and the server calls every method.
		/// </summary>
		public void BytesTransfered(int Progiesp, int Latest)
		{
			if (this.m_BytesTransferedDelegate != null)
			{
				this.m_BytesTransferedDelegate(Progiesp, Latest);
			}
		}
		public void Completed(int Progiesp)
		{
			if (this.m_CompletedDelegate != null)
			{
				this.m_CompletedDelegate(Progiesp);
			}
		}
		/// <summary>
		/// ErrorCode and ChannelNo are passed on unchanged as the server sends them.
		/// </summary>
		public void Failed(int Progiesp, short ErrorCode, short ChannelNo)
		{
			if (this.m_FailedDelegate != null)
			{
				this.m_FailedDelegate(Progiesp, ErrorCode, ChannelNo);
			}
		}
		public void AllCompleted()
		{
			if (this.m_AllCompletedDelegate != null)
			{
				this.m_AllCompletedDelegate();
			}
		}
		public void TransferStarted(int Progiesp)
		{
			if (this.m_TransferStartedDelegate != null)
			{
				this.m_TransferStartedDelegate(Progiesp);
			}
		}
		public void ProgDeleted(int Progiesp)
		{
			if (this.m_ProgDeletedDelegate != null)
			{
				this.m_ProgDeletedDelegate(Progiesp);
			}
		}
		public void DownloadChannelCleared(short ChannelNo)
		{
			if (this.m_DownloadChannelClearedDelegate != null)
			{
				this.m_DownloadChannelClearedDelegate(ChannelNo);
			}
		}
		public void UploadChannelCleared(short ChannelNo)
		{
			if (this.m_UploadChannelClearedDelegate != null)
			{
				this.m_UploadChannelClearedDelegate(ChannelNo);
			}
		}
		/// <summary>
		/// FileName is passed through as received and may be null.
		/// </summary>
		public void GenericIsoBlockError(short ChannelNo, short ErrorCode, string FileName)
		{
			if (this.m_GenericIsoBlockErrorDelegate != null)
			{
				this.m_GenericIsoBlockErrorDelegate(ChannelNo, ErrorCode, FileName);
			}
		}
		public void FileRenamed(short ChannelNo)
		{
			if (this.m_FileRenamedDelegate != null)
			{
				this.m_FileRenamedDelegate(ChannelNo);
			}
		}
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
