namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadMirrorAxisClass implements the IReadMirrorAxis and DReadMirrorAxis interfaces
    ///
    ///IReadMirrorAxis is a dual interface with methods for reading the event MirrorAxis changed
    ///
    /// DReadMirrorAxis is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("F9E707A0-C96C-44B4-8BD9-A92973515A41")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadMirrorAxisEvents))]
    public class DReadMirrorAxisClass : IDReadMirrorAxis, DReadMirrorAxis, IDReadMirrorAxisEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. Keep DispId 3 matching the
        /// type library so dispatch calls land here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Changing the id breaks callers that bind by number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Values are delivered through IDReadMirrorAxisEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadMirrorAxisEvents_ValueChangedEventHandler ValueChanged;
    }
}
