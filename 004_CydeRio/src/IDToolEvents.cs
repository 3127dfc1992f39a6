/*
 * Declares the tool callback interface: ToolDataChanged with two VARIANTs, plus ToolDataWritten
 * and DynamicToolDataWritten, which each carry an int handle and a short error code.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("B2CB88A1-2A70-4086-AD9F-128A53436E81"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDToolEvents
    {
        /// <summary>
        /// The second parameter is named in the singular, vtArrayValue, and the matching delegate
        /// keeps that name.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        void ToolDataChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValue);
        /// <summary>
        /// The two write callbacks differ only by DispId and parameter names, so each handler must
        /// be attached to the right one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2), PreserveSig]
        void ToolDataWritten(int nHandle, short nErrorcode);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        void DynamicToolDataWritten(int Handle, short errorcode);
    }
}
