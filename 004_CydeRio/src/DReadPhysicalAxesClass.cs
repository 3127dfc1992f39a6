/*
 * Wraps a registered COM coclass with Init and Close and a single ValueChanged event. The runtime
 * sends each call to the native object created from the CLSID, and the wrapper keeps no state.
 */
namespace CydeRio {
    /// <summary>
    /// The Guid is the CLSID used when the object is created; the listed event interface is the
    /// source of ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadPhysicalAxesEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("278AD1BC-C55F-43B7-8F86-FCCCF59A7E85")]
    public class DReadPhysicalAxesClass : CydeRio.IDReadPhysicalAxes, CydeRio.DReadPhysicalAxes, CydeRio.IDReadPhysicalAxesEvents_Event {
        /// <summary>
        /// Init's short comes back unchanged because of PreserveSig.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Handlers run when the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadPhysicalAxesEvents_ValueChangedEventHandler ValueChanged;
    }
}
