namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadSolicitedInput implements the IReadSolicitedInput and DReadSolicitedInput interfaces
    ///
    ///IReadSolicitedInput is a dual interface with methods for reading and writing the operator response to request
    ///
    ///DReadSolicitedInput is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("FF4C801D-3F8B-4269-B2C0-70F07B3684B9")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadSolicitedInputEvents))]
    public class DReadSolicitedInputClass : IDReadSolicitedInput, DReadSolicitedInput, IDReadSolicitedInputEvents_Event {
        
        /// <summary>
        /// Init returns a short status for the group manager handle. DispId 3 is fixed by the type
        /// library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// In this class FireAll is DispId 4 and Close is DispId 5, the reverse of most readers.
        /// Keep that order, or dispatch callers will invoke the wrong one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// Close is DispId 5 here. Operator responses arrive through IDReadSolicitedInputEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Close();
        public virtual extern event IDReadSolicitedInputEvents_ValueChangedEventHandler ValueChanged;
    }
}
