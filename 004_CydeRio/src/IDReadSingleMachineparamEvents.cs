/*
 * Declares the callback interface that reports a value as one BSTR line through ValueChanged at
 * DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("95A7B7FC-5371-4262-BAE2-9AD41E8AC913"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadSingleMachineparamEvents
    {
        /// <summary>
        /// It has the same shape as the program tree callback but is a separate interface because
        /// its Guid differs.
        /// </summary>
        [PreserveSig, DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValueChanged([MarshalAs(UnmanagedType.BStr)] string line);
    }
}
