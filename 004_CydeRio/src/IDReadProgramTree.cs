/*
 * Declares the dispatch interface for the program tree reader: Init with a group manager handle,
 * FireAll, and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// InterfaceIsIDispatch means each call goes through IDispatch by DispId, so the DispId values
    /// must match the server's numbering, while member order does not matter.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("48143A34-B02A-454F-9C6A-551015CA4C43"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadProgramTree
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(4)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5), PreserveSig]
        void FireAll();
    }
}
