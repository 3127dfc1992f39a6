/*
 * Declares the dispatch interface for the system boot message reader, which exposes Init with a
 * group manager handle and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is this interface's identity, and Init at DispId 3 and Close at DispId 4 must match
    /// the server's dispatch table.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("B3C683ED-8125-4935-A141-A8B4F18B72C7"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadSystemBootMessage
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3), PreserveSig]
        short Init(int groupManagerHandle);
        [DispId(4), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Close();
    }
}
