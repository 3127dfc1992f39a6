/*
 * Wraps a registered COM coclass whose single ValueChanged event carries callbacks. Init, Close
 * and FireAll are sent by the runtime to the native object created from the CLSID, and the wrapper
 * itself holds no state.
 */
namespace CydeRio {
    /// <summary>
    /// The Guid is the CLSID used when the object is created, and the one listed event interface
    /// supplies ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadMirrorAxisEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("4B0E7F03-B837-48C4-8D2D-3748322F662B")]
    public class DReadMirrorAxisClass : CydeRio.IDReadMirrorAxis, CydeRio.DReadMirrorAxis, CydeRio.IDReadMirrorAxisEvents_Event {
        /// <summary>
        /// Init's short comes back unchanged and is not checked here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        /// <summary>
        /// Handlers are called when the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadMirrorAxisEvents_ValueChangedEventHandler ValueChanged;
    }
}
