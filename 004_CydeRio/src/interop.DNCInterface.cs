/*
 * Declares managed wrappers for COM classes: constructing one with new creates the server object
 * from the class id in its Guid attribute, and the runtime forwards each member call to that
 * object. Each class pairs its methods with events from the one source interface named in
 * ComSourceInterfaces, so a handler added in managed code receives the callbacks the server
 * raises. Every class exposes Close and an Init whose first argument is an int handle.
 * DVariablesClass is the only one whose Init also takes an address string and a count. Short
 * results come back exactly as the server returns them, so callers must check them themselves.
 */
namespace CydeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so the object
    /// is reached only through the interfaces it lists. ComSourceInterfaces takes a null-separated
    /// list of source interfaces ended by a double null; here the list holds one name.
    /// </summary>
    [Guid("CB8C692D-02F1-4F1B-A21B-E485DEF49176"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDReadPlcVarListEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class DReadPlcVarListClass : IDReadPlcVarList, DReadPlcVarList, IDReadPlcVarListEvents_Event
    {
        /// <summary>
        /// There is no managed body because of extern with InternalCall; the runtime routes the
        /// call to the COM object. DispId 4 must match the member id the server assigns, or the
        /// call lands on a different member or fails.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// The variable name is marshaled as a COM BSTR, so a null string reaches the server as a
        /// null BSTR rather than an empty one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern short AddSingleArgument([MarshalAs(UnmanagedType.BStr)] string @var, short number);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        /// <summary>
        /// Unlike Init and AddSingleArgument, this returns no status.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(7)]
        public virtual extern void FireAll();

        /// <summary>
        /// The event is extern, so adding or removing a handler is wired by the runtime to the
        /// source interface named in ComSourceInterfaces. The handler runs whenever the server
        /// raises ValueChanged.
        /// </summary>
        public virtual extern event IDReadPlcVarListEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Has the same members as DReadPlcVarListClass minus AddSingleArgument, but its DispIds start
    /// at 3. Ids therefore differ between classes for the same method name and must not be copied
    /// from one class to another.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("CydeRio.IDReadProgramTreeEvents\0\0"), Guid("C75C0EE2-A6C9-4DB7-93B3-753B076374C8"), ComImport, ClassInterface(ClassInterfaceType.None)]
    public class DReadProgramTreeClass : IDReadProgramTree, DReadProgramTree, IDReadProgramTreeEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern void FireAll();

        public virtual extern event IDReadProgramTreeEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Offers no FireAll: only Init, Close and the ValueChanged event.
    /// </summary>
    [Guid("FA2E788F-2C2D-4906-9EDC-71536C5B0FD2"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("CydeRio.IDReadSingleMachineparamEvents\0\0")]
    public class DReadSingleMachineparamClass : IDReadSingleMachineparam, DReadSingleMachineparam, IDReadSingleMachineparamEvents_Event
    {
        /// <summary>
        /// Init sits at DispId 5 here, not 3 or 4 as in several other classes, because each class
        /// carries the ids of its own server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(6)]
        public virtual extern void Close();

        public virtual extern event IDReadSingleMachineparamEvents_ValueChangedEventHandler ValueChanged;
    }

    [Guid("8A92DA5E-5376-4D12-BA02-4DCD43D1F06C"), ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("CydeRio.IDReadSolicitedInputEvents\0\0")]
    public class DReadSolicitedInputClass : IDReadSolicitedInput, DReadSolicitedInput, IDReadSolicitedInputEvents_Event
    {
        /// <summary>
        /// FireAll is DispId 4 and Close is DispId 5 here, the reverse of DReadProgramTreeClass
        /// where Close is 4 and FireAll is 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(3)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// Returns nothing, so a failed call gives the caller no status to check.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        public virtual extern void FireAll();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern void Close();

        public virtual extern event IDReadSolicitedInputEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Like DReadSingleMachineparamClass, this class has only Init, Close and one event.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, Guid("949FBA68-7898-48CA-A8F4-8B9D0C812CEC"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDReadSpindleCompleteEvents\0\0")]
    public class DReadSpindleCompleteClass : IDReadSpindleComplete, DReadSpindleComplete, IDReadSpindleCompleteEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        public virtual extern void Close();

        public virtual extern event IDReadSpindleCompleteEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Init at 3 and Close at 4 match DReadSpindleCompleteClass, but those ids still belong to a
    /// different server class.
    /// </summary>
    [ComSourceInterfaces("CydeRio.IDReadSystemBootMessageEvents\0\0"), ComImport, Guid("7F751C14-CBE1-4C46-92BC-1DF1C8B9AF4E"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class DReadSystemBootMessageClass : IDReadSystemBootMessage, DReadSystemBootMessage, IDReadSystemBootMessageEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(3)]
        public virtual extern short Init(int groupManagerHandle);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        public virtual extern event IDReadSystemBootMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Uses DispIds 5 and 6 for Init and Close, the same numbers as DReadSingleMachineparamClass.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("34CBAF2E-45DA-4F0A-943B-300553AE0221"), ComSourceInterfaces("CydeRio.IDReadSystemMessageEvents\0\0")]
    public class DReadSystemMessageClass : IDReadSystemMessage, DReadSystemMessage, IDReadSystemMessageEvents_Event
    {
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        public virtual extern event IDReadSystemMessageEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Follows the same Init, Close and ValueChanged shape, with Init at 5 and Close at 6.
    /// </summary>
    [Guid("E5CE1E7C-FCF6-490F-898D-1685CC753C12"), ComSourceInterfaces("CydeRio.IDReadTestExectimeEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, ClassInterface(ClassInterfaceType.None)]
    public class DReadTestExectimeClass : IDReadTestExectime, DReadTestExectime, IDReadTestExectimeEvents_Event
    {
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        public virtual extern event IDReadTestExectimeEvents_ValueChangedEventHandler ValueChanged;
    }

    /// <summary>
    /// Names its event ValuesChanged and its no-argument trigger FireValues, not ValueChanged and
    /// FireAll as in the other classes. Handlers must use the matching delegate type.
    /// </summary>
    [Guid("0C09086A-B427-474A-BB58-E2C025EB124E"), ComSourceInterfaces("CydeRio.IDSpindleEvents\0\0"), ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DSpindleClass : IDSpindle, DSpindle, IDSpindleEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void FireValues();

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// Takes a short spindle number and returns a short, not a bool, so callers have to compare
        /// the result themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern short IsSpindleValid(short nSpindle);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        public virtual extern event IDSpindleEvents_ValuesChangedEventHandler ValuesChanged;
    }

    [Guid("CA5AED21-027C-4F9D-98A1-C46DAB545AB6"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("CydeRio.IDSystemTimeEvents\0\0"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DSystemTimeClass : IDSystemTime, DSystemTime, IDSystemTimeEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        /// <summary>
        /// The six date and time parts go as separate shorts in day, month, year, hour, minute,
        /// second order. For example, the fifth of March needs Day 5 and Month 3; swapping them
        /// still compiles but sends the third of May.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(5)]
        public virtual extern short SetTime(short Day, short Month, short Year, short Hour, short Minute, short Second);

        public virtual extern event IDSystemTimeEvents_ValueChangedEventHandler ValueChanged;
        /// <summary>
        /// A second event besides ValueChanged; it needs its own handler type and subscription.
        /// </summary>
        public virtual extern event IDSystemTimeEvents_TimeWrittenEventHandler TimeWritten;
    }

    [ComImport, Guid("C071BE37-9603-4FDA-81BF-5D1AC96A4A8A"), ComSourceInterfaces("CydeRio.IDToolEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class DToolClass : IDTool, DTool, IDToolEvents_Event
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// Both range ends are shorts, so tool numbers above 32767 cannot be expressed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        public virtual extern short SetToolRange(short nFirstTool, short nLastTool);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void FireAll();

        /// <summary>
        /// Several neighbouring parameters share a type: nLength_X, nTipRadius_Z, nRadius,
        /// nDLength_X and nDTipRadius_Z are all int. Swapping two of them compiles silently and
        /// sends the values to the wrong fields.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short WriteToolCorr(short nNumber, int nLength_X, int nTipRadius_Z, int nRadius, int nDLength_X, int nDTipRadius_Z, short nDirection, short nType, int nH, short nFlag, int nHandle);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(7)]
        public virtual extern void Close();

        /// <summary>
        /// Here value is a short, while the matching values in WriteToolCorr are ints, so larger
        /// numbers must be narrowed before the call.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short WriteDynToolCorr(short DNumber, short value, short Typ, short nFlag, int nHandle);

        /// <summary>
        /// This class is the only one here with three events, each needing its own subscription.
        /// </summary>
        public virtual extern event IDToolEvents_ToolDataChangedEventHandler ToolDataChanged;
        public virtual extern event IDToolEvents_ToolDataWrittenEventHandler ToolDataWritten;
        public virtual extern event IDToolEvents_DynamicToolDataWrittenEventHandler DynamicToolDataWritten;
    }

    [ComImport, ComSourceInterfaces("CydeRio.IDUniteTestEvents\0\0"), Guid("88F74CB7-CDDA-4DB9-AEE9-7C956829E932"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DUniteTestClass : IDUniteTest, DUniteTest, IDUniteTestEvents_Event
    {
        /// <summary>
        /// Close has DispId 2 and comes before Init's 3, so id order does not follow call order.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle);

        /// <summary>
        /// The line is sent as a BSTR and the result is a short status.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(4)]
        public virtual extern short SendLine([MarshalAs(UnmanagedType.BStr)] string line);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short SendFile([MarshalAs(UnmanagedType.BStr)] string filename);

        /// <summary>
        /// The buffer is marshaled as a VARIANT, so whatever the object holds is converted by the
        /// runtime before it reaches the server.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short SendBuffer([MarshalAs(UnmanagedType.Struct)] object buffer);

        /// <summary>
        /// The event is named line in lower case, the same as the SendLine parameter, so references
        /// must use that exact case.
        /// </summary>
        public virtual extern event IDUniteTestEvents_lineEventHandler line;
        public virtual extern event IDUniteTestEvents_FileTransferStatusEventHandler FileTransferStatus;
        public virtual extern event IDUniteTestEvents_BufferResponseEventHandler BufferResponse;
    }

    [TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("CydeRio.IDVariablesEvents\0\0"), ClassInterface(ClassInterfaceType.None), ComImport, Guid("05003792-46E4-47FA-98C5-C332259894EB")]
    public class DVariablesClass : IDVariables, DVariables, IDVariablesEvents_Event
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern void Close();

        /// <summary>
        /// Unlike every other class, Init here also takes an address string and a short count after
        /// the handle.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        public virtual extern short Init(int groupManagerHandle, [MarshalAs(UnmanagedType.BStr)] string Address, short number);

        /// <summary>
        /// The handle and address are passed again rather than kept from Init. The values go as a
        /// VARIANT, so their runtime type decides how they are marshaled.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(6)]
        public virtual extern short WriteVariables(int groupManagerHandle, [MarshalAs(UnmanagedType.BStr)] string Address, [MarshalAs(UnmanagedType.Struct)] object values);

        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig), DispId(7)]
        public virtual extern void FireAll();

        public virtual extern event IDVariablesEvents_ValueChangedEventHandler ValueChanged;
        /// <summary>
        /// Raised separately from ValueChanged; subscribing to one does not deliver the other.
        /// </summary>
        public virtual extern event IDVariablesEvents_VariableWrittenEventHandler VariableWritten;
    }
}
