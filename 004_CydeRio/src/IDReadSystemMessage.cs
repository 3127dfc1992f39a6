/*
 * Declares the dispatch interface for the system message reader, which exposes Init with a group
 * manager handle and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("259ED60F-B333-4C35-8934-054719E48465"), ComImport]
    public interface IDReadSystemMessage
    {
        /// <summary>
        /// Here Init sits at DispId 5 and Close at 6, unlike readers that use 3 and 4, so copy
        /// DispIds per interface rather than across interfaces.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        short Init(int groupManagerHandle);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig]
        void Close();
    }
}
