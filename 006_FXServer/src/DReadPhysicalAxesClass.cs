namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadPhysicalAxesClass implements the IReadPhysicalAxes and DReadPhysicalAxes interfaces
    ///
    ///IReadPhysicalAxes is a dual interface with methods for reading the physical axes
    ///
    /// DReadPhysicalAxes is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("E0C4AEC7-D418-447A-A169-E767EBBB9A3A")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadPhysicalAxesEvents))]
    public class DReadPhysicalAxesClass : IDReadPhysicalAxes, DReadPhysicalAxes, IDReadPhysicalAxesEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. Keep DispId 3 in step with the
        /// type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Dispatch clients bind by this id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Axis data comes back through IDReadPhysicalAxesEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadPhysicalAxesEvents_ValueChangedEventHandler ValueChanged;
    }
}
