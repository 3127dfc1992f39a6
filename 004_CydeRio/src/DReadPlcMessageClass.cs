/*
 * Wraps a registered COM coclass that reports through one ValueChanged event. Init, FireAll and
 * Close are sent by the runtime to the native object created from the CLSID. Here FireAll takes
 * DispId 4 and Close takes 5, the reverse of most of the other wrappers.
 */
namespace CydeRio {
    /// <summary>
    /// The ComSourceInterfaces list names one event interface, which supplies ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadPlcMessageEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("92024CDB-8B46-4151-B41D-A0C3FDD75882")]
    public class DReadPlcMessageClass : CydeRio.IDReadPlcMessage, CydeRio.DReadPlcMessage, CydeRio.IDReadPlcMessageEvents_Event {
        /// <summary>
        /// The int handle goes to the native side unchanged, and the short status comes back
        /// unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        /// <summary>
        /// FireAll returns void, so its results reach managed code only through ValueChanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();
        
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// A handler attached here runs whenever the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadPlcMessageEvents_ValueChangedEventHandler ValueChanged;
    }
}
