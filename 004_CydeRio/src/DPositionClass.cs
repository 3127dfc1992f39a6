/*
 * Wraps a registered COM coclass that returns single values through GetValue and pushes changes
 * through six events. Constructing an instance creates the native object from the CLSID. The
 * runtime then sends Init, the two Fire methods, GetValue and Close to that object, and managed
 * handlers receive its callbacks through the event source interface named in the attributes.
 */
namespace CydeRio {
    /// <summary>
    /// The attributes are in a different order than in the other wrappers, which has no effect;
    /// only the CLSID and the listed event interface govern creation and callbacks.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ComSourceInterfaces("CydeRio.IDPositionEvents\0\0")]
    [System.Runtime.InteropServices.Guid("B0710CA2-A817-11D4-BF6E-444553540000")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class DPositionClass : CydeRio.IDPosition, CydeRio.DPosition, CydeRio.IDPositionEvents_Event {
        /// <summary>
        /// Because of PreserveSig, the native short comes back unchanged; nothing here interprets
        /// it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short FireValues();
        
        /// <summary>
        /// This is the only member in the class that returns int rather than short, and the index
        /// goes to the native side with no managed range check.
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetValue(short index);
        
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short FireValidAxis();
        
        [System.Runtime.InteropServices.DispId(8)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// Close returns void, so this class gives no status for it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(9)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// Each of these events is raised from the native side through the event interface;
        /// subscribing adds a managed handler to that connection point.
        /// </summary>
        public virtual extern event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged;
        public virtual extern event IDPositionEvents_PositionChangedEventHandler PositionChanged;
        public virtual extern event IDPositionEvents_DeltaChangedEventHandler DeltaChanged;
        public virtual extern event IDPositionEvents_OffsetChangedEventHandler OffsetChanged;
        public virtual extern event IDPositionEvents_EndposChangedEventHandler EndposChanged;
        public virtual extern event IDPositionEvents_ValuesChangedEventHandler ValuesChanged;
    }
}
