namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadEquivalentAddress implements the IReadEquivalentAddress and DReadEquivalentAddress interfaces
    ///
    ///IReadEquivalentAddress is a dual interface with methods for reading the equivalent address and reading and writing the masters
    ///
    ///DReadEquivalentAddress is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("14F99685-BB1B-4A8D-9381-2DF1B774F01C")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadEquivalentAddressEvents))]
    public class DReadEquivalentAddressClass : IDReadEquivalentAddress, DReadEquivalentAddress, IDReadEquivalentAddressEvents_Event {
        
        /// <summary>
        /// Init takes the group manager handle and returns a short status. The call is routed to
        /// the COM object because the method is extern with InternalCall. DispId 3 must match the
        /// type library, or late-bound callers reach the wrong member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is dispatched as DispId 4. Keep the number fixed, because dispatch clients bind by
        /// id, not by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 5. Results arrive through IDReadEquivalentAddressEvents, which is the
        /// event interface named in ComSourceInterfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadEquivalentAddressEvents_ValueChangedEventHandler ValueChanged;
    }
}
