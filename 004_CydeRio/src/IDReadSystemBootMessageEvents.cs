/*
 * Declares the callback interface whose ValueChanged method passes an index VARIANT and a values
 * VARIANT at DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("CE9E0713-738F-4668-B2D1-4A6EF047C61E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadSystemBootMessageEvents
    {
        /// <summary>
        /// UnmanagedType.Struct marshals each object as a VARIANT, so handlers must cast the
        /// received values themselves.
        /// </summary>
        [PreserveSig, DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValueChanged([MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
    }
}
