/*
 * Declares the dispatch event interface with one ValueChanged callback at DispId 1, carrying two
 * VARIANTs that arrive as object and must be type-checked.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("9762BE7B-32B6-49C4-B7EF-AA43E190A3D1")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadOffsetOnBlockEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
