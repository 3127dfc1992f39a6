/*
 * Declares the dispatch interface for the spindle object: Init with a group manager handle,
 * FireValues, a per-spindle validity query, and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("E9568173-2496-44A2-B98D-BEF554B458A9"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDSpindle
    {
        /// <summary>
        /// FireValues is declared first but is bound by DispId 3, so moving members around does not
        /// change which server method runs.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        void FireValues();
        [DispId(4), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Init(int groupManagerHandle);
        /// <summary>
        /// Takes a spindle number as a short and returns a short result; the interface itself sets
        /// no valid range.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(5)]
        short IsSpindleValid(short nSpindle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6), PreserveSig]
        void Close();
    }
}
