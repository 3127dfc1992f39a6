/*
 * Declares the dispatch interface for the test exec time reader, which exposes Init with a group
 * manager handle and Close.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("8FDBAF43-05FD-47DF-B147-1D5006BBE466"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDReadTestExectime
    {
        /// <summary>
        /// Like the system message reader, it binds Init to DispId 5 and Close to DispId 6, so
        /// these numbers must not be copied from other readers.
        /// </summary>
        [DispId(5), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        short Init(int groupManagerHandle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6), PreserveSig]
        void Close();
    }
}
