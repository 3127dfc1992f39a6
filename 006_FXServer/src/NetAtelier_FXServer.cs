/*
 * Declares managed wrappers for the FXServer COM classes, so .NET code can create them with new
 * and call them through the interfaces each one implements. Every method is extern and carries a
 * DispId, so a call is forwarded to the COM server instead of running here, and results come back
 * through the interop marshaler. Events are raised through the source interface named in each
 * ComSourceInterfaces attribute: attaching a handler subscribes to the server's connection point
 * for that interface. Eight of the nine classes take an int groupManagerHandle in Init,
 * DMonitorClass takes none, and five of them also expose a Close.
 */
using System;
using System.Runtime.InteropServices;

namespace FXServer
{
    /// <summary>
    /// ComImport with the Guid below makes new DHomeStatusClass() ask COM to create the object
    /// registered under that CLSID, which throws a COMException when the class is not registered.
    /// ClassInterface value 0 is ClassInterfaceType.None, so no class interface is produced and
    /// calls go through the listed interfaces. TypeLibType value 2 is FCanCreate. The
    /// ComSourceInterfaces string is a list of fully qualified names, each ended by a null
    /// character.
    /// </summary>
    [ComImport]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    [ComSourceInterfaces("FXServer.IDHomeStatusEvents\0\0")]
    [Guid("5B3F0763-6656-4D97-9206-24842E60D6E6")]
    public class DHomeStatusClass : IDHomeStatus, DHomeStatus, IDHomeStatusEvents_Event
    {
        /// <summary>
        /// The DispId has to match the member ID in the server's type library, because late-bound
        /// IDispatch calls select the member by that number and not by the method name.
        /// </summary>
        [DispId(3)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(4)]
        public extern virtual void Close();
        
        [DispId(6)]
        public extern virtual short ReadOnce([In] int lHandle, [In] int groupManagerHandle);
        
        /// <summary>
        /// values is marshaled as a VARIANT (UnmanagedType.Struct). A managed array passed here
        /// therefore reaches the server as a SAFEARRAY wrapped in that VARIANT, and a scalar is
        /// passed as a single VARIANT value.
        /// </summary>
        [DispId(7)]
        public extern virtual short Write([In] int lHandle, [In] int groupManagerHandle, [In, MarshalAs(UnmanagedType.Struct)] object values);
        
        [DispId(8)]
        public extern virtual void FireAll();
        /// <summary>
        /// These three events belong to IDHomeStatusEvents. Adding the first handler connects to
        /// the server's connection point, and a handler then runs when the server raises the
        /// matching event.
        /// </summary>
        public virtual extern event IDHomeStatusEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDHomeStatusEvents_ReadOnceValueEventHandler ReadOnceValue;
        public virtual extern event IDHomeStatusEvents_WrittenEventHandler Written;
    }
    
    /// <summary>
    /// The same attribute pattern as DHomeStatusClass is used here with a different CLSID and the
    /// IDInterpoEvents source interface. The attribute order is different, but the order has no
    /// effect.
    /// </summary>
    [ComImport]
    [ClassInterface((short)0)]
    [ComSourceInterfaces("FXServer.IDInterpoEvents\0\0")]
    [TypeLibType((short)2)]
    [Guid("CCA6EDCB-BC9C-4B86-995D-90DA99318B27")]
    public class DInterpoClass : IDInterpo, DInterpo, IDInterpoEvents_Event
    {
        [DispId(3)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(4)]
        public extern virtual void FireValues();
        
        [DispId(5)]
        public extern virtual void FireAll();
        
        [DispId(6)]
        public extern virtual void Close();
        /// <summary>
        /// ValuesChanged is the only event of this class, so FireValues and FireAll are only
        /// observable through handlers attached here.
        /// </summary>
        public virtual extern event IDInterpoEvents_ValuesChangedEventHandler ValuesChanged;
    }
    
    [ComImport]
    [ClassInterface((short)0)]
    [Guid("29056F4C-F885-4896-91DD-EA2FFC7EB2FC")]
    [TypeLibType((short)2)]
    [ComSourceInterfaces("FXServer.IDMainCncDataEvents\0\0")]
    public class DMainCncDataClass : IDMainCncData, DMainCncData, IDMainCncDataEvents_Event
    {
        /// <summary>
        /// DispIds in this class run without a gap from 3 to 48, and Init sits at 29 instead of at
        /// the start.
        /// </summary>
        [DispId(3)]
        public extern virtual short Reload();
        
        /// <summary>
        /// The BSTR returned by the server is converted to a managed string, and the marshaler
        /// frees the native copy.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetServerVersion();
        
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetCncIdentifier();
        
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetCncVersion();
        
        [DispId(7)]
        public extern virtual int GetAffairNumber();

        /// <summary>
        /// Both arguments are 16-bit shorts, so an int variable must be cast explicitly. For
        /// example, passing (short)100 works, while passing an int variable does not compile.
        /// </summary>
        [DispId(8)]
        public extern virtual int GetParameter([In] short parameter, [In] short n);
        
        [DispId(9)]
        public extern virtual short GetCncGroupNumber();
        
        [DispId(10)]
        public extern virtual short GetPlcGroupNumber();
        
        [DispId(11)]
        public extern virtual int GetLinearPrecision();
        
        [DispId(12)]
        public extern virtual int GetRotatePrecision();
        
        [DispId(13)]
        public extern virtual short GetFeedOverrideMin([In] short nGroup);
        
        [DispId(14)]
        public extern virtual short GetFeedOverrideMax([In] short nGroup);
        
        [DispId(15)]
        public extern virtual short GetSpindleOverrideMin([In] short number);
        
        [DispId(16)]
        public extern virtual short GetSpindleOverrideMax([In] short number);
        
        /// <summary>
        /// Under default COM interop marshaling, bool returns here travel as VARIANT_BOOL. The
        /// server's -1 or 0 becomes true or false.
        /// </summary>
        [DispId(17)]
        public extern virtual bool IsUpdated();
        
        [DispId(18)]
        public extern virtual bool IsMillingMachine([In] short nGroup);
        
        /// <summary>
        /// IsRotationAxis returns a short rather than a bool, unlike the other Is methods. Callers
        /// compare the number they get back instead of using it directly as a condition.
        /// </summary>
        [DispId(19)]
        public extern virtual short IsRotationAxis([In] short nGroup, [In] short nAxis);
        
        [DispId(20)]
        public extern virtual short GetPhysicalAxisNumber([In] short nGroup, [In] short nAxis);
        
        [DispId(21)]
        public extern virtual short GetSystemInitError();
        
        [DispId(22)]
        public extern virtual short GetNewExceptionFlag();
        
        [DispId(23)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetNCKBoardIdentifier();
        
        [DispId(24)]
        public extern virtual bool HasSystemOptionDupicatedAxis();
        
        [DispId(25)]
        public extern virtual bool HasSystemOptionTool255();
        
        [DispId(26)]
        public extern virtual bool HasSystemOptionTurningOnMilling();

        [DispId(27)]
        public extern virtual bool IsXDiameterAxis([In] short nGroup);
        
        [DispId(28)]
        public extern virtual bool IsUDiameterAxis([In] short nGroup);
        
        [DispId(29)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(30)]
        public extern virtual bool IsDigitalAxisAvailable();
        
        [DispId(31)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetNCKBoardSerial();
        
        [DispId(32)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetNCKMACEth1();
        
        [DispId(33)]
        public extern virtual int GetPhycoreSerial();
        
        /// <summary>
        /// The returned VARIANT is unwrapped into whatever it holds, for example an array when the
        /// server sends a SAFEARRAY. Callers must cast or check the type before they use it.
        /// </summary>
        [DispId(34)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public extern virtual object GetDriveAvailable();
        
        [DispId(35)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public extern virtual object GetDriveRevision([In] short driveId);
        
        [DispId(36)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetCncBootVersion();
        
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public extern virtual string GetCncFPGAVersion();
        
        [DispId(38)]
        public extern virtual bool IsLinearNanoIp();
        
        [DispId(39)]
        public extern virtual bool IsRotateNanoIp();
        
        [DispId(40)]
        public extern virtual bool HasSystemOptionG81();
        
        [DispId(41)]
        public extern virtual bool HasSystemOptionKinematicMilling();
        
        [DispId(42)]
        public extern virtual bool HasSystemOptionKinematicTurning();
        
        [DispId(43)]
        public extern virtual int GetLinearDisplayPrecision();
        
        [DispId(44)]
        public extern virtual int GetRotateDisplayPrecision();
        
        [DispId(45)]
        public extern virtual bool HasSystemOptionVECOMP();
        
        [DispId(46)]
        public extern virtual bool HasSystemOptionVECOMP5Axis();
        
        [DispId(47)]
        public extern virtual bool HasSystemOptionVECOMPRotary();
        
        [DispId(48)]
        public extern virtual bool HasSystemOptionG248();
        /// <summary>
        /// Updated is the single event of IDMainCncDataEvents and sits alongside the IsUpdated
        /// method above.
        /// </summary>
        public virtual extern event IDMainCncDataEvents_UpdatedEventHandler Updated;
    }
    
    /// <summary>
    /// DispIds in this class start at 1, so the numbers are only meaningful inside each class and
    /// cannot be compared with the same numbers in other classes.
    /// </summary>
    [ComImport]
    [Guid("F68F5F40-CCCE-4A72-9410-5EAC356299D8")]
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [ComSourceInterfaces("FXServer.IDMdiCommandEvents\0\0")]
    public class DMdiCommandClass : IDMdiCommand, DMdiCommand, IDMdiCommandEvents_Event
    {
        [DispId(1)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// command is passed as a BSTR that the marshaler allocates from the managed string and
        /// releases after the call returns.
        /// </summary>
        [DispId(2)]
        public extern virtual short ExecuteCommand([In, MarshalAs(UnmanagedType.BStr)] string command);
        public virtual extern event IDMdiCommandEvents_CommandWrittenEventHandler CommandWritten;
    }
    
    [ComImport]
    [Guid("007DD179-C118-423D-8A45-EAA61F1BE246")]
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [ComSourceInterfaces("FXServer.IDMonitorEvents\0\0")]
    public class DMonitorClass : IDMonitor, DMonitor, IDMonitorEvents_Event
    {
        [DispId(1)]
        public extern virtual void Close();
        
        /// <summary>
        /// Unlike the other classes' Init methods, this one takes no groupManagerHandle.
        /// </summary>
        [DispId(2)]
        public extern virtual short Init();
        
        [DispId(3)]
        public extern virtual void ResetTimes();
        
        /// <summary>
        /// GetOpenObjects and GetActiveTaskNames both return a bare VARIANT. The element types of
        /// their contents are not stated in this declaration.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public extern virtual object GetOpenObjects();
        
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public extern virtual object GetActiveTaskNames();
        /// <summary>
        /// Five monitor events share the IDMonitorEvents connection point. Attaching any of them
        /// subscribes through the same source interface.
        /// </summary>
        public virtual extern event IDMonitorEvents_ObjectCountsEventHandler ObjectCounts;
        public virtual extern event IDMonitorEvents_RTSCommunicationTimesEventHandler RTSCommunicationTimes;
        public virtual extern event IDMonitorEvents_NCKCommunicationTimesEventHandler NCKCommunicationTimes;
        public virtual extern event IDMonitorEvents_ProcessInformationEventHandler ProcessInformation;
        public virtual extern event IDMonitorEvents_ShortNCKCommunicationTimesEventHandler ShortNCKCommunicationTimes;
    }
    
    [ComImport]
    [ComSourceInterfaces("FXServer.IDNCKOscilloscopeEvents\0\0")]
    [Guid("43B8933D-7D53-4C85-B977-3EE7B3CEF2D8")]
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    public class DNCKOscilloscopeClass : IDNCKOscilloscope, DNCKOscilloscope, IDNCKOscilloscopeEvents_Event
    {
        [DispId(2)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(3)]
        public extern virtual void Close();
        
        /// <summary>
        /// The unsigned parameters (ushort SampleTime, byte TriggerCommand and
        /// TriggerParameterChannel, ushort PostTriggerSample) are passed at their native widths. A
        /// value such as 70000 does not fit SampleTime and needs a checked cast before the call.
        /// TraceParameter and TraceParameterChannel travel as VARIANTs.
        /// </summary>
        [DispId(4)]
        public extern virtual int ConfigSetup([In] int lHandle, [In] ushort SampleTime, [In] byte TriggerCommand, [In] int TriggerParameter, [In] byte TriggerParameterChannel, [In] int ThresholdValue, [In] ushort PostTriggerSample, [In, MarshalAs(UnmanagedType.Struct)] object TraceParameter, [In, MarshalAs(UnmanagedType.Struct)] object TraceParameterChannel);
        
        [DispId(5)]
        public extern virtual int SamplingStart([In] int lHandle);
        
        [DispId(6)]
        public extern virtual int SamplingStop([In] int lHandle);
        
        [DispId(7)]
        public extern virtual int RecordingStart([In] int lHandle);
        
        [DispId(8)]
        public extern virtual int RecordingStop([In] int lHandle);
        
        /// <summary>
        /// ConfigSetup2 takes the same arguments as ConfigSetup, except that ThresholdValue is a
        /// double instead of an int. This lets a fractional threshold reach the server without
        /// truncation.
        /// </summary>
        [DispId(9)]
        public extern virtual int ConfigSetup2([In] int lHandle, [In] ushort SampleTime, [In] byte TriggerCommand, [In] int TriggerParameter, [In] byte TriggerParameterChannel, [In] double ThresholdValue, [In] ushort PostTriggerSample, [In, MarshalAs(UnmanagedType.Struct)] object TraceParameter, [In, MarshalAs(UnmanagedType.Struct)] object TraceParameterChannel);
        /// <summary>
        /// Most methods of this class take lHandle and return an int, and each of the seven events
        /// belongs to IDNCKOscilloscopeEvents.
        /// </summary>
        public virtual extern event IDNCKOscilloscopeEvents_ConfigSetupFinishedEventHandler ConfigSetupFinished;
        public virtual extern event IDNCKOscilloscopeEvents_SamplingStartedEventHandler SamplingStarted;
        public virtual extern event IDNCKOscilloscopeEvents_SamplingStoppedEventHandler SamplingStopped;
        public virtual extern event IDNCKOscilloscopeEvents_RecordingValueChangedEventHandler RecordingValueChanged;
        public virtual extern event IDNCKOscilloscopeEvents_RecordingStartedEventHandler RecordingStarted;
        public virtual extern event IDNCKOscilloscopeEvents_RecordingStoppedEventHandler RecordingStopped;
        public virtual extern event IDNCKOscilloscopeEvents_SamplingStartTimeEventHandler SamplingStartTime;
    }
    
    [ComImport]
    [ClassInterface((short)0)]
    [Guid("E64CB28E-79E9-45EF-89A6-7758CFF619C5")]
    [TypeLibType((short)2)]
    [ComSourceInterfaces("FXServer.IDNCKParameterEvents\0\0")]
    public class DNCKParameterClass : IDNCKParameter, DNCKParameter, IDNCKParameterEvents_Event
    {
        [DispId(3)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(4)]
        public extern virtual short ReadOnce([In] short parameter);
        
        /// <summary>
        /// parameter and NWordStart are shorts, and values is passed as a VARIANT, so an array
        /// argument becomes a SAFEARRAY.
        /// </summary>
        [DispId(5)]
        public extern virtual short Write([In] short parameter, [In] short NWordStart, [In, MarshalAs(UnmanagedType.Struct)] object values);
        
        /// <summary>
        /// WriteStatic takes the same three arguments as Write, with an extra int lHandle placed in
        /// front of them.
        /// </summary>
        [DispId(7)]
        public extern virtual short WriteStatic([In] int lHandle, [In] short parameter, [In] short NWordStart, [In, MarshalAs(UnmanagedType.Struct)] object values);
        
        [DispId(8)]
        public extern virtual short ReadParameterTable();
        /// <summary>
        /// ValueChanged and ValueChanged2 are separate events with their own handler delegates, so
        /// a subscriber to one receives nothing raised through the other.
        /// </summary>
        public virtual extern event IDNCKParameterEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDNCKParameterEvents_ParameterWrittenEventHandler ParameterWritten;
        public virtual extern event IDNCKParameterEvents_ValueChanged2EventHandler ValueChanged2;
        public virtual extern event IDNCKParameterEvents_ParameterStaticWrittenEventHandler ParameterStaticWritten;
        public virtual extern event IDNCKParameterEvents_ParameterTableValueChangedEventHandler ParameterTableValueChanged;
        public virtual extern event IDNCKParameterEvents_ParameterTableCompletedEventHandler ParameterTableCompleted;
    }
    
    [ComImport]
    [ClassInterface((short)0)]
    [ComSourceInterfaces("FXServer.IDNCKTaskMonitorEvents\0\0")]
    [Guid("1BFA74E8-5962-4BCB-A718-922FCB0BAF0B")]
    [TypeLibType((short)2)]
    public class DNCKTaskMonitorClass : IDNCKTaskMonitor, DNCKTaskMonitor, IDNCKTaskMonitorEvents_Event
    {
        [DispId(3)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        /// <summary>
        /// Each start, stop and reset method takes lHandle and returns a short from the server. The
        /// matching …Completed events below belong to the same IDNCKTaskMonitorEvents interface.
        /// </summary>
        [DispId(4)]
        public extern virtual short TaskMonitorStart([In] int lHandle);
        
        [DispId(5)]
        public extern virtual short TaskMonitorStop([In] int lHandle);
        
        [DispId(6)]
        public extern virtual short TaskMonitorResetMaxTime([In] int lHandle);
        
        [DispId(7)]
        public extern virtual short DynOpMonitorStart([In] int lHandle);
        
        [DispId(8)]
        public extern virtual short DynOpMonitorStop([In] int lHandle);
        
        [DispId(9)]
        public extern virtual void Close();
        public virtual extern event IDNCKTaskMonitorEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler TaskMonitorStartCompleted;
        public virtual extern event IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler TaskMonitorStopCompleted;
        public virtual extern event IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler TaskMonitorResetMaxTimeCompleted;
        public virtual extern event IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler DynOpMonitorStartCompleted;
        public virtual extern event IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler DynOpMonitorStopCompleted;
    }
    
    [ComImport]
    [ComSourceInterfaces("FXServer.IDNumDirectoryEvents\0\0")]
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("7FA6EB23-2C28-496E-81DE-0FCCC93D291E")]
    public class DNumDirectoryClass : IDNumDirectory, DNumDirectory, IDNumDirectoryEvents_Event
    {
        /// <summary>
        /// DeletePrg takes the program as an int, while ReadFileExist below takes programNumber as
        /// a double.
        /// </summary>
        [DispId(3)]
        public extern virtual short DeletePrg([In] int lPrg);
        
        [DispId(4)]
        public extern virtual short ReadMemorySize();
        
        /// <summary>
        /// bComment and nZone are both declared as short, even though the name bComment reads like
        /// a flag, so a bool argument must first be converted to a number.
        /// </summary>
        [DispId(5)]
        public extern virtual short ReadDirectory([In] short bComment, [In] short nZone);
        
        [DispId(6)]
        public extern virtual short Init([In] int groupManagerHandle);
        
        [DispId(7)]
        public extern virtual short ReadDirectoryChange();
        
        [DispId(8)]
        public extern virtual short CloseReadDirectoryChange();
        
        [DispId(9)]
        public extern virtual short ReadFileExist([In] int lHandle, [In] double programNumber, [In] short zone);
        /// <summary>
        /// The nine directory events, including ReadedFile and ReadedFile2, are all raised through
        /// the IDNumDirectoryEvents connection point.
        /// </summary>
        public virtual extern event IDNumDirectoryEvents_CompletedEventHandler Completed;
        public virtual extern event IDNumDirectoryEvents_FailedEventHandler Failed;
        public virtual extern event IDNumDirectoryEvents_ReadedFileEventHandler ReadedFile;
        public virtual extern event IDNumDirectoryEvents_DeletedPrgEventHandler DeletedPrg;
        public virtual extern event IDNumDirectoryEvents_DeleteFailedEventHandler DeleteFailed;
        public virtual extern event IDNumDirectoryEvents_MemorySizeEventHandler MemorySize;
        public virtual extern event IDNumDirectoryEvents_DirectoryChangedEventHandler DirectoryChanged;
        public virtual extern event IDNumDirectoryEvents_FileExistReadEventHandler FileExistRead;
        public virtual extern event IDNumDirectoryEvents_ReadedFile2EventHandler ReadedFile2;
    }
}
