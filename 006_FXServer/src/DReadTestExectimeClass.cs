namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CReadTestExectimeClass implements the IReadTestExectime and DReadTestExectime interfaces
    ///
    ///IReadTestExectime is a dual interface with methods for reading the Test ExecTime
    ///
    /// DReadTestExectime is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("77660128-32F7-4902-B272-A69BEAC4ED14")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDReadTestExectimeEvents))]
    public class DReadTestExectimeClass : IDReadTestExectime, DReadTestExectime, IDReadTestExectimeEvents_Event {
        
        /// <summary>
        /// Init is DispId 5 and returns a short status for the group manager handle. The id follows
        /// this interface's type library, not the other readers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Close is DispId 6. Changing it breaks late-bound callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void Close();
        
        /// <summary>
        /// FireAll is DispId 7. Exec time results come through IDReadTestExectimeEvents.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void FireAll();
        public virtual extern event IDReadTestExectimeEvents_ValueChangedEventHandler ValueChanged;
    }
}
