/*
 * Declares the late-bound callback interface whose ValueChanged method delivers two VARIANT
 * arguments at DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("E72B0DE7-4C23-41FE-8AAA-1AC69F9202EA"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadPlcVarListEvents
    {
        /// <summary>
        /// Both VARIANTs surface as object, so a handler must check and cast their runtime types
        /// itself.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1), PreserveSig]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
