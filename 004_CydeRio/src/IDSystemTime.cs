/*
 * Declares the dispatch interface for the system time object: Init with a group manager handle,
 * Close, and SetTime, which takes separate date and time parts.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("5D7B8EB9-BEF7-4631-9D09-0F9140E8904A"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDSystemTime
    {
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4), PreserveSig]
        void Close();
        /// <summary>
        /// Each part travels as its own short, so a four-digit year fits because short reaches
        /// 32767, and the call returns a short result.
        /// </summary>
        [DispId(5), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short SetTime(short Day, short Month, short Year, short Hour, short Minute, short Second);
    }
}
