/*
 * Declares the callback interface whose ValueChanged method passes two VARIANT arguments, an index
 * and a values argument, at DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, Guid("B58908A4-F476-4640-8517-30231C94A760"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadSpindleCompleteEvents
    {
        /// <summary>
        /// Because each argument is typed object, its actual contents are known only at run time
        /// and must be cast by the handler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1), PreserveSig]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
