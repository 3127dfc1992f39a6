namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadOffsetOnBlockClass implements the IReadOffsetOnBlock and DReadOffsetOnBlock interfaces
    ///
    ///IReadOffsetOnBlock is a dual interface with methods for reading the Offset on Block
    ///
    ///DReadOffsetOnBlock is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("6C6D6021-E1CA-4163-A229-5BAC5F447050")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadOffsetOnBlockEvents))]
    public class DReadOffsetOnBlockClass : IDReadOffsetOnBlock, DReadOffsetOnBlock, IDReadOffsetOnBlockEvents_Event {
        
        /// <summary>
        /// Close is DispId 5 because ids 1 to 4 are taken elsewhere in this interface. Do not
        /// renumber to match other readers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 6. Results arrive through IDReadOffsetOnBlockEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// Init is DispId 7 and returns a short status for the group manager handle. Declaration
        /// order here does not set the id; the DispId attribute does.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern short Init([In] int groupManagerHandle);
        public virtual extern event IDReadOffsetOnBlockEvents_ValueChangedEventHandler ValueChanged;
    }
}
