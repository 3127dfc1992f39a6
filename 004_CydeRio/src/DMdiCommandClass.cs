/*
 * Exposes a registered COM coclass to managed code. Constructing it creates the native object from
 * its CLSID, the runtime sends each method call to that object, and CommandWritten carries the
 * object's callbacks from its event source interface.
 */
namespace CydeRio {
    /// <summary>
    /// The Guid is the CLSID used when the object is created; if no class is registered under it,
    /// construction throws a COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDMdiCommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("5DB03662-A4CC-11D4-BF6E-006097FA0204")]
    public class DMdiCommandClass : CydeRio.IDMdiCommand, CydeRio.DMdiCommand, CydeRio.IDMdiCommandEvents_Event {
        /// <summary>
        /// PreserveSig makes the short the native method's own return value, so no status is turned
        /// into an exception here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        /// <summary>
        /// The command string is marshalled as a BSTR for the duration of the call; a null string
        /// is passed as a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short ExecuteCommand([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string command);

        public virtual extern event IDMdiCommandEvents_CommandWrittenEventHandler CommandWritten;
    }
}
