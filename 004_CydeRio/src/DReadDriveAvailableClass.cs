/*
 * Wraps a registered COM coclass that has Init and Close but no FireAll, and reports through one
 * ValueChanged event. Calls go from the runtime to the native object created from the CLSID.
 */
namespace CydeRio {
    /// <summary>
    /// The Guid is the CLSID used to create the object; the listed event interface is the source
    /// that ValueChanged is wired to.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadDriveAvailableEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("48A328FC-83C6-4004-A95D-2C6A95538277")]
    public class DReadDriveAvailableClass : CydeRio.IDReadDriveAvailable, CydeRio.DReadDriveAvailable, CydeRio.IDReadDriveAvailableEvents_Event {
        /// <summary>
        /// Init's short is the native return value itself, because PreserveSig stops any mapping to
        /// an exception.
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
        public virtual extern event IDReadDriveAvailableEvents_ValueChangedEventHandler ValueChanged;
    }
}
