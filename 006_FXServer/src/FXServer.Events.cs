/*
 * Declares, for each COM source interface, a managed event interface that .NET code subscribes to
 * instead of implementing the source interface itself. ComEventInterface names the source
 * interface and an event provider type. When code casts the COM object to one of these _Event
 * interfaces and adds or removes a handler, the runtime routes that call to the provider. Each
 * event has its own delegate type named after its interface and event, so handlers are not shared
 * between interfaces even where event names repeat. FHidden and ComVisible(false) keep these
 * interfaces out of COM's view, leaving them for managed callers only.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Events come in Axis and InterAxis pairs for read, written and clear. Attaching to
    /// AxisCalibrationsRead never delivers InterAxisCalibrationsRead, so code that wants both must
    /// subscribe to both.
    /// </summary>
    [ComEventInterface(typeof(IDAxisCalibrationsEvents), typeof(IDAxisCalibrationsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDAxisCalibrationsEvents_Event
    {
        event IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler AxisCalibrationsRead;
        event IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler InterAxisCalibrationsRead;
        event IDAxisCalibrationsEvents_AxisCalibrationsWrittenEventHandler AxisCalibrationsWritten;
        event IDAxisCalibrationsEvents_InterAxisCalibrationsWrittenEventHandler InterAxisCalibrationsWritten;
        event IDAxisCalibrationsEvents_AxisCalibrationsClearEventHandler AxisCalibrationsClear;
        event IDAxisCalibrationsEvents_InterAxisCalibrationsClearEventHandler InterAxisCalibrationsClear;
    }

    /// <summary>
    /// Pairs with IDAxisTravelLimitsEvents in FXServer.EventInterfaces.cs. Its four events bear the
    /// names of DispIds 1 to 4 there; StaticValueChanged2, for example, matches the callback that
    /// adds an int index to two VARIANTs.
    /// </summary>
    [ComEventInterface(typeof(IDAxisTravelLimitsEvents), typeof(IDAxisTravelLimitsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDAxisTravelLimitsEvents_Event
    {
        event IDAxisTravelLimitsEvents_DynValueChangedEventHandler DynValueChanged;
        event IDAxisTravelLimitsEvents_StaticValueChangedEventHandler StaticValueChanged;
        event IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler StaticValueChanged2;
        event IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler ReadOnceDynValue;
    }

    /// <summary>
    /// LineChanged and LineChanged2 are separate events with separate delegate types, so
    /// subscribing to one never attaches to the other.
    /// </summary>
    [ComEventInterface(typeof(IDBlockAHeadEvents), typeof(IDBlockAHeadEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDBlockAHeadEvents_Event
    {
        event IDBlockAHeadEvents_LineChangedEventHandler LineChanged;
        event IDBlockAHeadEvents_StatusChangedEventHandler StatusChanged;
        event IDBlockAHeadEvents_LineChanged2EventHandler LineChanged2;
    }

    /// <summary>
    /// CncModeWritten here and CncModeWritten in IDGeneralFunctionsEvents_Event are distinct events
    /// on distinct interfaces with distinct delegate types. A handler attached through one
    /// interface does not see notifications raised through the other.
    /// </summary>
    [ComEventInterface(typeof(IDCncModeEvents), typeof(IDCncModeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDCncModeEvents_Event
    {
        event IDCncModeEvents_ValueChangedEventHandler ValueChanged;
        event IDCncModeEvents_CncModeWrittenEventHandler CncModeWritten;
        event IDCncModeEvents_ReadOnceValueEventHandler ReadOnceValue;
        event IDCncModeEvents_CncModeWritten2EventHandler CncModeWritten2;
    }

    /// <summary>
    /// ValuesChanged2 follows ValuesChanged in the declaration, but that order means nothing to
    /// subscribers, who attach by event name.
    /// </summary>
    [ComEventInterface(typeof(IDCurrentBlockEvents), typeof(IDCurrentBlockEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDCurrentBlockEvents_Event
    {
        event IDCurrentBlockEvents_ValuesChangedEventHandler ValuesChanged;
        event IDCurrentBlockEvents_ValuesChanged2EventHandler ValuesChanged2;
        event IDCurrentBlockEvents_InterruptedBlockEventHandler InterruptedBlock;
    }

    /// <summary>
    /// ValueChanged and Written are separate subscriptions; listening for changes does not report
    /// completed writes, and the reverse also holds.
    /// </summary>
    [ComEventInterface(typeof(IDDat3AffectedAxisEvents), typeof(IDDat3AffectedAxisEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDat3AffectedAxisEvents_Event
    {
        event IDDat3AffectedAxisEvents_ValueChangedEventHandler ValueChanged;
        event IDDat3AffectedAxisEvents_WrittenEventHandler Written;
    }

    /// <summary>
    /// The four status events are separate subscriptions. Attaching only TransferStatus leaves
    /// ActivateStatus, TransferFinished and DeactivateStatus unobserved.
    /// </summary>
    [ComEventInterface(typeof(IDDripfeedTransferEvents), typeof(IDDripfeedTransferEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDripfeedTransferEvents_Event
    {
        event IDDripfeedTransferEvents_ActivateStatusEventHandler ActivateStatus;
        event IDDripfeedTransferEvents_TransferStatusEventHandler TransferStatus;
        event IDDripfeedTransferEvents_TransferFinishedEventHandler TransferFinished;
        event IDDripfeedTransferEvents_DeactivateStatusEventHandler DeactivateStatus;
    }

    /// <summary>
    /// Each of the ten events has its own delegate type and no numbered counterpart, so each kind
    /// of notification here is reached through exactly one event name.
    /// </summary>
    [ComEventInterface(typeof(IDDriveFunctionsEvents), typeof(IDDriveFunctionsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveFunctionsEvents_Event
    {
        event IDDriveFunctionsEvents_AbsolutePositionWrittenEventHandler AbsolutePositionWritten;
        event IDDriveFunctionsEvents_TorqueDisabledEventHandler TorqueDisabled;
        event IDDriveFunctionsEvents_ReferenceDisabledEventHandler ReferenceDisabled;
        event IDDriveFunctionsEvents_HaltRunChangedEventHandler HaltRunChanged;
        event IDDriveFunctionsEvents_ServoControlledAxisDisabledEventHandler ServoControlledAxisDisabled;
        event IDDriveFunctionsEvents_ChangeStatusAllAssignedDriveCompletedEventHandler ChangeStatusAllAssignedDriveCompleted;
        event IDDriveFunctionsEvents_EPSMTypeReadEventHandler EPSMTypeRead;
        event IDDriveFunctionsEvents_EPSMCommandCompletedEventHandler EPSMCommandCompleted;
        event IDDriveFunctionsEvents_WriteAxisHomeStatusCompletedEventHandler WriteAxisHomeStatusCompleted;
        event IDDriveFunctionsEvents_WriteSuspendCncControlCompletedEventHandler WriteSuspendCncControlCompleted;
    }

    /// <summary>
    /// HistoryRead is the only event declared here, so it is the only notification reachable
    /// through this interface.
    /// </summary>
    [ComEventInterface(typeof(IDDriveHistoryEvents), typeof(IDDriveHistoryEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveHistoryEvents_Event
    {
        event IDDriveHistoryEvents_HistoryReadEventHandler HistoryRead;
    }

    /// <summary>
    /// MemoryRead and MemoryValueChanged are independent events; a handler must be attached to each
    /// one it needs.
    /// </summary>
    [ComEventInterface(typeof(IDDriveMemoryEvents), typeof(IDDriveMemoryEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveMemoryEvents_Event
    {
        event IDDriveMemoryEvents_MemoryReadEventHandler MemoryRead;
        event IDDriveMemoryEvents_MemoryValueChangedEventHandler MemoryValueChanged;
    }

    /// <summary>
    /// Shares names such as SamplingStarted, RecordingStarted and ConfigSetupFinished with
    /// IDNCKOscilloscopeEvents_Event, but the delegate types carry different prefixes. Failure
    /// events stand apart from their success counterparts: a handler on ConfigSetupFinished is not
    /// called for ConfigSetupFailed.
    /// </summary>
    [ComEventInterface(typeof(IDDriveOscilloscopeEvents), typeof(IDDriveOscilloscopeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveOscilloscopeEvents_Event
    {
        event IDDriveOscilloscopeEvents_SamplingStartedEventHandler SamplingStarted;
        event IDDriveOscilloscopeEvents_SamplingStoppedEventHandler SamplingStopped;
        event IDDriveOscilloscopeEvents_ConfigSetupFinishedEventHandler ConfigSetupFinished;
        event IDDriveOscilloscopeEvents_RecordingStartedEventHandler RecordingStarted;
        event IDDriveOscilloscopeEvents_RecordingStoppedEventHandler RecordingStopped;
        event IDDriveOscilloscopeEvents_RecordingCompletedEventHandler RecordingCompleted;
        event IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler RecordingValueChanged;
        event IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler MeasurePointListChanged;
        event IDDriveOscilloscopeEvents_RecordingFailedEventHandler RecordingFailed;
        event IDDriveOscilloscopeEvents_MeasurePointListFailedEventHandler MeasurePointListFailed;
        event IDDriveOscilloscopeEvents_ConfigSetupChangedEventHandler ConfigSetupChanged;
        event IDDriveOscilloscopeEvents_ConfigSetupFailedEventHandler ConfigSetupFailed;
    }

    /// <summary>
    /// ParameterWritten and ParameterWritten2 are distinct events. The three DriveParameterTable
    /// events (Changed, Match, Completed) are likewise separate subscriptions.
    /// </summary>
    [ComEventInterface(typeof(IDDriveParameterEvents), typeof(IDDriveParameterEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveParameterEvents_Event
    {
        event IDDriveParameterEvents_ValueChangedEventHandler ValueChanged;
        event IDDriveParameterEvents_ParameterWrittenEventHandler ParameterWritten;
        event IDDriveParameterEvents_ParameterToMemWrittenEventHandler ParameterToMemWritten;
        event IDDriveParameterEvents_ChangeStateWrittenEventHandler ChangeStateWritten;
        event IDDriveParameterEvents_DriveParameterTableChangedEventHandler DriveParameterTableChanged;
        event IDDriveParameterEvents_DriveParameterTableMatchEventHandler DriveParameterTableMatch;
        event IDDriveParameterEvents_DriveParameterTableCompletedEventHandler DriveParameterTableCompleted;
        event IDDriveParameterEvents_ParameterWritten2EventHandler ParameterWritten2;
        event IDDriveParameterEvents_ChangedParameterStoredEventHandler ChangedParameterStored;
        event IDDriveParameterEvents_ChangedParameterValueEventHandler ChangedParameterValue;
        event IDDriveParameterEvents_ParameterPercentCompletedEventHandler ParameterPercentCompleted;
    }

    /// <summary>
    /// ValueChanged is the only event here; its name matches many other interfaces, but its
    /// delegate type is specific to this one.
    /// </summary>
    [ComEventInterface(typeof(IDDriveSafetyEvents), typeof(IDDriveSafetyEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveSafetyEvents_Event
    {
        event IDDriveSafetyEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDDriveStatusEvents. Its one event matches the callback that passes value first
    /// and sender second.
    /// </summary>
    [ComEventInterface(typeof(IDDriveStatusEvents), typeof(IDDriveStatusEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveStatusEvents_Event
    {
        event IDDriveStatusEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDDriveTestpointEvents. TestpointSettingChanged matches the callback at DispId 3,
    /// which takes no arguments.
    /// </summary>
    [ComEventInterface(typeof(IDDriveTestpointEvents), typeof(IDDriveTestpointEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDDriveTestpointEvents_Event
    {
        event IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler ReadDriveTPSettingChanged;
        event IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler ReadTestpointValueChanged;
        event IDDriveTestpointEvents_TestpointSettingChangedEventHandler TestpointSettingChanged;
    }

    /// <summary>
    /// Pairs with IDEndPositionEvents and its single (value, sender) callback at DispId 1.
    /// </summary>
    [ComEventInterface(typeof(IDEndPositionEvents), typeof(IDEndPositionEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDEndPositionEvents_Event
    {
        event IDEndPositionEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDFeedOverrideEvents, whose callback passes ParameterNumber before ReadValue.
    /// </summary>
    [ComEventInterface(typeof(IDFeedOverrideEvents), typeof(IDFeedOverrideEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDFeedOverrideEvents_Event
    {
        event IDFeedOverrideEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// LineRead3 is declared before LineRead2, which has no effect because subscribers attach by
    /// name. PartProgramCommentReaded and its numbered forms must be spelled exactly as declared,
    /// since C# event names are case-sensitive and must match exactly.
    /// </summary>
    [ComEventInterface(typeof(IDFileAccessDirectEvents), typeof(IDFileAccessDirectEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDFileAccessDirectEvents_Event
    {
        event IDFileAccessDirectEvents_LineReadEventHandler LineRead;
        event IDFileAccessDirectEvents_LineWrittenEventHandler LineWritten;
        event IDFileAccessDirectEvents_PartProgramCommentReadedEventHandler PartProgramCommentReaded;
        event IDFileAccessDirectEvents_LineRead3EventHandler LineRead3;
        event IDFileAccessDirectEvents_LineRead2EventHandler LineRead2;
        event IDFileAccessDirectEvents_LineWritten2EventHandler LineWritten2;
        event IDFileAccessDirectEvents_PartProgramCommentReaded2EventHandler PartProgramCommentReaded2;
        event IDFileAccessDirectEvents_PartProgramCommentReaded3EventHandler PartProgramCommentReaded3;
    }

    /// <summary>
    /// GFunctionsChanged is declared on its own interface, separate from MFunctionsChanged, so each
    /// needs its own cast and subscription.
    /// </summary>
    [ComEventInterface(typeof(IDFunctionsGEvents), typeof(IDFunctionsGEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDFunctionsGEvents_Event
    {
        event IDFunctionsGEvents_GFunctionsChangedEventHandler GFunctionsChanged;
    }

    /// <summary>
    /// MFunctionsChanged is declared on its own interface, so the cast must target
    /// IDFunctionsMEvents_Event to reach it.
    /// </summary>
    [ComEventInterface(typeof(IDFunctionsMEvents), typeof(IDFunctionsMEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDFunctionsMEvents_Event
    {
        event IDFunctionsMEvents_MFunctionsChangedEventHandler MFunctionsChanged;
    }

    /// <summary>
    /// The first block, up to OnCncCancelLagError, holds base events. Several have an IndepChannel
    /// variant, which is a separate event: attaching OnCncStart never delivers
    /// OnCncStartIndepChannel.
    /// </summary>
    [ComEventInterface(typeof(IDGeneralFunctionsEvents), typeof(IDGeneralFunctionsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDGeneralFunctionsEvents_Event
    {
        event IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler JogIncrementWritten;
        event IDGeneralFunctionsEvents_CncModeWrittenEventHandler CncModeWritten;
        event IDGeneralFunctionsEvents_VariableWrittenEventHandler VariableWritten;
        event IDGeneralFunctionsEvents_OnCncStartEventHandler OnCncStart;
        event IDGeneralFunctionsEvents_OnCncStopEventHandler OnCncStop;
        event IDGeneralFunctionsEvents_OnCncResetEventHandler OnCncReset;
        event IDGeneralFunctionsEvents_ProgramActivatedEventHandler ProgramActivated;
        /// <summary>
        /// GlobalErrorHandler is the one event of the first block with no 2-suffixed counterpart in
        /// the second block.
        /// </summary>
        event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler GlobalErrorHandler;
        event IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler OnCncStartIndepChannel;
        event IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler OnCncStopIndepChannel;
        event IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler OnCncResetIndepChannel;
        event IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler OnCncEmcyRetract;
        event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler OnCncEmcyRetractIndepChannel;
        event IDGeneralFunctionsEvents_OnCncSkipEventHandler OnCncSkip;
        event IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler OnCncSkipIndepChannel;
        event IDGeneralFunctionsEvents_OnCncM01EventHandler OnCncM01;
        event IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler OnCncM01IndepChannel;
        event IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler OnCncAxisRecall;
        event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler OnCncAxisRecallIndepChannel;
        event IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler OnCncCancelLagError;
        /// <summary>
        /// The second block starts here and repeats the first block's order with a 2 suffix, except
        /// that GlobalErrorHandler is skipped and OnCncM01 becomes OnCncM012. Base and 2 forms are
        /// separate subscriptions.
        /// </summary>
        event IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler JogIncrementWritten2;
        event IDGeneralFunctionsEvents_CncModeWritten2EventHandler CncModeWritten2;
        event IDGeneralFunctionsEvents_VariableWritten2EventHandler VariableWritten2;
        event IDGeneralFunctionsEvents_OnCncStart2EventHandler OnCncStart2;
        event IDGeneralFunctionsEvents_OnCncStop2EventHandler OnCncStop2;
        event IDGeneralFunctionsEvents_OnCncReset2EventHandler OnCncReset2;
        event IDGeneralFunctionsEvents_ProgramActivated2EventHandler ProgramActivated2;
        event IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler OnCncStartIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler OnCncStopIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler OnCncResetIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler OnCncEmcyRetract2;
        event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler OnCncEmcyRetractIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncSkip2EventHandler OnCncSkip2;
        event IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler OnCncSkipIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncM012EventHandler OnCncM012;
        event IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler OnCncM01IndepChannel2;
        event IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler OnCncAxisRecall2;
        event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler OnCncAxisRecallIndepChannel2;
        event IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler OnCncCancelLagError2;
        /// <summary>
        /// The last three events fall outside both blocks and have no numbered form.
        /// </summary>
        event IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler OnSkipLevelWritten;
        event IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler OnCncResetCompleted;
        event IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler OnCncResetIndepChannelCompleted;
    }

    /// <summary>
    /// ErrorHandler is declared as an event, not a handler method, so code attaches a delegate to
    /// it like any other event.
    /// </summary>
    [ComEventInterface(typeof(IDGroupManagerEvents), typeof(IDGroupManagerEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDGroupManagerEvents_Event
    {
        event IDGroupManagerEvents_ErrorHandlerEventHandler ErrorHandler;
        event IDGroupManagerEvents_AssignmentChangedEventHandler AssignmentChanged;
    }

    /// <summary>
    /// Declares the same three names as IDServoControlledAxisEvents_Event: ValueChanged,
    /// ReadOnceValue and Written. The delegate types differ, so a subscription on one interface
    /// does not reach the other.
    /// </summary>
    [ComEventInterface(typeof(IDHomeStatusEvents), typeof(IDHomeStatusEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDHomeStatusEvents_Event
    {
        event IDHomeStatusEvents_ValueChangedEventHandler ValueChanged;
        event IDHomeStatusEvents_ReadOnceValueEventHandler ReadOnceValue;
        event IDHomeStatusEvents_WrittenEventHandler Written;
    }

    /// <summary>
    /// ValuesChanged is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDInterpoEvents), typeof(IDInterpoEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDInterpoEvents_Event
    {
        event IDInterpoEvents_ValuesChangedEventHandler ValuesChanged;
    }

    /// <summary>
    /// Updated is the only event of this interface; it has no numbered or ReadOnce form.
    /// </summary>
    [ComEventInterface(typeof(IDMainCncDataEvents), typeof(IDMainCncDataEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDMainCncDataEvents_Event
    {
        event IDMainCncDataEvents_UpdatedEventHandler Updated;
    }

    /// <summary>
    /// CommandWritten is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDMdiCommandEvents), typeof(IDMdiCommandEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDMdiCommandEvents_Event
    {
        event IDMdiCommandEvents_CommandWrittenEventHandler CommandWritten;
    }

    /// <summary>
    /// NCKCommunicationTimes and ShortNCKCommunicationTimes are separate events, so subscribing to
    /// one does not deliver the other.
    /// </summary>
    [ComEventInterface(typeof(IDMonitorEvents), typeof(IDMonitorEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDMonitorEvents_Event
    {
        event IDMonitorEvents_ObjectCountsEventHandler ObjectCounts;
        event IDMonitorEvents_RTSCommunicationTimesEventHandler RTSCommunicationTimes;
        event IDMonitorEvents_NCKCommunicationTimesEventHandler NCKCommunicationTimes;
        event IDMonitorEvents_ProcessInformationEventHandler ProcessInformation;
        event IDMonitorEvents_ShortNCKCommunicationTimesEventHandler ShortNCKCommunicationTimes;
    }

    /// <summary>
    /// SamplingStartTime has no counterpart in IDDriveOscilloscopeEvents_Event, and this interface
    /// declares no failure events, unlike that one.
    /// </summary>
    [ComEventInterface(typeof(IDNCKOscilloscopeEvents), typeof(IDNCKOscilloscopeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDNCKOscilloscopeEvents_Event
    {
        event IDNCKOscilloscopeEvents_ConfigSetupFinishedEventHandler ConfigSetupFinished;
        event IDNCKOscilloscopeEvents_SamplingStartedEventHandler SamplingStarted;
        event IDNCKOscilloscopeEvents_SamplingStoppedEventHandler SamplingStopped;
        event IDNCKOscilloscopeEvents_RecordingValueChangedEventHandler RecordingValueChanged;
        event IDNCKOscilloscopeEvents_RecordingStartedEventHandler RecordingStarted;
        event IDNCKOscilloscopeEvents_RecordingStoppedEventHandler RecordingStopped;
        event IDNCKOscilloscopeEvents_SamplingStartTimeEventHandler SamplingStartTime;
    }

    /// <summary>
    /// Pairs with IDNCKParameterEvents, whose six events follow DispIds 1 to 6 in the same order.
    /// ValueChanged matches the callback with short Address and Value; ValueChanged2 matches the
    /// eight-argument callback that ends in UserTag.
    /// </summary>
    [ComEventInterface(typeof(IDNCKParameterEvents), typeof(IDNCKParameterEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDNCKParameterEvents_Event
    {
        event IDNCKParameterEvents_ValueChangedEventHandler ValueChanged;
        event IDNCKParameterEvents_ParameterWrittenEventHandler ParameterWritten;
        event IDNCKParameterEvents_ValueChanged2EventHandler ValueChanged2;
        event IDNCKParameterEvents_ParameterStaticWrittenEventHandler ParameterStaticWritten;
        event IDNCKParameterEvents_ParameterTableValueChangedEventHandler ParameterTableValueChanged;
        event IDNCKParameterEvents_ParameterTableCompletedEventHandler ParameterTableCompleted;
    }

    /// <summary>
    /// Start, stop and reset-max-time completions of the task monitor, and start and stop
    /// completions of DynOp monitoring, each raise their own event, so a caller awaiting one
    /// completion must attach to that exact event.
    /// </summary>
    [ComEventInterface(typeof(IDNCKTaskMonitorEvents), typeof(IDNCKTaskMonitorEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDNCKTaskMonitorEvents_Event
    {
        event IDNCKTaskMonitorEvents_ValueChangedEventHandler ValueChanged;
        event IDNCKTaskMonitorEvents_TaskMonitorStartCompletedEventHandler TaskMonitorStartCompleted;
        event IDNCKTaskMonitorEvents_TaskMonitorStopCompletedEventHandler TaskMonitorStopCompleted;
        event IDNCKTaskMonitorEvents_TaskMonitorResetMaxTimeCompletedEventHandler TaskMonitorResetMaxTimeCompleted;
        event IDNCKTaskMonitorEvents_DynOpMonitorStartCompletedEventHandler DynOpMonitorStartCompleted;
        event IDNCKTaskMonitorEvents_DynOpMonitorStopCompletedEventHandler DynOpMonitorStopCompleted;
    }

    /// <summary>
    /// Completed and Failed are separate events. DeleteFailed is separate from Failed, so a handler
    /// on Failed does not see failures reported through DeleteFailed.
    /// </summary>
    [ComEventInterface(typeof(IDNumDirectoryEvents), typeof(IDNumDirectoryEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDNumDirectoryEvents_Event
    {
        event IDNumDirectoryEvents_CompletedEventHandler Completed;
        event IDNumDirectoryEvents_FailedEventHandler Failed;
        event IDNumDirectoryEvents_ReadedFileEventHandler ReadedFile;
        event IDNumDirectoryEvents_DeletedPrgEventHandler DeletedPrg;
        event IDNumDirectoryEvents_DeleteFailedEventHandler DeleteFailed;
        event IDNumDirectoryEvents_MemorySizeEventHandler MemorySize;
        event IDNumDirectoryEvents_DirectoryChangedEventHandler DirectoryChanged;
        event IDNumDirectoryEvents_FileExistReadEventHandler FileExistRead;
        event IDNumDirectoryEvents_ReadedFile2EventHandler ReadedFile2;
    }

    /// <summary>
    /// Each Written, Cleared or Completed event is its own subscription; attaching
    /// SaveRetainsCompleted, for example, does not report RestoreRetainsCompleted.
    /// </summary>
    [ComEventInterface(typeof(IDPlcApplicationEvents), typeof(IDPlcApplicationEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDPlcApplicationEvents_Event
    {
        event IDPlcApplicationEvents_ApplicationInfoReadEventHandler ApplicationInfoRead;
        event IDPlcApplicationEvents_ApplicationListReadEventHandler ApplicationListRead;
        event IDPlcApplicationEvents_ApplicationStatusReadEventHandler ApplicationStatusRead;
        event IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler ApplicationStatusWritten;
        event IDPlcApplicationEvents_NCKNVRAMClearedEventHandler NCKNVRAMCleared;
        event IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler RegisterBootApplicationWritten;
        event IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler ReloadBootApplicationWritten;
        event IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler ResetApplicationAndRunWritten;
        event IDPlcApplicationEvents_ResetApplicationWrittenEventHandler ResetApplicationWritten;
        event IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler ResetOriginDeviceWritten;
        event IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler RestoreRetainsCompleted;
        event IDPlcApplicationEvents_SaveRetainsCompletedEventHandler SaveRetainsCompleted;
    }

    /// <summary>
    /// Continuous and ReadOnce forms are separate: ReadVariablesChanged versus
    /// ReadOnceVariablesChanged, and InvalidReadList versus ReadOnceInvalidReadList.
    /// VariablesWritten and VariablesWritten2 are also distinct.
    /// </summary>
    [ComEventInterface(typeof(IDPlcVariablesEvents), typeof(IDPlcVariablesEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDPlcVariablesEvents_Event
    {
        event IDPlcVariablesEvents_AbortReadVariablesEventHandler AbortReadVariables;
        event IDPlcVariablesEvents_InvalidReadListEventHandler InvalidReadList;
        event IDPlcVariablesEvents_ReadOnceInvalidReadListEventHandler ReadOnceInvalidReadList;
        event IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler ReadOnceVariablesChanged;
        event IDPlcVariablesEvents_ReadVariablesChangedEventHandler ReadVariablesChanged;
        event IDPlcVariablesEvents_SymbolsEventHandler Symbols;
        event IDPlcVariablesEvents_VariablesWrittenEventHandler VariablesWritten;
        event IDPlcVariablesEvents_VariablesWritten2EventHandler VariablesWritten2;
    }

    /// <summary>
    /// Pairs with IDPositionEvents. Its twelve events follow DispIds 1 to 12 in order, and the six
    /// ReadOnce events match the callbacks that take the int lHandle in place of the index VARIANT.
    /// </summary>
    [ComEventInterface(typeof(IDPositionEvents), typeof(IDPositionEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDPositionEvents_Event
    {
        event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged;
        event IDPositionEvents_PositionChangedEventHandler PositionChanged;
        event IDPositionEvents_DeltaChangedEventHandler DeltaChanged;
        event IDPositionEvents_OffsetChangedEventHandler OffsetChanged;
        event IDPositionEvents_EndposChangedEventHandler EndposChanged;
        event IDPositionEvents_ValuesChangedEventHandler ValuesChanged;
        event IDPositionEvents_ReadOnceValidAxisChangedEventHandler ReadOnceValidAxisChanged;
        event IDPositionEvents_ReadOncePositionChangedEventHandler ReadOncePositionChanged;
        event IDPositionEvents_ReadOnceDeltaChangedEventHandler ReadOnceDeltaChanged;
        event IDPositionEvents_ReadOnceOffsetChangedEventHandler ReadOnceOffsetChanged;
        event IDPositionEvents_ReadOnceEndposChangedEventHandler ReadOnceEndposChanged;
        event IDPositionEvents_ReadOnceValuesChangedEventHandler ReadOnceValuesChanged;
    }

    /// <summary>
    /// ValuesChanged and ReadOnceValuesChanged are separate, so code that wants both continuous and
    /// ReadOnce results must subscribe to both.
    /// </summary>
    [ComEventInterface(typeof(IDProgStatusEvents), typeof(IDProgStatusEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDProgStatusEvents_Event
    {
        event IDProgStatusEvents_ValuesChangedEventHandler ValuesChanged;
        event IDProgStatusEvents_ReadOnceValuesChangedEventHandler ReadOnceValuesChanged;
    }

    /// <summary>
    /// ValueChanged and ValueChanged2 are separate events with separate delegate types, so
    /// attaching one never delivers the other.
    /// </summary>
    [ComEventInterface(typeof(IDReadAccelerationEvents), typeof(IDReadAccelerationEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadAccelerationEvents_Event
    {
        event IDReadAccelerationEvents_ValueChangedEventHandler ValueChanged;
        event IDReadAccelerationEvents_ValueChanged2EventHandler ValueChanged2;
    }

    /// <summary>
    /// Pairs with IDReadActiveLineNumberEvents and its (value, sender) callback.
    /// </summary>
    [ComEventInterface(typeof(IDReadActiveLineNumberEvents), typeof(IDReadActiveLineNumberEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadActiveLineNumberEvents_Event
    {
        event IDReadActiveLineNumberEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged and ValueChanged2 are separate subscriptions; a handler attached to one does
    /// not see calls raised through the other.
    /// </summary>
    [ComEventInterface(typeof(IDReadAngularOffsetEvents), typeof(IDReadAngularOffsetEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadAngularOffsetEvents_Event
    {
        event IDReadAngularOffsetEvents_ValueChangedEventHandler ValueChanged;
        event IDReadAngularOffsetEvents_ValueChanged2EventHandler ValueChanged2;
    }

    /// <summary>
    /// Pairs with IDReadChannelInfosEvents, whose callback passes inx and val, both as VARIANTs.
    /// </summary>
    [ComEventInterface(typeof(IDReadChannelInfosEvents), typeof(IDReadChannelInfosEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadChannelInfosEvents_Event
    {
        event IDReadChannelInfosEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged through ValueChanged4 are four independent events; a subscriber to ValueChanged
    /// receives nothing raised through the numbered forms.
    /// </summary>
    [ComEventInterface(typeof(IDReadCncErrorEvents), typeof(IDReadCncErrorEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadCncErrorEvents_Event
    {
        event IDReadCncErrorEvents_ValueChangedEventHandler ValueChanged;
        event IDReadCncErrorEvents_ValueChanged2EventHandler ValueChanged2;
        event IDReadCncErrorEvents_ValueChanged3EventHandler ValueChanged3;
        event IDReadCncErrorEvents_ValueChanged4EventHandler ValueChanged4;
    }

    /// <summary>
    /// Pairs with IDReadDATEvents and its (ParameterNumber, ReadValue) callback.
    /// </summary>
    [ComEventInterface(typeof(IDReadDATEvents), typeof(IDReadDATEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadDATEvents_Event
    {
        event IDReadDATEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadDriveAvailableEvents, which has the same (ParameterNumber, ReadValue) shape
    /// as the DAT and feed-override callbacks.
    /// </summary>
    [ComEventInterface(typeof(IDReadDriveAvailableEvents), typeof(IDReadDriveAvailableEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadDriveAvailableEvents_Event
    {
        event IDReadDriveAvailableEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged is the only event here, with a delegate type specific to this interface.
    /// </summary>
    [ComEventInterface(typeof(IDReadDriveErrorEvents), typeof(IDReadDriveErrorEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadDriveErrorEvents_Event
    {
        event IDReadDriveErrorEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadDuplicateAxisEvents. Each of the four events matches a callback that passes
    /// varOld then varNew.
    /// </summary>
    [ComEventInterface(typeof(IDReadDuplicateAxisEvents), typeof(IDReadDuplicateAxisEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadDuplicateAxisEvents_Event
    {
        event IDReadDuplicateAxisEvents_ValidChangedEventHandler ValidChanged;
        event IDReadDuplicateAxisEvents_PositionChangedEventHandler PositionChanged;
        event IDReadDuplicateAxisEvents_DeltaChangedEventHandler DeltaChanged;
        event IDReadDuplicateAxisEvents_OffsetChangedEventHandler OffsetChanged;
    }

    /// <summary>
    /// Declares only the ReadOnce form, with no continuous ValueChanged event beside it.
    /// </summary>
    [ComEventInterface(typeof(IDReadDynOpCEvents), typeof(IDReadDynOpCEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadDynOpCEvents_Event
    {
        event IDReadDynOpCEvents_ReadOnceDynOpCEventHandler ReadOnceDynOpC;
    }

    /// <summary>
    /// ValueChanged, ValueChanged2 and ValueChanged3 are three independent subscriptions.
    /// </summary>
    [ComEventInterface(typeof(IDReadELSEvents), typeof(IDReadELSEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadELSEvents_Event
    {
        event IDReadELSEvents_ValueChangedEventHandler ValueChanged;
        event IDReadELSEvents_ValueChanged2EventHandler ValueChanged2;
        event IDReadELSEvents_ValueChanged3EventHandler ValueChanged3;
    }

    /// <summary>
    /// ValueChanged is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDReadEquivalentAddressEvents), typeof(IDReadEquivalentAddressEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadEquivalentAddressEvents_Event
    {
        event IDReadEquivalentAddressEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadGroupSynchronisationEvents and its (value, sender) callback.
    /// </summary>
    [ComEventInterface(typeof(IDReadGroupSynchronisationEvents), typeof(IDReadGroupSynchronisationEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadGroupSynchronisationEvents_Event
    {
        event IDReadGroupSynchronisationEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged and ValueChanged2 are separate events; each needs its own handler attachment.
    /// </summary>
    [ComEventInterface(typeof(IDReadLoopCountEvents), typeof(IDReadLoopCountEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadLoopCountEvents_Event
    {
        event IDReadLoopCountEvents_ValueChangedEventHandler ValueChanged;
        event IDReadLoopCountEvents_ValueChanged2EventHandler ValueChanged2;
    }

    /// <summary>
    /// Pairs with IDReadMirrorAxisEvents, whose callback passes Tag before Value.
    /// </summary>
    [ComEventInterface(typeof(IDReadMirrorAxisEvents), typeof(IDReadMirrorAxisEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadMirrorAxisEvents_Event
    {
        event IDReadMirrorAxisEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDReadNCKSymbolicVariablesEvents), typeof(IDReadNCKSymbolicVariablesEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadNCKSymbolicVariablesEvents_Event
    {
        event IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadOffsetOnBlockEvents, which has the same (Tag, Value) shape as the
    /// mirror-axis callback.
    /// </summary>
    [ComEventInterface(typeof(IDReadOffsetOnBlockEvents), typeof(IDReadOffsetOnBlockEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadOffsetOnBlockEvents_Event
    {
        event IDReadOffsetOnBlockEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged and ValueChanged2 are independent events with distinct delegate types.
    /// </summary>
    [ComEventInterface(typeof(IDReadOperatorMessageEvents), typeof(IDReadOperatorMessageEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadOperatorMessageEvents_Event
    {
        event IDReadOperatorMessageEvents_ValueChangedEventHandler ValueChanged;
        event IDReadOperatorMessageEvents_ValueChanged2EventHandler ValueChanged2;
    }

    /// <summary>
    /// Pairs with IDReadPhysicalAxesEvents and its (value, sender) callback.
    /// </summary>
    [ComEventInterface(typeof(IDReadPhysicalAxesEvents), typeof(IDReadPhysicalAxesEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadPhysicalAxesEvents_Event
    {
        event IDReadPhysicalAxesEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadProgramTreeEvents. ValueChanged matches the single-string callback, and
    /// MainProgramChanged matches the callback that takes sender and programName as strings.
    /// </summary>
    [ComEventInterface(typeof(IDReadProgramTreeEvents), typeof(IDReadProgramTreeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadProgramTreeEvents_Event
    {
        event IDReadProgramTreeEvents_ValueChangedEventHandler ValueChanged;
        event IDReadProgramTreeEvents_MainProgramChangedEventHandler MainProgramChanged;
    }

    /// <summary>
    /// ValueChanged is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDReadSolicitedInputEvents), typeof(IDReadSolicitedInputEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadSolicitedInputEvents_Event
    {
        event IDReadSolicitedInputEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Pairs with IDReadSpindleCompleteEvents, whose two callbacks both pass sender before value.
    /// </summary>
    [ComEventInterface(typeof(IDReadSpindleCompleteEvents), typeof(IDReadSpindleCompleteEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadSpindleCompleteEvents_Event
    {
        event IDReadSpindleCompleteEvents_ValueChangedEventHandler ValueChanged;
        event IDReadSpindleCompleteEvents_ValueChanged2EventHandler ValueChanged2;
    }

    /// <summary>
    /// Pairs with IDReadSystemBootMessageEvents, whose callback passes index then value as
    /// VARIANTs.
    /// </summary>
    [ComEventInterface(typeof(IDReadSystemBootMessageEvents), typeof(IDReadSystemBootMessageEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadSystemBootMessageEvents_Event
    {
        event IDReadSystemBootMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged is the only event here and is distinct from the boot-message event above.
    /// </summary>
    [ComEventInterface(typeof(IDReadSystemMessageEvents), typeof(IDReadSystemMessageEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadSystemMessageEvents_Event
    {
        event IDReadSystemMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged is the only event of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDReadTestExectimeEvents), typeof(IDReadTestExectimeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDReadTestExectimeEvents_Event
    {
        event IDReadTestExectimeEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// ValueChanged here is separate from every event of IDRunTimeSystemEvents_Event, which is
    /// reached through a different cast.
    /// </summary>
    [ComEventInterface(typeof(IDRunTimeSystemErrorsEvents), typeof(IDRunTimeSystemErrorsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDRunTimeSystemErrorsEvents_Event
    {
        event IDRunTimeSystemErrorsEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Started and Finished, Changed and Completed, and Finished and ReinitializationStarted pairs
    /// are separate events. RTSWaitForInteraction and RTSWaitForInteraction2 likewise need separate
    /// attachments.
    /// </summary>
    [ComEventInterface(typeof(IDRunTimeSystemEvents), typeof(IDRunTimeSystemEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDRunTimeSystemEvents_Event
    {
        event IDRunTimeSystemEvents_CncApplikationLoadedEventHandler CncApplikationLoaded;
        event IDRunTimeSystemEvents_CncApplikationStateEventHandler CncApplikationState;
        event IDRunTimeSystemEvents_PlcStateEventHandler PlcState;
        event IDRunTimeSystemEvents_CncConfigurationEventHandler CncConfiguration;
        event IDRunTimeSystemEvents_FBPlcNameEventHandler FBPlcName;
        event IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler RTSWaitForInteraction;
        event IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler ServerInitializationFinished;
        event IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler ServerReinitializationStarted;
        event IDRunTimeSystemEvents_ScanNetworkChangedEventHandler ScanNetworkChanged;
        event IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler ScanNetworkCompleted;
        event IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler UploadSupportFileStarted;
        event IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler UploadSupportFileFinished;
        event IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler RTSWaitForInteraction2;
    }

    /// <summary>
    /// DirectoryEntry and DirectoryReaded are separate events, as are SysFileMapEntry and
    /// SysFileMapRead, so a subscriber needing both notifications of a pair must attach both.
    /// </summary>
    [ComEventInterface(typeof(IDRunTimeSystemFileEvents), typeof(IDRunTimeSystemFileEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDRunTimeSystemFileEvents_Event
    {
        event IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler DownloadFileFinished;
        event IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler UploadFileFinished;
        event IDRunTimeSystemFileEvents_DirectoryEntryEventHandler DirectoryEntry;
        event IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler DirectoryCreated;
        event IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler DirectoryRenamed;
        event IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler DirectoryDeleted;
        event IDRunTimeSystemFileEvents_FileRenamedEventHandler FileRenamed;
        event IDRunTimeSystemFileEvents_FileDeletedEventHandler FileDeleted;
        event IDRunTimeSystemFileEvents_DirectoryReadedEventHandler DirectoryReaded;
        event IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler SysFileMapEntry;
        event IDRunTimeSystemFileEvents_SysFileMapReadEventHandler SysFileMapRead;
    }

    /// <summary>
    /// Declares the same three event names as IDHomeStatusEvents_Event, each with a delegate type
    /// of this interface.
    /// </summary>
    [ComEventInterface(typeof(IDServoControlledAxisEvents), typeof(IDServoControlledAxisEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDServoControlledAxisEvents_Event
    {
        event IDServoControlledAxisEvents_ValueChangedEventHandler ValueChanged;
        event IDServoControlledAxisEvents_ReadOnceValueEventHandler ReadOnceValue;
        event IDServoControlledAxisEvents_WrittenEventHandler Written;
    }

    /// <summary>
    /// The ToolData events and the ToolManager events are separate subscriptions, even though both
    /// groups come from one interface.
    /// </summary>
    [ComEventInterface(typeof(IDToolEvents), typeof(IDToolEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDToolEvents_Event
    {
        event IDToolEvents_ToolDataChangedEventHandler ToolDataChanged;
        event IDToolEvents_ToolDataWrittenEventHandler ToolDataWritten;
        event IDToolEvents_DynamicToolDataWrittenEventHandler DynamicToolDataWritten;
        event IDToolEvents_ToolManagerDataChangedEventHandler ToolManagerDataChanged;
        event IDToolEvents_ToolManagerToolWrittenEventHandler ToolManagerToolWritten;
    }

    /// <summary>
    /// Names must be written exactly as declared, including ToolUnLoaded with a capital L and
    /// MagazinDataChanged, because C# matches event names case-sensitively.
    /// </summary>
    [ComEventInterface(typeof(IDToolManagementEvents), typeof(IDToolManagementEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDToolManagementEvents_Event
    {
        event IDToolManagementEvents_ToolLoadedEventHandler ToolLoaded;
        event IDToolManagementEvents_ToolUnLoadedEventHandler ToolUnLoaded;
        event IDToolManagementEvents_MagazinDataChangedEventHandler MagazinDataChanged;
        event IDToolManagementEvents_SpindleCorrectionChangedEventHandler SpindleCorrectionChanged;
        event IDToolManagementEvents_SpindleCorrectionWrittenEventHandler SpindleCorrectionWritten;
        event IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler SpindleDynToolCorrWritten;
        event IDToolManagementEvents_ToolStatusChangedEventHandler ToolStatusChanged;
    }

    /// <summary>
    /// The event line is lowercase and must be referenced as line, since C# distinguishes it from
    /// any Line.
    /// </summary>
    [ComEventInterface(typeof(IDUniteTestEvents), typeof(IDUniteTestEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDUniteTestEvents_Event
    {
        event IDUniteTestEvents_lineEventHandler line;
        event IDUniteTestEvents_FileTransferStatusEventHandler FileTransferStatus;
    }

    /// <summary>
    /// ValueChanged, VariableWritten and ReadOnceValueChanged each have a 2 form, declared
    /// interleaved rather than grouped. Each of the six is a separate subscription.
    /// </summary>
    [ComEventInterface(typeof(IDVariablesEvents), typeof(IDVariablesEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDVariablesEvents_Event
    {
        event IDVariablesEvents_ValueChangedEventHandler ValueChanged;
        event IDVariablesEvents_VariableWrittenEventHandler VariableWritten;
        event IDVariablesEvents_ReadOnceValueChangedEventHandler ReadOnceValueChanged;
        event IDVariablesEvents_VariableWritten2EventHandler VariableWritten2;
        event IDVariablesEvents_ValueChanged2EventHandler ValueChanged2;
        event IDVariablesEvents_ReadOnceValueChanged2EventHandler ReadOnceValueChanged2;
    }

    /// <summary>
    /// DATWritten and ExtendedDATWritten are separate events, so a subscriber to one receives
    /// nothing raised through the other.
    /// </summary>
    [ComEventInterface(typeof(IDWriteDATEvents), typeof(IDWriteDATEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface IDWriteDATEvents_Event
    {
        event IDWriteDATEvents_DATWrittenEventHandler DATWritten;
        event IDWriteDATEvents_ExtendedDATWrittenEventHandler ExtendedDATWritten;
    }
}
