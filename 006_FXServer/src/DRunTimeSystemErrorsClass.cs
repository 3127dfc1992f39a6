namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CRunTimeSystemErrorsClass implements the IRunTimeSystemErrors and DRunTimeSystemErrors interfaces
    ///This interface is used to receive errors from the RTS to the client
    ///
    /// DRunTimeSystemErrors is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("2229DCF4-376A-4A32-AE15-A2C777459AC4")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDRunTimeSystemErrorsEvents))]
    public class DRunTimeSystemErrorsClass : IDRunTimeSystemErrors, DRunTimeSystemErrors, IDRunTimeSystemErrorsEvents_Event {
        
        /// <summary>
        /// Here Init is DispId 1 and takes no arguments. Errors from the runtime system reach the
        /// client only through IDRunTimeSystemErrorsEvents, so subscribe to those events before
        /// errors are expected.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Init();
        
        /// <summary>
        /// FireAll is DispId 2. Note that it comes before Close in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// Close is DispId 3. Late-bound callers bind by this number, so it must stay as declared.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void Close();
        public virtual extern event IDRunTimeSystemErrorsEvents_ValueChangedEventHandler ValueChanged;
    }
}
