/*
 * Declares managed wrappers for COM classes. Each class is marked ComImport with a class id, so
 * constructing one with new makes the runtime create the registered COM object for that Guid, and
 * a COMException is thrown if that class is not registered. Every extern method body comes from
 * the runtime, which forwards the call to the COM object. Arguments cross the boundary as their
 * MarshalAs attributes state: int as a 32-bit I4, short as a 16-bit I2, string as a BSTR and
 * object as a VARIANT. No class declares fields, so all state lives in the COM object, and COM
 * callbacks arrive through the extern events.
 */
namespace FXServer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The class DPlcApplicationClass implements the IDPlcApplication interface.
    /// </summary>
    [ComImport]
    [Guid("9C1927B6-3421-4AE2-8A4C-5D8E59AE9378")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDPlcApplicationEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DPlcApplicationClass : IDPlcApplication, DPlcApplication, IDPlcApplicationEvents_Event
    {
        /// <summary>
        /// InternalCall means no managed body exists and the runtime carries the call to the COM
        /// object. DispId(2) is the dispatch number that late-bound callers use to find this
        /// member, so it has to keep the value the type library gives it. Close returns nothing, so
        /// a failure can only show up as an exception from the interop layer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void Close();
        
        /// <summary>
        /// lHandle goes across as a 32-bit I4 with the same width as int, so any int value, up to
        /// 2147483647, passes unchanged. The 16-bit short result is handed straight back from the
        /// COM method, with no check or translation in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short ReadApplicationList([MarshalAs(UnmanagedType.I4), In()] int lHandle);
        
        /// <summary>
        /// szApplications is marshalled as a BSTR. For the call, the runtime allocates a
        /// length-prefixed COM string and frees it afterwards, so an embedded null character is
        /// carried across instead of ending the text. A null reference goes across as a null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern short ReadApplicationInfo([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplications);
        
        /// <summary>
        /// Same shape as ReadApplicationInfo: a 32-bit handle and one BSTR, returning the COM
        /// server's short unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short ReadApplicationStatus([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        /// <summary>
        /// Arguments cross the COM boundary by position in the declared order: handle, then the
        /// integer status, then the application name. This order must match the COM method's
        /// signature exactly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern short WriteApplicationStatus([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I4), In()] int plcStatus, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        /// <summary>
        /// resetCommand is passed as a full 32-bit I4, so the whole int range reaches the COM
        /// object without narrowing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern short WriteResetApplication([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I4), In()] int resetCommand, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        /// <summary>
        /// Takes only a handle and an application name. Like every short-returning method here, it
        /// passes the COM result through untouched.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern short WriteReloadBootApplication([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern short WriteRegisterBootApplication([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        /// <summary>
        /// SaveRetains sends three values in order: the handle, the application name and
        /// RetainFile. Each string is marshalled as its own BSTR and freed after the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern short SaveRetains([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplication, [MarshalAs(UnmanagedType.BStr), In()] string RetainFile);
        
        /// <summary>
        /// RestoreRetains has the same three-argument shape as SaveRetains but its own dispatch id,
        /// 11, so the two cannot be told apart by signature alone, only by name and id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern short RestoreRetains([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.BStr), In()] string szApplication, [MarshalAs(UnmanagedType.BStr), In()] string RetainFile);
        
        /// <summary>
        /// No member here carries dispatch id 12. Ids are matched by value, not by position, so the
        /// jump from 11 to 13 has no effect on binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern short WriteResetApplicationAndSetToRun([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I4), In()] int resetCommand, [MarshalAs(UnmanagedType.BStr), In()] string szApplication);
        
        /// <summary>
        /// The only write method in this class that takes nothing but the handle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern short WriteResetOriginDevice([MarshalAs(UnmanagedType.I4), In()] int lHandle);
        
        /// <summary>
        /// nckAdr is marshalled as I2, so only values from -32768 to 32767 can be passed. A caller
        /// holding an int such as 40000 must narrow it first, and an unchecked cast would wrap it
        /// to -25536.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern short ClearNCKNVRAM([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I2), In()] short nckAdr);
        /// <summary>
        /// Events on a ComImport class are extern too: the runtime adds and removes handlers
        /// against the COM source interface named in ComSourceInterfaces, here
        /// IDPlcApplicationEvents. That attribute's string ends in two null characters because it
        /// takes a null-separated list of interface names closed by an empty entry, and here it
        /// holds a single name.
        /// </summary>
        public virtual extern event IDPlcApplicationEvents_ApplicationInfoReadEventHandler ApplicationInfoRead;
        public virtual extern event IDPlcApplicationEvents_ApplicationListReadEventHandler ApplicationListRead;
        public virtual extern event IDPlcApplicationEvents_ApplicationStatusReadEventHandler ApplicationStatusRead;
        public virtual extern event IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler ApplicationStatusWritten;
        public virtual extern event IDPlcApplicationEvents_NCKNVRAMClearedEventHandler NCKNVRAMCleared;
        public virtual extern event IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler RegisterBootApplicationWritten;
        public virtual extern event IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler ReloadBootApplicationWritten;
        public virtual extern event IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler ResetApplicationAndRunWritten;
        public virtual extern event IDPlcApplicationEvents_ResetApplicationWrittenEventHandler ResetApplicationWritten;
        public virtual extern event IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler ResetOriginDeviceWritten;
        public virtual extern event IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler RestoreRetainsCompleted;
        public virtual extern event IDPlcApplicationEvents_SaveRetainsCompletedEventHandler SaveRetainsCompleted;
    }
    
    /// <summary>
    /// The class DPlcVariablesClass implements the IDPlcVariables interface.
    /// </summary>
    [ComImport]
    [Guid("47B4FB90-3856-46BC-A89B-A8BD5023D9F2")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDPlcVariablesEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DPlcVariablesClass : IDPlcVariables, DPlcVariables, IDPlcVariablesEvents_Event
    {
        /// <summary>
        /// Init takes a groupManagerHandle as a 32-bit integer. The same Init(int) signature
        /// appears in most classes in this namespace, but with different dispatch ids (2 here, 8 in
        /// DPositionClass, 1 in DReadDynOpCClass), so an id cannot be copied from one class to
        /// another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        /// <summary>
        /// FirePlcSymbols takes no arguments and returns nothing. The class declares a separate
        /// Symbols event for symbol callbacks.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void FirePlcSymbols();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// Variables is typed object and marshalled as UnmanagedType.Struct, which is a VARIANT.
        /// The runtime converts it by its runtime type: a string[] becomes a SAFEARRAY of BSTR
        /// inside the VARIANT, and a null reference becomes an empty VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short ReadVariables([MarshalAs(UnmanagedType.Struct), In()] object Variables);
        
        /// <summary>
        /// Names and values travel as two separate VARIANTs, each converted on its own. No pairing
        /// or length check between them happens on the managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern short WriteVariables([MarshalAs(UnmanagedType.Struct), In()] object Variables, [MarshalAs(UnmanagedType.Struct), In()] object values);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void CloseReadList();
        
        /// <summary>
        /// WriteVariables2 differs from WriteVariables only by a leading 32-bit lHandle, and it has
        /// its own id, 8. The class also declares VariablesWritten2 alongside VariablesWritten.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern short WriteVariables2([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.Struct), In()] object Variables, [MarshalAs(UnmanagedType.Struct), In()] object values);
        
        /// <summary>
        /// ReadVariablesOnce takes a handle plus the same VARIANT-marshalled list as ReadVariables,
        /// which takes no handle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern short ReadVariablesOnce([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.Struct), In()] object Variables);
        
        /// <summary>
        /// No member in this class uses dispatch id 10; FireAll takes 11.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// The result is a short, not a bool, so no Boolean marshalling is applied. The caller gets
        /// the raw 16-bit value from the COM method and must interpret it itself.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern short ContainsVariableInPlcSymbols([MarshalAs(UnmanagedType.BStr), In()] string Variable);
        /// <summary>
        /// Eight events are sourced from IDPlcVariablesEvents. Each uses its own delegate type, so
        /// every callback kind must be subscribed separately.
        /// </summary>
        public virtual extern event IDPlcVariablesEvents_AbortReadVariablesEventHandler AbortReadVariables;
        public virtual extern event IDPlcVariablesEvents_InvalidReadListEventHandler InvalidReadList;
        public virtual extern event IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler ReadOnceInvalidReadList;
        public virtual extern event IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler ReadOnceVariablesChanged;
        public virtual extern event IDPlcVariablesEvents_ReadVariablesChangedEventHandler ReadVariablesChanged;
        public virtual extern event IDPlcVariablesEvents_SymbolsEventHandler Symbols;
        public virtual extern event IDPlcVariablesEvents_VariablesWrittenEventHandler VariablesWritten;
        public virtual extern event IDPlcVariablesEvents_VariablesWritten2EventHandler VariablesWritten2;
    }
    
    /// <summary>
    /// The class DPositionClass implements the IDPosition interface.
    /// </summary>
    [ComImport]
    [Guid("CD4E25AC-BCF8-4875-B8F2-DCEAF9A915AF")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDPositionEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DPositionClass : IDPosition, DPosition, IDPositionEvents_Event
    {
        /// <summary>
        /// FireValues returns a short here, whereas FireAll in most other classes is void. The
        /// declared return type must agree with the COM method, or the value read back would not be
        /// the one the server returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short FireValues();
        
        /// <summary>
        /// GetValue sends index as a 16-bit I2 and receives a 32-bit int. Index values above 32767
        /// cannot be expressed through this signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern int GetValue([MarshalAs(UnmanagedType.I2), In()] short index);
        
        /// <summary>
        /// FireValidAxis, like FireValues, returns the COM server's short directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern short FireValidAxis();
        
        /// <summary>
        /// Init sits at dispatch id 8 in this class, after the two Fire methods, and not at the low
        /// ids it uses in other classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void Close();
        
        /// <summary>
        /// ReadOnce takes three arguments in order: a 32-bit lHandle, a 32-bit groupManagerHandle
        /// and a 16-bit ModeOP. DProgStatusClass's ReadOnce omits ModeOP and DReadDynOpCClass's
        /// keeps only lHandle, so calls cannot be moved between these classes unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern short ReadOnce([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle, [MarshalAs(UnmanagedType.I2), In()] short ModeOP);
        /// <summary>
        /// Twelve events come from IDPositionEvents. Each of the six names appears once plain and
        /// once with a ReadOnce prefix, and each has its own delegate type.
        /// </summary>
        public virtual extern event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged;
        public virtual extern event IDPositionEvents_PositionChangedEventHandler PositionChanged;
        public virtual extern event IDPositionEvents_DeltaChangedEventHandler DeltaChanged;
        public virtual extern event IDPositionEvents_OffsetChangedEventHandler OffsetChanged;
        public virtual extern event IDPositionEvents_EndposChangedEventHandler EndposChanged;
        public virtual extern event IDPositionEvents_ValuesChangedEventHandler ValuesChanged;
        public virtual extern event IDPositionEvents_ReadOnceValidAxisChangedEventHandler ReadOnceValidAxisChanged;
        public virtual extern event IDPositionEvents_ReadOncePositionChangedEventHandler ReadOncePositionChanged;
        public virtual extern event IDPositionEvents_ReadOnceDeltaChangedEventHandler ReadOnceDeltaChanged;
        public virtual extern event IDPositionEvents_ReadOnceOffsetChangedEventHandler ReadOnceOffsetChanged;
        public virtual extern event IDPositionEvents_ReadOnceEndposChangedEventHandler ReadOnceEndposChanged;
        public virtual extern event IDPositionEvents_ReadOnceValuesChangedEventHandler ReadOnceValuesChanged;
    }
    
    /// <summary>
    /// The class DProgStatusClass implements the IDProgStatus interface.
    /// </summary>
    [ComImport]
    [Guid("DDBFB4F5-8B86-4D96-BCE1-15B4C9FF1E2A")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDProgStatusEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DProgStatusClass : IDProgStatus, DProgStatus, IDProgStatusEvents_Event
    {
        /// <summary>
        /// DProgStatusClass repeats the Init, FireAll, Close group with dispatch ids 3, 4 and 5,
        /// and adds a two-handle ReadOnce at 6.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Close();
        
        /// <summary>
        /// Both handles are 32-bit I4 values, passed as lHandle first and groupManagerHandle
        /// second.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern short ReadOnce([MarshalAs(UnmanagedType.I4), In()] int lHandle, [MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        /// <summary>
        /// Two events from IDProgStatusEvents, a plain and a ReadOnce-prefixed form, each with a
        /// separate delegate type.
        /// </summary>
        public virtual extern event IDProgStatusEvents_ValuesChangedEventHandler ValuesChanged;
        public virtual extern event IDProgStatusEvents_ReadOnceValuesChangedEventHandler ReadOnceValuesChanged;
    }
    
    /// <summary>
    /// The class DReadAccelerationClass implements the IDReadAcceleration interface.
    /// </summary>
    [ComImport]
    [Guid("4B39F726-CCE0-46F3-BE1C-DF690A8E5521")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadAccelerationEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadAccelerationClass : IDReadAcceleration, DReadAcceleration, IDReadAccelerationEvents_Event
    {
        /// <summary>
        /// DReadAccelerationClass declares only Init, Close and FireAll, with dispatch ids 3, 4 and
        /// 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// ValueChanged and ValueChanged2 use distinct delegate types from IDReadAccelerationEvents
        /// and are subscribed independently.
        /// </summary>
        public virtual extern event IDReadAccelerationEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadAccelerationEvents_ValueChanged2EventHandler ValueChanged2;
    }
    
    /// <summary>
    /// The class DReadActiveLineNumberClass implements the IDReadActiveLineNumber interface.
    /// </summary>
    [ComImport]
    [Guid("EAC8096C-8456-4E34-BA60-97C90F7F9B2C")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadActiveLineNumberEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadActiveLineNumberClass : IDReadActiveLineNumber, DReadActiveLineNumber, IDReadActiveLineNumberEvents_Event
    {
        /// <summary>
        /// Here the dispatch ids run Close 3, FireAll 4, Init 5, a different order from
        /// DReadAccelerationClass. Only the DispId value decides binding, so the ids must be copied
        /// exactly, not inferred from another class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        /// <summary>
        /// The single callback from IDReadActiveLineNumberEvents.
        /// </summary>
        public virtual extern event IDReadActiveLineNumberEvents_ValueChangedEventHandler ValueChanged;
    }
    
    /// <summary>
    /// The class DReadAngularOffsetClass implements the IDReadAngularOffset interface.
    /// </summary>
    [ComImport]
    [Guid("4D266E96-E820-46F6-828A-D7DF3AF3E5F2")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadAngularOffsetEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadAngularOffsetClass : IDReadAngularOffset, DReadAngularOffset, IDReadAngularOffsetEvents_Event
    {
        /// <summary>
        /// Same Init 3, Close 4, FireAll 5 numbering as DReadAccelerationClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// Two events with separate delegate types from IDReadAngularOffsetEvents.
        /// </summary>
        public virtual extern event IDReadAngularOffsetEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadAngularOffsetEvents_ValueChanged2EventHandler ValueChanged2;
    }
    
    /// <summary>
    /// The class DReadChannelInfosClass implements the IDReadChannelInfos interface.
    /// </summary>
    [ComImport]
    [Guid("BD48EB77-DA06-4B90-BFCE-69B4A1C6B874")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadChannelInfosEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadChannelInfosClass : IDReadChannelInfos, DReadChannelInfos, IDReadChannelInfosEvents_Event
    {
        /// <summary>
        /// Uses the Close 3, FireAll 4, Init 5 numbering, as DReadActiveLineNumberClass does.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        /// <summary>
        /// The single callback from IDReadChannelInfosEvents.
        /// </summary>
        public virtual extern event IDReadChannelInfosEvents_ValueChangedEventHandler ValueChanged;
    }
    
    /// <summary>
    /// The class DReadCncErrorClass implements the IDReadCncError interface.
    /// </summary>
    [ComImport]
    [Guid("7AC050F3-B711-42CD-B641-BDF5C09FB6E6")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadCncErrorEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadCncErrorClass : IDReadCncError, DReadCncError, IDReadCncErrorEvents_Event
    {
        /// <summary>
        /// Init 3, Close 4, FireAll 5, each with no managed body.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        /// <summary>
        /// Four events, ValueChanged through ValueChanged4, each with a distinct delegate type from
        /// IDReadCncErrorEvents.
        /// </summary>
        public virtual extern event IDReadCncErrorEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadCncErrorEvents_ValueChanged2EventHandler ValueChanged2;
        public virtual extern event IDReadCncErrorEvents_ValueChanged3EventHandler ValueChanged3;
        public virtual extern event IDReadCncErrorEvents_ValueChanged4EventHandler ValueChanged4;
    }
    
    /// <summary>
    /// The class DReadDATClass implements the IDReadDAT interface.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadDATEvents\0\0")]
    [Guid("21876EE8-F0BE-407C-91E4-DFF71DA1F60D")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadDATClass : IDReadDAT, DReadDAT, IDReadDATEvents_Event
    {
        /// <summary>
        /// Its attributes list Guid after ComSourceInterfaces, and attribute order has no effect.
        /// Its dispatch ids follow the Close 3, FireAll 4, Init 5 pattern.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void FireAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        /// <summary>
        /// The single callback from IDReadDATEvents.
        /// </summary>
        public virtual extern event IDReadDATEvents_ValueChangedEventHandler ValueChanged;
    }
    
    /// <summary>
    /// The class DReadDriveAvailableClass implements the IDReadDriveAvailable interface.
    /// </summary>
    [ComImport]
    [Guid("01BC1848-A1FC-4658-91FA-7F6FCBC33CAD")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadDriveAvailableEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadDriveAvailableClass : IDReadDriveAvailable, DReadDriveAvailable, IDReadDriveAvailableEvents_Event
    {
        /// <summary>
        /// Init 3, Close 4, FireAll 5 again, with one event below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadDriveAvailableEvents_ValueChangedEventHandler ValueChanged;
    }
    
    /// <summary>
    /// The class DReadDriveErrorClass implements the IDReadDriveError interface.
    /// </summary>
    [ComImport]
    [Guid("30415DB5-8969-4F1C-8DD7-AA1CA042303D")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadDriveErrorEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadDriveErrorClass : IDReadDriveError, DReadDriveError, IDReadDriveErrorEvents_Event
    {
        /// <summary>
        /// The same three-member group with ids 3, 4 and 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void FireAll();
        public virtual extern event IDReadDriveErrorEvents_ValueChangedEventHandler ValueChanged;
    }
    
    /// <summary>
    /// The class DReadDuplicateAxisClass implements the IDReadDuplicateAxis interface.
    /// </summary>
    [ComImport]
    [Guid("E1EB9B2C-14E3-44C7-8F0B-0A97E5E150DA")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadDuplicateAxisEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadDuplicateAxisClass : IDReadDuplicateAxis, DReadDuplicateAxis, IDReadDuplicateAxisEvents_Event
    {
        /// <summary>
        /// Dispatch ids in this class start at 5. FireAll (7) and FireAllValues (8) are separate
        /// COM calls with distinct ids.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void FireAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void FireAllValues();
        /// <summary>
        /// Four events from IDReadDuplicateAxisEvents, each with its own delegate type.
        /// </summary>
        public virtual extern event IDReadDuplicateAxisEvents_ValidChangedEventHandler ValidChanged;
        public virtual extern event IDReadDuplicateAxisEvents_PositionChangedEventHandler PositionChanged;
        public virtual extern event IDReadDuplicateAxisEvents_DeltaChangedEventHandler DeltaChanged;
        public virtual extern event IDReadDuplicateAxisEvents_OffsetChangedEventHandler OffsetChanged;
    }
    
    /// <summary>
    /// The class DReadDynOpCClass implements the IDReadDynOpC interface.
    /// </summary>
    [ComImport]
    [ComSourceInterfaces("FXServer.IDReadDynOpCEvents\0\0")]
    [Guid("C2E0A76A-26BE-4AB5-811B-D37A9395D8A3")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class DReadDynOpCClass : IDReadDynOpC, DReadDynOpC, IDReadDynOpCEvents_Event
    {
        /// <summary>
        /// DReadDynOpCClass declares only Init and ReadOnce, with dispatch ids 1 and 2, plus one
        /// event.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        /// <summary>
        /// Takes just a 32-bit lHandle and returns the COM server's short directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern short ReadOnce([MarshalAs(UnmanagedType.I4), In()] int lHandle);
        public virtual extern event IDReadDynOpCEvents_ReadOnceDynOpCEventHandler ReadOnceDynOpC;
    }
    
    /// <summary>
    /// The class DReadELSClass implements the IDReadELS interface.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("FXServer.IDReadELSEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("91E9BABE-CFF6-41E3-BBB3-D6CD731958A8")]
    public class DReadELSClass : IDReadELS, DReadELS, IDReadELSEvents_Event
    {
        /// <summary>
        /// AddParameter sends the parameter text as a BSTR and nHandle as a 16-bit I2.
        /// AddParameter2 (id 9) takes the same text with a 32-bit I4 handle, so a handle such as
        /// 70000 fits only there, since an unchecked cast to short would turn it into 4464.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern short AddParameter([MarshalAs(UnmanagedType.BStr), In()] string lpszPara, [MarshalAs(UnmanagedType.I2), In()] short nHandle);
        
        /// <summary>
        /// RemoveAll takes no arguments and returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void RemoveAll();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Close();
        
        /// <summary>
        /// RemoveParameter takes the 16-bit handle. RemoveParameter2 (id 10) is the 32-bit form.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern short RemoveParameter([MarshalAs(UnmanagedType.I2), In()] short nHandle);
        
        /// <summary>
        /// The returned BSTR is copied into a managed string, and the runtime then frees the COM
        /// string. A null BSTR comes back as a null reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParameterAddress([MarshalAs(UnmanagedType.I2), In()] short nHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern short Init([MarshalAs(UnmanagedType.I4), In()] int groupManagerHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// Same text argument as AddParameter, but nHandle is marshalled as I4, so the full int
        /// range reaches the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern short AddParameter2([MarshalAs(UnmanagedType.BStr), In()] string lpszPara, [MarshalAs(UnmanagedType.I4), In()] int nHandle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern short RemoveParameter2([MarshalAs(UnmanagedType.I4), In()] int nHandle);
        
        /// <summary>
        /// The 32-bit-handle form of GetParameterAddress, with the same BSTR return marshalling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetParameterAddress2([MarshalAs(UnmanagedType.I4), In()] int nHandle);
        
        /// <summary>
        /// Takes a 32-bit handle like AddParameter2 but has its own dispatch id, 12.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern short AddParameterReadOnce([MarshalAs(UnmanagedType.BStr), In()] string lpszPara, [MarshalAs(UnmanagedType.I4), In()] int nHandle);
        /// <summary>
        /// Three events, ValueChanged through ValueChanged3, sourced from IDReadELSEvents, each
        /// with a separate delegate type.
        /// </summary>
        public virtual extern event IDReadELSEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDReadELSEvents_ValueChanged2EventHandler ValueChanged2;
        public virtual extern event IDReadELSEvents_ValueChanged3EventHandler ValueChanged3;
    }
}
