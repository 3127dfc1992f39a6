/*
 * Declares the event interface whose one callback reports a short handle, a double value and a
 * short error code, using the same handle type as IDReadELS.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [Guid("325F58EB-D1AA-43CF-A464-6F6B48FC2C97")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadELSEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged(short nHandle, double dValue, short nErrorcode);
    }
}
