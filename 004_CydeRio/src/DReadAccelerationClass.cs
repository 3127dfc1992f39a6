/*
 * Wraps a registered COM coclass with a single ValueChanged event. Constructing an instance
 * creates the native object from the CLSID, and the runtime sends Init, Close and FireAll straight
 * to it without any managed logic in between.
 */
namespace CydeRio {
    /// <summary>
    /// The Guid identifies the coclass to create; the ComSourceInterfaces list names one event
    /// interface, which supplies ValueChanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadAccelerationEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("037D8A18-E283-4ACD-8D6F-A9346745615F")]
    public class DReadAccelerationClass : CydeRio.IDReadAcceleration, CydeRio.DReadAcceleration, CydeRio.IDReadAccelerationEvents_Event {
        /// <summary>
        /// DispIds 3, 4 and 5 must match the type library, because late-bound callers use these
        /// numbers. Init's short comes back unchanged.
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
        /// A handler attached here is called whenever the native object raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadAccelerationEvents_ValueChangedEventHandler ValueChanged;
    }
}
