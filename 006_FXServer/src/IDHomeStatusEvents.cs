/*
 * Declares a dispatch-only COM interface with three void callbacks: ValueChanged carries an index
 * VARIANT and a values VARIANT, ReadOnceValue carries an int handle with values, and Written
 * carries a handle with an error code. Calls are matched by DispId rather than by declaration
 * order, so each DispId must stay as declared.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace FXServer {
    [ComImport]
    [TypeLibType(4096)]
    [Guid("E9FE9B79-C1A9-4C70-8C45-C8F343800B1D")]
    [InterfaceType(2)]
    public interface IDHomeStatusEvents {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(1)]
        void ValueChanged([In][MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(2)]
        void ReadOnceValue([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(3)]
        void Written([In] int lHandle, [In] int errorCode);
    }
}
