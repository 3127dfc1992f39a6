/*
 * Declares the event interface whose callback passes one BSTR line, along with a managed delegate
 * of identical signature so handlers can be attached.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CydeRio
{
    [ComImport]
    [Guid("FBFC4A37-A45D-4731-8048-B40DE2712293")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDReadOperatorMessageEvents
    {
        /// <summary>
        /// The BSTR argument is converted into a managed string before the handler sees it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ValueChanged([MarshalAs(UnmanagedType.BStr)] string line);
    }

    /// <summary>
    /// Event if the value changes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadOperatorMessageEvents_ValueChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string line);
}
