/*
 * Declares the .NET side of a set of COM contracts: dispatch-only event interfaces that the COM
 * server calls back through IDispatch, dual interfaces the caller uses to send commands, and
 * delegate types whose parameter lists copy the event methods one for one. Each interface is bound
 * by its Guid, and each member is bound by its DispId, so both must match the server's type
 * library exactly. Strings cross as BSTRs, object parameters cross as VARIANTs, and results come
 * back as 16-bit shorts.
 */
using System;
using System.Runtime.InteropServices;

namespace FXServer
{
	////////////////////////////////////////////////////////////////////////
	// public interface IDFileTransferEvents

	[ComImport]
	[Guid("C7372D6B-34C7-4DD3-8CFC-2EA5D0704E38")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDFileTransferEvents
	{
		/// <summary>
		/// Because the interface is IDispatch-only, the server reaches each callback by the number
		/// in DispId and not by its position. Changing a DispId silently disconnects that event.
		/// PreserveSig keeps the signature exactly as written instead of applying the HRESULT
		/// rewrite.
		/// </summary>
		[PreserveSig]
		[DispId(1)]
		void BytesTransfered([In] int lHandle, [In] int lBytes);

		[PreserveSig]
		[DispId(2)]
		void Completed([In] int lHandle);

		[PreserveSig]
		[DispId(3)]
		void Failed([In] int lHandle, [In] short nSeq, [In] short nReason);

		[PreserveSig]
		[DispId(4)]
		void AllCompleted();

		[PreserveSig]
		[DispId(5)]
		void TransferStarted([In] int lHandle);

		[PreserveSig]
		[DispId(6)]
		void ProgDeleted([In] int lHandle);

		[PreserveSig]
		[DispId(7)]
		void DownloadChannelCleared([In] short errorCode);

		[PreserveSig]
		[DispId(8)]
		void UploadChannelCleared([In] short errorCode);

		/// <summary>
		/// text is marshalled as a BSTR, so it arrives as a managed string built from the server's
		/// buffer, while both numeric arguments are 16-bit.
		/// </summary>
		[PreserveSig]
		[DispId(9)]
		void GenericIsoBlockError([In] short errorLine, [In] short errorNumber, [In, MarshalAs(UnmanagedType.BStr)] string text);

		[PreserveSig]
		[DispId(10)]
		void FileRenamed([In] int lHandle, [In] short errorCode);

		[PreserveSig]
		[DispId(11)]
		void PasswordChanged([In] int lHandle);
	}
	////////////////////////////////////////////////////////////////////////
	// public interface IDFunctionsG

	[ComImport]
	[Guid("CB703197-B1F3-4C34-AE95-F231E183DB54")]
	[TypeLibType(TypeLibTypeFlags.FDual |
			 TypeLibTypeFlags.FNonExtensible |
			 TypeLibTypeFlags.FDispatchable)]
	public interface IDFunctionsG
	{
		/// <summary>
		/// No InterfaceType is given, so this interface is treated as dual. Early-bound calls use
		/// vtable slots in declaration order, so reordering these members breaks binding even when
		/// the DispIds stay the same. Without PreserveSig, the short is the retval, and a failing
		/// HRESULT is raised as a COMException.
		/// </summary>
		[DispId(3)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		void FireAll();

		[DispId(5)]
		void Close();
	}

	[ComImport]
	[Guid("7739C288-2BF1-4D96-AF3E-0F990B6FE31D")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDFunctionsGEvents
	{
		/// <summary>
		/// UnmanagedType.Struct marshals the object as a VARIANT, so the managed value is whatever
		/// the VARIANT carries, for example a boxed array or a scalar, and callers must check its
		/// type.
		/// </summary>
		[PreserveSig]
		[DispId(1)]
		void GFunctionsChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
	}
	////////////////////////////////////////////////////////////////////////
	// public interface IDFunctionsM

	[ComImport]
	[Guid("FE09EDCE-072A-4848-BEC3-A4D5384DE9E2")]
	[TypeLibType(TypeLibTypeFlags.FDual |
			 TypeLibTypeFlags.FNonExtensible |
			 TypeLibTypeFlags.FDispatchable)]
	public interface IDFunctionsM
	{
		/// <summary>
		/// Uses the same dual layout and DispIds 3 to 5 as IDFunctionsG, but it has its own Guid,
		/// so the two interfaces cannot stand in for each other.
		/// </summary>
		[DispId(3)]
		short Init([In] int groupManagerHandle);

		[DispId(4)]
		void FireAll();

		[DispId(5)]
		void Close();
	}

	[ComImport]
	[Guid("E35C95C4-00CE-4C5B-AF4D-EB38DCACC7C0")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IDFunctionsMEvents
	{
		/// <summary>
		/// Both arguments are VARIANTs, so the index and value shapes are known only at run time.
		/// </summary>
		[PreserveSig]
		[DispId(1)]
		void MFunctionsChanged(
			[MarshalAs(UnmanagedType.Struct)] object vtArrayIndex,
			[MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
	}
	////////////////////////////////////////////////////////////////////////
	// public interface IDGeneralFunctions

	[ComImport]
	[Guid("CA491E5B-7B0F-4C77-B830-6DEB6BB3F73E")]
	[TypeLibType(TypeLibTypeFlags.FDual |
			 TypeLibTypeFlags.FNonExtensible |
			 TypeLibTypeFlags.FDispatchable)]
	public interface IDGeneralFunctions
	{
		/// <summary>
		/// The dual vtable follows the order of these declarations, starting at DispId 4. New
		/// members must go at the end to keep the existing slots in place.
		/// </summary>
		[DispId(4)]
		void WriteJogIncrement([In] short increment);

		/// <summary>
		/// bIndependentGroup is a 16-bit short and is not converted from a bool, so the caller
		/// chooses the exact value sent.
		/// </summary>
		[DispId(5)]
		void WriteCncMode([In] short mode, [In] short bIndependentGroup);

		[DispId(6)]
		short WriteVariable([In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In] int nValue);

		[DispId(7)]
		short ConvertBin2Exception([In, MarshalAs(UnmanagedType.BStr)] string szFilenameIn, [In, MarshalAs(UnmanagedType.BStr)] string szFilenameOut);

		[DispId(8)]
		void CncStart();

		[DispId(9)]
		void CncStop();

		[DispId(10)]
		void CncReset();

		[DispId(11)]
		void Connect([In] short bConn);

		[DispId(12)]
		short ActivateProgram([In] int nProgram, [In] short bIndependentGroup);

		[DispId(13)]
		short Init([In] int groupManagerHandle);

		[DispId(14)]
		short CncStartIndepChannel();

		[DispId(15)]
		short CncStopIndepChannel();

		[DispId(16)]
		short CncResetIndepChannel();

		[DispId(17)]
		short CncEmcyRetract();

		[DispId(18)]
		short CncEmcyRetractIndepChannel();

		[DispId(19)]
		short CncSkip();

		[DispId(20)]
		short CncSkipIndepChannel();

		[DispId(21)]
		short CncM01();

		[DispId(22)]
		short CncM01IndepChannel();

		[DispId(23)]
		short CncAxisRecall();

		[DispId(24)]
		short CncAxisRecallIndepChannel();

		[DispId(25)]
		short CncCancelLagError();

		/// <summary>
		/// Differs from WriteVariable only in taking the value as a VARIANT rather than a 32-bit
		/// int, so non-integer values can be passed.
		/// </summary>
		[DispId(26)]
		short WriteVariable2([In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In, MarshalAs(UnmanagedType.Struct)] object vtValue);

		/// <summary>
		/// The methods numbered 2 and 3 repeat earlier commands with an added lHandle as their
		/// first argument. They have distinct DispIds and vtable slots, so both forms stay
		/// callable.
		/// </summary>
		[DispId(27)]
		short WriteJogIncrement2([In] int lHandle, [In] short increment);

		[DispId(28)]
		short WriteCncMode2([In] int lHandle, [In] short mode, [In] short bIndependentGroup);

		[DispId(29)]
		short CncStart2([In] int lHandle);

		[DispId(30)]
		short CncStop2([In] int lHandle);

		[DispId(31)]
		short CncReset2([In] int lHandle);

		[DispId(32)]
		short ActivateProgram2([In] int lHandle, [In] int nProgram, [In] short bIndependentGroup);

		[DispId(33)]
		short CncStartIndepChannel2([In] int lHandle);

		[DispId(34)]
		short CncStopIndepChannel2([In] int lHandle);

		[DispId(35)]
		short CncResetIndepChannel2([In] int lHandle);

		[DispId(36)]
		short CncEmcyRetract2([In] int lHandle);

		[DispId(37)]
		short CncEmcyRetractIndepChannel2([In] int lHandle);

		[DispId(38)]
		short CncSkip2([In] int lHandle);

		[DispId(39)]
		short CncSkipIndepChannel2([In] int lHandle);

		[DispId(40)]
		short CncM012([In] int lHandle);

		[DispId(41)]
		short CncM01IndepChannel2([In] int lHandle);

		[DispId(42)]
		short CncAxisRecall2([In] int lHandle);

		[DispId(43)]
		short CncAxisRecallIndepChannel2([In] int lHandle);

		[DispId(44)]
		short CncCancelLagError2([In] int lHandle);

		[DispId(45)]
		short WriteVariable3([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szIdentifier, [In, MarshalAs(UnmanagedType.Struct)] object vtValue);

		/// <summary>
		/// lSkipLevel is an unsigned 32-bit value, so a negative int must be cast and will wrap to
		/// a large value.
		/// </summary>
		[DispId(46)]
		short WriteSkipLevel([In] int lHandle, [In] uint lSkipLevel);

		/// <summary>
		/// Adds bEventCompleted as a 16-bit short on top of CncReset2's arguments.
		/// </summary>
		[DispId(47)]
		short CncReset3([In] int lHandle, [In] short bEventCompleted);

		[DispId(48)]
		short CncResetIndepChannel3([In] int lHandle, [In] short bEventCompleted);
	}

	/// <summary>
	/// ComVisible(false) keeps these delegates out of what COM sees, so they are used only from
	/// managed code. Each parameter list matches its event method, which lets a handler be attached
	/// to that callback.
	/// </summary>
	[ComVisible(false)]
	public delegate void IDFileTransferEvents_BytesTransferedEventHandler([In] int lHandle, [In] int lBytes);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_CompletedEventHandler([In] int lHandle);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_FailedEventHandler([In] int lHandle, [In] short nSeq, [In] short nReason);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_AllCompletedEventHandler();

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_TransferStartedEventHandler([In] int lHandle);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_ProgDeletedEventHandler([In] int lHandle);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_DownloadChannelClearedEventHandler([In] short errorCode);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_UploadChannelClearedEventHandler([In] short errorCode);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_GenericIsoBlockErrorEventHandler([In] short errorLine, [In] short errorNumber, [In, MarshalAs(UnmanagedType.BStr)] string text);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_FileRenamedEventHandler([In] int lHandle, [In] short errorCode);

	[ComVisible(false)]
	public delegate void IDFileTransferEvents_PasswordChangedEventHandler([In] int lHandle);

	/// <summary>
	/// The VARIANT marshalling here must match GFunctionsChanged, otherwise the argument reaches
	/// the handler in a different form.
	/// </summary>
	[ComVisible(false)]
	public delegate void IDFunctionsGEvents_GFunctionsChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayValue);

	/// <summary>
	/// Unlike the other event handlers, these parameters carry no In attribute, which matches
	/// MFunctionsChanged exactly.
	/// </summary>
	[ComVisible(false)]
	public delegate void IDFunctionsMEvents_MFunctionsChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
}
