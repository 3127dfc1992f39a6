/*
 * Declares managed wrappers for COM classes served by an out-of-process or in-process COM server,
 * so .NET code can create those objects with new and call them like ordinary classes. Each class
 * is marked ComImport with its own CLSID and has only extern members, so every call leaves managed
 * code and is dispatched to the COM object through one of the interfaces the class implements.
 * Each class lists exactly one event source interface, and its events are hooked to the server's
 * callbacks when a handler is added. The classes share no managed state; several take an Int32
 * groupManagerHandle, which callers pass through as a plain value.
 */
namespace FXServer
{


    /// <summary>
    /// Creating this class with new makes the runtime activate the COM object whose CLSID is the
    /// Guid above instead of running a managed constructor. TypeLibType (short)2 is the
    /// TypeLibTypeFlags.FCanCreate flag, and ClassInterface (short)0 is ClassInterfaceType.None, so
    /// no class interface is generated and calls go through the implemented interfaces' vtables.
    /// The ComSourceInterfaces string is a null-separated list ended by a double null. Here it
    /// holds a single event interface, which supplies the four events at the end of the class.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("531B2A8B-5A98-4A9A-A707-C0E6486D2976")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDripfeedTransferEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDripfeedTransferClass : IDDripfeedTransfer, DDripfeedTransfer, IDDripfeedTransferEvents_Event
    {

        /// <summary>
        /// The DispId values must match the server's type library, because late-bound callers use
        /// them to reach members. The double and the file name are in-only: the string is converted
        /// to a BSTR for the call and any change the server makes is not copied back. Because the
        /// method has no PreserveSig, a failure HRESULT from the server is thrown as a
        /// COMException. The short result is the server's retval, not the HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short Activate([System.Runtime.InteropServices.InAttribute()] double dProgNumber, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string sFilename);

        /// <summary>
        /// Takes no arguments, so the object itself must hold whatever Activate set up. The short
        /// result is passed back unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern short Deactivate();

        /// <summary>
        /// A bool return on a COM interop method is marshalled as VARIANT_BOOL. A server value of 0
        /// becomes false, and any non-zero value, such as -1, becomes true.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern bool IsActivate();

        /// <summary>
        /// Like the other short-returning calls here, the result comes straight from the server.
        /// Callers have to interpret it themselves, because nothing in managed code checks it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern short StartTransfer();

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern short CancelTransfer();

        /// <summary>
        /// Also returns a VARIANT_BOOL that is mapped to bool, in the same way as IsActivate.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern bool IsTransferStarted();

        /// <summary>
        /// The server allocates the returned BSTR. The marshaller copies it into a managed string
        /// and then frees the BSTR, so callers never own unmanaged memory.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetActivatedFileName();

        /// <summary>
        /// Returns a double, which pairs with the double program number given to Activate and
        /// Activate2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern double GetActivatedFileNumber();

        /// <summary>
        /// Has the same Int32 groupManagerHandle parameter shape as the Init methods of most
        /// classes below. The value is passed by value and is not interpreted on the managed side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);

        /// <summary>
        /// Returns void, so only a failing HRESULT, raised as a COMException, reports an error.
        /// Unlike PushStringBuffer2, it gives back no status value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual extern void PushStringBuffer([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string lines);

        /// <summary>
        /// Sends the same BSTR text as PushStringBuffer plus an Int16 EndOfFile value, and returns
        /// a short result from the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        public virtual extern short PushStringBuffer2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string lines, [System.Runtime.InteropServices.InAttribute()] System.Int16 EndOfFile);

        /// <summary>
        /// Takes the Activate arguments plus an Int16 iHidden, under its own DispId 14. A
        /// late-bound call by DispId therefore reaches this overload-like variant separately from
        /// Activate at DispId 3.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern short Activate2([System.Runtime.InteropServices.InAttribute()] double dProgNumber, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string sFilename, [System.Runtime.InteropServices.InAttribute()] System.Int16 iHidden);
        /// <summary>
        /// Adding the first handler to any of these extern events hooks a sink onto the server's
        /// connection point for the source interface named above. Handlers then run when the server
        /// calls back, not when a method here returns.
        /// </summary>
        public virtual extern event IDDripfeedTransferEvents_ActivateStatusEventHandler ActivateStatus;
        public virtual extern event IDDripfeedTransferEvents_TransferStatusEventHandler TransferStatus;
        public virtual extern event IDDripfeedTransferEvents_TransferFinishedEventHandler TransferFinished;
        public virtual extern event IDDripfeedTransferEvents_DeactivateStatusEventHandler DeactivateStatus;
    }


    /// <summary>
    /// Follows the same COM import pattern as DDripfeedTransferClass, with its own CLSID and event
    /// source interface. Apart from Init, every method takes an Int32 lHandle and an Int16 nDrive
    /// first, and several add an Int16 setting and an Int16 nAllAssignedMasterSlave. The results of
    /// these calls arrive as the ten events at the end of the class.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5684C26E-E9C5-4EB2-BD51-7358FD345F58")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveFunctionsEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveFunctionsClass : IDDriveFunctions, DDriveFunctions, IDDriveFunctionsEvents_Event
    {

        /// <summary>
        /// Here Init has DispId 2, while in DDripfeedTransferClass it has DispId 11. DispIds belong
        /// to each interface, so the same member name can have different numbers across classes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);

        /// <summary>
        /// Passes only the handle and the drive number. The short return is the server's immediate
        /// retval, while the AbsolutePositionWritten event is a separate callback.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short WriteAbsolutePosition([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive);

        /// <summary>
        /// The four-argument form (handle, drive, setting, nAllAssignedMasterSlave) is repeated
        /// exactly by DisableReference, ChangeHaltRun, DisableServoControlledAxis,
        /// WriteAxisHomeStatus and WriteSuspendCncControl. Arguments are positional on the vtable,
        /// so swapping two Int16 values still compiles but sends the wrong data.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern short DisableTorque([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDisable, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short DisableReference([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDisable, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern short ChangeHaltRun([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nRun, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern short DisableServoControlledAxis([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDisable, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);

        /// <summary>
        /// Takes the same two-argument form as WriteAbsolutePosition and EPSMCommand.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern short ReadEPSMType([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive);

        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern short EPSMCommand([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive);

        /// <summary>
        /// All four values are Int16. A C# int literal such as 1 converts implicitly, but a wider
        /// int variable needs an explicit cast.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern short WriteAxisHomeStatus([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nNotHomed, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);

        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern short WriteSuspendCncControl([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive, [System.Runtime.InteropServices.InAttribute()] System.Int16 nStatus, [System.Runtime.InteropServices.InAttribute()] System.Int16 nAllAssignedMasterSlave);
        /// <summary>
        /// These ten events belong to the IDDriveFunctionsEvents source interface. Each one is
        /// connected separately through the same connection point when its first handler is added.
        /// </summary>
        public virtual extern event IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler AbsolutePositionWritten;
        public virtual extern event IDDriveFunctionsEvents_TorqueDisabledEventHandler TorqueDisabled;
        public virtual extern event IDDriveFunctionsEvents_ReferenceDisabledEventHandler ReferenceDisabled;
        public virtual extern event IDDriveFunctionsEvents_HaltRunChangedEventHandler HaltRunChanged;
        public virtual extern event IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler ServoControlledAxisDisabled;
        public virtual extern event IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler ChangeStatusAllAssignedDriveCompleted;
        public virtual extern event IDDriveFunctionsEvents_EPSMTypeReadEventHandler EPSMTypeRead;
        public virtual extern event IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler EPSMCommandCompleted;
        public virtual extern event IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler WriteAxisHomeStatusCompleted;
        public virtual extern event IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler WriteSuspendCncControlCompleted;
    }


    /// <summary>
    /// This is the smallest COM wrapper shape in this set: Init, a single Read that takes a handle
    /// and a drive number, and one HistoryRead event.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("3C8EFFC4-CB22-40AD-8E74-F0D636925D93")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveHistoryEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveHistoryClass : IDDriveHistory, DDriveHistory, IDDriveHistoryEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);

        /// <summary>
        /// Returns only a short retval. Any history data would have to come through the HistoryRead
        /// event, because this signature has no out parameter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short Read([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 nDrive);
        public virtual extern event IDDriveHistoryEvents_HistoryReadEventHandler HistoryRead;
    }


    /// <summary>
    /// Wraps a COM class whose Read and ReadOnce calls take an id plus drive and memory addresses
    /// and a count, all as Int16. Values outside -32768..32767 cannot be expressed; for example, an
    /// unchecked cast of 40000 sends -25536.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C97A463D-0795-423B-929D-5B0B4E20E41B")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveMemoryEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveMemoryClass : IDDriveMemory, DDriveMemory, IDDriveMemoryEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);

        /// <summary>
        /// ReadOnce and Read have identical signatures and differ only in DispId, 4 versus 5.
        /// Swapping which one is called keeps the code compiling.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern short ReadOnce([System.Runtime.InteropServices.InAttribute()] System.Int16 id, [System.Runtime.InteropServices.InAttribute()] System.Int16 driveAddress, [System.Runtime.InteropServices.InAttribute()] System.Int16 memoryAddress, [System.Runtime.InteropServices.InAttribute()] System.Int16 Numbers);

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short Read([System.Runtime.InteropServices.InAttribute()] System.Int16 id, [System.Runtime.InteropServices.InAttribute()] System.Int16 driveAddress, [System.Runtime.InteropServices.InAttribute()] System.Int16 memoryAddress, [System.Runtime.InteropServices.InAttribute()] System.Int16 Numbers);

        /// <summary>
        /// Returns void, so it gives no status. Only a failing HRESULT shows up, as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void Close();

        /// <summary>
        /// Takes no arguments and returns nothing. Any effect would be visible only through the
        /// MemoryRead or MemoryValueChanged handlers attached to this instance.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern void FireAll();
        public virtual extern event IDDriveMemoryEvents_MemoryReadEventHandler MemoryRead;
        public virtual extern event IDDriveMemoryEvents_MemoryValueChangedEventHandler MemoryValueChanged;
    }


    /// <summary>
    /// Unlike most classes here, Init also takes an Int16 driveAdr. Its other calls return Int32 or
    /// Int16 results rather than short, and the class exposes twelve events.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2DED837F-B3B5-4493-B543-C38DA5AC0693")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveOscilloscopeEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveOscilloscopeClass : IDDriveOscilloscope, DDriveOscilloscope, IDDriveOscilloscopeEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 driveAdr);

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Close();

        /// <summary>
        /// The four sampling and recording calls each take only the Int32 lHandle and return an
        /// Int32 retval from the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern System.Int32 SamplingStart([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern System.Int32 SamplingStop([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern System.Int32 RecordingStart([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern System.Int32 RecordingStop([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);

        /// <summary>
        /// Takes eleven positional arguments of mixed widths: UInt16, Byte, double and Int16.
        /// TriggerParameter, as a Byte, accepts only 0..255, and each UInt16 accepts only 0..65535,
        /// so C# rejects negative literals for them at compile time.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern System.Int32 ConfigSetup([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.UInt16 SampleTime, [System.Runtime.InteropServices.InAttribute()] System.UInt16 DelayTime, [System.Runtime.InteropServices.InAttribute()] System.UInt16 TriggerMPNumber, [System.Runtime.InteropServices.InAttribute()] System.Byte TriggerParameter, [System.Runtime.InteropServices.InAttribute()] double ThresholdValue, [System.Runtime.InteropServices.InAttribute()] System.UInt16 PostTriggerSample, [System.Runtime.InteropServices.InAttribute()] System.Int16 MP32Bits, [System.Runtime.InteropServices.InAttribute()] System.Int16 NumberOfPoints, [System.Runtime.InteropServices.InAttribute()] System.UInt16 TraceMPParameterCH1, [System.Runtime.InteropServices.InAttribute()] System.UInt16 TraceMPParameterCH2);

        /// <summary>
        /// Returns System.Int16, which is the same type as short, so it can be handled like the
        /// other status returns in this namespace.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern System.Int16 ReadMeasurePointList([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);

        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern System.Int16 ReadConfigSetup([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle);
        /// <summary>
        /// These twelve events come from the IDDriveOscilloscopeEvents interface, which includes
        /// separate failure callbacks for recording, the measure point list and the config setup.
        /// </summary>
        public virtual extern event IDDriveOscilloscopeEvents_SamplingStartedEventHandler SamplingStarted;
        public virtual extern event IDDriveOscilloscopeEvents_SamplingStoppedEventHandler SamplingStopped;
        public virtual extern event IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler ConfigSetupFinished;
        public virtual extern event IDDriveOscilloscopeEvents_RecordingStartedEventHandler RecordingStarted;
        public virtual extern event IDDriveOscilloscopeEvents_RecordingStoppedEventHandler RecordingStopped;
        public virtual extern event IDDriveOscilloscopeEvents_RecordingCompletedEventHandler RecordingCompleted;
        public virtual extern event IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler RecordingValueChanged;
        public virtual extern event IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler MeasurePointListChanged;
        public virtual extern event IDDriveOscilloscopeEvents_RecordingFailedEventHandler RecordingFailed;
        public virtual extern event IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler MeasurePointListFailed;
        public virtual extern event IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler ConfigSetupChanged;
        public virtual extern event IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler ConfigSetupFailed;
    }


    /// <summary>
    /// Several members here take object parameters marshalled as UnmanagedType.Struct, which means
    /// a COM VARIANT. For example, a managed int becomes VT_I4, a double becomes VT_R8, a string
    /// becomes VT_BSTR and null becomes VT_EMPTY. Init returns void, unlike most other Init methods
    /// in this namespace.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C09821E7-EE3D-47AF-A7A6-3C55B899D5E7")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveParameterEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveParameterClass : IDDriveParameter, DDriveParameter, IDDriveParameterEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Close();

        /// <summary>
        /// Passes the handle, drive, parameter and quantity all by value. Because there is no
        /// return value, a failure can surface only as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive, [System.Runtime.InteropServices.InAttribute()] System.Int16 parameter, [System.Runtime.InteropServices.InAttribute()] System.Int16 quantity);

        /// <summary>
        /// physicalUnit and internUnit are each sent as a VARIANT, so the server receives whatever
        /// VARIANT type the managed value maps to. The result is an Int16 retval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern System.Int16 WriteParameter([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive, [System.Runtime.InteropServices.InAttribute()] System.Int16 parameter, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object physicalUnit, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object internUnit);

        /// <summary>
        /// drives is a VARIANT. A managed array passed here is marshalled as a SAFEARRAY inside the
        /// VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern System.Int16 ParameterToMem([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object drives);

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern System.Int16 ChangeDriveState([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object drives, [System.Runtime.InteropServices.InAttribute()] System.Int16 state);

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern System.Int16 ReadDriveParameterTable([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive);

        /// <summary>
        /// DispId 9 is not used on this class. DispIds need not be contiguous, but each one must
        /// equal the server's number for that member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern System.Int16 WriteParameter2([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object parameter, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object value);

        /// <summary>
        /// Takes the same lHandle, groupManagerHandle and drive triple as ReadDriveParameterTable.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern System.Int16 StoreChangedParameter([System.Runtime.InteropServices.InAttribute()] System.Int32 lHandle, [System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive);
        /// <summary>
        /// These eleven events come from IDDriveParameterEvents and are hooked through the
        /// connection point in the same way as on the other classes.
        /// </summary>
        public virtual extern event IDDriveParameterEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDDriveParameterEvents_ParameterWrittenEventHandler ParameterWritten;
        public virtual extern event IDDriveParameterEvents_ParameterToMemWrittenEventHandler ParameterToMemWritten;
        public virtual extern event IDDriveParameterEvents_ChangeStateWrittenEventHandler ChangeStateWritten;
        public virtual extern event IDDriveParameterEvents_DriveParameterTableChangedEventHandler DriveParameterTableChanged;
        public virtual extern event IDDriveParameterEvents_DriveParameterTableMatchEventHandler DriveParameterTableMatch;
        public virtual extern event IDDriveParameterEvents_DriveParameterTableCompletedEventHandler DriveParameterTableCompleted;
        public virtual extern event IDDriveParameterEvents_ParameterWritten2EventHandler ParameterWritten2;
        public virtual extern event IDDriveParameterEvents_ChangedParameterStoredEventHandler ChangedParameterStored;
        public virtual extern event IDDriveParameterEvents_ChangedParameterValueEventHandler ChangedParameterValue;
        public virtual extern event IDDriveParameterEvents_ParameterPercentCompletedEventHandler ParameterPercentCompleted;
    }


    /// <summary>
    /// Has the Init, Close and FireAll pattern, where Init takes a handle, a drive address and an
    /// Int16 type. Its single ValueChanged event comes from IDDriveSafetyEvents.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("7A2EDF0E-FADF-4C81-8BDF-60FB9F6F4BC5")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveSafetyEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveSafetyClass : IDDriveSafety, DDriveSafety, IDDriveSafetyEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 driveAdr, [System.Runtime.InteropServices.InAttribute()] System.Int16 type);

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void FireAll();
        public virtual extern event IDDriveSafetyEvents_ValueChangedEventHandler ValueChanged;
    }


    /// <summary>
    /// Close is declared before Init here. That ordering does not affect calls, because with
    /// ClassInterfaceType.None the vtable layout comes from the implemented interfaces, not from
    /// the order of members in this class.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("88CD6E9B-7431-4274-8301-EFE103E040AC")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveStatusEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveStatusClass : IDDriveStatus, DDriveStatus, IDDriveStatusEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle, [System.Runtime.InteropServices.InAttribute()] System.Int16 drive);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void FireAll();
        public virtual extern event IDDriveStatusEvents_ValueChangedEventHandler ValueChanged;
    }


    /// <summary>
    /// Init's parameter is named groupManager rather than groupManagerHandle, but it has the same
    /// Int32 type. ReadTestpoint takes two VARIANTs, while ReadDriveTPSetting takes a plain Int16
    /// drive.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("B0E9B04A-E084-4EC4-B182-4EF515AF1C65")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDDriveTestpointEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DDriveTestpointClass : IDDriveTestpoint, DDriveTestpoint, IDDriveTestpointEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManager);

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void FireAll();

        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern short ReadDriveTPSetting([System.Runtime.InteropServices.InAttribute()] System.Int16 drive);

        /// <summary>
        /// Both arguments are VARIANTs. A caller can therefore pass a scalar or an array for drive
        /// and Testpoint, and the server must accept the VARIANT type it receives.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern short ReadTestpoint([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object drive, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Testpoint);
        public virtual extern event IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler ReadDriveTPSettingChanged;
        public virtual extern event IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler ReadTestpointValueChanged;
        public virtual extern event IDDriveTestpointEvents_TestpointSettingChangedEventHandler TestpointSettingChanged;
    }


    /// <summary>
    /// Has the same members as DFeedOverrideClass below: Close, FireAll, Init with a handle, and
    /// one ValueChanged event. Only the CLSID and the event source interface differ.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("852A8D64-D7C8-43FF-A518-FF7CF7B54794")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDEndPositionEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DEndPositionClass : IDEndPosition, DEndPosition, IDEndPositionEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void FireAll();

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);
        public virtual extern event IDEndPositionEvents_ValueChangedEventHandler ValueChanged;
    }


    /// <summary>
    /// Identical in shape to DEndPositionClass, but bound to its own CLSID and to
    /// IDFeedOverrideEvents. Objects of the two classes cannot be swapped, even though their
    /// members match.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("FF6DC286-55F8-442D-9D3A-AFFC831866CA")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("FXServer.IDFeedOverrideEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((System.Int16)(0)))]
    public class DFeedOverrideClass : IDFeedOverride, DFeedOverride, IDFeedOverrideEvents_Event
    {

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Close();

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void FireAll();

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short Init([System.Runtime.InteropServices.InAttribute()] System.Int32 groupManagerHandle);
        /// <summary>
        /// Adding a handler connects to IDFeedOverrideEvents on this instance only. Each created
        /// object has its own connection point subscription.
        /// </summary>
        public virtual extern event IDFeedOverrideEvents_ValueChangedEventHandler ValueChanged;
    }
}
