/*
 * Declares the dispatch event interface with one ValueChanged callback, whose two object
 * parameters are marshalled from VARIANTs and need a runtime type check.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [Guid("F229C166-8056-4D8E-9827-B41422E71D48")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadMirrorAxisEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
