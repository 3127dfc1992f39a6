/*
 * Binds a dual COM interface that manages a program directory, covering reads, program deletion,
 * memory size, change watching and file-existence checks. It also declares the dispatch-only event
 * interface through which results arrive, and delegates for five of its nine events. Requests
 * return a short immediately, while their data comes back later as events. For example,
 * ReadDirectory leads to ReadedFile or ReadedFile2 callbacks, DeletePrg to DeletedPrg or
 * DeleteFailed, and ReadFileExist to FileExistRead carrying an lHandle.
 */
namespace FXServer
{

    /// <summary>
    /// Because no InterfaceType attribute is given, this is a dual interface. Early-bound calls use
    /// vtable slots in declaration order, so the member order here has to match the type library
    /// even though the DispIds are not in member order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [System.Runtime.InteropServices.GuidAttribute("4B894DE5-08E0-4EC9-A512-B7CED92D1DD9")]
    public interface IDNumDirectory
    {

        /// <summary>
        /// The program is identified by an int. The outcome comes back through DeletedPrg or
        /// DeleteFailed, both of which carry an lPrg.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short DeletePrg([System.Runtime.InteropServices.InAttribute()] int lPrg);

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        short ReadMemorySize();

        /// <summary>
        /// Both bComment and nZone are marshalled as shorts, so a flag is passed as a numeric
        /// value, not a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short ReadDirectory([System.Runtime.InteropServices.InAttribute()] short bComment, [System.Runtime.InteropServices.InAttribute()] short nZone);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);

        /// <summary>
        /// ReadDirectoryChange and CloseReadDirectoryChange form a pair. Changes are reported
        /// through the DirectoryChanged event as two VARIANT arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short ReadDirectoryChange();

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        short CloseReadDirectoryChange();

        /// <summary>
        /// programNumber is a double, not the int used by DeletePrg, and the lHandle is reported
        /// back in FileExistRead with a short status.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        short ReadFileExist([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] System.Double programNumber, [System.Runtime.InteropServices.InAttribute()] short zone);
    }

    /// <summary>
    /// These delegates cover DeletedPrg, DeleteFailed, Failed, Completed and FileExistRead. The
    /// remaining four event methods have no delegate declared in this file.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNumDirectoryEvents_DeletedPrgEventHandler([System.Runtime.InteropServices.InAttribute()] int lPrg);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNumDirectoryEvents_DeleteFailedEventHandler([System.Runtime.InteropServices.InAttribute()] int lPrg, [System.Runtime.InteropServices.InAttribute()] short nReason);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNumDirectoryEvents_FailedEventHandler([System.Runtime.InteropServices.InAttribute()] short nSeq, [System.Runtime.InteropServices.InAttribute()] short nReason);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNumDirectoryEvents_CompletedEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDNumDirectoryEvents_FileExistReadEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short status);

    /// <summary>
    /// The server calls this sink through IDispatch::Invoke, so each method is found by its DispId,
    /// and PreserveSig keeps every void signature unchanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("3B5B351F-8E39-4BE5-BCF9-9758BBBA070A")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDNumDirectoryEvents
    {

        /// <summary>
        /// Completed takes no arguments. Failed carries nSeq and nReason as shorts.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Completed();

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Failed([System.Runtime.InteropServices.InAttribute()] short nSeq, [System.Runtime.InteropServices.InAttribute()] short nReason);

        /// <summary>
        /// Each directory entry arrives as a separate call. bHidden and outOfData are shorts, and
        /// the comment text is a BSTR converted to a managed string.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void ReadedFile([System.Runtime.InteropServices.InAttribute()] int lPrg, [System.Runtime.InteropServices.InAttribute()] int lFileSize, [System.Runtime.InteropServices.InAttribute()] short bHidden, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszComment, [System.Runtime.InteropServices.InAttribute()] short outOfData);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void DeletedPrg([System.Runtime.InteropServices.InAttribute()] int lPrg);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void DeleteFailed([System.Runtime.InteropServices.InAttribute()] int lPrg, [System.Runtime.InteropServices.InAttribute()] short nReason);

        /// <summary>
        /// MemorySize and DirectoryChanged both deliver their data as a pair of VARIANTs received
        /// as object. The runtime type must be checked before casting.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void MemorySize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void DirectoryChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void FileExistRead([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] short status);

        /// <summary>
        /// ReadedFile2 carries the same first five parameters as ReadedFile. It then adds the date
        /// and time as separate short fields (day, month, year, hours, minute), an archive flag,
        /// and two more BSTR strings, so any DateTime must be assembled by the handler.
        /// </summary>
        [System.Runtime.InteropServices.PreserveSigAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void ReadedFile2([System.Runtime.InteropServices.InAttribute()] int lPrg, [System.Runtime.InteropServices.InAttribute()] int lFileSize, [System.Runtime.InteropServices.InAttribute()] short bHidden, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszComment, [System.Runtime.InteropServices.InAttribute()] short outOfData, [System.Runtime.InteropServices.InAttribute()] short day, [System.Runtime.InteropServices.InAttribute()] short month, [System.Runtime.InteropServices.InAttribute()] short year, [System.Runtime.InteropServices.InAttribute()] short hours, [System.Runtime.InteropServices.InAttribute()] short minute, [System.Runtime.InteropServices.InAttribute()] short archiveFlag, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszPCFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszSymName);
    }
}
