/*
 * Declares the dispatch event interface with a single ValueChanged callback at DispId 1, whose two
 * object parameters arrive as VARIANTs and need a runtime type check.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [Guid("516385FC-5A77-427F-82A0-CCBC7A1CB3DD")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadEquivalentAddressEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
