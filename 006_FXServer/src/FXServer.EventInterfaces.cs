/*
 * Declares the callback interfaces that a COM server calls to notify this program. Each interface
 * is a dispatch-only source interface identified by its Guid. The server reaches each method
 * through IDispatch::Invoke by its DispId, not by vtable slot. Arguments bind by position: object
 * parameters travel as VARIANTs, string parameters as BSTRs, short as VT_I2 and int as VT_I4. The
 * event interfaces in FXServer.Events.cs name these interfaces as their source, and each method
 * here has the same name as an event there.
 */
namespace FXServer
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the identity the event wiring matches on, so changing it breaks the link even if
    /// every method stays the same. With InterfaceIsIDispatch, only the DispId values 1 to 4 decide
    /// which method a notification reaches; declaration order plays no part.
    /// </summary>
    [ComImport, Guid("7B7E36B8-772D-4C90-A56D-66F6B58F3B80"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDAxisTravelLimitsEvents
    {
        /// <summary>
        /// MarshalAs(UnmanagedType.Struct) on an object parameter makes the argument a VARIANT. A
        /// handler gets a boxed scalar, a string, or a managed array for a SAFEARRAY, so it must
        /// check the runtime type before casting. PreserveSig keeps the void signature exactly as
        /// declared.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void DynValueChanged([In, MarshalAs(UnmanagedType.Struct)] object dynvalue, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue2);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void StaticValueChanged([In, MarshalAs(UnmanagedType.Struct)] object staticvalue, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue2);
        /// <summary>
        /// Differs from StaticValueChanged only by the leading int index. A call with DispId 3
        /// lands here and never on DispId 2, whatever the argument count.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void StaticValueChanged2([In] int index, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue2);
        /// <summary>
        /// Has the same index-then-two-VARIANTs shape as StaticValueChanged2. The index is VT_I4,
        /// so values up to 2147483647 fit.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void ReadOnceDynValue([In] int index, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue2);
    }

    /// <summary>
    /// Takes its arguments in the order (value, sender). IDReadSpindleCompleteEvents declares the
    /// reverse order. Since binding is positional, a handler written for one reads the wrong
    /// argument if reused for the other.
    /// </summary>
    [ComImport, Guid("698FEEF6-325D-43AC-9773-CD9DC2DA0534"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveStatusEvents
    {
        /// <summary>
        /// sender is a VARIANT rather than a typed interface, so a handler receives whatever that
        /// VARIANT converts to and must cast it itself.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);
    }

    [ComImport, Guid("054D2165-A41A-41BD-9E32-D8C426F4D6DB"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveTestpointEvents
    {
        /// <summary>
        /// DriveId is a short, so it carries only values from -32768 to 32767. The two settings
        /// arguments are VARIANTs: the read settings come first, the write settings second.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ReadDriveTPSettingChanged([In] short DriveId, [In, MarshalAs(UnmanagedType.Struct)] object readDriveTPSettings, [In, MarshalAs(UnmanagedType.Struct)] object writeDriveTPSettings);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void ReadTestpointValueChanged([In, MarshalAs(UnmanagedType.Struct)] object readDriveTPValues, [In, MarshalAs(UnmanagedType.Struct)] object writeDriveTPValues);
        /// <summary>
        /// Takes no arguments, so a handler learns nothing from the call beyond the fact that it
        /// happened.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void TestpointSettingChanged();
    }

    /// <summary>
    /// Has the same single (value, sender) callback at DispId 1 as IDDriveStatusEvents, but a
    /// separate Guid, so a sink implementing one does not receive the other's calls.
    /// </summary>
    [ComImport, Guid("DAD06A67-53E9-46AC-9B2D-535E73BD79BF"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDEndPositionEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);
    }

    /// <summary>
    /// Has the same (ParameterNumber, ReadValue) shape as IDReadDATEvents and
    /// IDReadDriveAvailableEvents. Each has its own Guid, so a sink must implement each interface
    /// separately.
    /// </summary>
    [ComImport, Guid("D20CBACA-9044-4AD0-A261-935A68A2FC6F"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDFeedOverrideEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);
    }

    [ComImport, Guid("704BE4E1-7CD0-49C8-9865-9E352EE8D5EA"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDNCKParameterEvents
    {
        /// <summary>
        /// Address and Value are 16-bit shorts, so a value such as 40000 does not fit in Value.
        /// ValueChanged2 carries its value as a VARIANT instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In] short Address, [In] short Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue);
        /// <summary>
        /// Result is a 16-bit short here, while ParameterTableCompleted reports Result as a 32-bit
        /// int, so a handler must not assume one width for both.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void ParameterWritten([In] short Result);
        /// <summary>
        /// Name arrives as a managed string converted from a BSTR, and a null BSTR reaches the
        /// handler as null. ParameterTableValueChanged at DispId 5 has the same first seven
        /// parameters in the same order but no trailing UserTag.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void ValueChanged2([In] short Address, [In] short ErrorNum, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.Struct)] object Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue, [In, MarshalAs(UnmanagedType.Struct)] object LTime, [In] int UserTag);
        /// <summary>
        /// ClientTag comes first here, ahead of Address and Result, unlike the other callbacks of
        /// this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void ParameterStaticWritten([In] int ClientTag, [In] short Address, [In] short Result);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        void ParameterTableValueChanged([In] short Address, [In] short ErrorNum, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.Struct)] object Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue, [In, MarshalAs(UnmanagedType.Struct)] object LTime);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void ParameterTableCompleted([In] int Result);
    }

    /// <summary>
    /// DispIds 1 to 6 take an index VARIANT plus values. DispIds 7 to 12 replace the index with the
    /// int lHandle and repeat the same six kinds in the same order, so DispId n plus 6 is the
    /// ReadOnce form of DispId n. For example, 2 PositionChanged pairs with 8
    /// ReadOncePositionChanged.
    /// </summary>
    [ComImport, Guid("D0E7CD9B-BA9D-48A4-A1BB-E6CDC81B98A9"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDPositionEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValidAxisChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void PositionChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void DeltaChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void OffsetChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        void EndposChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void ValuesChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        /// <summary>
        /// lHandle is a plain 32-bit VT_I4 value; in each ReadOnce callback it is the only argument
        /// that is not a VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        void ReadOnceValidAxisChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        void ReadOncePositionChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        void ReadOnceDeltaChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        void ReadOnceOffsetChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        void ReadOnceEndposChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        void ReadOnceValuesChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }

    /// <summary>
    /// Declares the same (value, sender) callback as IDReadGroupSynchronisationEvents and
    /// IDReadPhysicalAxesEvents, so only the Guid tells the three apart.
    /// </summary>
    [ComImport, Guid("FDBB901C-EA9F-4809-8FE5-A915B56F3C28"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadActiveLineNumberEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);
    }

    /// <summary>
    /// inx and val are both VARIANTs, so the index need not be a scalar; a handler must test its
    /// runtime type before using it.
    /// </summary>
    [ComImport, Guid("07580235-C410-4151-A496-CD6CDFDB5D31"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadChannelInfosEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object inx, [In, MarshalAs(UnmanagedType.Struct)] object val);
    }

    [ComImport, Guid("D2C8684E-9DE9-47D8-87A5-8AB4C88F0C12"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadDATEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);
    }

    [ComImport, Guid("26427FDD-93F9-4067-9C91-CF9FC6B47606"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadDriveAvailableEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);
    }

    /// <summary>
    /// Each of the four callbacks delivers varOld first and varNew second in one call, so a handler
    /// sees both values without keeping its own copy.
    /// </summary>
    [ComImport, Guid("D62ADF9B-C743-424E-8568-4D5ACD4C09F7"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadDuplicateAxisEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValidChanged([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void PositionChanged([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void DeltaChanged([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void OffsetChanged([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);
    }

    [ComImport, Guid("69470508-09C6-4B2D-AB61-8139C1782099"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadGroupSynchronisationEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);
    }

    /// <summary>
    /// Shares its (Tag, Value) shape with IDReadOffsetOnBlockEvents. Tag is a VARIANT, not an int,
    /// so it is not limited to 32-bit values.
    /// </summary>
    [ComImport, Guid("8A46FD9D-244F-4ACB-8948-29DF6C092FBA"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadMirrorAxisEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object Tag, [In, MarshalAs(UnmanagedType.Struct)] object Value);
    }

    [ComImport, Guid("485479D8-2CC9-4156-BD82-411894B8880A"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadOffsetOnBlockEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object Tag, [In, MarshalAs(UnmanagedType.Struct)] object Value);
    }

    [ComImport, Guid("A952389D-177C-4818-A47C-C1C031597E4F"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadPhysicalAxesEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);
    }

    /// <summary>
    /// This is the only interface here whose parameters are all BSTR strings. MainProgramChanged
    /// passes sender as a string, unlike the VARIANT sender used elsewhere in this file.
    /// </summary>
    [ComImport, Guid("C7BDD3D6-27DA-45C6-A8C5-7C0D3C134871"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadProgramTreeEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.BStr)] string value);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void MainProgramChanged([In, MarshalAs(UnmanagedType.BStr)] string sender, [In, MarshalAs(UnmanagedType.BStr)] string programName);
    }

    /// <summary>
    /// Both callbacks put sender first and value second, the reverse of the (value, sender)
    /// interfaces. ValueChanged and ValueChanged2 share an identical signature and differ only by
    /// DispId.
    /// </summary>
    [ComImport, Guid("827C46A1-6C49-4208-A23D-157A6924FD15"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadSpindleCompleteEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object sender, [In, MarshalAs(UnmanagedType.Struct)] object value);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void ValueChanged2([In, MarshalAs(UnmanagedType.Struct)] object sender, [In, MarshalAs(UnmanagedType.Struct)] object value);
    }

    /// <summary>
    /// index and value are both VARIANTs, so the handler must convert each from whatever type the
    /// server supplies.
    /// </summary>
    [ComImport, Guid("B3796C82-D544-42EE-8DC8-A1AF714EC522"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadSystemBootMessageEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object index, [In, MarshalAs(UnmanagedType.Struct)] object value);
    }
}
