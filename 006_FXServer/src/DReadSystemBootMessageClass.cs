namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadSystemBootMessageClass implements the IReadSystemBootMessage and DReadSystemBootMessage interfaces
    ///
    ///IReadSystemBootMessage is a dual interface with methods for reading the event SystemBootMessage (CSTOP, MM_OK)
    ///
    /// DReadSystemBootMessage is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("749BCE91-FDFC-4627-8394-EE54D4658926")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadSystemBootMessageEvents))]
    public class DReadSystemBootMessageClass : IDReadSystemBootMessage, DReadSystemBootMessage, IDReadSystemBootMessageEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. DispId 3 has to match the type
        /// library for dispatch callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Renumbering breaks late-bound clients.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Boot messages are delivered through IDReadSystemBootMessageEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadSystemBootMessageEvents_ValueChangedEventHandler ValueChanged;
    }
}
