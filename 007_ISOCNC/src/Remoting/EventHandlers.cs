/*
 * Declares the delegate types of the remoting layer's events; nothing here raises or handles them.
 * The client-side delegates mostly pass plain values (ints, strings, string arrays, a double), so
 * each call carries its data directly. The front-end delegates mostly take a sender and an
 * EventArgs object.
 */
using System;

namespace ISOCNC.Remoting
{
    // Events a remote client receives, relayed to it by EventProxyManager.
    public delegate void ListInfoEventHandler(int nProgramCount, string sProgram, string[] sList);
    public delegate void RPCUpdateEventHandler(uint dwValue);
    public delegate void TickUpdateEventHandler(ulong nTicks);
    public delegate void AlarmNotificationEventHandler(int nOpr, int nType, string sMsg, string sCode, string sTimeStamp);
    /// <summary>
    /// One axis per call: updating several axes takes several invocations, each carrying its own
    /// axis index.
    /// </summary>
    public delegate void AxesCoordinatesUpdateEventHandler(double dblValue, int nAxisIndex);
    public delegate void CommandExecutedEventHandler(int nCommand);
    /// <summary>
    /// Among the client events, only this one has the sender-plus-EventArgs shape.
    /// </summary>
    public delegate void ServerErrorEventHandler(object sender, ServerErrorEventArgs e);
    public delegate void OpStateUpdateEventHandler(MachineOperatingState opState);
    public delegate void VariableCommandExecutedEventHandler(int nCommand, bool bExecuted, string sVarName, string sVarValue, int nVarType);
    public delegate void ProgramActionExecutedEventHandler(int nAction);

    // Events the front end that hosts Remoting_Server receives.
    public delegate void OnClientConnectDisconnectEventHandler(object sender, OnClientConnectDisconnectEventArgs e);
    public delegate void CommandRequestedEventHandler(object sender, CommandRequestedEventArgs e);
    public delegate void MDIManagementEventHandler(object sender, MDIManagementEventArgs e);
    public delegate void ISOCNCVisibleEventHandler(object sender, ISOCNCVisibleEventArgs e);
    /// <summary>
    /// Unlike its neighbours, this handler takes no sender argument, only the EventArgs.
    /// </summary>
    public delegate void VariableCommandRequestedEventHandler(VariableCommandRequestedEventArgs e);
    public delegate void ProgramActionEventHandler(object sender, ProgramActionEventArgs e);
    public delegate void AlarmsDeletionEventHandler(object sender, AlarmsDeletionEventArgs e);
}
