/*
 * Declares the dispatch interface for the unite test object: Init, Close, and three send methods
 * that take a line, a file name or a buffer and each return a short.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("FFF3CF7E-BBF0-4863-8C4E-DA601237665E"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IDUniteTest
    {
        /// <summary>
        /// Close is declared before Init, but both bind by DispId, 2 and 3, so declaration order
        /// has no effect.
        /// </summary>
        [PreserveSig, DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Close();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3), PreserveSig]
        short Init(int groupManagerHandle);
        /// <summary>
        /// The line is marshalled as a BSTR, so a managed string can be passed in directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4), PreserveSig]
        short SendLine([MarshalAs(UnmanagedType.BStr)] string line);
        /// <summary>
        /// Passes a file name string, not the file's contents.
        /// </summary>
        [PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        short SendFile([MarshalAs(UnmanagedType.BStr)] string filename);
        /// <summary>
        /// The buffer travels as a VARIANT, so the object's runtime type sets the VARIANT type, for
        /// example a byte[] becomes a SAFEARRAY of unsigned bytes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), PreserveSig, DispId(6)]
        short SendBuffer([MarshalAs(UnmanagedType.Struct)] object buffer);
    }
}
