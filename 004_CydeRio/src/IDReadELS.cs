/*
 * Declares a dispatch-only COM interface built around short handles. AddParameter takes a string
 * together with a handle, while RemoveParameter and GetParameterAddress take only a handle of that
 * same type. RemoveAll, Close and Init complete the set.
 */
using System.Runtime.CompilerServices;
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CydeRio
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("FEEA378D-3235-40A8-B6FA-B9BF04A1CEBC")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadELS
    {
        /// <summary>
        /// lpszPara is passed as a BSTR, and the short result comes back directly to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        short AddParameter([MarshalAs(UnmanagedType.BStr)] string lpszPara, short nHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void RemoveAll();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Close();

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        short RemoveParameter(short nHandle);

        /// <summary>
        /// The BSTR result is converted into a managed string, and the marshaller frees the native
        /// copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetParameterAddress(short nHandle);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        short Init(int groupManagerHandle);
    }
}
