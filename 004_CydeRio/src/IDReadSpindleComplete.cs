/*
 * Declares the dispatch interface for the spindle complete reader, which exposes Init with a group
 * manager handle and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch binds by DispId, Init at 3 and Close at 4, and the Guid names the interface the
    /// object must support.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("D56DE5BF-9F96-4CC5-8252-141D58E304B0")]
    public interface IDReadSpindleComplete
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        short Init(int groupManagerHandle);
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Close();
    }
}
