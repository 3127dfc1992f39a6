/*
 * Wraps a registered COM coclass that has Init and Close but no FireAll, and reports through one
 * ValueChanged event. The runtime sends every call to the native object created from the CLSID.
 */
namespace CydeRio {
    /// <summary>
    /// If no class is registered under this Guid, constructing the wrapper throws a COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadOperatorMessageEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("8B71615D-90A3-4C5D-8427-799AE54D555D")]
    public class DReadOperatorMessageClass : CydeRio.IDReadOperatorMessage, CydeRio.DReadOperatorMessage, CydeRio.IDReadOperatorMessageEvents_Event {
        /// <summary>
        /// The short result is the native return value itself, and nothing here checks it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Callbacks arrive through the event interface listed in ComSourceInterfaces.
        /// </summary>
        public virtual extern event IDReadOperatorMessageEvents_ValueChangedEventHandler ValueChanged;
    }
}
