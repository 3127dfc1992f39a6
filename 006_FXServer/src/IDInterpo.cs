/*
 * Declares a dual, non-extensible COM interface with Init, which takes a group manager handle and
 * returns a short, plus FireValues, FireAll and Close. No member uses PreserveSig, so a failing
 * HRESULT surfaces as a COMException.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace FXServer {
    [ComImport]
    [TypeLibType((short)4288)]
    [Guid("E5F7AA7D-5205-49DE-9062-B6B1685C943C")]
    public interface IDInterpo {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        short Init([In] int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void FireValues();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void FireAll();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void Close();
    }
}
