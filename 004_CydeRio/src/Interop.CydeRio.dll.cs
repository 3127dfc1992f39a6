/*
 * Declares late-bound COM dispatch interfaces and matching .NET delegates for a CydeRio COM
 * server. Each control interface (IDDriveTestpointValue, IDEndPosition, IDFeedOverride,
 * IDFunctionsG, IDFunctionsM, IDFileAccessDirect, IDFileTransfer) has a paired *Events interface
 * whose methods are raised back to the client. Calls go through IDispatch::Invoke using the DispId
 * values, so those numbers, not member order, must match the server's type library. Every
 * interface has an Init taking an int groupManagerHandle, and each delegate repeats the parameter
 * list of one event method so .NET handlers can receive it.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace CydeRio
{
    
    /// <summary>
    /// ComImport with InterfaceIsIDispatch means the runtime never binds to a vtable here;
    /// renumbering a DispId silently calls a different server member or fails with a dispatch
    /// error.
    /// </summary>
    [Guid("4F3E1A0E-04EE-4F7D-A4AB-B4E61CEEDB8B")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDDriveTestpointValue
    {
        /// <summary>
        /// Close is DispId 3 here and in the other Close/FireAll/Init interfaces, but IDFunctionsG
        /// and IDFunctionsM reverse it, so DispIds cannot be copied between interfaces.
        /// </summary>
        [DispId(3)]
        void Close();

        [DispId(4)]
        void FireAll();

        [DispId(5)]
        short Init(int groupManagerHandle);
    }

    /// <summary>
    /// Event sink interface: the server calls ValueChanged as DispId 1 on the client's sink object,
    /// so a sink must answer that DispId with this parameter list.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("BCD8C855-0ACE-4D05-AC06-E7A2B6B0A1F9")]
    [ComImport()]
    public interface IDDriveTestpointValueEvents
    {
        /// <summary>
        /// Struct marshaling carries each argument as a VARIANT; it arrives as a plain object and
        /// its runtime type must be checked before casting.
        /// </summary>
        [DispId(1)]
        void ValueChanged(
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayIndex,
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayValues);
    }

    /// <summary>
    /// ComVisible(false) keeps the delegate out of any exported type library; only the events
    /// interface above describes the callback to COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveTestpointValueEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Same shape and DispIds as IDDriveTestpointValue, with its own interface GUID; the two are
    /// not interchangeable when casting a COM object.
    /// </summary>
    [Guid("A86CB674-C180-4E71-A46E-8AA6ABBFDBB9")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDEndPosition
    {
        [DispId(3)]
        void Close();

        [DispId(4)]
        void FireAll();

        [DispId(5)]
        short Init(int groupManagerHandle);
    }

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("CB1D77D6-DB91-459E-AB8E-7835D5273C01")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDEndPositionEvents
    {
        [DispId(1)]
        void ValueChanged(
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayIndex,
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayValues);
    }

    [ComVisible(false)]
    public delegate void IDEndPositionEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Same shape and DispIds as IDDriveTestpointValue, with its own interface GUID.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("753848BD-1B93-4A33-A9AA-C27CF0BAC350")]
    [ComImport()]
    public interface IDFeedOverride
    {
        [DispId(3)]
        void Close();

        [DispId(4)]
        void FireAll();

        [DispId(5)]
        short Init(int groupManagerHandle);
    }

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("830FC002-E4ED-41A1-A9FC-DB24AB13F182")]
    [ComImport()]
    public interface IDFeedOverrideEvents
    {
        [DispId(1)]
        void ValueChanged(
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayIndex,
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayValues);
    }

    [ComVisible(false)]
    public delegate void IDFeedOverrideEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Unlike the value interfaces, this one has no FireAll or Close, and Init is DispId 2, not 5.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("CC221067-557F-4A0D-95D1-A95B4A84FFE2")]
    [ComImport()]
    public interface IDFileAccessDirect
    {
        [DispId(2)]
        short Init(int groupManagerHandle);

        /// <summary>
        /// Returns a short straight away; the lines themselves come back through LineRead on
        /// IDFileAccessDirectEvents, which carries the same id and an offset.
        /// </summary>
        [DispId(3)]
        short ReadLines(short id, double program, short Address, short offset, short Numbers);

        /// <summary>
        /// The string goes to the server as a BSTR; the outcome of the write arrives later as
        /// LineWritten with the matching id and an errorcode.
        /// </summary>
        [DispId(4)]
        short WriteLine(short id, double program, short Address, short offset, short mode, [MarshalAs(UnmanagedType.BStr)] string line);
    }

    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("F30ECED8-CF09-4CF2-8E5D-8A1FB4202BCE")]
    [ComImport()]
    public interface IDFileAccessDirectEvents
    {
        /// <summary>
        /// Called once for each line delivered, with offset and errorcode, so a handler must
        /// accumulate lines rather than expect the whole block in one call.
        /// </summary>
        [DispId(1)]
        void LineRead(short id, short offset, short errorcode, [MarshalAs(UnmanagedType.BStr)] string line);

        [DispId(2)]
        void LineWritten(short id, short errorcode);
    }

    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineReadEventHandler(short id, short offset, short errorcode, [MarshalAs(UnmanagedType.BStr)] string line);

    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineWrittenEventHandler(short id, short errorcode);

    /// <summary>
    /// Transfers are queued by handle through FileUpload, FileDownload and FileDelete and then
    /// started with StartTransfer; progress and results arrive on IDFileTransferEvents keyed by the
    /// same int handle.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("943E2A5B-B8CF-40B0-AB53-F882F31B179F")]
    [ComImport()]
    public interface IDFileTransfer
    {
        [DispId(2)]
        void Cancel();

        [DispId(3)]
        short FileUpload(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szFilename, [MarshalAs(UnmanagedType.BStr)] string szAdditional);

        [DispId(4)]
        short FileDelete(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szAdditional);

        /// <summary>
        /// bDelete is a short, not a bool, so it crosses IDispatch as a 16-bit integer VARIANT.
        /// </summary>
        [DispId(5)]
        short FileDownload(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szFilename, [MarshalAs(UnmanagedType.BStr)] string szAdditional, short bDelete);

        [DispId(6)]
        void CancelAllTransfers();

        /// <summary>
        /// IsTransferActive and the events are the only ways shown to learn when a started transfer
        /// ends; Completed fires per handle and AllCompleted after that.
        /// </summary>
        [DispId(7)]
        short StartTransfer();

        [DispId(8)]
        bool IsTransferActive();

        [DispId(9)]
        short ClearDownloadChannel();

        [DispId(10)]
        short ClearUploadChannel();

        [DispId(11)]
        short Init(int groupManagerHandle);

        [DispId(12)]
        short ReadGenericIsoBlockError();

        /// <summary>
        /// Renaming reports through FileRenamed, which carries only an errorcode and no handle, so
        /// overlapping renames cannot be told apart from that event.
        /// </summary>
        [DispId(13)]
        short FileRename(int nHandle, [MarshalAs(UnmanagedType.BStr)] string filetypeSource, [MarshalAs(UnmanagedType.BStr)] string filetypeDestination, [MarshalAs(UnmanagedType.BStr)] string additional);
    }

    /// <summary>
    /// Sink for transfer progress; lHandle in most events matches the handle passed to the queuing
    /// call, while the channel-clear, rename and ISO block events carry only codes.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("2B5885EB-443C-4BE5-8CC5-92A4FF7F21F1")]
    [ComImport()]
    public interface IDFileTransferEvents
    {
        [DispId(1)]
        void BytesTransfered(int lHandle, int lBytes);

        [DispId(2)]
        void Completed(int lHandle);

        /// <summary>
        /// nSeq and nReason are passed through as raw shorts; nothing here interprets them.
        /// </summary>
        [DispId(3)]
        void Failed(int lHandle, short nSeq, short nReason);

        [DispId(4)]
        void AllCompleted();

        [DispId(5)]
        void TransferStarted(int lHandle);

        [DispId(6)]
        void ProgDeleted(int lHandle);

        [DispId(7)]
        void DownloadChannelCleared(short errorcode);

        [DispId(8)]
        void UploadChannelCleared(short errorcode);

        /// <summary>
        /// Raised in answer to ReadGenericIsoBlockError on IDFileTransfer, carrying errorLine,
        /// errorNumber and a BSTR text.
        /// </summary>
        [DispId(9)]
        void GenericIsoBlockError(short errorLine, short errorNumber, [MarshalAs(UnmanagedType.BStr)] string text);

        [DispId(10)]
        void FileRenamed(short errorcode);
    }

    /// <summary>
    /// One delegate exists for each IDFileTransferEvents method, and each matches its method's
    /// parameters exactly, since a mismatch breaks the dispatch to the handler.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileTransferEvents_AllCompletedEventHandler();

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_BytesTransferedEventHandler(int lHandle, int lBytes);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_CompletedEventHandler(int lHandle);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_DownloadChannelClearedEventHandler(short errorcode);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_FailedEventHandler(int lHandle, short nSeq, short nReason);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_FileRenamedEventHandler(short errorcode);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_GenericIsoBlockErrorEventHandler(short errorLine, short errorNumber, [MarshalAs(UnmanagedType.BStr)] string text);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_ProgDeletedEventHandler(int lHandle);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_TransferStartedEventHandler(int lHandle);

    [ComVisible(false)]
    public delegate void IDFileTransferEvents_UploadChannelClearedEventHandler(short errorcode);

    /// <summary>
    /// DispIds run Init 3, FireAll 4, Close 5, the reverse of the value interfaces above.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("8B6E15FC-7D41-4715-A72A-585C2DDFC1F4")]
    [ComImport()]
    public interface IDFunctionsG
    {
        [DispId(3)]
        short Init(int groupManagerHandle);

        [DispId(4)]
        void FireAll();

        [DispId(5)]
        void Close();
    }

    /// <summary>
    /// GFunctionsChanged carries a single VARIANT, unlike ValueChanged and MFunctionsChanged, which
    /// also pass an index VARIANT.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("2F9C6644-7936-4856-A7E2-B052DC864A16")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IDFunctionsGEvents
    {
        [DispId(1)]
        void GFunctionsChanged(
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayValue);
    }

    [ComVisible(false)]
    public delegate void IDFunctionsGEvents_GFunctionsChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayValue);

    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("5D30E4AB-21E1-4E8E-87CF-E019337E8E71")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    public interface IDFunctionsM
    {
        [DispId(3)]
        short Init(int groupManagerHandle);

        [DispId(4)]
        void FireAll();

        [DispId(5)]
        void Close();
    }

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("E35AC573-A74F-469B-89C7-F0693D3A5DE2")]
    [ComImport()]
    public interface IDFunctionsMEvents
    {
        /// <summary>
        /// Index and value arrive as separate VARIANTs; a handler has to pair them itself after
        /// checking both runtime types.
        /// </summary>
        [DispId(1)]
        void MFunctionsChanged(
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayIndex,
          [MarshalAs(UnmanagedType.Struct)]
      object vtArrayValue);
    }

    /// <summary>
    /// Last delegate; it mirrors MFunctionsChanged with two Struct-marshaled object parameters.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFunctionsMEvents_MFunctionsChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
}
