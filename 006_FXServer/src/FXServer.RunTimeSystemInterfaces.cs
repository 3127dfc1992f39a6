/*
 * Declares the COM contracts through which managed code talks to a native runtime-system component
 * and receives its notifications. Two interfaces, IDRunTimeSystemErrors and IDRunTimeSystem, carry
 * outgoing calls: the CLR forwards each one to the COM object, and none has a managed body. Two
 * IDispatch-only interfaces, IDRunTimeSystemEvents and IDRunTimeSystemErrorsEvents, describe the
 * callbacks the component raises on a connected sink. The delegate types mirror those callback
 * signatures one parameter at a time, so managed handlers can receive them. Every member is
 * matched to the native side by its Guid, its DispId and, for the dual interfaces, its declaration
 * order.
 */
namespace FXServer {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The TypeLibType value 4288 is FDispatchable, FDual and FNonExtensible combined. The
    /// interface has no InterfaceType attribute, so it defaults to dual: early-bound calls go
    /// through the vtable in declaration order, and late-bound calls go through IDispatch by
    /// DispId.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("17160541-2863-40F7-9929-098D315B1149")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IDRunTimeSystemErrors {
        
        /// <summary>
        /// The methods have no HRESULT-preserving flag, so the runtime turns a failing HRESULT into
        /// a COMException instead of returning it. The same holds for every method of
        /// IDRunTimeSystem.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Init();
        
        /// <summary>
        /// DispIds 1 to 3 here overlap the event interface's DispIds only in number. Each interface
        /// has its own DispId space, so no call is routed to the wrong member.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void FireAll();
        
        /// <summary>
        /// In this interface Close follows FireAll, while IDRunTimeSystem declares them the other
        /// way round. Each order must stay as the native vtable has it, so the two should not be
        /// brought into line with each other.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Close();
    }
    
    /// <summary>
    /// Uses the same dual, non-extensible flags as the errors interface. The Guid is the IID passed
    /// to QueryInterface, so it must equal the native interface's IID exactly, or the cast to this
    /// interface fails.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("271A979A-915B-447E-AABC-13748332D65F")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IDRunTimeSystem {
        
        /// <summary>
        /// The DispIds in this interface start at 8 and are not contiguous. Late binding matches
        /// members only by these numbers, so renumbering or reusing one silently routes calls to a
        /// different native method.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void Init();
        
        /// <summary>
        /// Declaration order is vtable order for the dual interface. Moving this method, or
        /// inserting a new method above it, makes every early-bound call below that point reach the
        /// wrong native slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void Close();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void FireAll();
        
        /// <summary>
        /// The short maps to a 16-bit VT_I2 value, so any status code fits in the range -32768 to
        /// 32767. The meaning of each value is defined by the native component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        short GetConnectionStatus();
        
        /// <summary>
        /// The BStr return is converted into a managed string, and the runtime frees the native
        /// BSTR afterwards, so callers own only the managed copy.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        string GetConnectionAddress();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void ConnectToNewRTS();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        string GetGatewayAddress();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        int GetGatewayPort();
        
        /// <summary>
        /// The address is passed as a pointer to a BSTR, because of ref, but the In attribute
        /// limits marshaling to the caller-to-callee direction. Any change the callee makes to the
        /// string is not copied back into the caller's variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void SetNewConnection([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string plcAddress);
        
        /// <summary>
        /// The port is a 32-bit int here, which matches the int returned by GetGatewayPort. A value
        /// set here can therefore be read back without narrowing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void SetNewGatewayPort([System.Runtime.InteropServices.InAttribute()] int port);
        
        /// <summary>
        /// Takes its argument as a ref string, like SetNewConnection, whereas SetConnectionType
        /// passes its string by value. The two forms correspond to BSTR* and BSTR natively and must
        /// not be swapped.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        void SetNewGatewayAddress([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Address);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        void OpenSettingsDialog();
        
        /// <summary>
        /// The CNC is chosen by a 16-bit address, the same kind of value GetCncFBName,
        /// CncDeviceVersion, GetAffaireNumber and CompatibleNCKFirmwareVersion take, while the
        /// result is widened to int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        int GetCncConfig([System.Runtime.InteropServices.InAttribute()] short cncAdr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        string GetCncFBName([System.Runtime.InteropServices.InAttribute()] short cncAdr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        string GetFBPlcName();
        
        /// <summary>
        /// Takes a number and returns a short address, and GetCncIndex does the reverse. Both
        /// signatures are short to short, so swapping an index and an address compiles without any
        /// warning.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        short GetCncAddress([System.Runtime.InteropServices.InAttribute()] short CncNumber);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        string GetVersionRTS();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        short GetMasterNCAdresse();
        
        /// <summary>
        /// Returns an int result for the boolean-free state argument. WriteBootInteractionPassword
        /// is a separate entry with DispId 43, not an overload, because COM dispatch identifies
        /// each method by a unique DispId.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        int WriteBootInteraction([System.Runtime.InteropServices.InAttribute()] short state);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        string CncDeviceVersion([System.Runtime.InteropServices.InAttribute()] short cncAdr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        int GetAffaireNumber([System.Runtime.InteropServices.InAttribute()] short cncAdr);
        
        /// <summary>
        /// Bool returns in COM interface methods marshal as VARIANT_BOOL by default, so the native
        /// side must return a 16-bit automation boolean, not a 32-bit BOOL.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        bool IsCycleCom();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        bool ServerReinitializationFailed();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        int ScanNetwork();
        
        /// <summary>
        /// The result marshals as a VARIANT, because of UnmanagedType.Struct on object, so its
        /// managed runtime type depends on the variant type the component fills in. Callers must
        /// check that type before casting.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        object GetTargetDevice();
        
        /// <summary>
        /// The argument is named CncAddress and the result is an index, which makes this the
        /// inverse direction of GetCncAddress. Both values are 16-bit.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        short GetCncIndex([System.Runtime.InteropServices.InAttribute()] short CncAddress);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        string GetSchedulerType();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        string CompatibleNCKFirmwareVersion([System.Runtime.InteropServices.InAttribute()] short cncAdr);
        
        /// <summary>
        /// The password string is passed by value as an input BSTR: the marshaler allocates a
        /// native copy for the call and frees it afterwards. OkCancel travels as a separate 16-bit
        /// value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        int WriteBootInteractionPassword([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string pw, [System.Runtime.InteropServices.InAttribute()] short OkCancel);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        int GetServerInitializationFinished();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(46)]
        int GetApplicationConfig();
        
        /// <summary>
        /// This getter and SetConnectionType at DispId 52 form a pair of methods, not a COM
        /// property. Both are called as ordinary methods through the vtable or by DispId.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        string GetConnectionType();
        
        /// <summary>
        /// Unlike the other setters, the string is passed by value, so the native signature takes a
        /// BSTR directly rather than a pointer to one.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        void SetConnectionType([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string val);
    }
    
    /// <summary>
    /// Marked invisible to COM, so the delegate is not exported to a type library. Its parameter
    /// list matches the CncApplikationLoaded event method, which lets a handler receive the same
    /// 16-bit value.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_CncApplikationLoadedEventHandler([System.Runtime.InteropServices.InAttribute()] short value);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_CncApplikationStateEventHandler([System.Runtime.InteropServices.InAttribute()] short value);
    
    /// <summary>
    /// Carries two separate 16-bit values, in the same order as the PlcState event method: value
    /// first, then operationState.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_PlcStateEventHandler([System.Runtime.InteropServices.InAttribute()] short value, [System.Runtime.InteropServices.InAttribute()] short operationState);
    
    /// <summary>
    /// Has the same five parameters as the RTSWaitForInteraction handler plus a trailing short.
    /// AddStrings arrives as an object unwrapped from a VARIANT, so handlers must inspect its type.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler([System.Runtime.InteropServices.InAttribute()] short state, [System.Runtime.InteropServices.InAttribute()] short question, [System.Runtime.InteropServices.InAttribute()] short Cnc, [System.Runtime.InteropServices.InAttribute()] short extAdr, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object AddStrings, [System.Runtime.InteropServices.InAttribute()] short RTSWaitForPasswordInput);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler([System.Runtime.InteropServices.InAttribute()] short state, [System.Runtime.InteropServices.InAttribute()] short question, [System.Runtime.InteropServices.InAttribute()] short Cnc, [System.Runtime.InteropServices.InAttribute()] short extAdr, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object AddStrings);
    
    /// <summary>
    /// The delegates from this one through UploadSupportFileStarted take no arguments, matching
    /// event methods that pass no data, so a handler learns only that the event happened.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler();
    
    /// <summary>
    /// The value 4096 is FDispatchable alone, and InterfaceType 2 is InterfaceIsIDispatch. The
    /// source therefore calls a sink only through IDispatch::Invoke with these DispIds, and method
    /// order here has no effect, but DispId values must match the source.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.GuidAttribute("15A12AFC-BA6B-447D-AD8F-1874950F59F2")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IDRunTimeSystemEvents {
        
        /// <summary>
        /// PreserveSig keeps the signature exactly as declared instead of rewriting it around an
        /// HRESULT. Each event method returns void.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void CncApplikationLoaded([System.Runtime.InteropServices.InAttribute()] short value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void CncApplikationState([System.Runtime.InteropServices.InAttribute()] short value);
        
        /// <summary>
        /// The sink receives value and operationState as two independent 16-bit integers, in this
        /// order. PlcStateEventHandler declares the same order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void PlcState([System.Runtime.InteropServices.InAttribute()] short value, [System.Runtime.InteropServices.InAttribute()] short operationState);
        
        /// <summary>
        /// All seven arguments are VARIANTs delivered as object, so each one's runtime type is
        /// decided by the component at raise time. A sink must type-check every argument before
        /// use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void CncConfiguration([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object CncAddress, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object config, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object state, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Affaire, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object StateEnhanced, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object FBName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object VersXml);
        
        /// <summary>
        /// The name arrives as a BSTR by reference with In-only marshaling, so a sink that assigns
        /// to FBName does not send a new value back to the component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void FBPlcName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FBName);
        
        /// <summary>
        /// DispId 6 and DispId 13 (RTSWaitForInteraction2) are distinct callbacks. A sink that
        /// handles only this one does not receive the six-argument variant.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void RTSWaitForInteraction([System.Runtime.InteropServices.InAttribute()] short state, [System.Runtime.InteropServices.InAttribute()] short question, [System.Runtime.InteropServices.InAttribute()] short Cnc, [System.Runtime.InteropServices.InAttribute()] short extAdr, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object AddStrings);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void ServerInitializationFinished();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void ServerReinitializationStarted();
        
        /// <summary>
        /// All five strings are In-only BSTR references. The component supplies them per call, and
        /// changes made by the sink are not returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void ScanNetworkChanged([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NodeName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Address, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Device, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Vendor, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Vers);
        
        /// <summary>
        /// Raised with no arguments, so anything gathered during a scan reaches the sink only
        /// through other callbacks such as ScanNetworkChanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void ScanNetworkCompleted();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void UploadSupportFileStarted();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void UploadSupportFileFinished();
        
        /// <summary>
        /// Adds RTSWaitForPasswordInput after the same five arguments as RTSWaitForInteraction.
        /// Argument positions must stay in this order, because IDispatch::Invoke passes arguments
        /// by position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void RTSWaitForInteraction2([System.Runtime.InteropServices.InAttribute()] short state, [System.Runtime.InteropServices.InAttribute()] short question, [System.Runtime.InteropServices.InAttribute()] short Cnc, [System.Runtime.InteropServices.InAttribute()] short extAdr, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object AddStrings, [System.Runtime.InteropServices.InAttribute()] short RTSWaitForPasswordInput);
    }
    
    /// <summary>
    /// The single int parameter mirrors ValueChanged's error argument, so a handler receives the
    /// 32-bit code unchanged.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IDRunTimeSystemErrorsEvents_ValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int error);
    
    /// <summary>
    /// Like IDRunTimeSystemEvents, this is a dispatch-only source interface, with its own Guid and
    /// DispId numbering. A sink for it is matched by this IID and by DispId 1.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [System.Runtime.InteropServices.GuidAttribute("B70135C6-E4A3-4FE9-BE5B-EF64E6EDD76B")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IDRunTimeSystemErrorsEvents {
        
        /// <summary>
        /// The event's only payload is a 32-bit error value. The interpretation of that value is
        /// defined by the native component, not by this declaration.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void ValueChanged([System.Runtime.InteropServices.InAttribute()] int error);
    }
}
