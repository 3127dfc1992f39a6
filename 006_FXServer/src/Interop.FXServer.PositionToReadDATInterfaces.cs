/*
 * Declares managed views of a set of COM reader objects (program status, acceleration, active line
 * number, angular offset, channel infos, CNC error, DAT), the IDispatch event interfaces those
 * objects call back through, and delegates whose signatures match those callbacks. Each reader
 * interface exposes Init taking an int group manager handle, Close and FireAll, and IDProgStatus
 * adds ReadOnce taking an lHandle. Its event interface has a ReadOnceValuesChanged callback that
 * also carries an lHandle. The reader interfaces carry no InterfaceType attribute, so they are
 * treated as dual. The event interfaces are IDispatch-only, so for them only DispId and parameter
 * types bind a call. Warning 1591 (missing XML doc comment on a public member) is silenced for the
 * whole file and restored at its end.
 */
#pragma warning disable 1591

namespace FXServer
{
    /// <summary>
    /// The VARIANT-marshalled object parameter reaches the handler as whatever managed value the
    /// interop layer converts the VARIANT into, so the handler must check and cast it before use.
    /// ComVisible(false) keeps this delegate, like the others below, out of any type library
    /// exported from this assembly.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDPositionEvents_ReadOnceValidAxisChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValue);
    
    /// <summary>
    /// Same two int parameters in the same order as IDReadAccelerationEvents.ValueChanged2 (DispId
    /// 2), so a method with this shape can serve that callback.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadAccelerationEvents_ValueChanged2EventHandler([System.Runtime.InteropServices.InAttribute()] int acceleration, [System.Runtime.InteropServices.InAttribute()] int accelerationEGS);
    
    /// <summary>
    /// Matches IDReadAccelerationEvents.ValueChanged (DispId 1), which carries only the single
    /// acceleration value.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadAccelerationEvents_ValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int acceleration);
    
    /// <summary>
    /// Matches IDReadAngularOffsetEvents.ValueChanged2, where the angle is a double; a handler for
    /// ValueChanged cannot be reused here because that event passes the angle as an int.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadAngularOffsetEvents_ValueChanged2EventHandler([System.Runtime.InteropServices.InAttribute()] short valid, [System.Runtime.InteropServices.InAttribute()] double angle);
    
    /// <summary>
    /// Matches IDReadAngularOffsetEvents.ValueChanged, with the angle as an int next to a short
    /// valid value.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadAngularOffsetEvents_ValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] short valid, [System.Runtime.InteropServices.InAttribute()] int angle);
    
    /// <summary>
    /// Matches IDReadCncErrorEvents.ValueChanged2 (DispId 2); its signature is identical to the
    /// ValueChanged3 handler, so only the event it is attached to tells the two apart.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadCncErrorEvents_ValueChanged2EventHandler([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadCncErrorEvents_ValueChanged3EventHandler([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber);
    
    /// <summary>
    /// Matches IDReadCncErrorEvents.ValueChanged4, the only CNC error callback that also passes a
    /// short nWarning and an int warning message parameter.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadCncErrorEvents_ValueChanged4EventHandler([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber, [System.Runtime.InteropServices.InAttribute()] short nWarning, [System.Runtime.InteropServices.InAttribute()] int nWarningMessageParameter);
    
    /// <summary>
    /// Matches IDReadCncErrorEvents.ValueChanged, whose error line and number are shorts, unlike
    /// the int parameters of the later variants.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDReadCncErrorEvents_ValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] short nErrorLine, [System.Runtime.InteropServices.InAttribute()] short nErrorNumber);
    
    /// <summary>
    /// TypeLibType 4288 is the TypeLibTypeFlags combination FDispatchable | FNonExtensible | FDual.
    /// Because the interface is dual, its members map to vtable slots in declaration order after
    /// the IDispatch methods, so reordering, inserting or removing members here misroutes
    /// early-bound calls even though every DispId is unchanged.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5CFEDAB4-CD67-4F99-94ED-003A3F483D50")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDProgStatus
    {
        /// <summary>
        /// InternalCall leaves no managed body: the runtime forwards the call to the COM object
        /// behind the runtime-callable wrapper. The short return value is passed back to the caller
        /// unchanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void FireAll();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        void Close();
        
        /// <summary>
        /// ReadOnce takes both an lHandle and the group manager handle, unlike Init, which takes
        /// the group manager handle alone.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(6)))]
        short ReadOnce([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
    }
    
    /// <summary>
    /// InterfaceIsIDispatch makes this a pure dispinterface, so the COM source calls it through
    /// IDispatch::Invoke by DispId. Member order does not matter here, but DispId values and
    /// parameter types must match what the source sends.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("EEF46192-2597-4EF3-AB2C-FFA909D90851")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public interface IDProgStatusEvents
    {
        /// <summary>
        /// Both array-named parameters are object marshalled as VARIANT (UnmanagedType.Struct), so
        /// the sink gets the converted contents and must cast them. PreserveSig keeps the declared
        /// void signature rather than one rewritten around an HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        void ValuesChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
        
        /// <summary>
        /// Carries an int lHandle next to the VARIANT values, so a sink can tell which ReadOnce
        /// handle the values belong to when more than one is outstanding.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        void ReadOnceValuesChanged([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);
    }
    
    /// <summary>
    /// Dual like IDProgStatus: Init, Close and FireAll take vtable slots in exactly this order.
    /// Other reader interfaces list the same three methods in a different order with different
    /// DispIds, so a method cannot be copied between them without keeping each interface's own
    /// order and ids.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("813C981B-CB54-4627-B65D-17BEBA685347")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadAcceleration
    {
        /// <summary>
        /// The DispIds begin at 3 here and in every other interface in this file that declares
        /// Init, Close and FireAll.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        void FireAll();
    }
    
    /// <summary>
    /// Sink interface for acceleration updates. A managed class implementing it receives
    /// ValueChanged through DispId 1 and ValueChanged2 through DispId 2.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4C7D57ED-5EB6-467A-8CE0-CF89FF422507")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public interface IDReadAccelerationEvents
    {
        /// <summary>
        /// Single-value form of the acceleration callback.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        void ValueChanged([System.Runtime.InteropServices.InAttribute()] int acceleration);
        
        /// <summary>
        /// Two-value form; the extra accelerationEGS int follows acceleration, and the order of the
        /// two parameters must stay as declared for Invoke to bind them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        void ValueChanged2([System.Runtime.InteropServices.InAttribute()] int acceleration, [System.Runtime.InteropServices.InAttribute()] int accelerationEGS);
    }
    
    /// <summary>
    /// Unlike IDReadAcceleration, this interface declares Close first (DispId 3) and Init last
    /// (DispId 5), and the vtable order follows the same declaration order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("70025FBC-9F33-4953-A13F-4CA2F06CFAEF")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadActiveLineNumber
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void FireAll();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
    }
    
    /// <summary>
    /// Same member order and DispIds as IDReadAcceleration: Init 3, Close 4, FireAll 5.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("391AF9F9-79D0-4C40-B899-FAE8F3E63FF2")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadAngularOffset
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        void FireAll();
    }
    
    /// <summary>
    /// Sink for angular offset updates; the two callbacks differ only in the type of the angle
    /// parameter.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("24F903BF-0635-4CD0-A3A3-7B5952B74DB5")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public interface IDReadAngularOffsetEvents
    {
        /// <summary>
        /// The angle arrives as an int alongside a short valid value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        void ValueChanged([System.Runtime.InteropServices.InAttribute()] short valid, [System.Runtime.InteropServices.InAttribute()] int angle);
        
        /// <summary>
        /// The same angle is delivered as a double, so a sink implementing both methods receives
        /// both the int and the double form.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        void ValueChanged2([System.Runtime.InteropServices.InAttribute()] short valid, [System.Runtime.InteropServices.InAttribute()] double angle);
    }
    
    /// <summary>
    /// Same layout as IDReadActiveLineNumber: Close 3, FireAll 4, Init 5.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2AD67A1B-A48E-498A-B68C-9ABD6CB6FFFF")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadChannelInfos
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void FireAll();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
    }
    
    /// <summary>
    /// Same layout as IDReadAcceleration: Init 3, Close 4, FireAll 5.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6EE04EEA-7A28-43DF-BD5D-297F3E018F84")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadCncError
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        void FireAll();
    }
    
    /// <summary>
    /// Sink for CNC error reports in four signatures under DispIds 1 to 4. A sink class must
    /// implement all four members to satisfy the interface, even if it only cares about one.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("A275A808-5C35-4291-991F-A7289F36C8E3")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    public interface IDReadCncErrorEvents
    {
        /// <summary>
        /// Only variant whose error line and error number are shorts; there is no block number
        /// here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        void ValueChanged([System.Runtime.InteropServices.InAttribute()] short nErrorLine, [System.Runtime.InteropServices.InAttribute()] short nErrorNumber);
        
        /// <summary>
        /// Adds nErrorBlockNumber between the line and the number, all as int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        void ValueChanged2([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber);
        
        /// <summary>
        /// Identical parameter list to ValueChanged2; only DispId 3 separates it, so the id must
        /// not be swapped with ValueChanged2's.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        void ValueChanged3([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber);
        
        /// <summary>
        /// Widest variant: the three int error values plus a short nWarning and an int
        /// nWarningMessageParameter, in that positional order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void ValueChanged4([System.Runtime.InteropServices.InAttribute()] int nErrorLine, [System.Runtime.InteropServices.InAttribute()] int nErrorBlockNumber, [System.Runtime.InteropServices.InAttribute()] int nErrorNumber, [System.Runtime.InteropServices.InAttribute()] short nWarning, [System.Runtime.InteropServices.InAttribute()] int nWarningMessageParameter);
    }
    
    /// <summary>
    /// Last reader interface, with the Close, FireAll, Init order and DispIds 3, 4 and 5, matching
    /// IDReadActiveLineNumber and IDReadChannelInfos.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("292E9DBA-062F-4D3F-9EB4-97EE6369EDE9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IDReadDAT
    {
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        void FireAll();
        
        /// <summary>
        /// The group manager handle is passed in as a plain int, the same type Init takes on every
        /// reader interface here, so one handle value can be passed to each of them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        short Init([System.Runtime.InteropServices.InAttribute()] int groupManagerHandle);
    }
}

#pragma warning restore 1591
