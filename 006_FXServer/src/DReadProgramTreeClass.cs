namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass DReadProgramTreeClass implements the IDReadProgramTree and DReadProgramTree interfaces
    ///
    ///IDReadProgramTree is a dual interface with methods for reading the program tree.
    ///
    ///DReadProgramTree is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("98F2E98D-4E06-40CD-AE37-A1838F9D843B")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadProgramTreeEvents))]
    public class DReadProgramTreeClass : IDReadProgramTree, DReadProgramTree, IDReadProgramTreeEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. DispId 3 must match the
        /// registered type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Changing it redirects late-bound calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Program tree results are raised through IDReadProgramTreeEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadProgramTreeEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadProgramTreeEvents_MainProgramChangedEventHandler MainProgramChanged;
    }
}
