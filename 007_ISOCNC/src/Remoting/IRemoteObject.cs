using System;
using System.Collections.Generic;

namespace ISOCNC.Remoting
{
    public enum Commands
    {
        /// <summary>
        /// Error is the only negative value, so a result below zero marks a failed command rather
        /// than an action.
        /// </summary>
        Error = -1,
        NoCommand = 0,
        Start = 1,
        Stop = 2,
        End = 3,
        SetPoint = 4,
        Step = 5,
        MDI_Start = 6,
        MDI_Stop = 7,
        MDI_End = 8,
        /// <summary>
        /// SetCommand takes an int, so these values cross the interface as numbers; e.g. Step is
        /// sent as 5.
        /// </summary>
        Start_Program_Soft = 9,
    }

    public enum MachineOperatingState
    {
        Start = 1,
        Stop = 2,
        End = 3,
        SetPoint = 4,
        /// <summary>
        /// Unspecified sits at 100, apart from the running values 1 to 5, so new states can be
        /// added below it without renumbering.
        /// </summary>
        Pending = 5,
        Unspecified = 100
    }

    public enum ListInfoRequested
    {
        None = 0,
        ProgramCount = 1,
        ProgramAtIndex = 2,
        ProgramList = 3
    }

    /// <summary>
    /// Each value has a method of the same name, so a ProgramActionExecuted report can be matched
    /// back to the call that caused it.
    /// </summary>
    public enum ActionsOnPrograms
    {
        AddProgramToList = 1,
        AddProgramToListAtIndex = 2,
        RemoveProgramFromList = 3,
        RemoveProgramFromListAtIndex = 4,
        RemoveAllProgramsFromList = 5
    }

    public enum VariableCommands
    {
        /// <summary>
        /// Error and NotExecuted are negative so they never collide with the request codes 0 to 3
        /// that SetVariableCommand takes.
        /// </summary>
        Error = -2,
        NotExecuted = -1,
        ReadVar = 0,
        WriteVar = 1,
        ReadAxis = 2,
        /// <summary>
        /// ReadAny is for reading a name whose kind (axis or variable) is not known to the caller.
        /// </summary>
        ReadAny = 3
    }

    public enum VariableType
    {
        /// <summary>
        /// Error is negative and NotDefined is zero, so only positive values name a real axis or
        /// variable kind.
        /// </summary>
        Error = -1,
        NotDefined = 0,
        Axis_Linear = 1,
        Axis_Rotary = 2,
        Variable_Integer = 3,
        Variable_Double = 4,
        Variable_Float = 5,
        Variable_String = 6,
        Variable_Char = 7
    }

    public enum AlarmType
    {
        None = 0,
        ISO = 1,
        Message = 2,
        /// <summary>
        /// Powers of two, so an alarm mask can combine several kinds, e.g. Cycle | System = 12;
        /// None (0) means no kind is set.
        /// </summary>
        Cycle = 4,
        System = 8
    }

    public enum AlarmOperation
    {
        Addition = 0,
        Deletion = 1
    }


    /// <summary>
    /// Every method returns true on success and false otherwise; results that carry data come back
    /// through the events below rather than as return values.
    /// </summary>
    public interface IRemoteObject
    {
        /// <summary>
        /// Nullable, so null is a third state apart from shown (true) and hidden (false).
        /// </summary>
        Nullable<bool> ISOCNC_Visible { get; set; }

        /// <summary>
        /// This is an int rather than MachineOperatingState, so a reader casts it to compare
        /// against that enum.
        /// </summary>
        int MachineOperativeStatus { get; }

        #region Events
        event OpStateUpdateEventHandler OpStateUpdate;
        event CommandExecutedEventHandler CommandExecuted;
        event ServerErrorEventHandler ServerError;
        event AxesCoordinatesUpdateEventHandler AxisCoordinatesUpdate;
        event AlarmNotificationEventHandler AlarmNotification;
        event RPCUpdateEventHandler RPCUpdate;
        /// <summary>
        /// ListInfoResponse is raised only for handlers registered before GetListInfo is called, so
        /// subscribe first.
        /// </summary>
        event ListInfoEventHandler ListInfoResponse;
        /// <summary>
        /// Carries the result of SetVariableCommand; the method's own return value only reports
        /// whether the request was accepted.
        /// </summary>
        event VariableCommandExecutedEventHandler VariableCommandExecuted;
        event TickUpdateEventHandler TickUpdate;
        event ProgramActionExecutedEventHandler ProgramActionExecuted;
        #endregion

        #region Methods
        /// <summary>
        /// Call to open a connection with server.
        /// </summary>
        /// <returns>
        /// true if success.
        /// false otherwise.
        /// </returns>
        bool OnConnect();

        /// <summary>
        /// Call to terminate a connection with server.
        /// </summary>
        /// <returns>
        /// true if success.
        /// false otherwise.
        /// </returns>
        bool OnClose();

        /// <summary>
        /// Set the command to server.
        /// </summary>
        /// <returns>true, if success; false otherwise.</returns>
        bool SetCommand(int command);

        #region ProgramsList

        /// <summary>
        /// Add to the end of list a new program;
        /// </summary>
        /// <param name="programName">Program name.</param>
        /// <returns>true if success; false otherwise</returns>
        bool AddProgramToList(string programName);

        /// <summary>
        /// Add in a specific position of the list a program.
        /// </summary>
        /// <param name="programName">Program name.</param>
        /// <param name="index">Zero based index.</param>
        /// <returns>true if success; false otherwise</returns>
        bool AddProgramToListAtIndex(string programName, int index);

        /// <summary>
        /// Remove a program from the list.
        /// </summary>
        /// <param name="programName">Program name, it must exists in the list.</param>
        /// <returns>true if success; false otherwise.</returns>
        bool RemoveProgramFromList(string programName);

        /// <summary>
        /// Remove a program based on its index index.
        /// </summary>
        /// <param name="index">Index cannot be less than 0 
        /// or equal or greater that the number of programs in list.</param>
        /// <returns>true if success; false otherwise.</returns>
        bool RemoveProgramFromListAtIndex(int index);

        /// <summary>
        /// Delete the entire list.
        /// </summary>
        /// <returns>true if success; false otherwise.</returns>
        bool RemoveAllProgramsFromList();

        #endregion

        #region ListInfoRequests

        /// <summary>
        /// Request information about the ISO_CNC list.
        /// </summary>
        /// <param name="request">Determines what list information the client wants to know.</param>
        /// <param name="aux">If request is ProgramCount, this parameter is not needed.
        /// If request is ProgramAtIndex must be the program index otherwise equal 0.</param>
        /// <returns>true, if success; false otherwise.</returns>
        /// <remarks>For the ListInfoResponse event to rise the client must 
        /// register the event handlers before.</remarks>
        bool GetListInfo(ListInfoRequested request, int aux);

        #endregion

        #region MDI commands
        /// <summary>
        /// Store the specified ISO Lines to later execution 
        /// in the MDI list.
        /// </summary>
        /// <param name="iso_lines">ISO Lines.</param>
        /// <returns>true if success; false otherwise.</returns>
        /// <remarks>Lines does not have to be separated, in other way 
        /// the function SplitLines does not split all lines correctly.
        /// Each String can contain one o more lines.
        /// </remarks>
        bool AddMDIInstruction(string iso_lines);

        /// <summary>
        /// Removes all instructions from the MDI list.
        /// </summary>
        /// <returns>true, if success; false otherwise.</returns>
        bool RemoveMDIInstructions();

        /// <summary>
        /// Removes all instructions of the MDI List and then
        /// add a new one.
        /// </summary>
        /// <param name="iso_lines">ISO Lines.</param>
        /// <returns>true, if success; false otherwise.</returns>
        /// <remarks>Lines does not have to be separated, in other way 
        /// the function SplitLines does not split all lines correctly.
        /// Each String can contain one o more lines.
        /// </remarks>
        bool RemoveAllAndAddMDIInstruction(string iso_lines);

        #endregion

        #region Variables Commands
        /// <summary>
        /// Request the machine to execute variable operations.
        /// </summary>
        /// <param name="command">Determines the typo of command to be executed.</param>
        /// <param name="datatype">Determines the type of data involved i.e int, double, float, string, etc</param>
        /// <param name="data">The name of the variable.
        /// When ReadVar, this is the name of the variable.
        /// When WriteVar this parameter must be also a String containing the variable name and the value,
        /// being the separator a whitespace ordered as var_name new_var_value. </param>
        /// <returns>true if success; false otherwise.</returns>
        bool SetVariableCommand(int command, string datatype, string data);

        /// <summary>
        /// Notification that an unknown variable type was parsed in script and it needs it current value.
        /// </summary>
        /// <param name="index">RPC' queue index</param>
        /// <param name="status">Result of parsing the variable</param>
        /// <param name="value">Variable value in string format.</param>
        /// <param name="msgs">Messages generated by the parser.</param>
        /// <param name="myVarType">Value of enum type VariableType </param>
        /// <returns>true, if success; false otherwise.</returns>
        bool VariableCommandRequestExecuted(int index, bool status, string value, string msgs, int myVarType);
        #endregion

        #region Alarms Commands
        /// <summary>
        /// The operation argument is an int rather than the enum, so callers cast an AlarmOperation
        /// value to int before the call.
        /// </summary>
        bool DeleteAlarms(int operation);
        #endregion

        #endregion
    }
}
