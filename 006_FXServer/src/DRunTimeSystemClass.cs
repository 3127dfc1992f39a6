/*
 * Wraps a COM coclass, identified by its Guid attribute, so that .NET code can create it with new
 * and call its members. The class has no managed bodies: every method and event is an extern
 * InternalCall that the runtime forwards to the registered COM server. Results come back as
 * shorts, ints, bools, BSTR strings and one VARIANT. The events are bound to the
 * IDRunTimeSystemEvents source interface, so a handler added in .NET receives callbacks raised by
 * the server. Each DispId has to match the server's type library for late-bound callers, so
 * renumbering a member breaks dispatch.
 */
namespace FXServer {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    
    
    /// <summary>
    ///The CoClass CRunTimeSystemClass implements the IRunTimeSystem and DRunTimeSystem interfaces
    ///
    ///IRunTimeSystem is a dual interface with methods for setting the active Bus
    ///
    /// DRunTimeSystem is a dispatch interface
    ///</summary>
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("7A140F0F-27B8-47F0-B662-464E7AB63E39")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces(typeof(IDRunTimeSystemEvents))]
    public class DRunTimeSystemClass : IDRunTimeSystem, DRunTimeSystem, IDRunTimeSystemEvents_Event {
        
        /// <summary>
        /// Unlike the Init methods of the other classes here, this one takes no group manager
        /// handle and returns no short status. A failure can therefore show up only as an exception
        /// from the interop call or through the events below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void Init();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void Close();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern void FireAll();
        
        /// <summary>
        /// The short status code is returned as the server produces it; no translation happens on
        /// the managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern short GetConnectionStatus();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetConnectionAddress();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void ConnectToNewRTS();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetGatewayAddress();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern int GetGatewayPort();
        
        /// <summary>
        /// The address goes to the server as a BSTR by reference. Because the parameter carries
        /// [In], it is marshalled only into the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern void SetNewConnection([In] [MarshalAs(UnmanagedType.BStr)] ref string plcAddress);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern void SetNewGatewayPort([In] int port);
        
        /// <summary>
        /// Marshalled the same way as SetNewConnection: a BSTR by reference, inward only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        public virtual extern void SetNewGatewayAddress([In] [MarshalAs(UnmanagedType.BStr)] ref string Address);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        public virtual extern void OpenSettingsDialog();
        
        /// <summary>
        /// Takes a CNC address as a short and returns the server's int result unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern int GetCncConfig([In] short cncAdr);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCncFBName([In] short cncAdr);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetFBPlcName();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern short GetCncAddress([In] short CncNumber);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetVersionRTS();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern short GetMasterNCAdresse();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern int WriteBootInteraction([In] short state);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string CncDeviceVersion([In] short cncAdr);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(28)]
        public virtual extern int GetAffaireNumber([In] short cncAdr);
        
        /// <summary>
        /// The bool result is converted by the interop layer from the server's return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        public virtual extern bool IsCycleCom();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        public virtual extern bool ServerReinitializationFailed();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        public virtual extern int ScanNetwork();
        
        /// <summary>
        /// UnmanagedType.Struct marks the return as a VARIANT. The runtime converts it to a managed
        /// object, so callers must test its runtime type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetTargetDevice();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(38)]
        public virtual extern short GetCncIndex([In] short CncAddress);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSchedulerType();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string CompatibleNCKFirmwareVersion([In] short cncAdr);
        
        /// <summary>
        /// The password and the OkCancel flag go to the server by value, as a BSTR and a short. The
        /// int result comes back unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        public virtual extern int WriteBootInteractionPassword([In] [MarshalAs(UnmanagedType.BStr)] string pw, [In] short OkCancel);
        
        /// <summary>
        /// Provides a polled query next to the ServerInitializationFinished event below, for
        /// callers that attach their handler late.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        public virtual extern int GetServerInitializationFinished();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(46)]
        public virtual extern int GetApplicationConfig();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(51)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetConnectionType();
        
        /// <summary>
        /// The value is passed by value as a BSTR. It pairs with GetConnectionType, which reads the
        /// setting back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(52)]
        public virtual extern void SetConnectionType([In] [MarshalAs(UnmanagedType.BStr)] string val);
        /// <summary>
        /// Each event below maps to a method of IDRunTimeSystemEvents. Adding a handler subscribes
        /// through the COM connection point, so handlers run when the server raises that callback.
        /// </summary>
        public virtual extern event IDRunTimeSystemEvents_CncApplikationLoadedEventHandler CncApplikationLoaded;
        public virtual extern event IDRunTimeSystemEvents_CncApplikationStateEventHandler CncApplikationState;
        public virtual extern event IDRunTimeSystemEvents_PlcStateEventHandler PlcState;
        public virtual extern event IDRunTimeSystemEvents_CncConfigurationEventHandler CncConfiguration;
        public virtual extern event IDRunTimeSystemEvents_FBPlcNameEventHandler FBPlcName;
        public virtual extern event IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler RTSWaitForInteraction;
        public virtual extern event IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler ServerInitializationFinished;
        public virtual extern event IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler ServerReinitializationStarted;
        public virtual extern event IDRunTimeSystemEvents_ScanNetworkChangedEventHandler ScanNetworkChanged;
        public virtual extern event IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler ScanNetworkCompleted;
        public virtual extern event IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler UploadSupportFileStarted;
        public virtual extern event IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler UploadSupportFileFinished;
        /// <summary>
        /// This event uses its own delegate type, so a handler attached to RTSWaitForInteraction is
        /// not called for this event, and the reverse holds too.
        /// </summary>
        public virtual extern event IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler RTSWaitForInteraction2;
    }
}
