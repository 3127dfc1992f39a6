/*
 * Declares the callback interface whose ValueChanged passes a short message number and a BSTR text
 * at DispId 1.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("9DA85134-2DA9-419B-A4DC-82C5AB89DAE2"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComImport]
    public interface IDReadSystemMessageEvents
    {
        /// <summary>
        /// The number arrives as a 16-bit value and the text as a managed string marshalled from a
        /// BSTR.
        /// </summary>
        [DispId(1), PreserveSig, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ValueChanged(short nMessageNumber, [MarshalAs(UnmanagedType.BStr)] string szText);
    }
}
