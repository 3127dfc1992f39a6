namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadGroupSynchronisationClass implements the IReadGroupSynchronisation and DReadGroupSynchronisation interfaces
    ///
    ///IReadGroupSynchronisation is a dual interface with methods for reading the Sync types
    ///and setting the user input for spindle synchronisation
    ///
    /// DReadGroupSynchronisation is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("A9FD9653-F2B5-4FD4-A3F8-B8B15EFDFE65")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadGroupSynchronisationEvents))]
    public class DReadGroupSynchronisationClass : IDReadGroupSynchronisation, DReadGroupSynchronisation, IDReadGroupSynchronisationEvents_Event {
        
        /// <summary>
        /// Init binds this reader to the group manager handle and returns a short status. DispId 3
        /// has to stay in step with the type library for dispatch callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Renumbering it would silently redirect late-bound calls to another
        /// member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Outcomes are raised through IDReadGroupSynchronisationEvents, not
        /// returned here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadGroupSynchronisationEvents_ValueChangedEventHandler ValueChanged;
    }
}
