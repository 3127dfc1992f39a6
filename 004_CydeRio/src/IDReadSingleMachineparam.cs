/*
 * Declares the dispatch interface for the single machine parameter reader, which exposes only Init
 * and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface identity the COM object must recognise, so changing it makes the
    /// cast to this interface fail.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("B034C4A1-2338-45E7-9761-672CAD6B8575"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadSingleMachineparam
    {
        [DispId(5), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Init(int groupManagerHandle);
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void Close();
    }
}
