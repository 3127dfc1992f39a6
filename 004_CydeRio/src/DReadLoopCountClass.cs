/*
 * Wraps a registered COM coclass with one ValueChanged event. The native object is created from
 * the CLSID, and the runtime sends Init, Close and FireAll straight to it.
 */
namespace CydeRio {
    /// <summary>
    /// The event interface listed in ComSourceInterfaces is the source that ValueChanged is
    /// connected to.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadLoopCountEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("5D7F28BF-2B6D-414C-A263-60075E967AEF")]
    public class DReadLoopCountClass : CydeRio.IDReadLoopCount, CydeRio.DReadLoopCount, CydeRio.IDReadLoopCountEvents_Event {
        /// <summary>
        /// PreserveSig returns the native short as is; callers decide what its values mean.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// FireAll returns void, so its effect can be seen only through ValueChanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        public virtual extern event IDReadLoopCountEvents_ValueChangedEventHandler ValueChanged;
    }
}
