/*
 * Declares the COM interop contracts through which managed code drives an external server. The
 * dual interfaces initialize against a group-manager handle and then either send lines and files
 * or write DAT values. The dispatch-only event interfaces are what the server calls back on. The
 * delegate types match those callbacks' parameters so handlers can be attached. The runtime
 * supplies every body through COM, so signatures, DispIds and declaration order make up the whole
 * contract.
 */
namespace FXServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface: calls can bind through its vtable, whose slots follow declaration order, or
    /// through IDispatch by DispId, so reordering members or changing a DispId breaks the binding
    /// to the server.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("328DA91A-5B21-471F-B166-F0257014D30B")]
    public interface IDUniteTest
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        short SendLine([In, MarshalAs(UnmanagedType.BStr)] string line);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short SendFile([In, MarshalAs(UnmanagedType.BStr)] string filename);
    }

    /// <summary>
    /// Dispatch-only source interface: the server invokes these members through IDispatch by
    /// DispId, so the DispIds, not member order, must match what the server raises.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("EB1D4966-33BD-4D0C-8002-D5D2A581B15A")]
    public interface IDUniteTestEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void line([In, MarshalAs(UnmanagedType.BStr)] string data);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void FileTransferStatus([In] short status, [In] short percent);
    }

    /// <summary>
    /// Its parameters match FileTransferStatus exactly, so a handler of this type receives that
    /// callback's status and percent values unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDUniteTestEvents_FileTransferStatusEventHandler([In] short status, [In] short percent);

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("86FB69A8-4692-48F0-B030-E716EB9F1622"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDVariablesEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ValueChanged([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void VariableWritten([In] short errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void ReadOnceValueChanged([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void VariableWritten2([In] int lHandle, [In] short errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        void ValueChanged2([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void ReadOnceValueChanged2([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }

    /// <summary>
    /// The error code is a short here but an int in the DAT callbacks; each delegate must keep the
    /// width used by its own event, or the signatures no longer match.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDVariablesEvents_VariableWritten2EventHandler([In] int lHandle, [In] short errorCode);
    [ComVisible(false)]
    public delegate void IDVariablesEvents_VariableWrittenEventHandler([In] short errorCode);

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("48001641-14FB-4FCF-9521-8A74BA4716D8")]
    public interface IDWriteDAT
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        short Init([In] int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        short WriteDAT([In] int lHandle, [In] short datType, [In, MarshalAs(UnmanagedType.Struct)] object valueArray);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        short WriteExtendedDAT([In] int lHandle, [In] short datType, [In] short axis, [In, MarshalAs(UnmanagedType.Struct)] object valueArray);
    }

    /// <summary>
    /// Each write reports back with its int handle and an int error code, one member for each write
    /// method.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("FEBF93D1-2E7C-46D4-ADC4-4C0AAA661B66"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDWriteDATEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void DATWritten([In] int lHandle, [In] int errorCode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void ExtendedDATWritten([In] int lHandle, [In] int errorCode);
    }

    [ComVisible(false)]
    public delegate void IDWriteDATEvents_DATWrittenEventHandler([In] int lHandle, [In] int errorCode);
    [ComVisible(false)]
    public delegate void IDWriteDATEvents_ExtendedDATWrittenEventHandler([In] int lHandle, [In] int errorCode);

    /// <summary>
    /// Handler shapes for tool load, status and unload callbacks; ToolStatusChanged alone takes a
    /// short error code and names its handle nHandle.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDToolManagementEvents_ToolLoadedEventHandler([In] int lHandle, [In] int errorCode);
    [ComVisible(false)]
    public delegate void IDToolManagementEvents_ToolStatusChangedEventHandler([In] int nHandle, [In] short errorCode);
    [ComVisible(false)]
    public delegate void IDToolManagementEvents_ToolUnLoadedEventHandler([In] int lHandle, [In] int errorCode);
}
