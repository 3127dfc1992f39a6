namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadOperatorMessageClass implements the IReadOperatorMessage and DReadOperatorMessage interfaces
    ///
    ///IReadOperatorMessage is a dual interface with methods for reading the event operator message
    ///
    /// DReadOperatorMessage is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("AC5F545A-1537-41E7-88B3-D19708BEA28A")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadOperatorMessageEvents))]
    public class DReadOperatorMessageClass : IDReadOperatorMessage, DReadOperatorMessage, IDReadOperatorMessageEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. DispId 3 must stay equal to
        /// the type library value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 4. Late-bound callers depend on this number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Operator messages are delivered through
        /// IDReadOperatorMessageEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadOperatorMessageEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadOperatorMessageEvents_ValueChanged2EventHandler ValueChanged2;
    }
}
