/*
 * Declares managed views of five COM interfaces for drive parameters, drive status, drive safety
 * and oscilloscope events, plus delegate types whose parameter lists copy single event methods.
 * IDDriveParameter, IDDriveStatus and IDDriveSafety are dual: the runtime supplies their bodies
 * and calls them through vtable slots in declaration order, turns a failing HRESULT into an
 * exception, and hands back any short result as the separate retval value. The two events
 * interfaces are dispatch-only, so their methods are reached through IDispatch::Invoke by DispId
 * alone. Every parameter typed object travels as a VARIANT. Warning CS1591 about missing XML
 * comments is off until the matching restore at the end.
 */
#pragma warning disable 1591

namespace FXServer
{
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport with this Guid binds the interface to an existing COM IID, so casting a COM object
    /// to it issues a QueryInterface for that IID and no managed class supplies the bodies. With
    /// FDual and no InterfaceType attribute the default dual layout applies: each method's vtable
    /// slot follows its position after the IDispatch entries. Moving, inserting or deleting a
    /// member shifts every later slot and sends calls to the wrong native method, while renaming
    /// one leaves vtable calls unchanged.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("33176D11-95DB-441E-A1F1-28D8EAD10A27")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    public interface IDDriveParameter
    {
        
        /// <summary>
        /// First slot after IDispatch. DispId 3 is used only when the method is invoked late-bound.
        /// With a void result, a failing HRESULT raised as an exception is the only failure signal.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Close();
        
        /// <summary>
        /// The group manager handle and three 16-bit values are all marked In, so nothing is copied
        /// back to the caller. Unlike Init on IDDriveStatus and IDDriveSafety, there is no short
        /// result, so failure shows up only as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Init(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive, 
                    [System.Runtime.InteropServices.InAttribute()] short parameter, 
                    [System.Runtime.InteropServices.InAttribute()] short quantity);
        
        /// <summary>
        /// UnmanagedType.Struct on object makes physicalUnit and internUnit VARIANTs, and the boxed
        /// type picks the variant type. For example, 3.5 goes as VT_R8, (short)3 as VT_I2, a string
        /// as VT_BSTR and null as VT_EMPTY. The returned short is the retval output and is distinct
        /// from the HRESULT, because a failing HRESULT throws before any value is returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short WriteParameter(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive, 
                    [System.Runtime.InteropServices.InAttribute()] short parameter, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object physicalUnit, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object internUnit);
        
        /// <summary>
        /// drives is one VARIANT, so it can hold a single number or an array. A managed short[]
        /// goes as a SAFEARRAY of VT_I2 and an int[] as a SAFEARRAY of VT_I4, so the element type
        /// the object sees depends on the array type chosen here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        short ParameterToMem(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object drives);
        
        /// <summary>
        /// Uses the same drives VARIANT convention as ParameterToMem. For example, new short[] { 1,
        /// 2 } sends a two-element VT_I2 array together with the 16-bit state.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        short ChangeDriveState(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object drives, 
                    [System.Runtime.InteropServices.InAttribute()] short state);
        
        /// <summary>
        /// First member that takes an lHandle ahead of the group manager handle.
        /// DriveParameterTableChanged, DriveParameterTableMatch, DriveParameterTableCompleted and
        /// ParameterPercentCompleted all receive an int lHandle as their first argument, so a
        /// handler can compare it with the value passed here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        short ReadDriveParameterTable(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive);
        
        /// <summary>
        /// Its DispId is 10 and no member of this interface uses 9. Late-bound callers find each
        /// method by its own number, so these values must stay as declared even though the vtable
        /// slot comes from position. Both parameter and value are VARIANTs, so the marshaler
        /// accepts a scalar or an array for each, unlike WriteParameter, whose parameter is a fixed
        /// short. What the object accepts is decided on its side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        short WriteParameter2(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object parameter, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object value);
        
        /// <summary>
        /// Last vtable slot of this interface, so a member added to the native interface after it
        /// must be appended below this declaration to keep earlier slots aligned.
        /// ChangedParameterStored in the events interface takes the same int lHandle as its first
        /// argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        short StoreChangedParameter(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive);
    }
    
    /// <summary>
    /// InterfaceIsIDispatch makes this interface dispatch-only. A COM object reaches a managed
    /// implementation only through IDispatch::Invoke, looking methods up by DispId, so declaration
    /// order does not matter but each DispId and parameter list must agree with what the object
    /// sends. Incoming VARIANT arguments are coerced to the declared parameter types, so declaring
    /// a type the object's values cannot convert to makes that coercion fail.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("208D4B39-B505-432D-93E0-D8A7CC4D6C33")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveParameterEvents
    {
        
        /// <summary>
        /// Both arguments arrive as object. A SAFEARRAY from the object surfaces as a managed
        /// array, for example VT_I4 elements as int[], so a handler must check the runtime type
        /// before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void ValueChanged(
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
        
        /// <summary>
        /// errorCode here is 16-bit, while ParameterWritten2 uses int. Their delegate types differ
        /// accordingly, so a handler for one cannot be attached to the other without changing its
        /// parameter type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void ParameterWritten([System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        /// <summary>
        /// Carries only an error code and no handle, so when several ParameterToMem calls are
        /// outstanding, the arguments alone cannot tell which one finished.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void ParameterToMemWritten([System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        /// <summary>
        /// Like ParameterWritten and ParameterToMemWritten, it takes a single short and no handle.
        /// The delegate IDDriveParameterEvents_ChangeStateWrittenEventHandler keeps the same
        /// parameter name and type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void ChangeStateWritten([System.Runtime.InteropServices.InAttribute()] short errorstatus);
        
        /// <summary>
        /// Ten positional arguments, eight of them VARIANTs. Values are bound by position within
        /// the Invoke call, so reordering these parameters would hand a handler the wrong values
        /// while the names still look correct.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void DriveParameterTableChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object parameter, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object value, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Destription, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Unit, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object minValue, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object maxValue, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Flag, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Resolution);
        
        /// <summary>
        /// Both arguments are 32-bit. The delegate
        /// IDDriveParameterEvents_DriveParameterTableMatchEventHandler has the same (int, int)
        /// shape, so values pass straight through without narrowing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void DriveParameterTableMatch(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int state);
        
        /// <summary>
        /// errorCode is int here but short in ParameterWritten and ParameterToMemWritten, so code
        /// that compares error codes across these events must not assume one width.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void DriveParameterTableCompleted(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int errorCode);
        
        /// <summary>
        /// Has the same (int, int) signature as DriveParameterTableCompleted and
        /// ChangedParameterStored, so only DispId 8 distinguishes it. Swapping DispIds among these
        /// three would route one notification to another handler with no type error.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void ParameterWritten2(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int errorCode);
        
        /// <summary>
        /// Uses DispId 9 with an int lHandle and an int errorCode, matching
        /// IDDriveParameterEvents_ChangedParameterStoredEventHandler exactly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void ChangedParameterStored(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int errorCode);
        
        /// <summary>
        /// parameter arrives as a plain int here, while WriteParameter2 sends its parameter as a
        /// VARIANT. value, minValue and maxValue stay VARIANTs, so a handler must inspect their
        /// runtime types.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void ChangedParameterValue(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int parameter, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object value, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object minValue, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object maxValue);
        
        /// <summary>
        /// The signature puts no range on percent. Any bound such as 0..100 is left to the object
        /// sending it, so a handler that uses the value as a bar position should clamp it itself.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void ParameterPercentCompleted(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int percent);
    }
    
    /// <summary>
    /// ComVisible(false) keeps this delegate type out of any COM type-library export, leaving it
    /// visible only to managed code. Its single short parameter matches ChangeStateWritten, so an
    /// instance can be called with exactly the argument that method receives.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ChangeStateWrittenEventHandler(
        [System.Runtime.InteropServices.InAttribute()] short errorstatus);
    
    /// <summary>
    /// Has the same (int lHandle, int errorCode) shape as ChangedParameterStored, and also as the
    /// ParameterWritten2 and DriveParameterTableCompleted delegates. The three delegate types are
    /// still distinct, so an instance of one cannot be assigned where another is expected.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ChangedParameterStoredEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int errorCode);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_DriveParameterTableCompletedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int errorCode);
    
    /// <summary>
    /// The state parameter is int here, unlike the short state passed to ChangeDriveState.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_DriveParameterTableMatchEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int state);
    
    /// <summary>
    /// Passes percent through unchanged as an int, with no range applied by the signature.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ParameterPercentCompletedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int percent);
    
    /// <summary>
    /// Takes a short errorCode, so it is not interchangeable with the int-based ParameterWritten2
    /// delegate.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ParameterToMemWrittenEventHandler(
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ParameterWritten2EventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int errorCode);
    
    /// <summary>
    /// Has the same single short shape as the ParameterToMemWritten delegate but is a separate
    /// type, so the two cannot be assigned to each other.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveParameterEvents_ParameterWrittenEventHandler(
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    /// <summary>
    /// Dual interface with the same binding rules as IDDriveParameter. Close (DispId 4) is declared
    /// before Init (DispId 5), so Close takes the first slot after IDispatch and Init the second,
    /// and swapping the declarations would swap the native calls.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("57F9519A-438B-4D6C-ACB3-8A3537E6FDDB")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    public interface IDDriveStatus
    {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Close();
        
        /// <summary>
        /// Unlike IDDriveParameter.Init, this Init has a short retval in addition to the HRESULT,
        /// so a caller can get a status code without an exception being thrown.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        short Init(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short drive);
        
        /// <summary>
        /// Takes no parameters and returns nothing, so any drive it concerns can come only from
        /// state the object holds, such as the handle and drive given to Init on the same instance.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void FireAll();
    }
    
    /// <summary>
    /// Declares Init before Close, the reverse of IDDriveStatus, so their slot order differs even
    /// though both interfaces expose Init, Close and FireAll. Each interface has its own IID, so a
    /// COM object must be cast to the one it actually implements.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("A0B1356F-5153-40E5-8361-436A88816B47")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    public interface IDDriveSafety
    {
        
        /// <summary>
        /// Takes driveAdr and type as 16-bit values and returns a short retval separate from the
        /// HRESULT. Its DispId is 3, while Init on IDDriveStatus uses 5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        short Init(
                    [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short driveAdr, 
                    [System.Runtime.InteropServices.InAttribute()] short type);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Close();
        
        /// <summary>
        /// Has no parameters or result, like IDDriveStatus.FireAll, but is reached through a
        /// different interface and slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void FireAll();
    }
    
    /// <summary>
    /// Dispatch-only, like IDDriveParameterEvents. A managed sink implementing it receives calls
    /// through IDispatch::Invoke keyed by DispId, and every method's first argument is an int
    /// lHandle.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("29410598-F37C-4EEF-8A76-D4ABEC005E36")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDDriveOscilloscopeEvents
    {
        
        /// <summary>
        /// Here errorCode is a short. The same (int, short) shape recurs in SamplingStopped,
        /// ConfigSetupFinished, RecordingFailed, MeasurePointListFailed and ConfigSetupFailed, so
        /// the DispId alone decides which one is called.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void SamplingStarted(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void SamplingStopped(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void ConfigSetupFinished(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        /// <summary>
        /// Its second argument is an int status, not a short errorCode, and RecordingStopped has
        /// the same shape.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void RecordingStarted(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int status);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void RecordingStopped(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] int status);
        
        /// <summary>
        /// The only method of this interface that carries nothing but lHandle.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void RecordingCompleted([System.Runtime.InteropServices.InAttribute()] int lHandle);
        
        /// <summary>
        /// vtTime and the two channel values are VARIANTs that may hold arrays, while unitChannel1
        /// and unitChannel2 are marshaled as BSTRs and arrive as string. A null BSTR arrives as a
        /// null string, so a handler should not assume the unit text is present.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void RecordingValueChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtTime, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtChannel1, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string unitChannel1, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtChannel2, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string unitChannel2);
        
        /// <summary>
        /// Three VARIANT arguments follow lHandle, each received as object, so a handler must check
        /// each runtime type before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void MeasurePointListChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPNumber, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPDescription, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPUnit);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void RecordingFailed(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void MeasurePointListFailed(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
        
        /// <summary>
        /// Eleven arguments of mixed widths: ushort (0..65535), byte (0..255), short and double.
        /// Invoke coerces each incoming VARIANT to these types, so a VT_I4 of 70000 cannot become a
        /// ushort and that coercion fails. The declared types must match what the object sends, and
        /// so must their order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void ConfigSetupChanged(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] ushort SampleTime, 
                    [System.Runtime.InteropServices.InAttribute()] ushort DelayTime, 
                    [System.Runtime.InteropServices.InAttribute()] ushort TriggerMPNumber, 
                    [System.Runtime.InteropServices.InAttribute()] byte TriggerParameter, 
                    [System.Runtime.InteropServices.InAttribute()] double ThresholdValue, 
                    [System.Runtime.InteropServices.InAttribute()] ushort PostTriggerSample, 
                    [System.Runtime.InteropServices.InAttribute()] short MP32Bits, 
                    [System.Runtime.InteropServices.InAttribute()] short NumberOfPoints, 
                    [System.Runtime.InteropServices.InAttribute()] ushort TraceMPParameterCH1, 
                    [System.Runtime.InteropServices.InAttribute()] ushort TraceMPParameterCH2);
        
        /// <summary>
        /// Has the same (int, short) shape as ConfigSetupFinished and differs only in DispId, 12
        /// here against 3.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void ConfigSetupFailed(
                    [System.Runtime.InteropServices.InAttribute()] int lHandle, 
                    [System.Runtime.InteropServices.InAttribute()] short errorCode);
    }
    
    /// <summary>
    /// Copies the eleven parameters of ConfigSetupChanged in the same order and with the same
    /// types, so the arguments of a received call can be forwarded to an instance position by
    /// position.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] ushort SampleTime, 
        [System.Runtime.InteropServices.InAttribute()] ushort DelayTime, 
        [System.Runtime.InteropServices.InAttribute()] ushort TriggerMPNumber, 
        [System.Runtime.InteropServices.InAttribute()] byte TriggerParameter, 
        [System.Runtime.InteropServices.InAttribute()] double ThresholdValue, 
        [System.Runtime.InteropServices.InAttribute()] ushort PostTriggerSample, 
        [System.Runtime.InteropServices.InAttribute()] short MP32Bits, 
        [System.Runtime.InteropServices.InAttribute()] short NumberOfPoints, 
        [System.Runtime.InteropServices.InAttribute()] ushort TraceMPParameterCH1, 
        [System.Runtime.InteropServices.InAttribute()] ushort TraceMPParameterCH2);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    /// <summary>
    /// Takes only lHandle, matching RecordingCompleted.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_RecordingCompletedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_RecordingFailedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    /// <summary>
    /// Takes (int, int) like RecordingStopped's delegate, yet the two types are distinct and cannot
    /// be assigned to each other.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_RecordingStartedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int status);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_RecordingStoppedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] int status);
    
    /// <summary>
    /// Has the same (int, short) shape as several other delegates here, but each is its own type,
    /// so a handler must be wrapped in the delegate type for the event it serves.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_SamplingStartedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDDriveOscilloscopeEvents_SamplingStoppedEventHandler(
        [System.Runtime.InteropServices.InAttribute()] int lHandle, 
        [System.Runtime.InteropServices.InAttribute()] short errorCode);
}
#pragma warning restore 1591
