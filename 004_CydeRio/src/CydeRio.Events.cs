/*
 * Declares the .NET event interfaces that clients use to subscribe to events raised by the
 * library's COM objects, with one interface per COM source interface. All of the interfaces carry
 * the same three attributes. ComEventInterface pairs the source interface, whose methods the
 * server calls, with the provider class that implements subscription, and the runtime creates that
 * provider with the COM object and forwards each += and -= to it. For IDGroupManagerEvents_Event,
 * the provider answers each += by advising a new sink on the server's connection point and each -=
 * by unadvising that sink. The interfaces themselves hold no state.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// FHidden hides the interface in type library browsers, and ComVisible(false) keeps it out of
    /// COM export, so it exists only for managed subscribers. The server never sees it; it calls
    /// the sink that implements the source interface named by the first typeof.
    /// </summary>
    [ComEventInterface(typeof(IDBatteryTimeEvents), typeof(IDBatteryTimeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDBatteryTimeEvents_Event
    {
        /// <summary>
        /// ValueChanged and TimeWritten have separate delegate types, so a delegate instance built
        /// for one cannot be passed to the other, even where the signatures match; a method group
        /// converts to either if its parameters fit.
        /// </summary>
        event IDBatteryTimeEvents_ValueChangedEventHandler ValueChanged;
        event IDBatteryTimeEvents_TimeWrittenEventHandler TimeWritten;
    }

    [ComEventInterface(typeof(IDBlockAHeadEvents), typeof(IDBlockAHeadEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDBlockAHeadEvents_Event
    {
        /// <summary>
        /// Each event is its own member with its own add and remove accessors, so a += on
        /// LineChanged attaches nothing to StatusChanged, and each needs its own -=.
        /// </summary>
        event IDBlockAHeadEvents_LineChangedEventHandler LineChanged;
        event IDBlockAHeadEvents_StatusChangedEventHandler StatusChanged;
    }

    [ComEventInterface(typeof(IDCatalogEvents), typeof(IDCatalogEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDCatalogEvents_Event
    {
        /// <summary>
        /// A single-event interface still names its own provider type in the attribute, because the
        /// runtime picks the provider per event interface, not per event.
        /// </summary>
        event IDCatalogEvents_DirectoryItemEventHandler DirectoryItem;
    }

    [ComEventInterface(typeof(IDCncModeEvents), typeof(IDCncModeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDCncModeEvents_Event
    {
        event IDCncModeEvents_ValueChangedEventHandler ValueChanged;
        /// <summary>
        /// CncModeWritten is also declared on IDGeneralFunctionsEvents_Event with a different
        /// delegate type. The two belong to different source interfaces and providers, so a handler
        /// attached here does not receive raises made through the other.
        /// </summary>
        event IDCncModeEvents_CncModeWrittenEventHandler CncModeWritten;
    }

    [ComEventInterface(typeof(IDCurrentBlockEvents), typeof(IDCurrentBlockEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDCurrentBlockEvents_Event
    {
        /// <summary>
        /// This event is ValuesChanged in the plural, as on IDInterpoEvents_Event,
        /// IDProgStatusEvents_Event, IDSpindleEvents_Event and IDPositionEvents_Event, whereas many
        /// other interfaces here use ValueChanged. C# names must match exactly, so the wrong form
        /// fails to compile rather than subscribing to nothing.
        /// </summary>
        event IDCurrentBlockEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [ComEventInterface(typeof(IDDat3AffectedAxisEvents), typeof(IDDat3AffectedAxisEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDat3AffectedAxisEvents_Event
    {
        event IDDat3AffectedAxisEvents_ValueChangedEventHandler ValueChanged;
        event IDDat3AffectedAxisEvents_WrittenEventHandler Written;
    }

    [ComEventInterface(typeof(IDDripfeedTransferEvents), typeof(IDDripfeedTransferEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDripfeedTransferEvents_Event
    {
        event IDDripfeedTransferEvents_ActivateStatusEventHandler ActivateStatus;
        event IDDripfeedTransferEvents_TransferStatusEventHandler TransferStatus;
        /// <summary>
        /// A client that needs all three of these events attaches three handlers, and a -= on one
        /// event removes nothing from the other two.
        /// </summary>
        event IDDripfeedTransferEvents_TransferFinishedEventHandler TransferFinished;
    }

    [ComEventInterface(typeof(IDDriveMemoryEvents), typeof(IDDriveMemoryEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveMemoryEvents_Event
    {
        event IDDriveMemoryEvents_MemoryReadEventHandler MemoryRead;
    }

    [ComEventInterface(typeof(IDDriveParameterEvents), typeof(IDDriveParameterEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveParameterEvents_Event
    {
        event IDDriveParameterEvents_ValueChangedEventHandler ValueChanged;
        event IDDriveParameterEvents_ParameterWrittenEventHandler ParameterWritten;
        event IDDriveParameterEvents_ParameterToMemWrittenEventHandler ParameterToMemWritten;
        event IDDriveParameterEvents_ChangeStateWrittenEventHandler ChangeStateWritten;
        event IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler IsDriveDefinitionFileAvailable;
    }

    [ComEventInterface(typeof(IDDriveStatusEvents), typeof(IDDriveStatusEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveStatusEvents_Event
    {
        /// <summary>
        /// IDDriveStatusEvents_Event and IDDriveParameterEvents_Event both declare ValueChanged but
        /// with different delegate types. The interface the COM object is subscribed through
        /// decides which source interface delivers the call.
        /// </summary>
        event IDDriveStatusEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDDriveTestpointParameterEvents), typeof(IDDriveTestpointParameterEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveTestpointParameterEvents_Event
    {
        event IDDriveTestpointParameterEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDDriveTestpointSettingsEvents), typeof(IDDriveTestpointSettingsEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveTestpointSettingsEvents_Event
    {
        event IDDriveTestpointSettingsEvents_ValueChangedEventHandler ValueChanged;
        event IDDriveTestpointSettingsEvents_SettingsWrittenEventHandler SettingsWritten;
    }

    [ComEventInterface(typeof(IDDriveTestpointValueEvents), typeof(IDDriveTestpointValueEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDDriveTestpointValueEvents_Event
    {
        event IDDriveTestpointValueEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDEndPositionEvents), typeof(IDEndPositionEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDEndPositionEvents_Event
    {
        event IDEndPositionEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDFeedOverrideEvents), typeof(IDFeedOverrideEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDFeedOverrideEvents_Event
    {
        event IDFeedOverrideEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDFileAccessDirectEvents), typeof(IDFileAccessDirectEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDFileAccessDirectEvents_Event
    {
        event IDFileAccessDirectEvents_LineReadEventHandler LineRead;
        event IDFileAccessDirectEvents_LineWrittenEventHandler LineWritten;
    }

    [ComEventInterface(typeof(IDFileTransferEvents), typeof(IDFileTransferEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDFileTransferEvents_Event
    {
        /// <summary>
        /// All ten events on this interface come through the single source interface named in the
        /// attribute. Each += is still a separate subscription request handed to the provider.
        /// </summary>
        event IDFileTransferEvents_BytesTransferedEventHandler BytesTransfered;
        event IDFileTransferEvents_CompletedEventHandler Completed;
        event IDFileTransferEvents_FailedEventHandler Failed;
        event IDFileTransferEvents_AllCompletedEventHandler AllCompleted;
        event IDFileTransferEvents_TransferStartedEventHandler TransferStarted;
        event IDFileTransferEvents_ProgDeletedEventHandler ProgDeleted;
        event IDFileTransferEvents_DownloadChannelClearedEventHandler DownloadChannelCleared;
        event IDFileTransferEvents_UploadChannelClearedEventHandler UploadChannelCleared;
        event IDFileTransferEvents_GenericIsoBlockErrorEventHandler GenericIsoBlockError;
        event IDFileTransferEvents_FileRenamedEventHandler FileRenamed;
    }

    [ComEventInterface(typeof(IDFunctionsGEvents), typeof(IDFunctionsGEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDFunctionsGEvents_Event
    {
        /// <summary>
        /// GFunctionsChanged and the MFunctionsChanged event of IDFunctionsMEvents_Event come from
        /// different source interfaces. Watching both needs two subscriptions through two event
        /// interfaces, each with its own provider.
        /// </summary>
        event IDFunctionsGEvents_GFunctionsChangedEventHandler GFunctionsChanged;
    }

    [ComEventInterface(typeof(IDFunctionsMEvents), typeof(IDFunctionsMEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDFunctionsMEvents_Event
    {
        event IDFunctionsMEvents_MFunctionsChangedEventHandler MFunctionsChanged;
    }

    [ComEventInterface(typeof(IDGeneralFunctionsEvents), typeof(IDGeneralFunctionsEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDGeneralFunctionsEvents_Event
    {
        event IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler AdoptMachinparameterWritten;
        event IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler JogIncrementWritten;
        event IDGeneralFunctionsEvents_CncModeWrittenEventHandler CncModeWritten;
        event IDGeneralFunctionsEvents_VariableWrittenEventHandler VariableWritten;
        event IDGeneralFunctionsEvents_OnCncStartEventHandler OnCncStart;
        event IDGeneralFunctionsEvents_OnCncStopEventHandler OnCncStop;
        event IDGeneralFunctionsEvents_OnCncResetEventHandler OnCncReset;
        event IDGeneralFunctionsEvents_OnPlcRunEventHandler OnPlcRun;
        event IDGeneralFunctionsEvents_OnPlcStopEventHandler OnPlcStop;
        event IDGeneralFunctionsEvents_OnPlcInitEventHandler OnPlcInit;
        event IDGeneralFunctionsEvents_ProgramActivatedEventHandler ProgramActivated;
        event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler GlobalErrorHandler;
        event IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler OnClearCncMemory;
        event IDGeneralFunctionsEvents_OnCncRebootEventHandler OnCncReboot;
    }

    /// <summary>
    /// For this interface the provider's code is shown. A += reaches its explicit event accessor,
    /// which calls add_ErrorHandler or add_AssignmentChanged. Under a lock on the provider, the
    /// first call runs Init to find the connection point. Each call then advises a new sink holding
    /// only that handler and keeps the sink with its cookie. A -= unadvises the first sink whose
    /// delegate equals the handler and ignores a handler it cannot find.
    /// </summary>
    [ComEventInterface(typeof(IDGroupManagerEvents), typeof(IDGroupManagerEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDGroupManagerEvents_Event
    {
        /// <summary>
        /// The sink passes errorText and errorCode straight to the handler, so the delegate
        /// receives a string and a short as the server sent them. A sink that holds no ErrorHandler
        /// delegate drops the call.
        /// </summary>
        event IDGroupManagerEvents_ErrorHandlerEventHandler ErrorHandler;
        /// <summary>
        /// AssignmentChanged sinks sit in the same list as ErrorHandler sinks, and the connection
        /// point is released only when that shared list empties. For example, with one handler on
        /// each event the list holds 2. Removing the ErrorHandler one leaves 1 and keeps the point.
        /// Removing the AssignmentChanged one then sees a count of 1, releases the point and nulls
        /// the list, so the next += runs Init again.
        /// </summary>
        event IDGroupManagerEvents_AssignmentChangedEventHandler AssignmentChanged;
    }

    [ComEventInterface(typeof(IDInterpoEvents), typeof(IDInterpoEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDInterpoEvents_Event
    {
        event IDInterpoEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [ComEventInterface(typeof(IDMainCncDataEvents), typeof(IDMainCncDataEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDMainCncDataEvents_Event
    {
        event IDMainCncDataEvents_UpdatedEventHandler Updated;
    }

    [ComEventInterface(typeof(IDMdiCommandEvents), typeof(IDMdiCommandEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDMdiCommandEvents_Event
    {
        event IDMdiCommandEvents_CommandWrittenEventHandler CommandWritten;
    }

    [ComEventInterface(typeof(IDNumDirectoryEvents), typeof(IDNumDirectoryEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDNumDirectoryEvents_Event
    {
        /// <summary>
        /// Completed and Failed also appear on IDFileTransferEvents_Event with other delegate
        /// types. Attaching here does not attach to those, because the two interfaces pair with
        /// different source interfaces.
        /// </summary>
        event IDNumDirectoryEvents_CompletedEventHandler Completed;
        event IDNumDirectoryEvents_FailedEventHandler Failed;
        event IDNumDirectoryEvents_ReadedFileEventHandler ReadedFile;
        event IDNumDirectoryEvents_DeletedPrgEventHandler DeletedPrg;
        event IDNumDirectoryEvents_DeleteFailedEventHandler DeleteFailed;
        event IDNumDirectoryEvents_MemorySizeEventHandler MemorySize;
    }

    [ComEventInterface(typeof(IDPositionEvents), typeof(IDPositionEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDPositionEvents_Event
    {
        /// <summary>
        /// The name here is ValidAxisChanged, while IDReadDuplicateAxisEvents_Event uses
        /// ValidChanged, so code written against both has to use each name as declared.
        /// </summary>
        event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged;
        /// <summary>
        /// PositionChanged, DeltaChanged and OffsetChanged also exist on
        /// IDReadDuplicateAxisEvents_Event, each with a delegate type of that interface. A delegate
        /// instance made for one set must be rebuilt as the other type before it can be attached to
        /// the other set.
        /// </summary>
        event IDPositionEvents_PositionChangedEventHandler PositionChanged;
        event IDPositionEvents_DeltaChangedEventHandler DeltaChanged;
        event IDPositionEvents_OffsetChangedEventHandler OffsetChanged;
        event IDPositionEvents_EndposChangedEventHandler EndposChanged;
        event IDPositionEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [ComEventInterface(typeof(IDProgStatusEvents), typeof(IDProgStatusEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDProgStatusEvents_Event
    {
        event IDProgStatusEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [ComEventInterface(typeof(IDReadAccelerationEvents), typeof(IDReadAccelerationEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadAccelerationEvents_Event
    {
        event IDReadAccelerationEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadAngularOffsetEvents), typeof(IDReadAngularOffsetEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadAngularOffsetEvents_Event
    {
        event IDReadAngularOffsetEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadCncErrorEvents), typeof(IDReadCncErrorEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadCncErrorEvents_Event
    {
        event IDReadCncErrorEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadDriveAvailableEvents), typeof(IDReadDriveAvailableEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadDriveAvailableEvents_Event
    {
        event IDReadDriveAvailableEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadDriveErrorEvents), typeof(IDReadDriveErrorEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadDriveErrorEvents_Event
    {
        event IDReadDriveErrorEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadDuplicateAxisEvents), typeof(IDReadDuplicateAxisEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadDuplicateAxisEvents_Event
    {
        event IDReadDuplicateAxisEvents_ValidChangedEventHandler ValidChanged;
        event IDReadDuplicateAxisEvents_PositionChangedEventHandler PositionChanged;
        event IDReadDuplicateAxisEvents_DeltaChangedEventHandler DeltaChanged;
        event IDReadDuplicateAxisEvents_OffsetChangedEventHandler OffsetChanged;
    }

    [ComEventInterface(typeof(IDReadELSEvents), typeof(IDReadELSEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadELSEvents_Event
    {
        event IDReadELSEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadEquivalentAddressEvents), typeof(IDReadEquivalentAddressEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadEquivalentAddressEvents_Event
    {
        event IDReadEquivalentAddressEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadGroupSynchronisationEvents), typeof(IDReadGroupSynchronisationEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadGroupSynchronisationEvents_Event
    {
        event IDReadGroupSynchronisationEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadLoopCountEvents), typeof(IDReadLoopCountEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadLoopCountEvents_Event
    {
        event IDReadLoopCountEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadMirrorAxisEvents), typeof(IDReadMirrorAxisEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadMirrorAxisEvents_Event
    {
        event IDReadMirrorAxisEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadOffsetOnBlockEvents), typeof(IDReadOffsetOnBlockEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadOffsetOnBlockEvents_Event
    {
        event IDReadOffsetOnBlockEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadOperatorMessageEvents), typeof(IDReadOperatorMessageEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadOperatorMessageEvents_Event
    {
        event IDReadOperatorMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadPhysicalAxesEvents), typeof(IDReadPhysicalAxesEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadPhysicalAxesEvents_Event
    {
        event IDReadPhysicalAxesEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadPlcMessageEvents), typeof(IDReadPlcMessageEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadPlcMessageEvents_Event
    {
        event IDReadPlcMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadPlcVarListEvents), typeof(IDReadPlcVarListEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadPlcVarListEvents_Event
    {
        event IDReadPlcVarListEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadProgramTreeEvents), typeof(IDReadProgramTreeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadProgramTreeEvents_Event
    {
        event IDReadProgramTreeEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadSingleMachineparamEvents), typeof(IDReadSingleMachineparamEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadSingleMachineparamEvents_Event
    {
        event IDReadSingleMachineparamEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadSolicitedInputEvents), typeof(IDReadSolicitedInputEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadSolicitedInputEvents_Event
    {
        event IDReadSolicitedInputEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadSpindleCompleteEvents), typeof(IDReadSpindleCompleteEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadSpindleCompleteEvents_Event
    {
        event IDReadSpindleCompleteEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadSystemBootMessageEvents), typeof(IDReadSystemBootMessageEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadSystemBootMessageEvents_Event
    {
        event IDReadSystemBootMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadSystemMessageEvents), typeof(IDReadSystemMessageEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadSystemMessageEvents_Event
    {
        event IDReadSystemMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDReadTestExectimeEvents), typeof(IDReadTestExectimeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDReadTestExectimeEvents_Event
    {
        event IDReadTestExectimeEvents_ValueChangedEventHandler ValueChanged;
    }

    [ComEventInterface(typeof(IDSpindleEvents), typeof(IDSpindleEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDSpindleEvents_Event
    {
        event IDSpindleEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [ComEventInterface(typeof(IDSystemTimeEvents), typeof(IDSystemTimeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDSystemTimeEvents_Event
    {
        /// <summary>
        /// This interface declares the same two event names as IDBatteryTimeEvents_Event but has
        /// its own delegate types and source interface, so code that handles both must subscribe on
        /// each separately.
        /// </summary>
        event IDSystemTimeEvents_ValueChangedEventHandler ValueChanged;
        event IDSystemTimeEvents_TimeWrittenEventHandler TimeWritten;
    }

    [ComEventInterface(typeof(IDToolEvents), typeof(IDToolEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDToolEvents_Event
    {
        event IDToolEvents_ToolDataChangedEventHandler ToolDataChanged;
        event IDToolEvents_ToolDataWrittenEventHandler ToolDataWritten;
        /// <summary>
        /// ToolDataChanged, ToolDataWritten and DynamicToolDataWritten each use their own delegate
        /// type, and attaching to ToolDataWritten does not attach to DynamicToolDataWritten.
        /// </summary>
        event IDToolEvents_DynamicToolDataWrittenEventHandler DynamicToolDataWritten;
    }

    [ComEventInterface(typeof(IDUniteTestEvents), typeof(IDUniteTestEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDUniteTestEvents_Event
    {
        /// <summary>
        /// The event name line is lowercase. C# member lookup is case-sensitive, so subscribers
        /// must write it exactly as declared.
        /// </summary>
        event IDUniteTestEvents_lineEventHandler line;
        event IDUniteTestEvents_FileTransferStatusEventHandler FileTransferStatus;
        event IDUniteTestEvents_BufferResponseEventHandler BufferResponse;
    }

    [ComEventInterface(typeof(IDVariablesEvents), typeof(IDVariablesEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IDVariablesEvents_Event
    {
        event IDVariablesEvents_ValueChangedEventHandler ValueChanged;
        /// <summary>
        /// This VariableWritten and the one on IDGeneralFunctionsEvents_Event are separate events
        /// of separate interfaces with distinct delegate types. Handling writes reported by both
        /// therefore needs a subscription on each.
        /// </summary>
        event IDVariablesEvents_VariableWrittenEventHandler VariableWritten;
    }
}
