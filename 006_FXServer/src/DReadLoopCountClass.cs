namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadLoopCountClass implements the IReadLoopCount and DReadLoopCount interfaces
    ///
    ///IReadLoopCount is a dual interface with methods for reading the Loop Count
    ///
    /// DReadLoopCount is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("91699666-C5A0-4953-BFA3-EE17740CCC32")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadLoopCountEvents))]
    public class DReadLoopCountClass : IDReadLoopCount, DReadLoopCount, IDReadLoopCountEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the given group manager handle. The DispId of 3 is part
        /// of the contract with the COM type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Late-bound clients bind by this number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Loop count results come back through IDReadLoopCountEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadLoopCountEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadLoopCountEvents_ValueChanged2EventHandler ValueChanged2;
    }
}
