namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadNCKSymbolicVariables implements the IReadNCKSymbolicVariables and DReadNCKSymbolicVariables interfaces
    ///
    ///IReadNCKSymbolicVariables is a dual interface.
    ///It exposes methods to request the value of symbolic variables from CNCs's NCK.
    ///Requests must be completed by calling the method "Init" to indicate the variables to request.
    ///
    ///
    ///DReadNCKSymbolicVariables is a dispatch interface destined to the container for firing the asynchronous result of the read
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("D784B5AC-05A9-489A-BBC5-8FFBCB937551")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadNCKSymbolicVariablesEvents))]
    public class DReadNCKSymbolicVariablesClass : IDReadNCKSymbolicVariables, DReadNCKSymbolicVariables, IDReadNCKSymbolicVariablesEvents_Event {
        
        /// <summary>
        /// Here Close is DispId 3, not 4 as in most readers. The ids follow this class's own type
        /// library entry and must not be aligned with its siblings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 4 in this class. Results are raised through
        /// IDReadNCKSymbolicVariablesEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// Init comes last at DispId 5 and also takes the variables to request. Variables is
        /// marshalled as a VARIANT, so any object convertible to a VARIANT can be passed. The
        /// server defines which shapes it accepts.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([In] int groupManagerHandle, [In] [MarshalAs(UnmanagedType.Struct)] object Variables);
        public virtual extern event IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler ValueChanged;
    }
}
