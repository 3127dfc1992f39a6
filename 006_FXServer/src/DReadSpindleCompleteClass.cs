namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadSpindleCompleteClass implements the IReadSpindleComplete and DReadSpindleComplete interfaces
    ///
    ///IReadSpindleComplete is a dual interface with a method that queries whether a 'SpindleComplete' is pending
    ///
    /// DReadSpindleComplete is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("7E98DE48-2A58-4710-B090-907AFE46753F")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadSpindleCompleteEvents))]
    public class DReadSpindleCompleteClass : IDReadSpindleComplete, DReadSpindleComplete, IDReadSpindleCompleteEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. DispId 3 must match the type
        /// library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Late-bound callers bind by this number, so it must not change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Spindle complete results are raised through
        /// IDReadSpindleCompleteEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadSpindleCompleteEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadSpindleCompleteEvents_ValueChanged2EventHandler ValueChanged2;
    }
}
