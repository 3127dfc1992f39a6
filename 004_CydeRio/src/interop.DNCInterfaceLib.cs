/*
 * Declares IDispatch-based interfaces for COM objects, their event interfaces, and managed
 * delegate types whose signatures mirror each event method. Calls go through IDispatch by member
 * id, so each DispId, not declaration order, decides which server member runs. The delegates are
 * hidden from COM and serve only as handler types on the managed side.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Matches IDBatteryTimeEvents.TimeWritten and receives the short error code.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDBatteryTimeEvents_TimeWrittenEventHandler(short errorcode);

    /// <summary>
    /// Both arguments arrive as VARIANTs typed object, so a handler has to cast them before use.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDBatteryTimeEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [Guid("D0BA6637-4DF9-4375-8D7F-EE431159F62C"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDBatteryTime
    {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(3)]
        short Init(int groupManagerHandle);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void Close();

        /// <summary>
        /// The date is split into three shorts in day, month, year order, and a swapped day and
        /// month still compiles.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        short SetBatteryTime(short nDay, short nMonth, short nYear);
    }

    /// <summary>
    /// The server raises these members by DispIds 1 and 2, which must match the ids it calls.
    /// </summary>
    [Guid("11B8BC87-02A7-41EB-9577-47C78CDD00F6"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDBatteryTimeEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(2)]
        void TimeWritten(short errorcode);
    }

    /// <summary>
    /// bError is a short, not a bool, so handlers test it numerically.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDBlockAHeadEvents_LineChangedEventHandler(short nIndex, short bError, [MarshalAs(UnmanagedType.BStr)] string szLine);

    [ComVisible(false)]
    public delegate void IDBlockAHeadEvents_StatusChangedEventHandler(short nLineActive, short nLineOnError);

    /// <summary>
    /// DispIds start at 5 here; the lower ids are not declared on this interface.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("6D517537-CBE8-42AD-B3A7-5A8B9D069783")]
    public interface IDBlockAHead
    {
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        short Init(int groupManagerHandle);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void FireAll();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(7)]
        void Close();
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("5F544E72-2C11-4670-8969-5FC15B7DD3D3"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDBlockAHeadEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        void LineChanged(short nIndex, short bError, [MarshalAs(UnmanagedType.BStr)] string szLine);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(2)]
        void StatusChanged(short nLineActive, short nLineOnError);
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("98B337AB-E790-423E-A04C-64A3FCBFD782")]
    public interface IDCatalog
    {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(3)]
        void Close();

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        short Init(int groupManagerHandle);

        /// <summary>
        /// The type argument is passed as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        short ReadDirectory([MarshalAs(UnmanagedType.BStr)] string type);
    }

    [ComImport, Guid("C0D68613-BB43-4158-B78D-8684E8F29813"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDCatalogEvents
    {
        /// <summary>
        /// The DateTime argument marshals by default as an OLE Automation DATE.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(1)]
        void DirectoryItem(short status, [MarshalAs(UnmanagedType.BStr)] string Name, int size, DateTime date, [MarshalAs(UnmanagedType.BStr)] string appendix);
    }

    /// <summary>
    /// Must stay in step with IDCatalogEvents.DirectoryItem, parameter for parameter, or the
    /// handler no longer matches the event.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDCatalogEvents_DirectoryItemEventHandler(short status, [MarshalAs(UnmanagedType.BStr)] string Name, int size, DateTime date, [MarshalAs(UnmanagedType.BStr)] string appendix);
}
