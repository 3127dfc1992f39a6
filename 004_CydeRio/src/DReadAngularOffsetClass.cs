/*
 * Wraps a registered COM coclass that reports through a single ValueChanged event. Init, Close and
 * FireAll are sent by the runtime to the native object created from the CLSID, and no managed code
 * runs between the call and that object.
 */
namespace CydeRio {
    /// <summary>
    /// Creation uses this Guid as the CLSID; if no class is registered under it, constructing the
    /// wrapper throws a COMException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadAngularOffsetEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("84DE4A2A-4C58-4487-AFA7-E50E8EA02721")]
    public class DReadAngularOffsetClass : CydeRio.IDReadAngularOffset, CydeRio.DReadAngularOffset, CydeRio.IDReadAngularOffsetEvents_Event {
        /// <summary>
        /// PreserveSig returns the native short as is; callers decide what its values mean.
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
        /// Callbacks arrive through the single event interface listed in ComSourceInterfaces.
        /// </summary>
        public virtual extern event IDReadAngularOffsetEvents_ValueChangedEventHandler ValueChanged;
    }
}
