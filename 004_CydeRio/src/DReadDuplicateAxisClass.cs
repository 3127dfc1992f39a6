/*
 * Wraps a registered COM coclass that reports through four events instead of the single event most
 * of the other wrappers have. Constructing an instance creates the native object from the CLSID.
 * Init, Close and FireAll are sent to it by the runtime, and each event is raised separately from
 * the one event interface.
 */
namespace CydeRio {
    /// <summary>
    /// The ComSourceInterfaces list names one interface, and all four events below are members of
    /// it.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDReadDuplicateAxisEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("C2BECFBF-DD1F-4B32-83A2-4C68A2537EDB")]
    public class DReadDuplicateAxisClass : CydeRio.IDReadDuplicateAxis, CydeRio.DReadDuplicateAxis, CydeRio.IDReadDuplicateAxisEvents_Event {
        /// <summary>
        /// DispIds here start at 5 and must match the type library, because late-bound callers
        /// invoke members by number.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);
        
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// FireAll returns void, so its results reach managed code only through the four events.
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void FireAll();

        /// <summary>
        /// Each event has its own handler type and is raised independently by the native object.
        /// </summary>
        public virtual extern event IDReadDuplicateAxisEvents_ValidChangedEventHandler ValidChanged;
        public virtual extern event IDReadDuplicateAxisEvents_PositionChangedEventHandler PositionChanged;
        public virtual extern event IDReadDuplicateAxisEvents_DeltaChangedEventHandler DeltaChanged;
        public virtual extern event IDReadDuplicateAxisEvents_OffsetChangedEventHandler OffsetChanged;
    }
}
