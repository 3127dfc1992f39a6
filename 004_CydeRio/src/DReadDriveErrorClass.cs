/*
 * Wraps a registered COM coclass with Init and Close and one ValueChanged event. The runtime sends
 * every call to the native object created from the CLSID, and the wrapper holds no state.
 */
namespace CydeRio {
    /// <summary>
    /// If no class is registered under this Guid, constructing the wrapper throws a COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadDriveErrorEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("852B6C9F-E0BB-4E54-B8B7-D8885AE905B5")]
    public class DReadDriveErrorClass : CydeRio.IDReadDriveError, CydeRio.DReadDriveError, CydeRio.IDReadDriveErrorEvents_Event {
        /// <summary>
        /// The short result comes back unchanged and is not checked here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        /// <summary>
        /// Close returns void and gives back no status.
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Callbacks arrive through the event interface named in ComSourceInterfaces.
        /// </summary>
        public virtual extern event IDReadDriveErrorEvents_ValueChangedEventHandler ValueChanged;
    }
}
