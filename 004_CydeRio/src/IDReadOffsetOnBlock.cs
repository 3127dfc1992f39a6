/*
 * Declares a dispatch-only COM interface with Close, FireAll and Init. They are listed here in
 * DispId order 5, 6 and 7, and because IDispatch binds by DispId, that order carries no meaning.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    /// <summary>
    /// The runtime asks the COM object for this Guid, so it must equal the component's interface
    /// ID.
    /// </summary>
    [ComImport]
    [Guid("B24960BC-603A-416E-847A-6EE5BA8858F9")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadOffsetOnBlock
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void Close();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void FireAll();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        short Init(int groupManagerHandle);
    }
}
