/*
 * Declares the dispatch interface for the solicited input reader: Init with a group manager
 * handle, FireAll, and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Calls are bound by DispId at run time, so Init at 3, FireAll at 4 and Close at 5 must stay
    /// as the server numbers them.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("74810257-21A6-43B5-B35C-AE66E69EE654")]
    public interface IDReadSolicitedInput
    {
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(4)]
        void FireAll();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(5)]
        void Close();
    }
}
