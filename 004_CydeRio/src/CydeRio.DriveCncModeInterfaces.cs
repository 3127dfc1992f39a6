/*
 * Declares managed views of a COM automation server's dispatch interfaces for the current block,
 * drive memory, drive parameters, drive status, testpoints, CNC mode, drip-feed transfer and
 * affected axis, along with their event sink interfaces and delegate types. Each command interface
 * is late bound: the runtime supplies every body and routes each call through IDispatch by its
 * DispId. Every command interface has an Init whose first argument is an int group manager handle,
 * and most also have a Close. Results come back in two ways: some methods return a short, int,
 * bool, double or string directly, while the paired Events interface lets the server report values
 * and completion codes later. Each delegate repeats the parameter list of one event sink method,
 * so a managed handler can be bound to that callback.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Calls bind by DispId rather than by declaration order, so each DispId must match the
    /// server's type library. Changing one sends the call to a different member or to none.
    /// </summary>
    [ComImport, Guid("D03FDF17-A0F7-11D4-BF6E-444553540000"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDCurrentBlock
    {
        /// <summary>
        /// PreserveSig hands back the short exactly as the server returns it. The caller must
        /// inspect the value itself, because nothing here turns a nonzero result into an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// Close returns nothing, so this call gives the caller no status.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
    }

    /// <summary>
    /// The server calls this sink through IDispatch with DispId 1. The argument order and types
    /// must stay as declared, or the values land in the wrong parameters.
    /// </summary>
    [ComImport, Guid("A2363026-5380-4165-82FC-E1E8B0CAD685"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDCurrentBlockEvents
    {
        /// <summary>
        /// sText arrives as a BSTR and is marshalled into a managed string. The three int values
        /// follow it in fixed order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValuesChanged([In, MarshalAs(UnmanagedType.BStr)] string sText, int lSequence, int lStatus, int lNumber);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate type from being exposed to COM. Its parameter list
    /// must stay identical to IDCurrentBlockEvents.ValueChanged so that a handler of this type can
    /// be attached to that callback.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDCurrentBlockEvents_ValuesChangedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string sText, int lSequence, int lStatus, int lNumber);

    [ComImport, Guid("772B2269-CB76-4181-8263-D3E376592351"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDriveMemory
    {
        /// <summary>
        /// This Init takes only the handle and returns a short status. This interface declares no
        /// Close.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// ReadOnce returns only a short. Data comes back through MemoryRead, which carries a short
        /// id with its buffer, so a caller can match a reply to the id it passed here.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short ReadOnce(short id, short driveAddress, short memoryAddress, short Numbers);
    }

    [ComImport, Guid("DD3FA2C0-E075-4165-8AAB-461E40B78271"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveMemoryEvents
    {
        /// <summary>
        /// buffer is marshalled from a VARIANT into object, so its runtime type depends on what the
        /// server places in it. Callers need to check that type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void MemoryRead(short id, [In, MarshalAs(UnmanagedType.Struct)] object buffer);
    }

    /// <summary>
    /// The shape matches IDDriveMemoryEvents.MemoryRead, and the buffer keeps its VARIANT
    /// marshalling.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveMemoryEvents_MemoryReadEventHandler(short id, [In, MarshalAs(UnmanagedType.Struct)] object buffer);

    [ComImport, Guid("4DC9A2CC-BF17-4496-9C5F-502B2E54069E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDriveParameter
    {
        /// <summary>
        /// DispIds on this interface start at 3. Close is listed before Init, which has no effect
        /// on binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Close();
        /// <summary>
        /// This is the only Init here that returns void, so it reports no status. Along with the
        /// handle it takes drive, Parameter and quantity as shorts.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Init(int groupManagerHandle, short drive, short Parameter, short quantity);
        /// <summary>
        /// The handle is passed again on every write instead of being taken from Init. values goes
        /// out as a VARIANT wrapping whatever managed object is supplied; a managed array, for
        /// example, is marshalled as a SAFEARRAY inside it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        short WriteParameter(int groupManagerHandle, short drive, short Parameter, [In, MarshalAs(UnmanagedType.Struct)] object values);
        /// <summary>
        /// drives is typed as object and sent as a VARIANT. The declared type does no shape check,
        /// so the server decides what it accepts.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        short ParameterToMem(int groupManagerHandle, [In, MarshalAs(UnmanagedType.Struct)] object drives);
        /// <summary>
        /// ChangeDriveState takes the same drives VARIANT plus a short state, and returns a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        short ChangeDriveState(int groupManagerHandle, [In, MarshalAs(UnmanagedType.Struct)] object drives, short state);
        /// <summary>
        /// DriveDefinitionFileAvailable returns a short immediately. The sink also declares
        /// IsDriveDefinitionFileAvailable with a short argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        short DriveDefinitionFileAvailable(int groupManagerHandle);
    }

    /// <summary>
    /// The sink is reached through IDispatch with DispIds 1 to 5. Four of its methods carry a
    /// single short code, and ValueChanged carries two VARIANTs.
    /// </summary>
    [ComImport, Guid("0778DA3A-9569-485B-AE83-B80C982D100C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveParameterEvents
    {
        /// <summary>
        /// vtArrayIndex and vtArrayValues both arrive as object from VARIANTs. Their element types
        /// and lengths are whatever the server sends.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        /// <summary>
        /// ParameterWritten, ParameterToMemWritten and ChangeStateWritten each pass one short code.
        /// Each is a separate callback, so a handler cannot tell which write a code answers unless
        /// only one is outstanding.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void ParameterWritten(short errorcode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void ParameterToMemWritten(short errorcode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void ChangeStateWritten(short errorstatus);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void IsDriveDefinitionFileAvailable(short available);
    }

    /// <summary>
    /// The five delegates below mirror the IDDriveParameterEvents members one to one. Each must
    /// keep the exact parameter types of its sink method.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveParameterEvents_ChangeStateWrittenEventHandler(short errorstatus);
    [ComVisible(false)]
    public delegate void IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler(short available);
    [ComVisible(false)]
    public delegate void IDDriveParameterEvents_ParameterToMemWrittenEventHandler(short errorcode);
    [ComVisible(false)]
    public delegate void IDDriveParameterEvents_ParameterWrittenEventHandler(short errorcode);
    [ComVisible(false)]
    public delegate void IDDriveParameterEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComImport, Guid("2AC1CC96-6506-4AF0-9FED-B498C1600394"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDriveStatus
    {
        /// <summary>
        /// Here Close has DispId 4 and Init has DispId 5. Only these two are declared on this
        /// interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
        /// <summary>
        /// Init takes a single drive number besides the handle and returns a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        short Init(int groupManagerHandle, short drive);
    }

    [ComImport, Guid("6331B2EA-258B-4FFD-8CCC-801940E2148D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDriveStatusEvents
    {
        /// <summary>
        /// Values come back only through this callback, as two VARIANTs unpacked to object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
    
    /// <summary>
    /// This delegate mirrors IDDriveStatusEvents.ValueChanged, including the VARIANT marshalling of
    /// both arguments.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveStatusEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComImport, Guid("B1C45FAF-6866-4009-B9B1-06699A0E2982"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveTestpointParameter
    {
        /// <summary>
        /// IDDriveTestpointParameter is scoped to one drive through Init, like IDDriveStatus.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Close();
        /// <summary>
        /// FireAll takes no arguments and returns nothing, so nothing it produces reaches the
        /// caller through this call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void FireAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        short Init(int groupManagerHandle, short drive);
    }

    /// <summary>
    /// The only callback here is ValueChanged with two VARIANT arguments, matching the drive status
    /// sink in shape.
    /// </summary>
    [ComImport, Guid("564B62D2-A226-421E-A52B-3E3E2B5A4D20"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveTestpointParameterEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }

    [ComVisible(false)]
    public delegate void IDDriveTestpointParameterEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// IDDriveTestpointSettings has a group-wide Init with no drive argument, plus a write method
    /// that takes the handle again.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("A0843269-4C5A-4077-B8A2-07963AC7C55D")]
    public interface IDDriveTestpointSettings
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Close();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void FireAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// WriteSettings returns a short at once. Its sink also declares SettingsWritten with a
        /// short errorcode.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        short WriteSettings(int groupManagerHandle, [In, MarshalAs(UnmanagedType.Struct)] object values);
    }

    [ComImport, Guid("9FAF1C24-64FF-48E2-9A34-75ABB5C26886"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDriveTestpointSettingsEvents
    {
        /// <summary>
        /// ValueChanged has DispId 1 and SettingsWritten has DispId 2. Both must match the ids the
        /// server fires.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void SettingsWritten(short errorcode);
    }

    /// <summary>
    /// This pair of delegates mirrors IDDriveTestpointSettingsEvents, one per sink method.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler(short errorcode);
    [ComVisible(false)]
    public delegate void IDDriveTestpointSettingsEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("71EF5C5C-DA50-4D05-AF26-7A8C8C0CE6ED")]
    public interface IDCncMode
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
        /// <summary>
        /// FireAll sits between Close and Init here. Since binding is by DispId, declaration order
        /// does not matter.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void FireAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// WriteCncMode returns nothing. bIndependentGroup is declared short, not bool, so the
        /// value is sent as a 16-bit integer. The only status shown for this write is
        /// CncModeWritten's errorcode.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void WriteCncMode(int groupManagerHandle, short mode, short bIndependentGroup);
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("E3D8B0E6-CA7E-4B66-B104-88DCC253EC23"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDCncModeEvents
    {
        /// <summary>
        /// mode and preselected arrive as two separate shorts in fixed order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged(short mode, short preselected);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void CncModeWritten(short errorcode);
    }

    [ComVisible(false)]
    public delegate void IDCncModeEvents_CncModeWrittenEventHandler(short errorcode);
    [ComVisible(false)]
    public delegate void IDCncModeEvents_ValueChangedEventHandler(short mode, short preselected);

    [ComImport, Guid("884A8F99-1B16-4DF7-8A59-17BE20601CC6"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDDripfeedTransfer
    {
        /// <summary>
        /// The program number is a double and the file name a BSTR. Activate returns a short at
        /// once, and ActivateStatus on the sink carries a progression and an errorcode.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short Activate(double dProgNumber, [In, MarshalAs(UnmanagedType.BStr)] string sFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        short Deactivate();
        /// <summary>
        /// IsActivate and IsTransferStarted are declared bool, so the dispatch result is converted
        /// to a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        bool IsActivate();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        short StartTransfer();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        short CancelTransfer();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        bool IsTransferStarted();
        /// <summary>
        /// The BStr return attribute marshals the server's BSTR result into a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetActivatedFileName();
        /// <summary>
        /// GetActivatedFileNumber returns a double, matching the type Activate takes for its
        /// program number.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        double GetActivatedFileNumber();
        /// <summary>
        /// In this interface Init comes at DispId 11, after the transfer members.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// PushStringBuffer takes one BSTR and returns nothing, so this call reports no status.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        void PushStringBuffer([In, MarshalAs(UnmanagedType.BStr)] string lines);
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("F8C8DBE0-98CE-4DDE-9228-2FEFCFFB9696")]
    public interface IDDripfeedTransferEvents
    {
        /// <summary>
        /// ActivateStatus, TransferStatus and TransferFinished each carry a short errorcode.
        /// TransferStatus adds an int byte count and a short errorSequence.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ActivateStatus(short progression, short errorcode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void TransferStatus(int bytes, short errorcode, short errorSequence);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void TransferFinished(short errorcode);
    }

    /// <summary>
    /// Each of the three delegates below matches one IDDripfeedTransferEvents member exactly.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_ActivateStatusEventHandler(short progression, short errorcode);
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_TransferFinishedEventHandler(short errorcode);
    [ComVisible(false)]
    public delegate void IDDripfeedTransferEvents_TransferStatusEventHandler(int bytes, short errorcode, short errorSequence);

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("50B44B54-758D-4D93-B99E-9365EBA6915C")]
    public interface IDDat3AffectedAxis
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
        /// <summary>
        /// WriteAffectedAxis is the only method in this set with an int result. Every other numeric
        /// result is a short, a double or a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        int WriteAffectedAxis(short axis);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void FireAll();
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("B5DAA6FD-0DDF-4FD7-94F8-979767F04C89"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDat3AffectedAxisEvents
    {
        /// <summary>
        /// ValueChanged delivers one short, and Written delivers one short errorcode.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ValueChanged(short affectedAxis);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void Written(short errorcode);
    }

    /// <summary>
    /// These delegates mirror the two IDDat3AffectedAxisEvents callbacks. Their parameter types
    /// must stay in step with that interface.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDat3AffectedAxisEvents_ValueChangedEventHandler(short affectedAxis);
    [ComVisible(false)]
    public delegate void IDDat3AffectedAxisEvents_WrittenEventHandler(short errorcode);
}
