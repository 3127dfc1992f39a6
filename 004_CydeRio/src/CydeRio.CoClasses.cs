/*
 * Declares the interface types the rest of the program uses to create and talk to COM objects.
 * Every declaration has the same shape. ComImport marks it as an interface implemented by a COM
 * object rather than by .NET code. Guid gives the interface id the runtime asks for when a COM
 * object is cast to it, and CoClass names the class that `new` creates for it. Each interface adds
 * no members and inherits one method interface and one event interface, so a single reference
 * gives both calls and event subscriptions.
 */
using System.Runtime.InteropServices;

namespace CydeRio
{
    /// <summary>
    /// Because of the CoClass attribute, `new DBatteryTime()` compiles to creating a
    /// DBatteryTimeClass object and casting it to DBatteryTime, so callers create objects through
    /// the interface name; every declaration below works the same way.
    /// </summary>
    [ComImport]
    [Guid("D0BA6637-4DF9-4375-8D7F-EE431159F62C")]
    [CoClass(typeof(DBatteryTimeClass))]
    public interface DBatteryTime : IDBatteryTime, IDBatteryTimeEvents_Event
    {
    }

    /// <summary>
    /// The Guid here is the interface id: casting a COM object to DBlockAHead makes the runtime ask
    /// that object for exactly this value, and the cast fails with InvalidCastException if the
    /// object does not answer it.
    /// </summary>
    [ComImport]
    [Guid("6D517537-CBE8-42AD-B3A7-5A8B9D069783")]
    [CoClass(typeof(DBlockAHeadClass))]
    public interface DBlockAHead : IDBlockAHead, IDBlockAHeadEvents_Event
    {
    }

    /// <summary>
    /// The empty body adds no members; methods come from IDCatalog and events from
    /// IDCatalogEvents_Event, so one DCatalog reference serves both without a further cast.
    /// </summary>
    [ComImport]
    [Guid("98B337AB-E790-423E-A04C-64A3FCBFD782")]
    [CoClass(typeof(DCatalogClass))]
    public interface DCatalog : IDCatalog, IDCatalogEvents_Event
    {
    }

    [ComImport]
    [Guid("71EF5C5C-DA50-4D05-AF26-7A8C8C0CE6ED")]
    [CoClass(typeof(DCncModeClass))]
    public interface DCncMode : IDCncMode, IDCncModeEvents_Event
    {
    }

    /// <summary>
    /// The class named in typeof must exist at compile time; replacing DCurrentBlockClass here
    /// changes what `new DCurrentBlock()` creates without touching any call site.
    /// </summary>
    [ComImport]
    [Guid("D03FDF17-A0F7-11D4-BF6E-444553540000")]
    [CoClass(typeof(DCurrentBlockClass))]
    public interface DCurrentBlock : IDCurrentBlock, IDCurrentBlockEvents_Event
    {
    }

    [ComImport]
    [Guid("50B44B54-758D-4D93-B99E-9365EBA6915C")]
    [CoClass(typeof(DDat3AffectedAxisClass))]
    public interface DDat3AffectedAxis : IDDat3AffectedAxis, IDDat3AffectedAxisEvents_Event
    {
    }

    /// <summary>
    /// Its event base, IDDripfeedTransferEvents_Event, is the interface implemented by
    /// IDDripfeedTransferEvents_EventProvider, which carries the ActivateStatus, TransferStatus and
    /// TransferFinished subscriptions.
    /// </summary>
    [ComImport]
    [Guid("884A8F99-1B16-4DF7-8A59-17BE20601CC6")]
    [CoClass(typeof(DDripfeedTransferClass))]
    public interface DDripfeedTransfer : IDDripfeedTransfer, IDDripfeedTransferEvents_Event
    {
    }

    /// <summary>
    /// ComImport marks DDriveMemory as an interface defined by COM rather than by this assembly;
    /// calls through a reference to a COM object go to that object under the Guid that follows.
    /// </summary>
    [ComImport]
    [Guid("772B2269-CB76-4181-8263-D3E376592351")]
    [CoClass(typeof(DDriveMemoryClass))]
    public interface DDriveMemory : IDDriveMemory, IDDriveMemoryEvents_Event
    {
    }

    /// <summary>
    /// IDDriveParameterEvents_Event, its event base, is the interface
    /// IDDriveParameterEvents_EventProvider implements for the five drive parameter events, from
    /// ValueChanged to IsDriveDefinitionFileAvailable.
    /// </summary>
    [ComImport]
    [Guid("4DC9A2CC-BF17-4496-9C5F-502B2E54069E")]
    [CoClass(typeof(DDriveParameterClass))]
    public interface DDriveParameter : IDDriveParameter, IDDriveParameterEvents_Event
    {
    }

    [ComImport]
    [Guid("2AC1CC96-6506-4AF0-9FED-B498C1600394")]
    [CoClass(typeof(DDriveStatusClass))]
    public interface DDriveStatus : IDDriveStatus, IDDriveStatusEvents_Event
    {
    }

    [ComImport]
    [Guid("B1C45FAF-6866-4009-B9B1-06699A0E2982")]
    [CoClass(typeof(DDriveTestpointParameterClass))]
    public interface DDriveTestpointParameter : IDDriveTestpointParameter, IDDriveTestpointParameterEvents_Event
    {
    }

    [ComImport]
    [Guid("A0843269-4C5A-4077-B8A2-07963AC7C55D")]
    [CoClass(typeof(DDriveTestpointSettingsClass))]
    public interface DDriveTestpointSettings : IDDriveTestpointSettings, IDDriveTestpointSettingsEvents_Event
    {
    }

    [ComImport]
    [Guid("4F3E1A0E-04EE-4F7D-A4AB-B4E61CEEDB8B")]
    [CoClass(typeof(DDriveTestpointValueClass))]
    public interface DDriveTestpointValue : IDDriveTestpointValue, IDDriveTestpointValueEvents_Event
    {
    }

    /// <summary>
    /// The Guid string is parsed into the interface id; its letter case does not matter, but every
    /// digit does, since a changed digit is a different interface to COM.
    /// </summary>
    [ComImport]
    [Guid("A86CB674-C180-4E71-A46E-8AA6ABBFDBB9")]
    [CoClass(typeof(DEndPositionClass))]
    public interface DEndPosition : IDEndPosition, IDEndPositionEvents_Event
    {
    }

    [ComImport]
    [Guid("753848BD-1B93-4A33-A9AA-C27CF0BAC350")]
    [CoClass(typeof(DFeedOverrideClass))]
    public interface DFeedOverride : IDFeedOverride, IDFeedOverrideEvents_Event
    {
    }

    [ComImport]
    [Guid("CC221067-557F-4A0D-95D1-A95B4A84FFE2")]
    [CoClass(typeof(DFileAccessDirectClass))]
    public interface DFileAccessDirect : IDFileAccessDirect, IDFileAccessDirectEvents_Event
    {
    }

    [ComImport]
    [Guid("943E2A5B-B8CF-40B0-AB53-F882F31B179F")]
    [CoClass(typeof(DFileTransferClass))]
    public interface DFileTransfer : IDFileTransfer, IDFileTransferEvents_Event
    {
    }

    [ComImport]
    [Guid("8B6E15FC-7D41-4715-A72A-585C2DDFC1F4")]
    [CoClass(typeof(DFunctionsGClass))]
    public interface DFunctionsG : IDFunctionsG, IDFunctionsGEvents_Event
    {
    }

    [ComImport]
    [Guid("5D30E4AB-21E1-4E8E-87CF-E019337E8E71")]
    [CoClass(typeof(DFunctionsMClass))]
    public interface DFunctionsM : IDFunctionsM, IDFunctionsMEvents_Event
    {
    }

    [ComImport]
    [Guid("8B007959-41FA-4469-ACED-E02A94AA3151")]
    [CoClass(typeof(DGeneralFunctionsClass))]
    public interface DGeneralFunctions : IDGeneralFunctions, IDGeneralFunctionsEvents_Event
    {
    }

    [ComImport]
    [Guid("6F298766-EB69-4255-A31A-789C6C3844CD")]
    [CoClass(typeof(DGroupManagerClass))]
    public interface DGroupManager : IDGroupManager, IDGroupManagerEvents_Event
    {
    }

    [ComImport]
    [Guid("BCF3A416-7DE8-4AE0-AEB6-FEBC4F5414A3")]
    [CoClass(typeof(DInterpoClass))]
    public interface DInterpo : IDInterpo, IDInterpoEvents_Event
    {
    }

    [ComImport]
    [Guid("2065D547-D088-4F5B-ADDD-8A2FC2663555")]
    [CoClass(typeof(DMainCncDataClass))]
    public interface DMainCncData : IDMainCncData, IDMainCncDataEvents_Event
    {
    }

    [ComImport]
    [Guid("5DB03661-A4CC-11D4-BF6E-006097FA0204")]
    [CoClass(typeof(DMdiCommandClass))]
    public interface DMdiCommand : IDMdiCommand, IDMdiCommandEvents_Event
    {
    }

    [ComImport]
    [Guid("00EF2630-DD5A-474E-BA39-2DAD195E78C5")]
    [CoClass(typeof(DNumDirectoryClass))]
    public interface DNumDirectory : IDNumDirectory, IDNumDirectoryEvents_Event
    {
    }

    /// <summary>
    /// DPosition has no members of its own, so any member lookup on it resolves through IDPosition
    /// or IDPositionEvents_Event; a name declared in both bases would make unqualified access
    /// ambiguous.
    /// </summary>
    [ComImport]
    [Guid("B0710CA1-A817-11D4-BF6E-444553540000")]
    [CoClass(typeof(DPositionClass))]
    public interface DPosition : IDPosition, IDPositionEvents_Event
    {
    }

    [ComImport]
    [Guid("0CED8885-8140-41ED-B824-36B0CBD0BBDF")]
    [CoClass(typeof(DProgStatusClass))]
    public interface DProgStatus : IDProgStatus, IDProgStatusEvents_Event
    {
    }

    [ComImport]
    [Guid("35476A59-A142-44CA-AF7D-FB2AF27E5D58")]
    [CoClass(typeof(DReadAccelerationClass))]
    public interface DReadAcceleration : IDReadAcceleration, IDReadAccelerationEvents_Event
    {
    }

    [ComImport]
    [Guid("DD65E4B3-4569-4ACD-8593-83CBABF7B16A")]
    [CoClass(typeof(DReadAngularOffsetClass))]
    public interface DReadAngularOffset : IDReadAngularOffset, IDReadAngularOffsetEvents_Event
    {
    }

    [ComImport]
    [Guid("69E9AB49-A83B-44F3-9662-AD7BB808AA5D")]
    [CoClass(typeof(DReadCncErrorClass))]
    public interface DReadCncError : IDReadCncError, IDReadCncErrorEvents_Event
    {
    }

    [ComImport]
    [Guid("DD832028-3528-4452-B1DD-55C3966D5D1B")]
    [CoClass(typeof(DReadDriveAvailableClass))]
    public interface DReadDriveAvailable : IDReadDriveAvailable, IDReadDriveAvailableEvents_Event
    {
    }

    [ComImport]
    [Guid("AC290452-5A64-4A3E-B607-8B0F09E241F5")]
    [CoClass(typeof(DReadDriveErrorClass))]
    public interface DReadDriveError : IDReadDriveError, IDReadDriveErrorEvents_Event
    {
    }

    [ComImport]
    [Guid("B05F9C0C-0C3B-4A4C-BD61-69D7222B28C3")]
    [CoClass(typeof(DReadDuplicateAxisClass))]
    public interface DReadDuplicateAxis : IDReadDuplicateAxis, IDReadDuplicateAxisEvents_Event
    {
    }

    [ComImport]
    [Guid("FEEA378D-3235-40A8-B6FA-B9BF04A1CEBC")]
    [CoClass(typeof(DReadELSClass))]
    public interface DReadELS : IDReadELS, IDReadELSEvents_Event
    {
    }

    [ComImport]
    [Guid("B2FF84C1-651A-465B-94BC-B1ED4A9B6C10")]
    [CoClass(typeof(DReadEquivalentAddressClass))]
    public interface DReadEquivalentAddress : IDReadEquivalentAddress, IDReadEquivalentAddressEvents_Event
    {
    }

    [ComImport]
    [Guid("3346F4DA-6586-4BEF-90DC-331A2EC2447D")]
    [CoClass(typeof(DReadGroupSynchronisationClass))]
    public interface DReadGroupSynchronisation : IDReadGroupSynchronisation, IDReadGroupSynchronisationEvents_Event
    {
    }

    /// <summary>
    /// Interop matches these interfaces by Guid, not by name, so renaming DReadLoopCount in code
    /// leaves casts and creation working as long as the Guid and the CoClass type stay.
    /// </summary>
    [ComImport]
    [Guid("AAA83FFD-BC01-4945-8B4B-3DEEFC7BDD14")]
    [CoClass(typeof(DReadLoopCountClass))]
    public interface DReadLoopCount : IDReadLoopCount, IDReadLoopCountEvents_Event
    {
    }

    [ComImport]
    [Guid("9F68F24D-7D61-44A1-A11C-5CF130D9247C")]
    [CoClass(typeof(DReadMirrorAxisClass))]
    public interface DReadMirrorAxis : IDReadMirrorAxis, IDReadMirrorAxisEvents_Event
    {
    }

    [ComImport]
    [Guid("B24960BC-603A-416E-847A-6EE5BA8858F9")]
    [CoClass(typeof(DReadOffsetOnBlockClass))]
    public interface DReadOffsetOnBlock : IDReadOffsetOnBlock, IDReadOffsetOnBlockEvents_Event
    {
    }

    [ComImport]
    [Guid("99817BD1-4DCA-479B-8F95-4B45C8480D7A")]
    [CoClass(typeof(DReadOperatorMessageClass))]
    public interface DReadOperatorMessage : IDReadOperatorMessage, IDReadOperatorMessageEvents_Event
    {
    }

    [ComImport]
    [Guid("3FFC49CC-605C-497B-B91B-E0D81C52E37C")]
    [CoClass(typeof(DReadPhysicalAxesClass))]
    public interface DReadPhysicalAxes : IDReadPhysicalAxes, IDReadPhysicalAxesEvents_Event
    {
    }

    /// <summary>
    /// Nothing in these declarations creates or releases COM objects by itself; creation happens
    /// when code calls `new` on an interface such as DReadPlcMessage.
    /// </summary>
    [ComImport]
    [Guid("BBE22A54-0F6E-4ADE-94F6-05AFCE8A8449")]
    [CoClass(typeof(DReadPlcMessageClass))]
    public interface DReadPlcMessage : IDReadPlcMessage, IDReadPlcMessageEvents_Event
    {
    }

    [ComImport]
    [Guid("5877BE54-CBCD-4146-B89D-640489777B41")]
    [CoClass(typeof(DReadPlcVarListClass))]
    public interface DReadPlcVarList : IDReadPlcVarList, IDReadPlcVarListEvents_Event
    {
    }

    [ComImport]
    [Guid("48143A34-B02A-454F-9C6A-551015CA4C43")]
    [CoClass(typeof(DReadProgramTreeClass))]
    public interface DReadProgramTree : IDReadProgramTree, IDReadProgramTreeEvents_Event
    {
    }

    [ComImport]
    [Guid("B034C4A1-2338-45E7-9761-672CAD6B8575")]
    [CoClass(typeof(DReadSingleMachineparamClass))]
    public interface DReadSingleMachineparam : IDReadSingleMachineparam, IDReadSingleMachineparamEvents_Event
    {
    }

    [ComImport]
    [Guid("74810257-21A6-43B5-B35C-AE66E69EE654")]
    [CoClass(typeof(DReadSolicitedInputClass))]
    public interface DReadSolicitedInput : IDReadSolicitedInput, IDReadSolicitedInputEvents_Event
    {
    }

    [ComImport]
    [Guid("D56DE5BF-9F96-4CC5-8252-141D58E304B0")]
    [CoClass(typeof(DReadSpindleCompleteClass))]
    public interface DReadSpindleComplete : IDReadSpindleComplete, IDReadSpindleCompleteEvents_Event
    {
    }

    [ComImport]
    [Guid("B3C683ED-8125-4935-A141-A8B4F18B72C7")]
    [CoClass(typeof(DReadSystemBootMessageClass))]
    public interface DReadSystemBootMessage : IDReadSystemBootMessage, IDReadSystemBootMessageEvents_Event
    {
    }

    [ComImport]
    [Guid("259ED60F-B333-4C35-8934-054719E48465")]
    [CoClass(typeof(DReadSystemMessageClass))]
    public interface DReadSystemMessage : IDReadSystemMessage, IDReadSystemMessageEvents_Event
    {
    }

    [ComImport]
    [Guid("8FDBAF43-05FD-47DF-B147-1D5006BBE466")]
    [CoClass(typeof(DReadTestExectimeClass))]
    public interface DReadTestExectime : IDReadTestExectime, IDReadTestExectimeEvents_Event
    {
    }

    [ComImport]
    [Guid("E9568173-2496-44A2-B98D-BEF554B458A9")]
    [CoClass(typeof(DSpindleClass))]
    public interface DSpindle : IDSpindle, IDSpindleEvents_Event
    {
    }

    [ComImport]
    [Guid("5D7B8EB9-BEF7-4631-9D09-0F9140E8904A")]
    [CoClass(typeof(DSystemTimeClass))]
    public interface DSystemTime : IDSystemTime, IDSystemTimeEvents_Event
    {
    }

    [ComImport]
    [Guid("A608CF69-B4B8-4729-B49D-719E6D3773C8")]
    [CoClass(typeof(DToolClass))]
    public interface DTool : IDTool, IDToolEvents_Event
    {
    }

    /// <summary>
    /// IDUniteTestEvents_Event, the event base of DUniteTest, is what
    /// IDUniteTestEvents_EventProvider implements for the line, FileTransferStatus and
    /// BufferResponse events.
    /// </summary>
    [ComImport]
    [Guid("FFF3CF7E-BBF0-4863-8C4E-DA601237665E")]
    [CoClass(typeof(DUniteTestClass))]
    public interface DUniteTest : IDUniteTest, IDUniteTestEvents_Event
    {
    }

    /// <summary>
    /// Adding a declaration here needs an interface id, a class type for typeof in CoClass and both
    /// base interfaces; a typeof naming a class that does not exist stops the build.
    /// </summary>
    [ComImport]
    [Guid("35A7292B-763D-4F28-879F-26456A5193D1")]
    [CoClass(typeof(DVariablesClass))]
    public interface DVariables : IDVariables, IDVariablesEvents_Event
    {
    }
}
