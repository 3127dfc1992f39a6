/*
 * Declares the COM interop types through which managed code calls a COM server for PLC
 * applications, PLC variables and positions. The methods have no managed bodies, so each call goes
 * straight to the COM object. IDPlcApplication, IDPlcVariables and IDPosition are the command
 * side. IDPlcApplicationEvents and IDPlcVariablesEvents are dispatch-only callback interfaces, and
 * the ComVisible(false) delegates give those callbacks managed handler signatures. Many commands
 * take an int handle and return only a short, while their outcome arrives later as an event
 * carrying an lHandle and an errorCode. COM finds interfaces by Guid and members by DispId, so
 * neither may change.
 */
namespace FXServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Managed handler signature for a ReadedFile callback. ComVisible(false) keeps the delegate
    /// out of any type library exported from this assembly, and the BSTR comment is marshaled into
    /// a managed string before the handler runs.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNumDirectoryEvents_ReadedFileEventHandler([In] int lPrg, [In] int lFileSize, [In] short bHidden, [In, MarshalAs(UnmanagedType.BStr)] string lpszComment, [In] short outOfData);

    /// <summary>
    /// No InterfaceType attribute is given, so the runtime treats this as a dual interface and
    /// calls it through vtable slots in declaration order. Reordering, inserting or removing
    /// members would send later calls to the wrong slot.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("1ECEF129-CDE1-4239-9F50-FFD96E72C2BB")]
    public interface IDPlcApplication
    {
        /// <summary>
        /// InternalCall with the Runtime code type means the runtime supplies the body and forwards
        /// the call to the COM object. The DispId is the member ID used when the object is called
        /// late-bound.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Close();
        /// <summary>
        /// Returns only a short. The list itself can only come back through ApplicationListRead,
        /// whose VARIANT argument carries it, together with the lHandle it was tagged with.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short ReadApplicationList([In] int lHandle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short ReadApplicationInfo([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplications);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short ReadApplicationStatus([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        short WriteApplicationStatus([In] int lHandle, [In] int plcStatus, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        short WriteResetApplication([In] int lHandle, [In] int resetCommand, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteReloadBootApplication([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteRegisterBootApplication([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        short SaveRetains([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplication, [In, MarshalAs(UnmanagedType.BStr)] string RetainFile);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        short RestoreRetains([In] int lHandle, [In, MarshalAs(UnmanagedType.BStr)] string szApplication, [In, MarshalAs(UnmanagedType.BStr)] string RetainFile);
        /// <summary>
        /// Does two steps in one request, and its reply, ResetApplicationAndRunWritten, reports
        /// them with two separate error codes (errorResetCode and errorRunCode) instead of one.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteResetApplicationAndSetToRun([In] int lHandle, [In] int resetCommand, [In, MarshalAs(UnmanagedType.BStr)] string szApplication);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        short WriteResetOriginDevice([In] int lHandle);
        /// <summary>
        /// The nckAdr passed here is echoed as the second argument of NCKNVRAMCleared, so a handler
        /// can tell which address a completion belongs to.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        short ClearNCKNVRAM([In] int lHandle, [In] short nckAdr);
    }

    /// <summary>
    /// InterfaceType 2 is InterfaceIsIDispatch. The server invokes these members by DispId through
    /// IDispatch, so their declaration order doesn't matter, but each DispId must match the
    /// server's.
    /// </summary>
    [ComImport, TypeLibType((short) 0x1000), Guid("1D801A54-4E5E-4A1F-B5C8-447F06D879B0"), InterfaceType((short) 2)]
    public interface IDPlcApplicationEvents
    {
        /// <summary>
        /// PreserveSig keeps the runtime from turning an HRESULT into an exception on these
        /// callbacks. Failure is reported only through the errorCode argument, which each handler
        /// has to check itself.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ApplicationInfoRead([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object ApplicationInfo, [In] int errorCode);
        /// <summary>
        /// The list arrives as a VARIANT boxed into object, so the handler must cast it to whatever
        /// type the server puts in it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void ApplicationListRead([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object ApplicationList, [In] int errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void ApplicationStatusRead([In] int lHandle, [In] int ApplicationStatus, [In] int errorCode);
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ApplicationStatusWritten([In] int lHandle, [In] int errorCode);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void NCKNVRAMCleared([In] int lHandle, [In] short nckAdr, [In] int errorCode);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RegisterBootApplicationWritten([In] int lHandle, [In] int errorCode);
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReloadBootApplicationWritten([In] int lHandle, [In] int errorCode);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ResetApplicationAndRunWritten([In] int lHandle, [In] int errorResetCode, [In] int errorRunCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void ResetApplicationWritten([In] int lHandle, [In] int errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void ResetOriginDeviceWritten([In] int lHandle, [In] int errorCode);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RestoreRetainsCompleted([In] int lHandle, [In] int errorCode);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SaveRetainsCompleted([In] int lHandle, [In] int errorCode);
    }

    /// <summary>
    /// Each delegate below copies the parameter list of the event member named at the end of its
    /// own name, including the exact int or short types. A handler must match these exactly or it
    /// can't be bound to the event.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ApplicationStatusReadEventHandler([In] int lHandle, [In] int ApplicationStatus, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_NCKNVRAMClearedEventHandler([In] int lHandle, [In] short nckAdr, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler([In] int lHandle, [In] int errorResetCode, [In] int errorRunCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ResetApplicationWrittenEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_SaveRetainsCompletedEventHandler([In] int lHandle, [In] int errorCode);

    /// <summary>
    /// A dual interface, like IDPlcApplication, so member order here is also the vtable order and
    /// must be kept.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("E0C74B0B-C059-4737-ADFB-EF28AAC0B5AF")]
    public interface IDPlcVariables
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void FirePlcSymbols();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short ReadVariables([In, MarshalAs(UnmanagedType.Struct)] object Variables);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short WriteVariables([In, MarshalAs(UnmanagedType.Struct)] object Variables, [In, MarshalAs(UnmanagedType.Struct)] object values);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void CloseReadList();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        short WriteVariables2([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object Variables, [In, MarshalAs(UnmanagedType.Struct)] object values);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        short ReadVariablesOnce([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object Variables);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        short ContainsVariableInPlcSymbols([In, MarshalAs(UnmanagedType.BStr)] string Variable);
    }

    /// <summary>
    /// A dispatch-only source interface like IDPlcApplicationEvents, so the DispIds, not the member
    /// order, bind these callbacks.
    /// </summary>
    [ComImport, TypeLibType((short) 0x1000), Guid("D7898A32-AEB1-44DD-9CFE-950C7A9DAD6B"), InterfaceType((short) 2)]
    public interface IDPlcVariablesEvents
    {
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AbortReadVariables();
        /// <summary>
        /// errorCode is a short here and in ReadOnceInvalidReadList, but an int in VariablesWritten
        /// and VariablesWritten2. Handlers must use the matching type.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InvalidReadList([In] short errorCode);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadOnceInvalidReadList([In] int lHandle, [In] short errorCode);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ReadOnceVariablesChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object value);
        /// <summary>
        /// Both the index and the value arrive as VARIANTs boxed into object, so the handler must
        /// cast them to the types the server sends.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void ReadVariablesChanged([In, MarshalAs(UnmanagedType.Struct)] object index, [In, MarshalAs(UnmanagedType.Struct)] object value);
        /// <summary>
        /// All five symbol attributes arrive as separate VARIANTs in one callback, and each must be
        /// cast by the handler.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Symbols([In, MarshalAs(UnmanagedType.Struct)] object Name, [In, MarshalAs(UnmanagedType.Struct)] object TypeId, [In, MarshalAs(UnmanagedType.Struct)] object TypeName, [In, MarshalAs(UnmanagedType.Struct)] object size, [In, MarshalAs(UnmanagedType.Struct)] object Access);
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void VariablesWritten([In] int errorCode);
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void VariablesWritten2([In] int lHandle, [In] int errorCode);
    }

    /// <summary>
    /// Takes no arguments, so a handler learns only that the event happened, with no code or
    /// handle.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_AbortReadVariablesEventHandler();

    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_InvalidReadListEventHandler([In] short errorCode);

    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler([In] int lHandle, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_VariablesWritten2EventHandler([In] int lHandle, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_VariablesWrittenEventHandler([In] int errorCode);

    /// <summary>
    /// A dual interface whose member order is its vtable order.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("364604C0-6E6F-4F1A-A62F-F9C027C24133")]
    public interface IDPosition
    {
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short FireValues();
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetValue([In] short index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        short FireValidAxis();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        void Close();
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short ReadOnce([In] int lHandle, [In] int groupManagerHandle, [In] short ModeOP);
    }
}
