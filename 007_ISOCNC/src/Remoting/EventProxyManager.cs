/*
 * Defines read-only argument carriers for machine-control notifications, plus a remotable hub that
 * relays these notifications to local subscribers. EventProxyManager derives from
 * MarshalByRefObject, so code in another AppDomain holds a proxy to one instance and calls its
 * LocallyHandle methods. Each of those methods raises the matching event with its arguments passed
 * through unchanged, in the same order. When no handler is attached, the call does nothing. The
 * manager's events hold the handler lists that all callers of that instance share, and the args
 * classes only copy constructor values into private fields exposed by getters.
 */
using System;
using System.Collections.Generic;

namespace ISOCNC.Remoting
{
    public sealed class OnClientConnectDisconnectEventArgs : EventArgs
    {
        /// <summary>
        /// Set only by the constructor; IsConnect has no setter, so the flag cannot change after
        /// the object is built.
        /// </summary>
        private bool m_bIsConnect;
        public bool IsConnect
        {
            get { return m_bIsConnect; }
        }

        public OnClientConnectDisconnectEventArgs(bool isConnect)
        {
            this.m_bIsConnect = isConnect;
        }
    }

    public sealed class OpStateUpdateEventArgs : EventArgs
    {
        private MachineOperatingState m_OpState;
        public MachineOperatingState OperatingState
        {
            get { return m_OpState; }
        }

        public OpStateUpdateEventArgs(MachineOperatingState opState)
        {
            this.m_OpState = opState;
        }
    }

    public sealed class CommandRequestedEventArgs : EventArgs
    {
        private int m_nCommand;
        public int Command
        {
            get { return m_nCommand; }
        }

        public CommandRequestedEventArgs(int nCommand)
        {
            this.m_nCommand = nCommand;
        }
    }

    public sealed class MDIManagementEventArgs : EventArgs
    {
        private string m_sMDILine;
        private MDIFunction m_eMDIFunction;
        /// <summary>
        /// Nested inside the args class, so outside code names it as
        /// MDIManagementEventArgs.MDIFunction.
        /// </summary>
        public enum MDIFunction
        {
            Add,
            Remove,
            RemoveAndAdd
        }

        public MDIFunction MDI_Function
        {
            get { return m_eMDIFunction; }
        }

        public string MDILine
        {
            get { return m_sMDILine; }
        }

        /// <summary>
        /// The line parameter is named sRemLine but is exposed through MDILine for every function
        /// value, Add included.
        /// </summary>
        public MDIManagementEventArgs(MDIFunction eFcn, string sRemLine)
        {
            this.m_eMDIFunction = eFcn;
            this.m_sMDILine = sRemLine;
        }
    }

    /// <summary>
    /// This is the only args class here marked Serializable, so it can be copied by value across an
    /// AppDomain boundary; LocallyHandleServerError receives an instance of it directly.
    /// </summary>
    [Serializable]
    public sealed class ServerErrorEventArgs : EventArgs
    {
        private string m_sError;
        public string Error
        {
            get { return m_sError; }
        }

        public ServerErrorEventArgs(string sError)
        {
            this.m_sError = sError;
        }
    }

    public sealed class AxesCoordinatesUpdateEventArgs : EventArgs
    {
        private double m_dValue;
        private int m_nAxisIndex;
        public int AxisIndex
        {
            get { return m_nAxisIndex; }
        }
        public double AxesCoordinates
        {
            get { return m_dValue; }
        }

        /// <summary>
        /// Index comes first and value second here, while LocallyHandleAxisCoordinatesUpdate takes
        /// value first and index second, so check argument order when converting between the two.
        /// </summary>
        public AxesCoordinatesUpdateEventArgs(int nIndex, double dValue)
        {
            this.m_nAxisIndex = nIndex;
            this.m_dValue = dValue;
        }
    }

    public sealed class AlarmNotificationEventArgs : EventArgs
    {
        private int m_nOperation;
        private int m_nType;
        private string m_sMessage;
        private string m_sCode;
        private string m_sDateTime;

        public int Operation
        {
            get { return m_nOperation; }
        }

        public int Type
        {
            get { return m_nType; }
        }

        public string Message
        {
            get { return m_sMessage; }
        }

        public string Code
        {
            get { return m_sCode; }
        }

        public string DateTime
        {
            get { return m_sDateTime; }
        }

        public AlarmNotificationEventArgs(int nOpr, int nType, string sMessage,
            string sCode, string sDateTime)
        {
            this.m_nOperation = nOpr;
            this.m_nType = nType;
            this.m_sMessage = sMessage;
            this.m_sCode = sCode;
            this.m_sDateTime = sDateTime;
        }
    }

    public sealed class RPCUpdateEventArgs : EventArgs
    {        
        private uint m_dwValue;
        public uint RPC
        {
            get { return m_dwValue; }
        }

        public RPCUpdateEventArgs(uint dwValue)
        {
            this.m_dwValue = dwValue;
        }
    }

    public sealed class TickUpdateEventArgs : EventArgs
    {
        private ulong m_time;
        public ulong LifetimeTick
        {
            get { return m_time; }
        }

        public TickUpdateEventArgs(ulong time)
        {
            this.m_time = time;
        }
    }

    public sealed class ListInfoEventArgs : EventArgs
    {
        /// <summary>
        /// Stored exactly as given; nothing checks it against the length of the program list.
        /// </summary>
        private int m_nProgramCount;
        private string m_sProgram;
        private string[] m_sProgramList;
        
        public int ProgramCount
        {
            get { return m_nProgramCount; }
        }

        /// <summary>
        /// Returns the sProgram constructor argument as is; no lookup by index happens in this
        /// class.
        /// </summary>
        public string ProgramAtIndex
        {
            get { return m_sProgram; }
        }

        public string[] ProgramList
        {
            get { return m_sProgramList; }
        }

        public ListInfoEventArgs(int nProgramCount, string sProgram, string[] sList)
        {
            this.m_nProgramCount = nProgramCount;
            this.m_sProgram = sProgram;
            // Starts as null so that a null sList leaves ProgramList null rather than an empty
            // array.
            this.m_sProgramList = null;

            if (sList != null)
            {
                // Copies into a fresh array, so later reassigning slots in the caller's array does
                // not affect this object; for example, a three-element sList yields a new
                // three-element array holding the same string references, and an empty sList
                // yields an empty array.
                this.m_sProgramList = new string[sList.Length];

                for (int i = 0; i < sList.Length; i++)
                {
                    this.m_sProgramList[i] = sList[i];
                }
            }
        }
    }

    public sealed class ISOCNCVisibleEventArgs : EventArgs
    {
        private bool m_bVisible;
        public bool Visible
        {
            get { return m_bVisible; }
        }

        public ISOCNCVisibleEventArgs(bool bVisible)
        {
            this.m_bVisible = bVisible;
        }
    }

    public sealed class VariableCommandRequestedEventArgs : EventArgs
    {
        private int m_nCommand;
        private string m_sVarName;
        private string m_sVarValue;
        public int Command
        {
            get { return m_nCommand; }
        }

        public string VariableName
        {
            get { return m_sVarName; }
        }

        /// <summary>
        /// Holds whatever sVarValue was passed, whatever the command is; nothing here checks it
        /// against the command.
        /// </summary>
        public string VariableValue_ForWrite
        {
            get { return m_sVarValue; }
        }

        public VariableCommandRequestedEventArgs(int nCommand, string sVarName, string sVarValue)
        {
            this.m_nCommand = nCommand;
            this.m_sVarName = sVarName;
            this.m_sVarValue = sVarValue;
        }
    }

    public sealed class ProgramActionEventArgs : EventArgs
    {
        private int m_nAction;
        private string m_sProgramPath;
        private int m_nIndex;

        public int Action
        {
            get { return m_nAction; }
        }

        public string ProgramFilePath
        {
            get { return m_sProgramPath; }
        }

        public int Index
        {
            get { return m_nIndex; }
        }

        public ProgramActionEventArgs(int nAction, string sPath, int nIndex)
        {
            // The assignments are independent, so the order differs from the declaration order
            // without effect.
            this.m_nAction = nAction;
            this.m_nIndex = nIndex;
            this.m_sProgramPath = sPath;
        }
    }

    public sealed class AlarmsDeletionEventArgs : EventArgs
    {
        private int m_nAlarmsType;
        public int AlarmsType
        {
            get { return m_nAlarmsType; }
        }

        public AlarmsDeletionEventArgs(int nAlarmsType)
        {
            this.m_nAlarmsType = nAlarmsType;
        }
    }


    /// <summary>
    /// The central distributer of event proxies 
    /// across AppDomain boundry.
    /// </summary>
    public class EventProxyManager : MarshalByRefObject
    {
        #region List, RPC, tick and alarm events

        /// <summary>
        /// Subscribers attach here; the event fields on this single instance are shared by every
        /// caller that reaches it through a proxy.
        /// </summary>
        public event ListInfoEventHandler ListInfoResponse;
        public void LocallyHandleListInfo(int nProgramCount, string sProgram, string[] sList)
        {
            // Checking for null prevents a NullReferenceException when nobody has subscribed, in
            // which case the response is silently dropped.
            if (ListInfoResponse != null)
                ListInfoResponse(nProgramCount, sProgram, sList);
        }

        public event RPCUpdateEventHandler RPCUpdate;
        public void LocallyHandleRPCUpdate(uint dwValue)
        {
            // The value is forwarded as received, with no conversion or range check.
            if (RPCUpdate != null)
                RPCUpdate(dwValue);
        }

        public event TickUpdateEventHandler TickUpdate;
        /// <summary>
        /// Ticks arrive as ulong, as Remoting_Server.UpdateLifetimeTick sends them and the
        /// TickUpdateEventArgs constructor takes them.
        /// </summary>
        public void LocallyHandleTickUpdate(ulong nTicks)
        {
            if (TickUpdate != null)
                TickUpdate(nTicks);
        }

        public event AlarmNotificationEventHandler AlarmNotification;
        public void LocallyHandleAlarmNotification(int nOpr, int nType, string sMsg, string sCode,
            string sTimeStamp)
        {
            // The timestamp arrives as a string and is passed on without parsing, matching the
            // string DateTime field in AlarmNotificationEventArgs.
            if (AlarmNotification != null)
                AlarmNotification(nOpr, nType, sMsg, sCode, sTimeStamp);
        }

        #endregion

        #region AxisCoordinates

        public event AxesCoordinatesUpdateEventHandler AxisCoordinatesUpdate;
        public void LocallyHandleAxisCoordinatesUpdate(double dblValue, int nAxisIndex)
        {
            // Invokes handlers with value first, then axis index, matching this method's own
            // parameter order.
            if (AxisCoordinatesUpdate != null)
                AxisCoordinatesUpdate(dblValue, nAxisIndex);
        }

        #endregion

        #region Events that supported by External and Local ISOCNC

        public event CommandExecutedEventHandler CommandExecuted;
        public void LocallyHandleCommandExecuted(int nCommand)
        {
            // Only the command number is forwarded; no executed flag or result accompanies it.
            if (CommandExecuted != null)
                CommandExecuted(nCommand);
        }

        public event ServerErrorEventHandler ServerError;
        public void LocallyHandleServerError(Object sender, ServerErrorEventArgs e)
        {
            // Unlike the other relays, this one forwards a sender object and an args instance, so
            // handlers receive the ServerErrorEventArgs object itself rather than loose values.
            if (ServerError != null)
                ServerError(sender, e);
        }

        public event OpStateUpdateEventHandler OpStateUpdate;
        /// <summary>
        /// MachineOperatingState is passed straight to handlers; no transition rules are enforced
        /// here.
        /// </summary>
        public void LocallyHandleOpStateUpdate(MachineOperatingState opState)
        {
            if (OpStateUpdate != null)
                OpStateUpdate(opState);
        }
        #endregion

        #region Other Non-Event related methods
        //You can override the InitializeLifetimeService method to return 
        //a null lease, which lives forever. If you implement this behaviour, 
        //be sure that the lifetime of a remote object is managed, otherwise 
        //you will have a memory leak or the object will outlive its lifetime.
        public override Object InitializeLifetimeService()
        {
            // Because no lease is created, remoting does not expire this instance on a timer, so
            // it and the handlers attached to its events stay referenced for as long as the
            // instance remains reachable.
            return null;
        }
        #endregion

        public event VariableCommandExecutedEventHandler VariableCommandExecuted;
        /// <summary>
        /// All five arguments, including the executed flag and variable type, are forwarded
        /// unchanged, in the same order, to the VariableCommandExecuted handlers.
        /// </summary>
        public void LocallyHandleVariableCommandExecuted(int nCommand, bool bExecuted, string sVarName,
            string sVarValue, int nVarType)
        {
            if (VariableCommandExecuted != null)
                VariableCommandExecuted(nCommand, bExecuted, sVarName, sVarValue, nVarType);
        }

        public event ProgramActionExecutedEventHandler ProgramActionExecuted;
        /// <summary>
        /// Only the action code is forwarded, not the path or index that ProgramActionEventArgs
        /// carries.
        /// </summary>
        public void LocallyHandleProgramActionExecuted(int nAction)
        {
            if (ProgramActionExecuted != null)
                ProgramActionExecuted(nAction);
        }
    }
}
