/*
 * Declares managed wrappers for seven creatable COM server classes, so that new on a class starts
 * COM activation of the server class named by its Guid. Each class lists its server interfaces
 * plus an _Event interface, and each method is an extern with no managed body, so the runtime
 * forwards calls to the COM object. Every class but DGroupManagerClass declares Init(int
 * groupManagerHandle) returning short. Events are declared extern too: adding or removing a
 * handler goes through the _Event interface tied to the source interface named in
 * ComSourceInterfaces.
 */
namespace CydeRio
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the class id used to create the COM server object, so it must match the
    /// registered class, or creating the object fails. The ComSourceInterfaces string lists event
    /// interfaces by name, ended by two NUL characters. Renaming or dropping the event interface
    /// breaks event hookup through IDFunctionsMEvents_Event.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("192FF3E0-E5A5-449D-9144-ACD3C6236ACF"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDFunctionsMEvents\x0\x0")]
    public class DFunctionsMClass : IDFunctionsM, DFunctionsM, IDFunctionsMEvents_Event
    {
        /// <summary>
        /// Each extern has no managed body, and the runtime routes the call to the COM object. The
        /// DispId must equal the server's dispatch id for this member, so renumbering breaks
        /// late-bound callers without any compile error.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern short Init(int groupManagerHandle);
        /// <summary>
        /// FireAll takes no arguments and returns nothing, so this call itself gives the caller no
        /// result to check.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void FireAll();
        /// <summary>
        /// Close is the last of the three ids this class declares: 3, 4 and 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void Close();

        /// <summary>
        /// An extern event has no add or remove body; the runtime carries both through
        /// IDFunctionsMEvents_Event, the interface listed on the class.
        /// </summary>
        public virtual extern event IDFunctionsMEvents_MFunctionsChangedEventHandler MFunctionsChanged;
    }

    /// <summary>
    /// The attribute order differs from the other classes, but order has no effect. The Guid and
    /// the event interface name are what tie this wrapper to the server.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDFunctionsGEvents\x0\x0"), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("4B67186B-7EDB-4C79-9A84-23B51D8B08C6")]
    public class DFunctionsGClass : IDFunctionsG, DFunctionsG, IDFunctionsGEvents_Event
    {
        /// <summary>
        /// Init, FireAll and Close use the same ids 3, 4 and 5 as in DFunctionsMClass. A dispatch
        /// id only has meaning on its own object, so the same ids in two classes do not clash.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void FireAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void Close();

        /// <summary>
        /// Handlers are attached through IDFunctionsGEvents_Event, the interface declared on the
        /// class.
        /// </summary>
        public virtual extern event IDFunctionsGEvents_GFunctionsChangedEventHandler GFunctionsChanged;
    }

    /// <summary>
    /// This is the file transfer wrapper. Its DispIds start at 2 and run to 13 with no gaps, so
    /// adding a member means using the next free id the server defines, not reusing one.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDFileTransferEvents\x0\x0"), Guid("4D368C97-8CCD-4779-ACDE-6233D2E271C5")]
    public class DFileTransferClass : IDFileTransfer, DFileTransfer, IDFileTransferEvents_Event
    {
        /// <summary>
        /// Cancel has the lowest id, 2, of the members declared in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern void Cancel();
        /// <summary>
        /// Each string argument is marshaled as a BSTR, and a null string becomes a null BSTR. The
        /// short result is passed back as the server returns it; this wrapper does not turn it into
        /// an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern short FileUpload(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szFilename, [MarshalAs(UnmanagedType.BStr)] string szAdditional);
        /// <summary>
        /// FileDelete takes no file name, unlike FileUpload and FileDownload: only the handle, the
        /// file type and the additional string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern short FileDelete(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szAdditional);
        /// <summary>
        /// bDelete is a short flag, not a bool, so the caller passes the numeric value the server
        /// expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern short FileDownload(int lHandle, [MarshalAs(UnmanagedType.BStr)] string szFiletype, [MarshalAs(UnmanagedType.BStr)] string szFilename, [MarshalAs(UnmanagedType.BStr)] string szAdditional, short bDelete);
        /// <summary>
        /// CancelAllTransfers is a separate dispatch id, 6, from Cancel, 2. Mixing up the two ids
        /// would call the other server method.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void CancelAllTransfers();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern short StartTransfer();
        /// <summary>
        /// A bool return with no MarshalAs uses the default COM marshaling, VARIANT_BOOL, which the
        /// runtime converts to true or false.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern bool IsTransferActive();
        /// <summary>
        /// ClearDownloadChannel and ClearUploadChannel, 9 and 10, each have a like-named event
        /// below, DownloadChannelCleared and UploadChannelCleared.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern short ClearDownloadChannel();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern short ClearUploadChannel();
        /// <summary>
        /// Init is DispId 11 here, not 3 as in several other classes. The id belongs to this
        /// class's own dispatch interface, so the value cannot be copied across classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern short ReadGenericIsoBlockError();
        /// <summary>
        /// Arguments go to the server by position, so their order and types must match the server's
        /// signature. The parameter names play no part in that.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern short FileRename(int nHandle, [MarshalAs(UnmanagedType.BStr)] string filetypeSource, [MarshalAs(UnmanagedType.BStr)] string filetypeDestination, [MarshalAs(UnmanagedType.BStr)] string additional);

        /// <summary>
        /// These ten events are all hooked up through IDFileTransferEvents_Event; adding a handler
        /// to any of them goes through that one interface.
        /// </summary>
        public virtual extern event IDFileTransferEvents_BytesTransferedEventHandler BytesTransfered;
        public virtual extern event IDFileTransferEvents_CompletedEventHandler Completed;
        public virtual extern event IDFileTransferEvents_FailedEventHandler Failed;
        public virtual extern event IDFileTransferEvents_AllCompletedEventHandler AllCompleted;
        public virtual extern event IDFileTransferEvents_TransferStartedEventHandler TransferStarted;
        public virtual extern event IDFileTransferEvents_ProgDeletedEventHandler ProgDeleted;
        public virtual extern event IDFileTransferEvents_DownloadChannelClearedEventHandler DownloadChannelCleared;
        public virtual extern event IDFileTransferEvents_UploadChannelClearedEventHandler UploadChannelCleared;
        public virtual extern event IDFileTransferEvents_GenericIsoBlockErrorEventHandler GenericIsoBlockError;
        public virtual extern event IDFileTransferEvents_FileRenamedEventHandler FileRenamed;
    }

    /// <summary>
    /// DefaultMember("_Handle") makes _Handle the default member, the one used when a caller
    /// applies the object without naming a member in languages that support default members.
    /// _Handle is not declared in this class and comes from the listed interfaces.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDGroupManagerEvents\x0\x0"), Guid("6DB827A1-B881-48BC-BF4F-DE23991906DE"), TypeLibType(TypeLibTypeFlags.FCanCreate), DefaultMember("_Handle")]
    public class DGroupManagerClass : IDGroupManager, DGroupManager, IDGroupManagerEvents_Event
    {
        /// <summary>
        /// DispId 0 is the COM automation id for an object's default value, which matches
        /// DefaultMember("_Handle") on the class. Only a getter is declared, so _Handle is
        /// read-only here.
        /// </summary>
        [DispId(0)]
        public virtual extern int _Handle { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0)] get; }
        /// <summary>
        /// bLock is passed as an int, not a bool; the caller supplies the numeric value the server
        /// expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void LockAllEvents(int bLock);
        /// <summary>
        /// FriendlyAttach takes an int handle, the same type Init takes in the other classes, and
        /// returns a short status.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern short FriendlyAttach(int groupManagerHandle);
        /// <summary>
        /// This is the only double return in the wrapper classes; it is marshaled as a plain 8-byte
        /// floating-point value.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern double GetTaskTimeSlowFactor();

        /// <summary>
        /// ErrorHandler and AssignmentChanged are the only events of this class and are reached
        /// through IDGroupManagerEvents_Event.
        /// </summary>
        public virtual extern event IDGroupManagerEvents_ErrorHandlerEventHandler ErrorHandler;
        public virtual extern event IDGroupManagerEvents_AssignmentChangedEventHandler AssignmentChanged;
    }

    /// <summary>
    /// This is the CNC data wrapper. Its ids run from 3 through 40, written in decimal up to 30 and
    /// in hex from 0x1f to 0x27, and ending at decimal 40.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDMainCncDataEvents\x0\x0"), Guid("EDB9371A-F5AE-4DAD-BA23-891FB6E933AE")]
    public class DMainCncDataClass : IDMainCncData, DMainCncData, IDMainCncDataEvents_Event
    {
        /// <summary>
        /// Reload, id 3, returns a short and takes no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern short Reload();
        /// <summary>
        /// For a BSTR return, the runtime builds a managed string from the returned BSTR and frees
        /// the native one, so the caller receives an ordinary string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetServerVersion();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCncIdentifier();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCncVersion();
        /// <summary>
        /// GetAffairNumber returns a 32-bit int, unlike the short group numbers below.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern int GetAffairNumber();
        /// <summary>
        /// Both arguments are shorts, given in this order, and the result is an int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern int GetParameter(short Parameter, short n);
        /// <summary>
        /// GetCncGroupNumber and GetPlcGroupNumber, 9 and 10, each return a short with no
        /// arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern short GetCncGroupNumber();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern short GetPlcGroupNumber();
        /// <summary>
        /// GetLinearPrecision and GetRotatePrecision, 11 and 12, return int values straight from
        /// the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern int GetLinearPrecision();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern int GetRotatePrecision();
        /// <summary>
        /// The feed override limits take a group number, nGroup.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern short GetFeedOverrideMin(short nGroup);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern short GetFeedOverrideMax(short nGroup);
        /// <summary>
        /// The spindle override limits take a parameter named number rather than nGroup, but both
        /// are passed as a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern short GetSpindleOverrideMin(short number);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(16)]
        public virtual extern short GetSpindleOverrideMax(short number);
        /// <summary>
        /// IsUpdated takes no arguments; Updated is the event this class raises.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(17)]
        public virtual extern bool IsUpdated();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(18)]
        public virtual extern bool IsMillingMachine(short nGroup);
        /// <summary>
        /// IsRotationAxis returns a short, not a bool like IsMillingMachine, so callers compare the
        /// number instead of testing true or false.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(19)]
        public virtual extern short IsRotationAxis(short nGroup, short nAxis);
        /// <summary>
        /// Takes a group and an axis, in that order, both as shorts.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern short GetPhysicalAxisNumber(short nGroup, short nAxis);
        /// <summary>
        /// GetSystemInitError and GetNewExceptionFlag, 21 and 22, both return short with no
        /// arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(21)]
        public virtual extern short GetSystemInitError();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(22)]
        public virtual extern short GetNewExceptionFlag();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(23)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCncProcessorType();
        /// <summary>
        /// The member name is kept exactly as it is spelled here. Dispatch uses id 24, but callers
        /// using the name must spell it the same way.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(24)]
        public virtual extern bool HasSystemOptionDupicatedAxis();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(25)]
        public virtual extern bool HasSystemOptionTool255();
        /// <summary>
        /// HasSystemOptionTurningOnMilling, id 26, is one of several bool option queries from id 24
        /// to id 29.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(26)]
        public virtual extern bool HasSystemOptionTurningOnMilling();
        /// <summary>
        /// IsXDiameterAxis and IsUDiameterAxis, 27 and 28, each take only the group number.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(27)]
        public virtual extern bool IsXDiameterAxis(short nGroup);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(28)]
        public virtual extern bool IsUDiameterAxis(short nGroup);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(29)]
        public virtual extern bool HasSystemOptionAxiumPowerHMI();
        /// <summary>
        /// Init is DispId 30 in this class, which again differs from the ids used for Init
        /// elsewhere.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
        public virtual extern short Init(int groupManagerHandle);
        /// <summary>
        /// 0x1f is 31 and directly follows DispId 30 of Init. The hex ids through 0x27 (39)
        /// continue the decimal sequence, and GetDriveComplete then uses 40. Keep the numbering
        /// contiguous when reading it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1f)]
        public virtual extern bool IsDigitalAxisAvailable();
        /// <summary>
        /// MarshalAs(UnmanagedType.Struct) on an object return means the server returns a VARIANT,
        /// which the runtime converts to a managed object. The caller must cast or inspect the
        /// result, because its runtime type depends on what the server puts in the VARIANT.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x20)]
        public virtual extern object GetHardwareIdentification();
        /// <summary>
        /// HasSystemOptionGraphic1 and HasSystemOptionGraphic2 are 0x21 and 0x22, that is 33 and
        /// 34.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x21)]
        public virtual extern bool HasSystemOptionGraphic1();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x22)]
        public virtual extern bool HasSystemOptionGraphic2();
        /// <summary>
        /// GetModaxNumber is 0x23, 35, and returns a short. The attribute order here does not
        /// change the id.
        /// </summary>
        [DispId(0x23), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short GetModaxNumber();
        /// <summary>
        /// The short modax argument selects what the server reports. The VARIANT result has to be
        /// inspected before it is cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x24)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetModaxAxis(short modax);
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x25)]
        public virtual extern object GetDriveAvailable();
        /// <summary>
        /// GetDriveRevision, 0x26 or 38, takes a short driveId and returns a VARIANT as an object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x26)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetDriveRevision(short driveId);
        /// <summary>
        /// 0x27 is 39, the last hex id in this class. Decimal 40 comes next.
        /// </summary>
        [DispId(0x27), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetDataComplete();
        /// <summary>
        /// GetDriveComplete is the highest id in this class, 40.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(40)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetDriveComplete();

        /// <summary>
        /// Updated is this class's only event, hooked up through IDMainCncDataEvents_Event.
        /// </summary>
        public virtual extern event IDMainCncDataEvents_UpdatedEventHandler Updated;
    }

    /// <summary>
    /// This is the general functions wrapper. The class is marked FCanCreate, so it can be created
    /// directly with new, which goes through COM activation using the Guid.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("B0AD7173-B838-4900-8DA8-A923F5BBA4EF"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDGeneralFunctionsEvents\x0\x0")]
    public class DGeneralFunctionsClass : IDGeneralFunctions, DGeneralFunctions, IDGeneralFunctionsEvents_Event
    {
        /// <summary>
        /// AdoptMachinparameter has the lowest id, 5, of the members declared here. Its result is a
        /// short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern short AdoptMachinparameter(short number);
        /// <summary>
        /// WriteJogIncrement returns nothing; JogIncrementWritten is the like-named event below.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void WriteJogIncrement(short increment);
        /// <summary>
        /// Both arguments are shorts. bIndependentGroup is a numeric flag, not a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void WriteCncMode(short mode, short bIndependentGroup);
        /// <summary>
        /// The identifier goes as a BSTR and the value as a 32-bit int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern short WriteVariable([MarshalAs(UnmanagedType.BStr)] string szIdentifier, int nValue);
        /// <summary>
        /// Both file names are marshaled as BSTRs, the input name first and the output name second.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short ConvertBin2Exception([MarshalAs(UnmanagedType.BStr)] string szFilenameIn, [MarshalAs(UnmanagedType.BStr)] string szFilenameOut);
        /// <summary>
        /// CncStart, CncStop and CncReset, ids 10 to 12, take no arguments and return nothing. Each
        /// has a matching OnCncStart, OnCncStop or OnCncReset event.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void CncStart();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void CncStop();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void CncReset();
        /// <summary>
        /// PlcRun and PlcStop, 13 and 14, return nothing; OnPlcRun and OnPlcStop are the like-named
        /// events.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void PlcRun();
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void PlcStop();
        /// <summary>
        /// PlcInit takes a short type code, nType, and returns nothing.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void PlcInit(short nType);
        /// <summary>
        /// 0x10 is 16, which follows 15. bConn is a short flag.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Connect(short bConn);
        /// <summary>
        /// 0x11 is 17. The program number is an int and the group flag is a short.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short ActivateProgram(int nProgram, short bIndependentGroup);
        /// <summary>
        /// 0x12 is 18, the id for Init in this class.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        /// <summary>
        /// ClearCncMemory takes a short area code; OnClearCncMemory is the like-named event.
        /// </summary>
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short ClearCncMemory(short area);
        /// <summary>
        /// DispId 20 follows 0x13 (19). Decimal and hex ids are mixed, but the sequence is
        /// contiguous.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short CncReboot();

        /// <summary>
        /// These fourteen events are all reached through IDGeneralFunctionsEvents_Event.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler AdoptMachinparameterWritten;
        public virtual extern event IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler JogIncrementWritten;
        public virtual extern event IDGeneralFunctionsEvents_CncModeWrittenEventHandler CncModeWritten;
        public virtual extern event IDGeneralFunctionsEvents_VariableWrittenEventHandler VariableWritten;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStartEventHandler OnCncStart;
        public virtual extern event IDGeneralFunctionsEvents_OnCncStopEventHandler OnCncStop;
        public virtual extern event IDGeneralFunctionsEvents_OnCncResetEventHandler OnCncReset;
        public virtual extern event IDGeneralFunctionsEvents_OnPlcRunEventHandler OnPlcRun;
        public virtual extern event IDGeneralFunctionsEvents_OnPlcStopEventHandler OnPlcStop;
        public virtual extern event IDGeneralFunctionsEvents_OnPlcInitEventHandler OnPlcInit;
        public virtual extern event IDGeneralFunctionsEvents_ProgramActivatedEventHandler ProgramActivated;
        /// <summary>
        /// GlobalErrorHandler has no like-named method in this class, unlike most events listed
        /// here.
        /// </summary>
        public virtual extern event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler GlobalErrorHandler;
        public virtual extern event IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler OnClearCncMemory;
        public virtual extern event IDGeneralFunctionsEvents_OnCncRebootEventHandler OnCncReboot;
    }

    /// <summary>
    /// This is the interpolation wrapper. Event delivery depends on the IDInterpoEvents interface
    /// named in ComSourceInterfaces.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("5ADA4AB5-67E1-41EE-BCA9-236AA079F608"), ComSourceInterfaces("CydeRio.IDInterpoEvents\x0\x0")]
    public class DInterpoClass : IDInterpo, DInterpo, IDInterpoEvents_Event
    {
        /// <summary>
        /// Init is DispId 3 here, the same id it has in the two function classes above.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern short Init(int groupManagerHandle);
        /// <summary>
        /// FireValues and FireAll are separate dispatch ids, 4 and 5. Swapping their ids would
        /// silently call the other server method.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void FireValues();
        /// <summary>
        /// FireAll is id 5, directly after FireValues.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// Close is an ordinary COM call with DispId 6. Releasing the underlying COM object is
        /// still governed by runtime callable wrapper reference counting, not by this call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void Close();

        /// <summary>
        /// ValuesChanged is this class's only event and is reached through IDInterpoEvents_Event.
        /// </summary>
        public virtual extern event IDInterpoEvents_ValuesChangedEventHandler ValuesChanged;
    }
}
