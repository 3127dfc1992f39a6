/*
 * Declares one creatable interface for each object that the FXServer COM server exposes. Each
 * interface joins a method interface, named with a leading I, to an event interface ending in
 * Events_Event, so one reference can both call the object and subscribe to its events. The CoClass
 * attribute lets C# code write new on the interface, which actually creates the named Class type.
 * The bodies are empty because every member comes from the two interfaces that are joined.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// new DAxisTravelLimits() compiles to the creation of a DAxisTravelLimitsClass, and the object
    /// comes back typed as this interface.
    /// </summary>
    [ComImport, Guid("8434E159-6A07-4FC4-9F5D-ABC6D21D4771"), CoClass(typeof(DAxisTravelLimitsClass))]
    public interface DAxisTravelLimits : IDAxisTravelLimits, IDAxisTravelLimitsEvents_Event
    {
    }

    /// <summary>
    /// The Guid on a ComImport interface is the interface ID that the runtime asks the object for
    /// when a reference is cast to this type.
    /// </summary>
    [ComImport, Guid("E89610C9-2EB4-4794-B32C-C22D9E9ECE0E"), CoClass(typeof(DBlockAHeadClass))]
    public interface DBlockAHead : IDBlockAHead, IDBlockAHeadEvents_Event
    {
    }

    /// <summary>
    /// An empty body adds no members, so the vtable and the dispatch layout come only from the
    /// joined interfaces.
    /// </summary>
    [ComImport, Guid("80BBC2EA-CC4A-42DE-B276-786A354AC092"), CoClass(typeof(DCncModeClass))]
    public interface DCncMode : IDCncMode, IDCncModeEvents_Event
    {
    }

    /// <summary>
    /// Events from IDCurrentBlockEvents_Event are added with += on the same reference that calls
    /// the IDCurrentBlock methods.
    /// </summary>
    [ComImport, Guid("2F9C6D89-0498-479C-9B04-66BED5DC8673"), CoClass(typeof(DCurrentBlockClass))]
    public interface DCurrentBlock : IDCurrentBlock, IDCurrentBlockEvents_Event
    {
    }

    [ComImport, Guid("38A8E8FC-29F0-47B8-96F1-92A863B92625"), CoClass(typeof(DDat3AffectedAxisClass))]
    public interface DDat3AffectedAxis : IDDat3AffectedAxis, IDDat3AffectedAxisEvents_Event
    {
    }

    [ComImport, Guid("2FB79F3E-0F50-4644-AC71-29BB789B411F"), CoClass(typeof(DDripfeedTransferClass))]
    public interface DDripfeedTransfer : IDDripfeedTransfer, IDDripfeedTransferEvents_Event
    {
    }

    [ComImport, Guid("03AFBD88-BC57-429D-B183-F2548C0A750A"), CoClass(typeof(DDriveFunctionsClass))]
    public interface DDriveFunctions : IDDriveFunctions, IDDriveFunctionsEvents_Event
    {
    }

    [ComImport, Guid("C045A9AC-FF33-4E4A-9A20-D0C8CAD0AD5C"), CoClass(typeof(DDriveHistoryClass))]
    public interface DDriveHistory : IDDriveHistory, IDDriveHistoryEvents_Event
    {
    }

    [ComImport, Guid("0E2A99D1-49D4-4576-8B48-AFD4FF1AAF9A"), CoClass(typeof(DDriveMemoryClass))]
    public interface DDriveMemory : IDDriveMemory, IDDriveMemoryEvents_Event
    {
    }

    [ComImport, Guid("B595CF23-107D-4EFF-AF17-597583803E45"), CoClass(typeof(DDriveOscilloscopeClass))]
    public interface DDriveOscilloscope : IDDriveOscilloscope, IDDriveOscilloscopeEvents_Event
    {
    }

    [ComImport, Guid("33176D11-95DB-441E-A1F1-28D8EAD10A27"), CoClass(typeof(DDriveParameterClass))]
    public interface DDriveParameter : IDDriveParameter, IDDriveParameterEvents_Event
    {
    }

    [ComImport, Guid("A0B1356F-5153-40E5-8361-436A88816B47"), CoClass(typeof(DDriveSafetyClass))]
    public interface DDriveSafety : IDDriveSafety, IDDriveSafetyEvents_Event
    {
    }

    [ComImport, Guid("57F9519A-438B-4D6C-ACB3-8A3537E6FDDB"), CoClass(typeof(DDriveStatusClass))]
    public interface DDriveStatus : IDDriveStatus, IDDriveStatusEvents_Event
    {
    }

    [ComImport, Guid("FB24EB99-69FD-44BF-B38B-C84624294AEC"), CoClass(typeof(DDriveTestpointClass))]
    public interface DDriveTestpoint : IDDriveTestpoint, IDDriveTestpointEvents_Event
    {
    }

    [ComImport, Guid("CD2415D4-1FB5-4F5B-8BB4-B1090508460A"), CoClass(typeof(DEndPositionClass))]
    public interface DEndPosition : IDEndPosition, IDEndPositionEvents_Event
    {
    }

    [ComImport, Guid("0C16BF86-A7DD-443E-AC86-A2D468DDB409"), CoClass(typeof(DFeedOverrideClass))]
    public interface DFeedOverride : IDFeedOverride, IDFeedOverrideEvents_Event
    {
    }

    [ComImport, Guid("277D3C33-4676-49C6-8750-51EA33036E57"), CoClass(typeof(DFileAccessDirectClass))]
    public interface DFileAccessDirect : IDFileAccessDirect, IDFileAccessDirectEvents_Event
    {
    }

    [ComImport, Guid("CB703197-B1F3-4C34-AE95-F231E183DB54"), CoClass(typeof(DFunctionsGClass))]
    public interface DFunctionsG : IDFunctionsG, IDFunctionsGEvents_Event
    {
    }

    [ComImport, Guid("FE09EDCE-072A-4848-BEC3-A4D5384DE9E2"), CoClass(typeof(DFunctionsMClass))]
    public interface DFunctionsM : IDFunctionsM, IDFunctionsMEvents_Event
    {
    }

    [ComImport, Guid("CA491E5B-7B0F-4C77-B830-6DEB6BB3F73E"), CoClass(typeof(DGeneralFunctionsClass))]
    public interface DGeneralFunctions : IDGeneralFunctions, IDGeneralFunctionsEvents_Event
    {
    }

    /// <summary>
    /// As with the others, a cast from an object of another class to this type succeeds only if
    /// that object answers for this Guid.
    /// </summary>
    [ComImport, Guid("CC808E9C-0151-41E0-B622-1157989B6EB4"), CoClass(typeof(DGroupManagerClass))]
    public interface DGroupManager : IDGroupManager, IDGroupManagerEvents_Event
    {
    }

    [ComImport, Guid("6FDF5FC1-BB9D-4EC1-9257-8C90D4FD5F31"), CoClass(typeof(DHomeStatusClass))]
    public interface DHomeStatus : IDHomeStatus, IDHomeStatusEvents_Event
    {
    }

    [ComImport, Guid("E5F7AA7D-5205-49DE-9062-B6B1685C943C"), CoClass(typeof(DInterpoClass))]
    public interface DInterpo : IDInterpo, IDInterpoEvents_Event
    {
    }

    [ComImport, Guid("9070B40C-0659-4BF1-8448-3219526A41BF"), CoClass(typeof(DMainCncDataClass))]
    public interface DMainCncData : IDMainCncData, IDMainCncDataEvents_Event
    {
    }

    [ComImport, Guid("1D2402D8-C701-45A2-8F16-A71103D53642"), CoClass(typeof(DMdiCommandClass))]
    public interface DMdiCommand : IDMdiCommand, IDMdiCommandEvents_Event
    {
    }

    [ComImport, Guid("E0529069-DC38-4403-8BDE-D91013674958"), CoClass(typeof(DMonitorClass))]
    public interface DMonitor : IDMonitor, IDMonitorEvents_Event
    {
    }

    [ComImport, Guid("17B938A1-9D8F-4727-9E20-A4FE8655BFFB"), CoClass(typeof(DNCKOscilloscopeClass))]
    public interface DNCKOscilloscope : IDNCKOscilloscope, IDNCKOscilloscopeEvents_Event
    {
    }

    [ComImport, Guid("E5355D0E-E5B5-436A-AA4A-07B79C0BD83A"), CoClass(typeof(DNCKParameterClass))]
    public interface DNCKParameter : IDNCKParameter, IDNCKParameterEvents_Event
    {
    }

    [ComImport, Guid("F70592CE-55EF-4C40-A507-B6FA723648B5"), CoClass(typeof(DNCKTaskMonitorClass))]
    public interface DNCKTaskMonitor : IDNCKTaskMonitor, IDNCKTaskMonitorEvents_Event
    {
    }

    [ComImport, Guid("4B894DE5-08E0-4EC9-A512-B7CED92D1DD9"), CoClass(typeof(DNumDirectoryClass))]
    public interface DNumDirectory : IDNumDirectory, IDNumDirectoryEvents_Event
    {
    }

    [ComImport, Guid("1ECEF129-CDE1-4239-9F50-FFD96E72C2BB"), CoClass(typeof(DPlcApplicationClass))]
    public interface DPlcApplication : IDPlcApplication, IDPlcApplicationEvents_Event
    {
    }

    [ComImport, Guid("E0C74B0B-C059-4737-ADFB-EF28AAC0B5AF"), CoClass(typeof(DPlcVariablesClass))]
    public interface DPlcVariables : IDPlcVariables, IDPlcVariablesEvents_Event
    {
    }

    /// <summary>
    /// new DPosition() creates a DPositionClass through the CoClass attribute, the same way as for
    /// the other interfaces here.
    /// </summary>
    [ComImport, Guid("364604C0-6E6F-4F1A-A62F-F9C027C24133"), CoClass(typeof(DPositionClass))]
    public interface DPosition : IDPosition, IDPositionEvents_Event
    {
    }

    [ComImport, Guid("5CFEDAB4-CD67-4F99-94ED-003A3F483D50"), CoClass(typeof(DProgStatusClass))]
    public interface DProgStatus : IDProgStatus, IDProgStatusEvents_Event
    {
    }

    [ComImport, Guid("813C981B-CB54-4627-B65D-17BEBA685347"), CoClass(typeof(DReadAccelerationClass))]
    public interface DReadAcceleration : IDReadAcceleration, IDReadAccelerationEvents_Event
    {
    }

    [ComImport, Guid("70025FBC-9F33-4953-A13F-4CA2F06CFAEF"), CoClass(typeof(DReadActiveLineNumberClass))]
    public interface DReadActiveLineNumber : IDReadActiveLineNumber, IDReadActiveLineNumberEvents_Event
    {
    }

    [ComImport, Guid("391AF9F9-79D0-4C40-B899-FAE8F3E63FF2"), CoClass(typeof(DReadAngularOffsetClass))]
    public interface DReadAngularOffset : IDReadAngularOffset, IDReadAngularOffsetEvents_Event
    {
    }

    [ComImport, Guid("2AD67A1B-A48E-498A-B68C-9ABD6CB6FFFF"), CoClass(typeof(DReadChannelInfosClass))]
    public interface DReadChannelInfos : IDReadChannelInfos, IDReadChannelInfosEvents_Event
    {
    }

    [ComImport, Guid("6EE04EEA-7A28-43DF-BD5D-297F3E018F84"), CoClass(typeof(DReadCncErrorClass))]
    public interface DReadCncError : IDReadCncError, IDReadCncErrorEvents_Event
    {
    }

    [ComImport, Guid("292E9DBA-062F-4D3F-9EB4-97EE6369EDE9"), CoClass(typeof(DReadDATClass))]
    public interface DReadDAT : IDReadDAT, IDReadDATEvents_Event
    {
    }

    [ComImport, Guid("C2FE8703-FF47-4B86-A7FD-DF3A9A0BAE28"), CoClass(typeof(DReadDriveAvailableClass))]
    public interface DReadDriveAvailable : IDReadDriveAvailable, IDReadDriveAvailableEvents_Event
    {
    }

    [ComImport, Guid("4A539F7A-A07C-4FEE-A080-7D4C4B71C67C"), CoClass(typeof(DReadDriveErrorClass))]
    public interface DReadDriveError : IDReadDriveError, IDReadDriveErrorEvents_Event
    {
    }

    [ComImport, Guid("C8188343-908B-48B7-8C89-337CF59CBD76"), CoClass(typeof(DReadDuplicateAxisClass))]
    public interface DReadDuplicateAxis : IDReadDuplicateAxis, IDReadDuplicateAxisEvents_Event
    {
    }

    [ComImport, Guid("3B7DDD09-0279-41B2-A2E3-1643D239EF65"), CoClass(typeof(DReadDynOpCClass))]
    public interface DReadDynOpC : IDReadDynOpC, IDReadDynOpCEvents_Event
    {
    }

    [ComImport, Guid("89035C18-762D-4035-BC04-85851D12F414"), CoClass(typeof(DReadELSClass))]
    public interface DReadELS : IDReadELS, IDReadELSEvents_Event
    {
    }

    [ComImport, Guid("D1C722D8-C4AA-4A3C-964D-DD886341C8F5"), CoClass(typeof(DReadEquivalentAddressClass))]
    public interface DReadEquivalentAddress : IDReadEquivalentAddress, IDReadEquivalentAddressEvents_Event
    {
    }

    [ComImport, Guid("0C25D8F3-7CA1-41D6-B25B-0A73C9F4EE45"), CoClass(typeof(DReadGroupSynchronisationClass))]
    public interface DReadGroupSynchronisation : IDReadGroupSynchronisation, IDReadGroupSynchronisationEvents_Event
    {
    }

    [ComImport, Guid("B43589A1-E047-4B74-98E8-9919965B12A6"), CoClass(typeof(DReadLoopCountClass))]
    public interface DReadLoopCount : IDReadLoopCount, IDReadLoopCountEvents_Event
    {
    }

    [ComImport, Guid("F495A2EE-0406-4AB6-BF15-7343D0A23D51"), CoClass(typeof(DReadMirrorAxisClass))]
    public interface DReadMirrorAxis : IDReadMirrorAxis, IDReadMirrorAxisEvents_Event
    {
    }

    [ComImport, Guid("4335B43C-AC29-4272-8AD5-9E07B170413B"), CoClass(typeof(DReadNCKSymbolicVariablesClass))]
    public interface DReadNCKSymbolicVariables : IDReadNCKSymbolicVariables, IDReadNCKSymbolicVariablesEvents_Event
    {
    }

    [ComImport, Guid("9FD89635-B3EB-4F08-A648-C2E688AF997F"), CoClass(typeof(DReadOffsetOnBlockClass))]
    public interface DReadOffsetOnBlock : IDReadOffsetOnBlock, IDReadOffsetOnBlockEvents_Event
    {
    }

    [ComImport, Guid("81F1A2FA-532C-449F-949E-D660C36600A8"), CoClass(typeof(DReadOperatorMessageClass))]
    public interface DReadOperatorMessage : IDReadOperatorMessage, IDReadOperatorMessageEvents_Event
    {
    }

    [ComImport, Guid("8EED54DE-BAE2-4DCB-B465-93665EDB45CC"), CoClass(typeof(DReadPhysicalAxesClass))]
    public interface DReadPhysicalAxes : IDReadPhysicalAxes, IDReadPhysicalAxesEvents_Event
    {
    }

    [ComImport, Guid("60DEEB70-FF59-476A-982D-27B0DCA3BB7E"), CoClass(typeof(DReadProgramTreeClass))]
    public interface DReadProgramTree : IDReadProgramTree, IDReadProgramTreeEvents_Event
    {
    }

    [ComImport, Guid("1856DFD1-543D-43BB-954E-207762A3A3DA"), CoClass(typeof(DReadSolicitedInputClass))]
    public interface DReadSolicitedInput : IDReadSolicitedInput, IDReadSolicitedInputEvents_Event
    {
    }

    [ComImport, Guid("81F22D36-4A7B-4714-B3E4-E75F78B9A575"), CoClass(typeof(DReadSpindleCompleteClass))]
    public interface DReadSpindleComplete : IDReadSpindleComplete, IDReadSpindleCompleteEvents_Event
    {
    }

    [ComImport, Guid("34DEEE82-1A02-458F-8B8F-C5FE22077E16"), CoClass(typeof(DReadSystemBootMessageClass))]
    public interface DReadSystemBootMessage : IDReadSystemBootMessage, IDReadSystemBootMessageEvents_Event
    {
    }

    [ComImport, Guid("332D53A6-5518-4549-A8DF-712603DBDD89"), CoClass(typeof(DReadSystemMessageClass))]
    public interface DReadSystemMessage : IDReadSystemMessage, IDReadSystemMessageEvents_Event
    {
    }

    [ComImport, Guid("F6F8DFC5-2E30-407E-A141-CDC2C03B3754"), CoClass(typeof(DReadTestExectimeClass))]
    public interface DReadTestExectime : IDReadTestExectime, IDReadTestExectimeEvents_Event
    {
    }

    [ComImport, Guid("271A979A-915B-447E-AABC-13748332D65F"), CoClass(typeof(DRunTimeSystemClass))]
    public interface DRunTimeSystem : IDRunTimeSystem, IDRunTimeSystemEvents_Event
    {
    }

    [ComImport, Guid("17160541-2863-40F7-9929-098D315B1149"), CoClass(typeof(DRunTimeSystemErrorsClass))]
    public interface DRunTimeSystemErrors : IDRunTimeSystemErrors, IDRunTimeSystemErrorsEvents_Event
    {
    }

    [ComImport, Guid("CCFDD061-269B-47E5-BF3F-14C551157270"), CoClass(typeof(DServoControlledAxisClass))]
    public interface DServoControlledAxis : IDServoControlledAxis, IDServoControlledAxisEvents_Event
    {
    }

    /// <summary>
    /// The interfaces joined here fix every member, so changes belong on IDTool or
    /// IDToolEvents_Event and not on this declaration.
    /// </summary>
    [ComImport, Guid("862D2F0B-D8CE-4BBB-B20F-E9EA5622C918"), CoClass(typeof(DToolClass))]
    public interface DTool : IDTool, IDToolEvents_Event
    {
    }

    [ComImport, Guid("628B8869-4DDF-4502-AD7B-233DEB9EBA34"), CoClass(typeof(DToolManagementClass))]
    public interface DToolManagement : IDToolManagement, IDToolManagementEvents_Event
    {
    }

    [ComImport, Guid("328DA91A-5B21-471F-B166-F0257014D30B"), CoClass(typeof(DUniteTestClass))]
    public interface DUniteTest : IDUniteTest, IDUniteTestEvents_Event
    {
    }

    /// <summary>
    /// The final declaration follows the same pattern, creating a DWriteDATClass and exposing the
    /// IDWriteDAT methods together with its events.
    /// </summary>
    [ComImport, Guid("48001641-14FB-4FCF-9521-8A74BA4716D8"), CoClass(typeof(DWriteDATClass))]
    public interface DWriteDAT : IDWriteDAT, IDWriteDATEvents_Event
    {
    }
}
