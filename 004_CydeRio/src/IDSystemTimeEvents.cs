/*
 * Declares the system time callback interface with ValueChanged at DispId 1, which carries two
 * VARIANTs, and TimeWritten at DispId 2, which carries a short error code.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, Guid("344A51C6-7354-45FE-BFBB-A6BB07986696"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDSystemTimeEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1), PreserveSig]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
        /// <summary>
        /// Each callback is dispatched by its own DispId, 1 or 2, which lets both share this one
        /// interface.
        /// </summary>
        [PreserveSig, DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void TimeWritten(short nErrorcode);
    }
}
