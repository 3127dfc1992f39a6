/*
 * Declares the delegate types that managed code uses to receive events raised by a COM server,
 * with one delegate for each event method. Each signature fixes the order of the arguments, their
 * integer widths and how they are marshaled: MarshalAs Struct parameters arrive as VARIANTs
 * unpacked into object, and BStr parameters arrive as COM strings converted to string. Sink
 * helpers hold fields of these types and invoke them positionally with the arguments the server
 * sent, and event providers store each subscriber's handler in one such field. ComVisible(false)
 * on every delegate keeps these types out of what is exported to COM, so only managed code binds
 * to them.
 */
namespace FXServer
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Each of the four arrays arrives as an object, and a VARIANT holding an array is unmarshaled
    /// to a managed Array. Handlers must cast each one before indexing it. Nothing in the signature
    /// ties the array lengths together, so check every length before walking the arrays in step.
    /// errorCode is an int here, while several other delegates in this namespace carry a short
    /// errorCode.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDAxisCalibrationsEvents_AxisCalibrationsReadEventHandler([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPosition, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPositiveDir, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayNegativeDir, [In] int errorCode);

    /// <summary>
    /// The parameter types match the calibration delegate above, but the second and fourth arrays
    /// hold different data. A method written for one can be bound to the other without a compile
    /// error, so the parameter names are the only guard against mixing them up.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDAxisCalibrationsEvents_InterAxisCalibrationsReadEventHandler([In] int lHandle, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayMasterAxis, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayPosition, [In][MarshalAs(UnmanagedType.Struct)] object vtArrayCorrection, [In] int errorCode);

    /// <summary>
    /// Both values are untyped VARIANTs. The delegate does not fix their runtime types, so the
    /// handler must test or cast before using them.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDAxisTravelLimitsEvents_DynValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object dynvalue, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue2);

    [ComVisible(false)]
    public delegate void IDAxisTravelLimitsEvents_StaticValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object staticvalue, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue2);

    /// <summary>
    /// This differs from the previous delegate only by the leading int index. That makes it a
    /// separate delegate type, and a handler for one cannot be subscribed as the other.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler([In] int index, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue, [In, MarshalAs(UnmanagedType.Struct)] object staticvalue2);

    [ComVisible(false)]
    public delegate void IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler([In] int index, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue, [In, MarshalAs(UnmanagedType.Struct)] object dynvalue2);

    /// <summary>
    /// bError is declared as short, not bool, so handlers compare it numerically. nIndex is also
    /// short, which limits the index to the range -32768 to 32767.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDBlockAHeadEvents_LineChangedEventHandler([In] short nIndex, [In] short bError, [In][MarshalAs(UnmanagedType.BStr)] string szLine);

    /// <summary>
    /// This adds an int lineNumber after the same three arguments as LineChanged. Existing
    /// LineChanged handlers do not match this type and would need the extra parameter.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDBlockAHeadEvents_LineChanged2EventHandler([In] short nIndex, [In] short bError, [In][MarshalAs(UnmanagedType.BStr)] string szLine, [In] int lineNumber);

    /// <summary>
    /// The three trailing parameters are all int and are bound by position. If the order were
    /// swapped in this declaration or at the call site, the code would still compile but would
    /// silently exchange sequence, status and number.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDCurrentBlockEvents_ValuesChangedEventHandler([In][MarshalAs(UnmanagedType.BStr)] string sText, [In] int lSequence, [In] int lStatus, [In] int lNumber);

    /// <summary>
    /// The fully qualified InAttribute and MarshalAsAttribute spellings are the same attributes as
    /// the short forms used elsewhere, so the marshaling does not change. Each channel's values
    /// come as an object, followed by its unit as a separate string.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveOscilloscopeEvents_RecordingValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtTime, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtChannel1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string unitChannel1, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtChannel2, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string unitChannel2);

    /// <summary>
    /// The number, description and unit each come as a separate array object. A handler that pairs
    /// them by index must first check that the lengths agree.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveOscilloscopeEvents_MeasurePointListChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPNumber, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPDescription, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtMPUnit);

    /// <summary>
    /// Here the value comes first and the sender second, the reverse of the usual .NET (sender,
    /// args) order. Both are untyped VARIANTs, so naming the handler parameters the other way round
    /// would swap them with no compile error.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveStatusEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);

    /// <summary>
    /// The test-point sink helper passes these three arguments on exactly as received. The two
    /// settings objects reach the handler as the same references it got from the interop layer.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler([In] short DriveId, [In, MarshalAs(UnmanagedType.Struct)] object readDriveTPSettings, [In, MarshalAs(UnmanagedType.Struct)] object writeDriveTPSettings);

    /// <summary>
    /// Unlike the settings event, this one carries no drive identifier, only the read and write
    /// value objects.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object readDriveTPValues, [In, MarshalAs(UnmanagedType.Struct)] object writeDriveTPValues);

    /// <summary>
    /// This has the same value-then-sender order and the same types as the drive status delegate,
    /// but it is a separate delegate type.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDEndPositionEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);

    /// <summary>
    /// ParameterNumber is an untyped VARIANT, not an int. The handler must convert it before using
    /// it as a number or a key.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFeedOverrideEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);

    /// <summary>
    /// Both id and offset are 16-bit. The later LineRead2 and LineRead3 delegates widen them to
    /// int, so large offsets or ids only fit in those variants.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineReadEventHandler([In] short id, [In] short offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);

    /// <summary>
    /// This reports a part-program comment with a short id and a short error code. The 2 and 3
    /// variants below widen the id to int.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_PartProgramCommentReadedEventHandler([In] short id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment);

    /// <summary>
    /// Both id and offset are int here, but errorCode stays short. This is the widest of the three
    /// LineRead signatures.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineRead3EventHandler([In] int id, [In] int offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);

    /// <summary>
    /// Only offset is widened to int here, while id stays short. This sits between LineRead and
    /// LineRead3.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_LineRead2EventHandler([In] short id, [In] int offset, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string line);

    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_PartProgramCommentReaded2EventHandler([In] int id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment);

    /// <summary>
    /// This extends PartProgramCommentReaded2 with two more strings after the comment. Because all
    /// three are BStr strings bound by position, swapping them compiles silently.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDFileAccessDirectEvents_PartProgramCommentReaded3EventHandler([In] int id, [In] short errorCode, [In, MarshalAs(UnmanagedType.BStr)] string comment, [In, MarshalAs(UnmanagedType.BStr)] string pcFileName, [In, MarshalAs(UnmanagedType.BStr)] string symName);

    [ComVisible(false)]
    public delegate void IDNCKOscilloscopeEvents_RecordingValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValue);

    /// <summary>
    /// The start time arrives as a string, not a DateTime. Any parsing, and the format it needs, is
    /// up to the handler.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNCKOscilloscopeEvents_SamplingStartTimeEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strTime);

    /// <summary>
    /// Address and Value are both short here. In ValueChanged2 the value becomes an untyped object
    /// and an error number takes the second slot, so positional arguments do not carry over between
    /// the two.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNCKParameterEvents_ValueChangedEventHandler([In] short Address, [In] short Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue);

    /// <summary>
    /// This carries the same seven arguments as ParameterTableValueChanged, in the same order, plus
    /// a trailing int UserTag.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNCKParameterEvents_ValueChanged2EventHandler([In] short Address, [In] short ErrorNum, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.Struct)] object Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue, [In, MarshalAs(UnmanagedType.Struct)] object LTime, [In] int UserTag);

    /// <summary>
    /// This matches ValueChanged2 except that the trailing UserTag is missing.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNCKParameterEvents_ParameterTableValueChangedEventHandler([In] short Address, [In] short ErrorNum, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.Struct)] object Value, [In, MarshalAs(UnmanagedType.Struct)] object TableIndex, [In, MarshalAs(UnmanagedType.Struct)] object TableValue, [In, MarshalAs(UnmanagedType.Struct)] object LTime);

    /// <summary>
    /// The index array and the value array come as separate objects. A handler pairs them by
    /// position after casting both.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNCKTaskMonitorEvents_ValueChangedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// MemorySize and DirectoryChanged have identical parameter lists, but they are separate
    /// delegate types, so one delegate instance cannot be assigned to the other's field.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNumDirectoryEvents_MemorySizeEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDNumDirectoryEvents_DirectoryChangedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// Many same-typed shorts follow one another, and the binding is positional. Reordering any of
    /// the day, month, year, hours, minute or flag parameters would compile and silently misplace
    /// values. No seconds parameter is present. bHidden and archiveFlag are shorts, not bools.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDNumDirectoryEvents_ReadedFile2EventHandler([System.Runtime.InteropServices.InAttribute()] int lPrg, [System.Runtime.InteropServices.InAttribute()] int lFileSize, [System.Runtime.InteropServices.InAttribute()] short bHidden, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszComment, [System.Runtime.InteropServices.InAttribute()] short outOfData, [System.Runtime.InteropServices.InAttribute()] short day, [System.Runtime.InteropServices.InAttribute()] short month, [System.Runtime.InteropServices.InAttribute()] short year, [System.Runtime.InteropServices.InAttribute()] short hours, [System.Runtime.InteropServices.InAttribute()] short minute, [System.Runtime.InteropServices.InAttribute()] short archiveFlag, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszPCFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string lpszSymName);

    /// <summary>
    /// lHandle comes first, and errorCode is an int that follows the payload object.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ApplicationInfoReadEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object ApplicationInfo, [In] int errorCode);

    [ComVisible(false)]
    public delegate void IDPlcApplicationEvents_ApplicationListReadEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object ApplicationList, [In] int errorCode);

    /// <summary>
    /// This read-once form takes an int handle where ReadVariablesChanged takes an index object,
    /// and both pass the value as an untyped object.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_ReadOnceVariablesChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object value);

    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_ReadVariablesChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object index, [In, MarshalAs(UnmanagedType.Struct)] object value);

    /// <summary>
    /// All five symbol attributes, including size and TypeId, are untyped VARIANTs. Numeric ones
    /// must be converted before any arithmetic.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPlcVariablesEvents_SymbolsEventHandler([In, MarshalAs(UnmanagedType.Struct)] object Name, [In, MarshalAs(UnmanagedType.Struct)] object TypeId, [In, MarshalAs(UnmanagedType.Struct)] object TypeName, [In, MarshalAs(UnmanagedType.Struct)] object size, [In, MarshalAs(UnmanagedType.Struct)] object Access);

    /// <summary>
    /// The position delegates from here to the end of the continuous group share one (index array,
    /// values array) signature. Each is still a distinct type, tied to its own event.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPositionEvents_ValidAxisChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValue);

    [ComVisible(false)]
    public delegate void IDPositionEvents_PositionChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_DeltaChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_OffsetChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_EndposChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_ValuesChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// The read-once position delegates replace the index array with an int lHandle and keep only
    /// the values array. Indexing therefore relies on the handle, not on an index argument.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDPositionEvents_ReadOncePositionChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_ReadOnceDeltaChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_ReadOnceOffsetChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_ReadOnceEndposChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDPositionEvents_ReadOnceValuesChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// This has the same index-and-values pair of array objects as the position events. The
    /// read-once form below swaps the index for an int handle.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDProgStatusEvents_ValuesChangedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayIndex, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDProgStatusEvents_ReadOnceValuesChangedEventHandler([System.Runtime.InteropServices.InAttribute()] int lHandle, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDReadActiveLineNumberEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);

    /// <summary>
    /// Both the index and the value are untyped VARIANTs under short names. Cast both before use.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadChannelInfosEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object inx, [In, MarshalAs(UnmanagedType.Struct)] object val);

    [ComVisible(false)]
    public delegate void IDReadDATEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);

    [ComVisible(false)]
    public delegate void IDReadDriveAvailableEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object ParameterNumber, [In, MarshalAs(UnmanagedType.Struct)] object ReadValue);

    /// <summary>
    /// The old value comes before the new one in all four duplicate-axis delegates. Swapping the
    /// handler parameters would invert every comparison with no compile error.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_ValidChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);

    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_PositionChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);

    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_DeltaChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);

    [ComVisible(false)]
    public delegate void IDReadDuplicateAxisEvents_OffsetChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object varOld, [In, MarshalAs(UnmanagedType.Struct)] object varNew);

    [ComVisible(false)]
    public delegate void IDReadGroupSynchronisationEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);

    /// <summary>
    /// Tag comes first and Value second. Both are untyped, and the same order appears in the
    /// offset-on-block delegate.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadMirrorAxisEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object Tag, [In, MarshalAs(UnmanagedType.Struct)] object Value);

    /// <summary>
    /// Unlike most of the array delegates, this adds a trailing short errorCode. Handlers should
    /// read it before trusting the arrays.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadNCKSymbolicVariablesEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues, [In] short errorCode);

    [ComVisible(false)]
    public delegate void IDReadOffsetOnBlockEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object Tag, [In, MarshalAs(UnmanagedType.Struct)] object Value);

    [ComVisible(false)]
    public delegate void IDReadPhysicalAxesEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object value, [In, MarshalAs(UnmanagedType.Struct)] object sender);

    [ComVisible(false)]
    public delegate void IDReadProgramTreeEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string value);

    /// <summary>
    /// Here sender is a string, not an object, and it comes before programName.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadProgramTreeEvents_MainProgramChangedEventHandler([In, MarshalAs(UnmanagedType.BStr)] string sender, [In, MarshalAs(UnmanagedType.BStr)] string programName);

    /// <summary>
    /// This reverses the value-then-sender order used by ValueChanged elsewhere: sender comes
    /// first. ValueChanged2 has an identical signature but is a distinct type.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadSpindleCompleteEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object sender, [In, MarshalAs(UnmanagedType.Struct)] object value);

    [ComVisible(false)]
    public delegate void IDReadSpindleCompleteEvents_ValueChanged2EventHandler([In, MarshalAs(UnmanagedType.Struct)] object sender, [In, MarshalAs(UnmanagedType.Struct)] object value);

    [ComVisible(false)]
    public delegate void IDReadSystemBootMessageEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object index, [In, MarshalAs(UnmanagedType.Struct)] object value);

    /// <summary>
    /// The message number is a 16-bit short, and the text arrives as a converted BStr.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDReadSystemMessageEvents_ValueChangedEventHandler([In] short nMessageNumber, [In, MarshalAs(UnmanagedType.BStr)] string szText);

    /// <summary>
    /// All seven configuration arguments are untyped VARIANTs passed by position. The
    /// runtime-system event provider stores handlers of this type in the sink helper's
    /// CncConfiguration field.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDRunTimeSystemEvents_CncConfigurationEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object CncAddress, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object config, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object state, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object Affaire, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object StateEnhanced, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object FBName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object VersXml);

    /// <summary>
    /// FBName is passed by reference with InAttribute. That marks it as inbound for the interop
    /// marshaler, so a handler should not count on changes it makes to the string reaching the
    /// caller.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDRunTimeSystemEvents_FBPlcNameEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FBName);

    /// <summary>
    /// All five strings are by-reference with InAttribute, like FBPlcName. They share one type and
    /// are bound by position, so their order must match the caller's exactly.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDRunTimeSystemEvents_ScanNetworkChangedEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NodeName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Address, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Device, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Vendor, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Vers);

    /// <summary>
    /// isFile is a short flag, not a bool. Each directory entry comes as one string tagged with the
    /// request handle.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_DirectoryEntryEventHandler([In()] int lHandle, [In(), MarshalAs(UnmanagedType.BStr)] string Entry, [In()] short isFile);

    [ComVisible(false)]
    public delegate void IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler([In()] int lHandle, [In(), MarshalAs(UnmanagedType.BStr)] string Entry);

    [ComVisible(false)]
    public delegate void IDServoControlledAxisEvents_ValueChangedEventHandler([In(), MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// This is the read-once counterpart of the servo-axis ValueChanged delegate: an int handle
    /// replaces the index array.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDServoControlledAxisEvents_ReadOnceValueEventHandler([In()] int lHandle, [In(), MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDToolManagementEvents_MagazinDataChangedEventHandler([In(), MarshalAs(UnmanagedType.Struct)] object indexArray, [In(), MarshalAs(UnmanagedType.Struct)] object valueArray);

    [ComVisible(false)]
    public delegate void IDToolManagementEvents_SpindleCorrectionChangedEventHandler([In(), MarshalAs(UnmanagedType.Struct)] object indexArray, [In(), MarshalAs(UnmanagedType.Struct)] object valueArray);

    /// <summary>
    /// This is the only delegate here with a lowercase event name after the underscore. Its single
    /// string argument is the whole payload.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDUniteTestEvents_lineEventHandler([In, MarshalAs(UnmanagedType.BStr)] string data);

    [ComVisible(false)]
    public delegate void IDVariablesEvents_ValueChangedEventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDVariablesEvents_ReadOnceValueChangedEventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    /// <summary>
    /// ValueChanged2 repeats ValueChanged's signature exactly but is its own delegate type, and the
    /// same holds for the read-once pair below.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDVariablesEvents_ValueChanged2EventHandler([In, MarshalAs(UnmanagedType.Struct)] object vtArrayIndex, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);

    [ComVisible(false)]
    public delegate void IDVariablesEvents_ReadOnceValueChanged2EventHandler([In] int lHandle, [In, MarshalAs(UnmanagedType.Struct)] object vtArrayValues);
}
