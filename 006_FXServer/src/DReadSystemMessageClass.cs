namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadSystemMessageClass implements the IReadSystemMessage and DReadSystemMessage interfaces
    ///
    ///IReadSystemMessage is a dual interface with methods for reading system message
    ///
    /// DReadSystemMessage is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("6678D4FF-CCA0-47C5-B7B5-DF3900E4BD59")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadSystemMessageEvents))]
    public class DReadSystemMessageClass : IDReadSystemMessage, DReadSystemMessage, IDReadSystemMessageEvents_Event {
        
        /// <summary>
        /// Init is DispId 5 here, not 3, because this interface uses lower ids for other members.
        /// Keep it as the type library declares.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 6. Dispatch callers bind by this id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 7. System messages arrive through IDReadSystemMessageEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void FireAll();
        public virtual extern event IDReadSystemMessageEvents_ValueChangedEventHandler ValueChanged;
    }
}
