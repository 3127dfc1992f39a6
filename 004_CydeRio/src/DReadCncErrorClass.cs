/*
 * Wraps a registered COM coclass whose one ValueChanged event carries its callbacks. The runtime
 * sends Init, Close and FireAll to the native object created from the CLSID, so the wrapper itself
 * keeps nothing between calls.
 */
namespace CydeRio {
    /// <summary>
    /// ClassInterfaceType.None generates no class interface, so members are reached through the
    /// implemented interfaces and their DispIds.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadCncErrorEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("0843A371-C568-44B4-86C0-32FD47B10D95")]
    public class DReadCncErrorClass : CydeRio.IDReadCncError, CydeRio.DReadCncError, CydeRio.IDReadCncErrorEvents_Event {
        /// <summary>
        /// The int handle is passed to the native side unchanged, and the short result is returned
        /// without being checked.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// FireAll returns void, so any result it produces can reach managed code only through the
        /// ValueChanged event.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        public virtual extern event IDReadCncErrorEvents_ValueChangedEventHandler ValueChanged;
    }
}
