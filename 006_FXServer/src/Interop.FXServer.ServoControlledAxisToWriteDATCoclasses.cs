/*
 * Declares runtime-callable wrappers for five COM classes. Creating one makes the runtime
 * instantiate the class registered under its Guid, and each extern method is dispatched to the
 * server by its DispId. Each class also implements an _Event interface, so attaching a handler to
 * one of its events connects a sink to the source interface named in ComSourceInterfaces. Every
 * class exposes an Init that takes a group manager handle and returns a short status.
 */
namespace FXServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class stubs are bodiless because the runtime routes each call through COM to the server
    /// registered under this CLSID. The methods must stay virtual extern with their DispIds.
    /// Changing a DispId or signature would make the call reach a different member or fail.
    /// </summary>
    [ComImport, Guid("74DC336E-36AD-497A-B8A8-3BF8C0E8B213"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("FXServer.IDServoControlledAxisEvents\0\0"), TypeLibType((short) 2)]
    public class DServoControlledAxisClass : IDServoControlledAxis, DServoControlledAxis, IDServoControlledAxisEvents_Event
    {
        /// <summary>
        /// Init takes the group manager handle and returns a short status code from the server. The
        /// other calls on this object take the same handle, so Init comes before them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// Close and FireAll return void, so unlike Init, ReadOnce and Write they give the caller
        /// no status code to check.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// ReadOnce takes a per-call handle lHandle as well as the group manager handle given to
        /// Init, and its short result comes straight from the server.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short ReadOnce([In] int lHandle, [In] int groupManagerHandle);
        /// <summary>
        /// UnmanagedType.Struct marshals values as a VARIANT, so a managed array travels as a
        /// SAFEARRAY inside it and a scalar as the matching VARIANT type; which shapes are accepted
        /// is decided by the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern short Write([In] int lHandle, [In] int groupManagerHandle, [MarshalAs(UnmanagedType.Struct), In] object values);
        /// <summary>
        /// Adding a handler to any of these events makes the runtime connect a sink to the server's
        /// IDServoControlledAxisEvents connection point; handlers run when the server raises the
        /// event.
        /// </summary>
        public virtual extern event IDServoControlledAxisEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDServoControlledAxisEvents_ReadOnceValueEventHandler ReadOnceValue;
        public virtual extern event IDServoControlledAxisEvents_WrittenEventHandler Written;
    }

    /// <summary>
    /// Follows the same pattern as DServoControlledAxisClass: the Guid picks the registered COM
    /// class and the double-null-terminated ComSourceInterfaces string names IDToolEvents as the
    /// event source.
    /// </summary>
    [ComImport, Guid("4036436C-12C4-4A2B-BAC8-1788105BB77B"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("FXServer.IDToolEvents\0\0"), TypeLibType((short) 2)]
    public class DToolClass : IDTool, DTool, IDToolEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// nLastTool carries no [In] attribute, but as a by-value short it is still passed in only,
        /// just like nFirstTool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern short SetToolRange([In] short nFirstTool, short nLastTool);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// Arguments are matched by position, so reordering these eleven parameters would put each
        /// value into the wrong slot on the server. This version sends the correction values as
        /// int, while WriteToolCorr2 under DispId 9 sends the same list with doubles.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteToolCorr([In] short nNumber, [In] int nLength_X, [In] int nTipRadius_Z, [In] int nRadius, [In] int nDLength_X, [In] int nDTipRadius_Z, [In] short nDirection, [In] short nType, [In] int nH, [In] short nFlag, [In] int nHandle);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Close();
        /// <summary>
        /// WriteDynToolCorr sends value as a short, and WriteDynToolCorr2 under DispId 10 sends it
        /// as a double; they are separate server members.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteDynToolCorr([In] short DNumber, [In] short value, [In] short Typ, [In] short nFlag, [In] int nHandle);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteToolCorr2([In] short nNumber, [In] double nLength_X, [In] double nTipRadius_Z, [In] double nRadius, [In] double nDLength_X, [In] double nDTipRadius_Z, [In] short nDirection, [In] short nType, [In] int nH, [In] short nFlag, [In] int nHandle);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteDynToolCorr2([In] short DNumber, [In] double value, [In] short Typ, [In] short nFlag, [In] int nHandle);
        /// <summary>
        /// Unlike WriteToolCorr, this takes nHandle and nFlag first and adds life and maximum speed
        /// fields, ending with a single byte LifeType. The declared order must match the server's
        /// signature exactly.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteToolManagerToolCorr([In] int nHandle, [In] short nFlag, [In] short nNumber, [In] double nLength_X, [In] double nTipRadius_Z, [In] double nRadius, [In] double nDLength_X, [In] double nDTipRadius_Z, [In] short nDirection, [In] short nType, [In] int nH, [In] double LifeWarning, [In] double LifeError, [In] int LifeValue, [In] int MaxSpeedS, [In] int MaxSpeedF, [In] byte LifeType);
        /// <summary>
        /// Each of these five events binds through IDToolEvents_Event, so a handler's delegate type
        /// must match the one declared here.
        /// </summary>
        public virtual extern event IDToolEvents_ToolDataChangedEventHandler ToolDataChanged;
        public virtual extern event IDToolEvents_ToolDataWrittenEventHandler ToolDataWritten;
        public virtual extern event IDToolEvents_DynamicToolDataWrittenEventHandler DynamicToolDataWritten;
        public virtual extern event IDToolEvents_ToolManagerDataChangedEventHandler ToolManagerDataChanged;
        public virtual extern event IDToolEvents_ToolManagerToolWrittenEventHandler ToolManagerToolWritten;
    }

    /// <summary>
    /// DispIds apply within each class's own dispatch interface, which is why Init is DispId 1 here
    /// and DispId 3 on the other classes.
    /// </summary>
    [ComImport, Guid("71D230CC-14D2-4FDE-9CD0-00E624160E03"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("FXServer.IDToolManagementEvents\0\0"), TypeLibType((short) 2)]
    public class DToolManagementClass : IDToolManagement, DToolManagement, IDToolManagementEvents_Event
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// The ushort pocket arguments and uint tool numbers go over as unsigned automation types.
        /// A pocket value must therefore fit 0 to 65535, so pocket 70000 cannot be passed without
        /// an explicit cast that wraps it to 4464.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern short LoadTool([In] int lHandle, [In] ushort PocketDest, [In] ushort PocketPos, [In] uint TNumber, [In] uint DuploNumber);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short UnLoadTool([In] int lHandle, [In] ushort PocketDest, [In] ushort PocketPos);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void FireAll();
        /// <summary>
        /// GetMagazinSize is the only member in these classes that returns an int rather than a
        /// short status or void.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetMagazinSize([In] ushort PocketDest);
        /// <summary>
        /// The corrections are chosen by a first and last number, in the same way SetToolRange
        /// takes a first and last tool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern short ReadSpindleCorrection([In] short spindleAdr, [In] short nFirstCorrection, [In] short nLastCorrection);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CloseReadSpindleCorrection();
        /// <summary>
        /// The parameter list matches DToolClass.WriteToolManagerToolCorr, except that spindleAdr
        /// takes the place of nFlag as the second argument.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteSpindleCorrection([In] int nHandle, [In] short spindleAdr, [In] short nNumber, [In] double nLength_X, [In] double nTipRadius_Z, [In] double nRadius, [In] double nDLength_X, [In] double nDTipRadius_Z, [In] short nDirection, [In] short nType, [In] int nH, [In] double LifeWarning, [In] double LifeError, [In] int LifeValue, [In] int MaxSpeedS, [In] int MaxSpeedF, [In] byte LifeType);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short WriteSpindleDynToolCorr([In] int nHandle, [In] short spindleAdr, [In] short DNumber, [In] double value, [In] short Typ);
        /// <summary>
        /// newStatus is a ushort, like the pocket arguments, so it is limited to 0 to 65535.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        public virtual extern short ChangeToolStatus([In] int nHandle, [In] ushort PocketDest, [In] ushort PocketPlace, [In] ushort newStatus);
        /// <summary>
        /// These seven events connect through IDToolManagementEvents, the source interface named on
        /// this class.
        /// </summary>
        public virtual extern event IDToolManagementEvents_ToolLoadedEventHandler ToolLoaded;
        public virtual extern event IDToolManagementEvents_ToolUnLoadedEventHandler ToolUnLoaded;
        public virtual extern event IDToolManagementEvents_MagazinDataChangedEventHandler MagazinDataChanged;
        public virtual extern event IDToolManagementEvents_SpindleCorrectionChangedEventHandler SpindleCorrectionChanged;
        public virtual extern event IDToolManagementEvents_SpindleCorrectionWrittenEventHandler SpindleCorrectionWritten;
        public virtual extern event IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler SpindleDynToolCorrWritten;
        public virtual extern event IDToolManagementEvents_ToolStatusChangedEventHandler ToolStatusChanged;
    }

    /// <summary>
    /// Here Close holds DispId 2 and Init DispId 3; each number must match the one the server
    /// assigns.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("8BC91B0E-F6EC-4FF3-AF46-1254B9E766FD"), TypeLibType((short) 2), ComSourceInterfaces("FXServer.IDUniteTestEvents\0\0")]
    public class DUniteTestClass : IDUniteTest, DUniteTest, IDUniteTestEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        public virtual extern void Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// The string is marshaled as a BSTR, and a null reference is passed as a null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern short SendLine([MarshalAs(UnmanagedType.BStr), In] string line);
        /// <summary>
        /// Only the filename string crosses the COM boundary; this wrapper does not open or read
        /// the file itself.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short SendFile([MarshalAs(UnmanagedType.BStr), In] string filename);
        /// <summary>
        /// The event keeps its lowercase name because it must match the member declared on
        /// IDUniteTestEvents_Event.
        /// </summary>
        public virtual extern event IDUniteTestEvents_lineEventHandler line;
        public virtual extern event IDUniteTestEvents_FileTransferStatusEventHandler FileTransferStatus;
    }

    /// <summary>
    /// This class declares only Init, WriteDAT and WriteExtendedDAT, with no Close or FireAll.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("FXServer.IDWriteDATEvents\0\0"), Guid("09038E41-038E-4AB8-A12D-9B056ACED531"), TypeLibType((short) 2)]
    public class DWriteDATClass : IDWriteDAT, DWriteDAT, IDWriteDATEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short Init([In] int groupManagerHandle);
        /// <summary>
        /// datType is sent next to valueArray, which is marshaled as a VARIANT in the same way as
        /// DServoControlledAxisClass.Write.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern short WriteDAT([In] int lHandle, [In] short datType, [MarshalAs(UnmanagedType.Struct), In] object valueArray);
        /// <summary>
        /// WriteExtendedDAT inserts an axis short between datType and valueArray, so it is a
        /// separate server member and not an overload of WriteDAT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern short WriteExtendedDAT([In] int lHandle, [In] short datType, [In] short axis, [MarshalAs(UnmanagedType.Struct), In] object valueArray);
        /// <summary>
        /// Handlers for DATWritten and ExtendedDATWritten connect through IDWriteDATEvents, the
        /// source interface named on this class.
        /// </summary>
        public virtual extern event IDWriteDATEvents_DATWrittenEventHandler DATWritten;
        public virtual extern event IDWriteDATEvents_ExtendedDATWrittenEventHandler ExtendedDATWritten;
    }
}
