/*
 * A .NET Remoting object, kept alive indefinitely, that holds the state a remote client and the
 * hosting application share: a pending block command, a pending variable read/write request and
 * its reply, a 1000-slot program list, ten MDI lines and the last operating state. Client requests
 * such as SetCommand, SetVariableCommand, DeleteAlarms, program and MDI edits, connect and close
 * update that state and raise the privately backed events on the caller's thread. Host
 * notifications such as ResetCommand, VariableCommandRequestExecuted and the state, axis, alarm,
 * RPC, tick and error updates go to the public field-like events. Those events call each
 * subscriber asynchronously, wait about 20 ms for it, and drop it on a RemotingException.
 * ResetAllFieldOnServerStart must run before the first variable request, because command_var
 * starts at 0 and blocks it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Lifetime;
using System.Runtime.Remoting.Channels;
using System.IO;
using ISOCNC.Remoting;
using TpaSpa.ClassLibraries;

namespace ISOCNC
{
    /// <summary>
    /// Classe che rappresenta il server remoting ISOCNC.
    /// </summary>
    public class Remoting_Server : MarshalByRefObject, ISOCNC.Remoting.IRemoteObject
    {
        /// <summary>
        /// Questo metodo è usato affinché l'oggetto remoto duri per sempre.
        /// </summary>
        public override object InitializeLifetimeService()
        {
            // Returning null gives this object an infinite lease, so the remoting lease manager
            // never expires it, however long a client stays idle between calls.
            return null;
        }


        /// <summary>
        /// Numero del modulo per il quale inizializzare il server remoting.
        /// </summary>
        public ushort ModuleNumber
        {
            get { return mod_number; }
            set 
            { 
                // The debug log moves from the constructor's shared remoting_debug.txt to a
                // per-module file. For example, module 2 gives remoting_module2_debug.txt. The
                // report directory string is joined directly to that name.
                mod_number = value;
                debug_file = TpaIni.GetDirReport() + "remoting_module" + mod_number + "_debug.txt";
                // Any log from an earlier run of the same module is deleted on every assignment,
                // so each session starts a fresh file. This happens even when debugging is off.
                if (File.Exists(debug_file)) File.Delete(debug_file);
            }
        }


        /// <summary>
        /// Ritorna il lifetime di questo server remoting.
        /// </summary>
        public ulong Lifetime { get { return lifetime; } }


        /// <summary>
        /// Ritorna lo stato di questo server remoting.
        /// </summary>
        public bool ClientConnected { get { return client_connected; } }


        /// <summary>
        /// Consente di settare la visibilità del programma ISOCNC da remoto.
        /// </summary>
        public bool? ISOCNC_Visible
        {
            get { return isocnc_visible; }
            set
            {
                // The value is stored before the event fires, so a handler reading ISOCNC_Visible
                // sees the new value. The sender passed is the current command number, boxed, not
                // this object. A null value reaches handlers as false, because Convert.ToBoolean
                // of a null object returns false.
                isocnc_visible = value;

                //ISOCNCVisible notification
                if (isocnc_visible_event != null)
                    isocnc_visible_event(command, new ISOCNCVisibleEventArgs(Convert.ToBoolean(isocnc_visible)));
            }
        }


        /// <summary>
        /// Ritorna il comando che ci viene ordinato di eseguire.
        /// </summary>
        public int Command { get { return command; } set { SetCommand(value); } }


        /// <summary>
        /// Ritorna le linee presenti nell'area di testo MDI.
        /// </summary>
        public string[] MDILines { get { return mdi_text_box; } }

        
        /// <summary>
        /// Ritorna lo stato di stato operativo sulla base del quale fare delle decisioni in remoto per l'operazione successiva.
        /// </summary>
        public int MachineOperativeStatus { get { return (int)state_machine; } }


        /// <summary>
        /// lifetime holds the last value given to UpdateLifetimeTick and stays 0 until the first
        /// tick arrives.
        /// </summary>
        private ulong lifetime;
        private bool client_connected;
        private bool? isocnc_visible;
        /// <summary>
        /// command is the block command a client asked for. It is 0 when idle, positive while a
        /// command is pending, and -1 after an invalid number or a failure in SetCommand. Only a
        /// positive value makes SetCommand refuse a new positive request.
        /// </summary>
        private int command;
        /// <summary>
        /// command_var is the variable command in flight. It is -1 when free, -2 after a negative
        /// or failed request, and 0 or more while pending. It starts at the int default 0, which
        /// SetVariableCommand treats as pending, so requests are refused until
        /// ResetAllFieldOnServerStart or VariableCommandRequestExecuted sets it to -1.
        /// </summary>
        private int command_var;
        /// <summary>
        /// program_list always has 1000 slots. The add and remove methods keep the names packed at
        /// the front, and each of them checks the 1000 bound itself.
        /// </summary>
        private string[] program_list;
        /// <summary>
        /// program_count counts the filled leading slots. AddProgramToList writes at this index,
        /// and the removals decrement it once per removed entry.
        /// </summary>
        private ushort program_count;
        /// <summary>
        /// mdi_text_box holds up to ten MDI lines in order, of which mdi_count are filled. MDILines
        /// returns this array itself, including its null slots.
        /// </summary>
        private string[] mdi_text_box;
        private int mdi_count;
        /// <summary>
        /// state_machine is the last state passed to UpdateMachineOperatingState.
        /// RemoveAllProgramsFromList reads it to refuse clearing while the state is Start or Stop.
        /// </summary>
        MachineOperatingState state_machine;
        /// <summary>
        /// These five fields hold the reply to the last variable request. SetVariableCommand resets
        /// command, executed flag and type to -1, false and -1, but leaves name and value alone.
        /// VariableCommandRequestExecuted fills all five, and clients read them through the
        /// VariableReadWriteRequestResponse_ properties.
        /// </summary>
        bool variable_command_executed;
        int variable_command;
        string variable_varname;
        string variable_varvalue;
        int variable_vartype;       
        /// <summary>
        /// mod_number is written only through the ModuleNumber setter, which also rebuilds
        /// debug_file from it.
        /// </summary>
        ushort mod_number;
        /// <summary>
        /// debug_remote is read once in the constructor. While it is false, WriteRemotingDebugFile
        /// writes nothing at all.
        /// </summary>
        bool debug_remote;
        /// <summary>
        /// Each write in WriteRemotingDebugFile points debug_stream to a new writer and closes it
        /// before returning, so the file is not held open between log lines.
        /// </summary>
        StreamWriter debug_stream;
        /// <summary>
        /// debug_file starts as the shared path set in the constructor and changes when
        /// ModuleNumber is assigned. DebugRemotingFilePath reports its current value.
        /// </summary>
        string debug_file;
        List<string> alarms_list;
        /// <summary>
        /// These private delegates back the events that have explicit add and remove accessors.
        /// They are raised directly and synchronously, while the field-like events at the end of
        /// the class are invoked asynchronously, one subscriber at a time.
        /// </summary>
        private OnClientConnectDisconnectEventHandler client_connect_disconnect_event;
        private CommandRequestedEventHandler command_requested_event;
        private MDIManagementEventHandler mdi_management_event;
        private ISOCNCVisibleEventHandler isocnc_visible_event;
        private VariableCommandRequestedEventHandler variable_command_request_event;
        private ProgramActionEventHandler program_action_event;
        private AlarmsDeletionEventHandler alarms_deletion_event;


        /// <summary>
        /// Inizializza il server remoting leggendo le impostazioni di debug.
        /// </summary>
        public Remoting_Server()
        {
            // Both buffers are allocated here at fixed sizes. The reset and clear methods later
            // replace them with new arrays of the same size. program_count and mdi_count start at
            // their default of 0.
            program_list = new string[1000];
            mdi_text_box = new string[10];
            // Debugging is on only when REMOTING/DebugRemoting is exactly 1 or ON. A missing entry
            // defaults to 0, and spellings such as on leave debugging off. The entry is read
            // twice, once for each comparison.
            debug_remote = TpaIni.GetIniStringInSection("REMOTING", "DebugRemoting", "0") == "1" || TpaIni.GetIniStringInSection("REMOTING", "DebugRemoting", "0") == "ON";
            // This shared path is used until ModuleNumber is assigned. Unlike that setter, the
            // constructor leaves an existing file in place, so new lines are appended to it.
            debug_file = TpaIni.GetDirReport() + "remoting_debug.txt";
            alarms_list = new List<string>();
        }


        /// <summary>
        /// Restituisce l'indirizzo del file di debug.
        /// </summary>
        public string DebugRemotingFilePath { get { return debug_file; } }


        /// <summary>
        /// This is the command code of the last variable reply. VariableCommandRequestExecuted
        /// copies only the codes 0 to 3, so any other code leaves the -1 set by SetVariableCommand.
        /// The setter lets either side overwrite the value directly.
        /// </summary>
        public int VariableReadWriteRequestResponse_Command { get { return variable_command; } set { variable_command = value; } }


        /// <summary>
        /// This is the variable name as the host returned it. SetVariableCommand does not clear it,
        /// so it shows the previous reply until the next one arrives.
        /// </summary>
        public string VariableReadWriteRequestResponse_VariableName { get { return variable_varname; } set { variable_varname = value; } }

        
        /// <summary>
        /// This is the value text from the host's reply. Like the name, it survives a new request
        /// unchanged until VariableCommandRequestExecuted overwrites it.
        /// </summary>
        public string VariableReadWriteRequestResponse_VariableValue { get { return variable_varvalue; } set { variable_varvalue = value; } }


        /// <summary>
        /// This is the variable type of the last reply. It is 1 to 7 when the host sent a known
        /// type, and -1 for any other type or while a request is still pending.
        /// </summary>
        public int VariableReadWriteRequestResponse_VariableType { get { return variable_vartype; } set { variable_vartype = value; } }


        /// <summary>
        /// Clients can poll this flag. SetVariableCommand clears it when a request is raised, and
        /// VariableCommandRequestExecuted sets it to the host's result.
        /// </summary>
        public bool VariableReadWriteRequestResponse_CommandExecuted { get { return variable_command_executed; } set { variable_command_executed = value; } }


        /// <summary>
        /// Metodo chiamato dal client remoting quando si connette.
        /// </summary>
        /// <returns>True se L'operazione ha avuto successo.</returns>
        public bool OnConnect()
        {
            // The connect notification is raised synchronously with true. client_connected is not
            // changed here; only SetClientConnectedDisconnectedStatus changes it. A handler that
            // throws makes the method return false, and the exception is not passed on to the
            // client.
            try
            {
                WriteRemotingDebugFile("Client connected.");

                if (client_connect_disconnect_event != null)
                {
                    WriteRemotingDebugFile("client_connect_disconnect_event is not null.");
                    client_connect_disconnect_event(this, new OnClientConnectDisconnectEventArgs(true));
                    WriteRemotingDebugFile("client_connect_disconnect_event event call was completed.");
                }
                else
                    WriteRemotingDebugFile("client_connect_disconnect_event is null.");

                // True is returned also when no handler is registered, so the result only says
                // that no exception occurred.
                return true;
            }
            catch 
            {
                WriteRemotingDebugFile("Notification of client connection was not transmitted because an exception was thrown.");
                return false;
            }
        }


        /// <summary>
        /// Metodo chiamato dal client remoting quando si disconnette.
        /// </summary>
        /// <returns>True se L'operazione ha avuto successo.</returns>
        public bool OnClose()
        {
            // This mirrors OnConnect with false in the event arguments. client_connected is
            // likewise left unchanged, and a throwing handler turns the result into false.
            try
            {
                WriteRemotingDebugFile("Client disconnected.");

                if (client_connect_disconnect_event != null)
                {
                    WriteRemotingDebugFile("client_connect_disconnect_event is not null.");
                    client_connect_disconnect_event(this, new OnClientConnectDisconnectEventArgs(false));
                    WriteRemotingDebugFile("client_connect_disconnect_event event call was completed.");
                }
                else
                    WriteRemotingDebugFile("client_connect_disconnect_event is null.");

                return true;
            }
            catch 
            {
                WriteRemotingDebugFile("Notification of client disconnection was not transmitted because an exception was thrown.");
                return false;
            }
        }


        /// <summary>
        /// Funzione usata per inviare al client remoting richieste in base a ListInfoRequested.
        /// </summary>
        public bool GetListInfo(ListInfoRequested list_request, int index)
        {
            // A client's list request is answered by pushing the data back through
            // ListInfoResponse, not by returning it. The bool only reports whether every
            // subscriber took the push within the timeout and without an exception.
            try
            {
                WriteRemotingDebugFile("ListInfoRequested: " + list_request.ToString() + ", index: " + index.ToString());
  
                // With no subscribers there is no channel for the answer, so the request fails at
                // once and nothing is logged beyond the request line.
                if (ListInfoResponse == null) return false;

                ListInfoEventHandler handler = null;
                // The invocation list is copied before the loop, so removing a failing subscriber
                // with -= inside the loop does not change the iteration. Each subscriber is called
                // on its own, so one slow or broken client does not stop the others.
                Delegate[] delegate_array = ListInfoResponse.GetInvocationList();
                WriteRemotingDebugFile("Sending notification to registered subscribers: " + delegate_array.Length.ToString());

                bool success = true;
                bool time_out = false;

                // Each supported request loops over the subscribers and then jumps with goto case
                // to None, which logs once and returns the accumulated success. A request of None
                // itself goes straight there and returns true.
                switch (list_request)
                {
                    case ListInfoRequested.ProgramCount:
                        foreach (Delegate del in delegate_array)
                        {
                            try
                            {
                                handler = ((ListInfoEventHandler)del);
                                DateTime timeout = DateTime.Now;
                                // For a count request the count goes in the first argument, with
                                // an empty string and a null array in the others. For example,
                                // three programs are sent as (3, "", null). The two trailing nulls
                                // are the callback and state of BeginInvoke.
                                IAsyncResult iar = handler.BeginInvoke(program_count, "", null, null, null);
                                time_out = false;
                                // The caller's thread spins on IsCompleted, with no sleep, until
                                // the call ends or more than 20 ms have passed since BeginInvoke.
                                // For example, a handler needing 30 ms is given up: success
                                // becomes false and the loop moves on to the next subscriber.
                                while (!iar.IsCompleted)
                                {
                                    if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                                    {
                                        WriteRemotingDebugFile("Timeout elapsed while waiting that IAsyncResult was completed.");
                                        success = false;
                                        time_out = true;
                                        break;
                                    }
                                }
                                // After a timeout, EndInvoke is skipped and the call keeps running
                                // in the background. An exception it throws later is not seen
                                // here, and that subscriber stays registered.
                                if (time_out)
                                    continue;
                                // EndInvoke rethrows any exception raised inside the handler. This
                                // is how a disconnected client's RemotingException reaches the
                                // catch below.
                                handler.EndInvoke(iar);
                                WriteRemotingDebugFile("EndInvoke success.");
                            }
                            catch (Exception ex)
                            {

                                // Only a RemotingException removes the subscriber, treating it as
                                // a client that has gone. Any other exception keeps it registered
                                // and only marks the request as failed.
                                if (ex is RemotingException)
                                {
                                    this.ListInfoResponse -= handler;
                                    WriteRemotingDebugFile("GetListInfo: " + "ListInfoResponse was set to null because a RemotingException was thrown while executing (ListInfoProgramCount). Cause: " + ex.Message);
                                }
                                else
                                    WriteRemotingDebugFile("GetListInfo: " + "An exception was thrown while executing ListInfoProgramCount. Cause: " + ex.Message);
                                success = false;
                            }
                        }
                        goto case ListInfoRequested.None;
                    case ListInfoRequested.ProgramAtIndex:
                        // A negative index is refused before any subscriber is called. An index of
                        // 1000 or more throws while the array is read inside the per-subscriber
                        // try, so every subscriber is logged as failed and false comes back. An
                        // index past program_count but under 1000 sends null.
                        if (index < 0) return false;
                        foreach (Delegate del in delegate_array)
                        {
                            try
                            {
                                handler = ((ListInfoEventHandler)del);
                                DateTime timeout = DateTime.Now;
                                // The program name goes in the second argument, and -1 in the
                                // first argument marks it as not being a count.
                                IAsyncResult iar = handler.BeginInvoke(-1, program_list[index], null, null, null);
                                time_out = false;
                                while (!iar.IsCompleted)
                                {
                                    if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                                    {
                                        WriteRemotingDebugFile("Timeout elapsed while waiting that IAsyncResult was completed.");
                                        success = false;
                                        time_out = true;
                                        break;
                                    }
                                }
                                if (time_out)
                                    continue;
                                handler.EndInvoke(iar);
                                WriteRemotingDebugFile("EndInvoke success.");
                            }
                            catch (Exception ex)
                            {

                                if (ex is RemotingException)
                                {
                                    this.ListInfoResponse -= handler;
                                    WriteRemotingDebugFile("GetListInfo: " + "ListInfoResponse was set to null because a RemotingException was thrown while executing (ListInfoProgramAtIndex). Cause: " + ex.Message);
                                }
                                else
                                    WriteRemotingDebugFile("GetListInfo: " + "An exception was thrown while executing ListInfoProgramAtIndex. Cause: " + ex.Message);
                                success = false;
                            }
                        }
                        goto case ListInfoRequested.None;
                    case ListInfoRequested.ProgramList:
                        foreach (Delegate del in delegate_array)
                        {
                            try
                            {
                                handler = ((ListInfoEventHandler)del);
                                DateTime timeout = DateTime.Now;
                                // The whole 1000-slot array is sent, empty slots included, with -1
                                // and an empty string in the other arguments. A receiver therefore
                                // sees nulls after the last program.
                                IAsyncResult iar = handler.BeginInvoke(-1, "", program_list, null, null);
                                time_out = false;
                                while (!iar.IsCompleted)
                                {
                                    if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                                    {
                                        WriteRemotingDebugFile("Timeout elapsed while waiting that IAsyncResult was completed.");
                                        success = false;
                                        time_out = true;
                                        break;
                                    }
                                }
                                if (time_out)
                                    continue;
                                handler.EndInvoke(iar);
                                WriteRemotingDebugFile("EndInvoke success.");
                            }
                            catch (Exception ex)
                            {

                                if (ex is RemotingException)
                                {
                                    this.ListInfoResponse -= handler;
                                    WriteRemotingDebugFile("GetListInfo: " + "ListInfoResponse was set to null because a RemotingException was thrown while executing (ListInfoProgramList). Cause: " + ex.Message);
                                }
                                else
                                    WriteRemotingDebugFile("GetListInfo: " + "An exception was thrown while executing ListInfoProgramList. Cause: " + ex.Message);
                                success = false;
                            }
                        }
                        goto case ListInfoRequested.None;
                    // Any value other than the four listed cases is refused without calling any
                    // subscriber.
                    default:
                        WriteRemotingDebugFile("No supported ListInfoRequested was specified.");
                        return false;
                    case ListInfoRequested.None:
                        WriteRemotingDebugFile("GetListInfo: Notification to registered subscribers completed.");
                        return success;
                }
            }
            catch (Exception ex)
            {
                // An exception that escapes the per-subscriber handling, for example from
                // GetInvocationList, ends the whole request with false.
                WriteRemotingDebugFile("GetListInfo: " + "An exception was thrown while sending list information response to remote clients. Cause: " + ex.Message);
                return false;
            }
        }


        /// <summary>
        /// Funzione usata per richiedere a ISOCNC la cancellazione degli allarmi.
        /// </summary>
        public bool DeleteAlarms(int al_num)
        {
            // The alarm deletion request is raised synchronously, with the alarm number passed
            // both as sender and in the event arguments. The number must be positive: 0 or a
            // negative value returns false without any notification.
            try
            {
                WriteRemotingDebugFile("DeleteAlarms: " + al_num.ToString());

                if (al_num > 0)
                {
                    WriteRemotingDebugFile("DeleteAlarms number >0");

                    if (alarms_deletion_event != null)
                    {
                        WriteRemotingDebugFile("DeleteAlarms: alarms_deletion_event is not null");

                        alarms_deletion_event(al_num, new AlarmsDeletionEventArgs(al_num));

                        // The number appended to this log line is the block command field, not
                        // al_num.
                        WriteRemotingDebugFile("DeleteAlarms: alarms_deletion_event has been called after delete alarm" + command.ToString());

                    }
                    else
                        WriteRemotingDebugFile("DeleteAlarms: alarms_deletion_event is null");
                }
                else
                {
                    WriteRemotingDebugFile("Wrong exit..");
                    return false;
                }

                // True is returned whenever the number is positive and no handler threw, including
                // when no handler is registered.
                return true;
            }
            catch 
            {
                WriteRemotingDebugFile("An exception was thrown while processing DeleteAlarms!");
                return false;
            }
        }


        /// <summary>
        /// Funzione usata per caricare il comando di blocco in ISOCNC.
        /// </summary>
        public bool SetCommand(int comm_num)
        {
            bool success = true;
            bool time_out = false;
            try
            {
                WriteRemotingDebugFile("SetCommand: " + comm_num.ToString());

                // Only one command may be pending. While command is positive, a new positive
                // request is refused; for example, with 5 pending, SetCommand(7) returns false and
                // 5 stays. A zero request still passes, so the pending command can be closed, and
                // after -1 any request passes.
                if (command > 0 && comm_num > 0)
                {
                    WriteRemotingDebugFile("SetCommand: Remote client is asking for command change, while another requested command is in execution.");
                    return false;
                }

                if (comm_num >= 0)
                {
                    // The previous command is kept because the zero branch reports it to the
                    // CommandExecuted subscribers before the field is cleared.
                    int other_command = this.command;

                    if (comm_num > 0)
                    {
                        WriteRemotingDebugFile("SetCommand: (Command Request notification) Source=Remote. '(1)'");

                        //COMMAND REQUESTED NOTIFICATION
                        if (command_requested_event != null)
                        {
                            WriteRemotingDebugFile("SetCommand: command_requested_event is not null");
                            // The requested number is both the sender and the event argument. The
                            // field is updated only after the handler returns, so a handler
                            // reading Command still sees the old value. If the handler throws,
                            // this assignment is skipped and the outer catch sets the field to -1.
                            command_requested_event(comm_num, new CommandRequestedEventArgs(comm_num));
                            this.command = comm_num;
                            WriteRemotingDebugFile("SetCommand: command_requested_event was called after Command Request notification. " + command.ToString());
                        }
                        else
                            WriteRemotingDebugFile("SetCommand: command translator is null");

                        // With no handler registered the number is not stored, yet true is
                        // returned because success is still true.
                        return success;
                    }
                    else
                    {
                        // A zero request with no CommandExecuted subscriber returns false and
                        // leaves the pending command in place. ResetCommand, by contrast, clears
                        // the command whether or not anyone is subscribed.
                        if (CommandExecuted == null)
                            return false;


                        CommandExecutedEventHandler handler = null;
                        Delegate[] delegate_array = CommandExecuted.GetInvocationList();
                        WriteRemotingDebugFile("SetCommand: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
                        foreach (Delegate del in delegate_array)
                        {
                            try
                            {
                                handler = ((CommandExecutedEventHandler)del);
                                DateTime timeout = DateTime.Now;
                                // Subscribers learn from other_command which command finished. For
                                // example, with 5 pending, SetCommand(0) sends 5 to every
                                // subscriber and then sets command to 0.
                                IAsyncResult iar = handler.BeginInvoke(other_command, null, null);
                                time_out = false;
                                while (!iar.IsCompleted)
                                {
                                    if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                                    {
                                        WriteRemotingDebugFile("SetCommand: Timeout elapsed while waiting that IAsyncResult was completed.");
                                        success = false;
                                        time_out = true;
                                        break;
                                    }
                                }
                                if (time_out)
                                    continue;
                                handler.EndInvoke(iar);
                                WriteRemotingDebugFile("SetCommand: EndInvoke success for CommandExecutedEvent.");
                            }
                            catch (Exception ex)
                            {

                                if (ex is RemotingException)
                                {
                                    this.CommandExecuted -= handler;
                                    WriteRemotingDebugFile("SetCommand: CommandExecutedEvent was set to null because a RemotingException was thrown while executing alarms_deletion_event. Cause: " + ex.Message);
                                }
                                else
                                    WriteRemotingDebugFile("SetCommand: An exception was thrown while executing CommandExecutedEvent. Cause: " + ex.Message);
                                success = false;
                            }
                        }

                        // The command is cleared after the notification, whatever the individual
                        // subscribers did. Only the returned value reflects timeouts or failures.
                        this.command = comm_num;
                    }
                    
                    return success;
                }
                else
                {
                    // A negative number sets the field to -1. The busy check treats -1 as idle, so
                    // the next positive request is accepted.
                    WriteRemotingDebugFile("SetCommand: The global variable 'command' was set to -1 because the number is not valid.");
                    this.command = -1;
                    return false;
                }
            }
            catch
            {
                // Any exception, including one thrown by a command_requested_event handler, also
                // leaves the field at -1.
                WriteRemotingDebugFile("SetCommand: The global variable 'command' was set to -1 because an exception was thrown while executing SetCommand.");
                this.command = -1;
                return false;
            }
        }


        /// <summary>
        /// ProgramAction is raised synchronously before the capacity check, so the host hears of
        /// the add even when the list is full and false comes back. Names are stored as given, with
        /// no check for null or duplicates.
        /// </summary>
        public bool AddProgramToList(string program_name)
        {
            //PROGRAM ACTION NOTIFICATION
            if (program_action_event != null)
            {
                WriteRemotingDebugFile("AddProgramToList: program_action_event is not null");
                program_action_event(this, new ProgramActionEventArgs((int)ActionsOnPrograms.AddProgramToList, program_name, -1));
                WriteRemotingDebugFile("AddProgramToList: program_action_event was called after program action notification " + ActionsOnPrograms.AddProgramToList.ToString());
            }


            // With 1000 names stored, the add is refused and ProgramActionExecuted subscribers are
            // not told.
            if (program_count < 1000)
            {
                program_list[program_count] = program_name;
                program_count++;
                // The result comes from NotifyProgramActionExecuted, which returns true even when
                // subscribers time out.
                return NotifyProgramActionExecuted(ActionsOnPrograms.AddProgramToList);
            }
            else return false;
        }


        /// <summary>
        /// index may be anywhere from 0 to program_count inclusive; index equal to program_count
        /// appends. The host is notified first, even for an index or a capacity that is then
        /// refused.
        /// </summary>
        public bool AddProgramToListAtIndex(string program_name, int index)
        {
            //PROGRAM ACTION NOTIFICATION
            if (program_action_event != null)
            {
                WriteRemotingDebugFile("AddProgramToListAtIndex: program_action_event is not null");
                program_action_event(this, new ProgramActionEventArgs((int)ActionsOnPrograms.AddProgramToListAtIndex, program_name, index));
                WriteRemotingDebugFile("AddProgramToListAtIndex: program_action_event was called after program action notification " + ActionsOnPrograms.AddProgramToListAtIndex.ToString() + ", index: " + index.ToString());
            }


            if (program_count < 1000)
            {
                if (index <= program_count && index >=0)
                {
                    // Entries from index onward move one slot to the right, walking down from
                    // program_count so nothing is overwritten before it is copied. For example,
                    // [A,B,C] with X at 1 copies C to slot 3, then B to slot 2, then stores X at
                    // 1, giving [A,X,B,C] with count 4. A null predecessor is not copied.
                    for (int i = program_count; i > index; i--)
                    {
                        if (program_list[i - 1] != null)
                            program_list[i] = program_list[i - 1];
                    }
                    program_list[index] = program_name;
                    program_count++;
                    return NotifyProgramActionExecuted(ActionsOnPrograms.AddProgramToListAtIndex);
                }
                else return false;
            }
            else return false;
        }


        /// <summary>
        /// The first entry whose name matches, ignoring case through ToLower, is removed, and all
        /// 1000 slots are scanned rather than only program_count. The host is notified before the
        /// search, even when the name is null or not found; both of those cases return false.
        /// </summary>
        public bool RemoveProgramFromList(string program_name)
        {
            //PROGRAM ACTION NOTIFICATION
            if (program_action_event != null)
            {
                WriteRemotingDebugFile("RemoveProgramFromList: program_action_event is not null");
                program_action_event(this, new ProgramActionEventArgs((int)ActionsOnPrograms.RemoveProgramFromList, program_name, -1));
                WriteRemotingDebugFile("RemoveProgramFromList: program_action_event was called after program action notification " + ActionsOnPrograms.RemoveProgramFromList.ToString());
            }



            if (program_name != null)
            {
                for (int i = 0; i < 1000; i++)
                {
                    if (program_list[i] != null && program_name.ToLower() == program_list[i].ToLower())
                    {
                        // Only the first match is removed; a second entry with the same name stays
                        // in the list.
                        program_count--;

                        // Every later entry is moved one place left. The loop stops early only on
                        // an empty string, so it otherwise runs to the end of the array, and the
                        // null slots carry the nulls down; the last slot, which nothing moves
                        // into, is then cleared.
                        for (int x = i; x < (1000 - 1); x++)
                        {
                            program_list[x] = program_list[x + 1];
                            if (program_list[x + 1] == "")
                                return NotifyProgramActionExecuted(ActionsOnPrograms.RemoveProgramFromList);
                        }
                        program_list[1000 - 1] = null;

                        return NotifyProgramActionExecuted(ActionsOnPrograms.RemoveProgramFromList);
                    }
                }
            }
            return false;
        }


        public bool RemoveProgramFromListAtIndex(int index)
        {
            //PROGRAM ACTION NOTIFICATION
            if (program_action_event != null)
            {
                WriteRemotingDebugFile("RemoveProgramFromListAtIndex: program_action_event is not null");
                // For a removal by index the notification carries an empty name and the index, so
                // the host sees the position but not the program.
                program_action_event(this, new ProgramActionEventArgs((int)ActionsOnPrograms.RemoveProgramFromListAtIndex, "", index));
                WriteRemotingDebugFile("RemoveProgramFromListAtIndex: program_action_event was called after program action notification " + ActionsOnPrograms.RemoveProgramFromListAtIndex.ToString() + ", index: " + index.ToString());
            }

            // index must lie within the filled part. For example, with three programs only 0, 1
            // and 2 are accepted. The shift that follows works like the one in
            // RemoveProgramFromList.
            if (index >= 0 && index < program_count)
            {
                program_count--;

                for (int x = index; x < (1000 - 1); x++)
                {
                    program_list[x] = program_list[x + 1];
                    if (program_list[x + 1] == "")
                        return NotifyProgramActionExecuted(ActionsOnPrograms.RemoveProgramFromListAtIndex);
                }
                // Nothing moves into the last slot during the shift, so it is cleared here.
                program_list[1000 - 1] = null;

                return NotifyProgramActionExecuted(ActionsOnPrograms.RemoveProgramFromListAtIndex);
            }

            return false;
        }


        public bool RemoveAllProgramsFromList()
        {
            // Clearing is refused while the state is Start or Stop. This check comes before the
            // notification, so a refused clear raises nothing, unlike the other list edits.
            if (state_machine == MachineOperatingState.Start || state_machine == MachineOperatingState.Stop) return false;

            //PROGRAM ACTION NOTIFICATION
            if (program_action_event != null)
            {
                WriteRemotingDebugFile("RemoveAllProgramsFromList: program_action_event is not null");
                program_action_event(this, new ProgramActionEventArgs((int)ActionsOnPrograms.RemoveAllProgramsFromList, "", -1));
                WriteRemotingDebugFile("RemoveAllProgramsFromList: program_action_event was called after program action notification " + ActionsOnPrograms.RemoveAllProgramsFromList.ToString());
            }

            program_count = 0;
            // A new array replaces the old one instead of clearing it in place, so any other
            // reference to the old array still holds the old names.
            program_list = new string[1000];
            return NotifyProgramActionExecuted(ActionsOnPrograms.RemoveAllProgramsFromList);
        }


        /// <summary>
        /// Tells the remote clients which program-list action was carried out, as CommandExecuted
        /// does for commands. Returns true, the result of the action itself.
        /// </summary>
        private bool NotifyProgramActionExecuted(ActionsOnPrograms action)
        {
            // With no subscribers nothing is sent and true is returned.
            if (ProgramActionExecuted == null)
                return true;

            bool time_out = false;
            ProgramActionExecutedEventHandler handler = null;
            Delegate[] delegate_array = ProgramActionExecuted.GetInvocationList();
            WriteRemotingDebugFile("NotifyProgramActionExecuted: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((ProgramActionExecutedEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    // The action is sent as its integer value, with the callback and state left
                    // null.
                    IAsyncResult iar = handler.BeginInvoke((int)action, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("NotifyProgramActionExecuted: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {
                    if (ex is RemotingException)
                    {
                        this.ProgramActionExecuted -= handler;
                        WriteRemotingDebugFile("NotifyProgramActionExecuted: RemotingException has occurred: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("NotifyProgramActionExecuted: Exception has occurred: " + ex.Message);
                }
            }
            // Timeouts and exceptions do not change this result, so the list methods report true
            // whenever the list itself was changed.
            return true;
        }


        /// <summary>
        /// The line is stored in the next of the ten slots, and only then is MDIManagement raised
        /// with Add, so a handler reading MDILines already sees it. An eleventh line returns false
        /// and raises nothing.
        /// </summary>
        public bool AddMDIInstruction(string mdi_instruction)
        {
            if (mdi_count < 10)
            {
                mdi_text_box[mdi_count] = mdi_instruction;
                mdi_count++;

                //MDIManagement notification
                if (mdi_management_event != null)
                    mdi_management_event(this, new MDIManagementEventArgs(MDIManagementEventArgs.MDIFunction.Add, mdi_instruction));

                return true;
            }
            else return false;
        }


        public bool RemoveMDIInstructions()
        {
            // The buffer is replaced by a new empty array. The method always returns true and
            // raises Remove with an empty text, even when the buffer was already empty.
            mdi_text_box = new string[10];
            mdi_count = 0;

            //MDIManagement notification
            if (mdi_management_event != null)
                mdi_management_event(this, new MDIManagementEventArgs(MDIManagementEventArgs.MDIFunction.Remove, ""));

            return true;
        }


        /// <summary>
        /// This has the same effect as clearing and then adding, but raises one RemoveAndAdd
        /// notification instead of Remove followed by Add. The line becomes the only entry and
        /// mdi_count becomes 1.
        /// </summary>
        public bool RemoveAllAndAddMDIInstruction(string mdi_instruction)
        {
            mdi_text_box = new string[10];
            mdi_count = 0;
            mdi_text_box[mdi_count] = mdi_instruction;
            mdi_count++;

            //MDIManagement notification
            if (mdi_management_event != null)
                mdi_management_event(this, new MDIManagementEventArgs(MDIManagementEventArgs.MDIFunction.RemoveAndAdd, mdi_instruction));

            return true;
        }


        /// <summary>
        /// Here command is the parameter, which hides the field of the same name, so the block
        /// command is neither read nor changed. A request is accepted only when no variable command
        /// is pending, that is, when command_var is below 0.
        /// </summary>
        public bool SetVariableCommand(int command, string varname, string varvalue)
        {
            try
            {
                WriteRemotingDebugFile("SetVariableCommand: " + command.ToString());

                if (command >= 0 && command_var >= 0)
                {
                    WriteRemotingDebugFile("SetVariableCommand: Remote client is asking for command change, while another requested command is in execution.");
                    return false;
                }

                if (command >= 0)
                {
                    WriteRemotingDebugFile("SetVariableCommand: (Command Request notification) Source=Remote. '(1)'");

                    if (variable_command_request_event != null)
                    {
                        WriteRemotingDebugFile("SetVariableCommand: variable_command_request_event is not null");
                        // The pending code and a blank reply are set before the event is raised,
                        // so clients polling the reply properties see -1, false and -1 until the
                        // host answers. If the handler throws, the catch below sets command_var to
                        // -2, which frees the slot again.
                        command_var = command;
                        variable_command = -1;
                        variable_command_executed = false;
                        variable_vartype = -1;
                        variable_command_request_event(new VariableCommandRequestedEventArgs(command, varname, varvalue));
                        WriteRemotingDebugFile("SetVariableCommand: variable_command_request_event was called after Variable Command Request notification. " + command_var.ToString() + ", varname: " + varname + ", varvalue: " + varvalue);
                    }
                    else
                        WriteRemotingDebugFile("SetVariableCommand: variable_command_request_event is null");

                    // With no handler, nothing is marked pending, yet true is returned.
                    return true;
                }
                else
                {
                    // A negative code sets command_var to -2. That value is below 0, so it does
                    // not block the next request.
                    WriteRemotingDebugFile("SetVariableCommand: The global variable 'command_var' was set to -2 because the number is not valid.");
                    this.command_var = -2;
                    return false;
                }
            }
            catch
            {
                WriteRemotingDebugFile("SetVariableCommand: The global variable 'command_var' was set to -2 because an exception was thrown while executing SetVariableCommand.");
                this.command_var = -2;
                return false;
            }
        }


        /// <summary>
        /// This is the host's reply to a variable request; command is again the parameter, not the
        /// field. The pending slot is freed first, so a new request can be made even if the rest of
        /// the method fails.
        /// </summary>
        public bool VariableCommandRequestExecuted(int command, bool command_executed, string varname, string varvalue, int vartype)
        {
            this.command_var = -1;
            bool response = true;
            bool time_out = false;

            try
            {
                WriteRemotingDebugFile("VariableCommandRequestExecuted");

                variable_command_executed = command_executed;
                variable_varname = varname;
                variable_varvalue = varvalue;

                // Only codes 0 to 3 are copied; any other code leaves variable_command as it was,
                // for example still -1 from the request. Types 1 to 7 are copied, and any other
                // type becomes -1, so 9 gives -1.
                switch (command)
                {
                    case 0:
                        variable_command = 0;
                        break;
                    case 1:
                        variable_command = 1;
                        break;
                    case 2:
                        variable_command = 2;
                        break;
                    case 3:
                        variable_command = 3;
                        break;
                }

                switch (vartype)
                {
                    case 2:
                        variable_vartype = 2;
                        break;
                    case 1:
                        variable_vartype = 1;
                        break;
                    case 3:
                        variable_vartype = 3;
                        break;
                    case 4:
                        variable_vartype = 4;
                        break;
                    case 5:
                        variable_vartype = 5;
                        break;
                    case 6:
                        variable_vartype = 6;
                        break;
                    case 7:
                        variable_vartype = 7;
                        break;
                    default:
                        variable_vartype = -1;
                        break;
                }

                WriteRemotingDebugFile("VariableCommandRequestExecuted varname: " + varname + ", varvalue: " + varvalue);

                //command executed notification
                if (VariableCommandExecuted != null)
                {
                    VariableCommandExecutedEventHandler handler = null;
                    Delegate[] delegate_array = VariableCommandExecuted.GetInvocationList();
                    WriteRemotingDebugFile("VariableCommandRequestExecuted: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
                    foreach (Delegate del in delegate_array)
                    {
                        try
                        {
                            handler = ((VariableCommandExecutedEventHandler)del);
                            DateTime timeout = DateTime.Now;
                            // Subscribers get the raw arguments, not the normalised fields. A type
                            // of 9 reaches them as 9, while
                            // VariableReadWriteRequestResponse_VariableType reads -1.
                            IAsyncResult iar = handler.BeginInvoke(command, command_executed, varname, varvalue, vartype, null, null);
                            WriteRemotingDebugFile("VariableCommandExecutedEventHandle - BeginInvoke");
                            time_out = false;
                            while (!iar.IsCompleted)
                            {
                                if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                                {
                                    WriteRemotingDebugFile("VariableCommandExecutedEventHandle: Timeout elapsed while waiting that IAsyncResult was completed.");
                                    response = false;
                                    time_out = true;
                                    break;
                                }
                            }
                            if (time_out)
                                continue;
                            handler.EndInvoke(iar);
                            WriteRemotingDebugFile("VariableCommandExecutedEventHandle: EndInvoke success");
                        }
                        catch (Exception ex)
                        {
                            if (ex is RemotingException)
                            {
                                this.VariableCommandExecuted -= handler;
                                WriteRemotingDebugFile("VariableCommandRequestExecuted: VariableCommandExecuted was set to null because a RemotingException was thrown while executing VariableCommandExecuted. Cause: " + ex.Message);
                            }
                            else
                                WriteRemotingDebugFile("VariableCommandRequestExecuted: An exception was thrown while executing VariableCommandExecuted. Cause: " + ex.Message);
                            response = false;
                        }
                    }
                }

                // False means at least one subscriber timed out or failed. The reply fields were
                // stored in either case.
                return response;
            }
            catch (Exception ex)
            {
                WriteRemotingDebugFile("VariableCommandRequestExecuted exception: " + ex.Message);
                return false;
            }
        }


        /// <summary>
        /// Inizializza alcune variabili del server remoting.
        /// </summary>
        public void ResetAllFieldOnServerStart()
        {
            // The server returns to idle: no block command, a free variable slot (-1), an empty
            // program list and an empty MDI buffer. The operating state, visibility, lifetime,
            // variable reply fields and all subscribers are left as they are.
            command = 0;
            command_var = -1;
            program_count = 0;
            program_list = new string[1000];
            mdi_count = 0;
            mdi_text_box = new string[10];            
        }


        public string GetProgram(ushort program_index)
        {
            // An index of 1000 or more is caught and gives an empty string, while an unused slot
            // below 1000 gives null. The ushort type rules out negative indexes.
            try {return program_list[program_index];}
            catch {return "";}
        }


        public ushort GetProgramCount()
        {
            return program_count;
        }


        /// <summary>
        /// Questa funzione notifica ai client remoting che è stato rilevato un errore quindi le aree di testo da riempire con il testo alla base dell'errore.
        /// </summary>
        public void ServerErrorNotification(string error)
        {
            // This object is passed as sender and the error text travels in the event arguments.
            // The method returns nothing, so timeouts and failures appear only in the debug log.
            WriteRemotingDebugFile("ServerErrorNotification");

            if (ServerError == null)
                return;

            bool time_out = false;
            ServerErrorEventHandler handler = null;
            Delegate[] delegate_array = ServerError.GetInvocationList();
            WriteRemotingDebugFile("ServerErrorNotification: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((ServerErrorEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    // A new ServerErrorEventArgs is built for each subscriber.
                    IAsyncResult iar = handler.BeginInvoke(this, new ServerErrorEventArgs(error), null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("ServerErrorNotification: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                    WriteRemotingDebugFile("ServerErrorNotification: EndInvoke success.");
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.ServerError -= handler;
                        WriteRemotingDebugFile("ServerErrorNotification: ServerError was set to null because a RemotingException was thrown while executing TimeTick. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("ServerErrorNotification: An exception was thrown while executing ServerErrorNotification. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Questa funzione notifica ai client remoting l'update dello stato di OP.
        /// </summary>
        public bool UpdateMachineOperatingState(MachineOperatingState os)
        {
            // The state is stored before any notification, and even when there are no subscribers.
            // MachineOperativeStatus and the Start/Stop check in RemoveAllProgramsFromList
            // therefore see it at once.
            state_machine = os;

            WriteRemotingDebugFile("UpdateMachineOperatingState: " + state_machine.ToString());

            // Having no subscribers counts as success.
            if (OpStateUpdate == null)
                return true;

            bool success = true;
            bool time_out = false;
            OpStateUpdateEventHandler handler = null;
            Delegate[] delegate_array = OpStateUpdate.GetInvocationList();
            WriteRemotingDebugFile("UpdateMachineOperatingState: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((OpStateUpdateEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    IAsyncResult iar = handler.BeginInvoke(state_machine, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("UpdateMachineOperatingState: Timeout elapsed while waiting that IAsyncResult was completed.");
                            success = false;
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                    WriteRemotingDebugFile("UpdateMachineOperatingState: EndInvoke success.");
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.OpStateUpdate -= handler;
                        WriteRemotingDebugFile("UpdateMachineOperatingState: OpStateUpdate was set to null because a RemotingException was thrown while executing TimeTick. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("UpdateMachineOperatingState: An exception was thrown while executing UpdateMachineOperatingState. Cause: " + ex.Message);
                    success = false;
                }
            }
            // False means some subscriber timed out or threw; the new state is kept either way.
            return success;
        }


        /// <summary>
        /// This is the host-side counterpart of SetCommand(0). It clears the command
        /// unconditionally and then reports the finished command to CommandExecuted subscribers.
        /// execution_result is only written to the log.
        /// </summary>
        public void ResetCommand(string execution_result)
        {
            WriteRemotingDebugFile("ResetCommand: " + command.ToString());

            WriteRemotingDebugFile("ResetCommand: execution_result: " + execution_result);

            int other_command = this.command;

            // The field is cleared before any subscriber is called, so a client may send a new
            // command while the notification is still running. For example, with 5 pending,
            // subscribers receive 5 while Command already reads 0.
            this.command = 0;

            WriteRemotingDebugFile("ResetCommand: (Command Executed notification) Global variable 'command' was set to 0. Source=ISOCNC. '(2)'");

            if (CommandExecuted == null)
                return;

            bool time_out = false;
            CommandExecutedEventHandler handler = null;
            Delegate[] delegate_array = CommandExecuted.GetInvocationList();
            WriteRemotingDebugFile("ResetCommand: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((CommandExecutedEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    IAsyncResult iar = handler.BeginInvoke(other_command, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("ResetCommand: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                    WriteRemotingDebugFile("ResetCommand: EndInvoke success.");
                }
                catch (Exception ex)
                {
                    if (ex is RemotingException)
                    {
                        this.CommandExecuted -= handler;
                        WriteRemotingDebugFile("ResetCommand: CommandExecuted was set to null because a RemotingException was thrown while executing CommandExecuted. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("ResetCommand: An exception was thrown while executing CommandExecuted. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Questa funzione notifica ai client remoting l'update delle coordinate degli assi: asse di creazione del tempo/comando remoto
        /// </summary>
        public void UpdateAxis(int axis_num, double axis_value)
        {
            // Nothing is stored on the server; the coordinate only passes through to the
            // subscribers.
            if (AxisCoordinatesUpdate == null)
                return;

            bool time_out = false;
            AxesCoordinatesUpdateEventHandler handler = null;
            Delegate[] delegate_array = AxisCoordinatesUpdate.GetInvocationList();
            WriteRemotingDebugFile("UpdateAxis: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((AxesCoordinatesUpdateEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    // The value goes first and the axis number second, the reverse of this
                    // method's parameter order.
                    IAsyncResult iar = handler.BeginInvoke(axis_value, axis_num, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("UpdateAxis: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.AxisCoordinatesUpdate -= handler;
                        WriteRemotingDebugFile("UpdateAxis: AxisCoordinatesUpdate was set to null because a RemotingException was thrown while executing AxisCoordinatesUpdate. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("UpdateAxis: An exception was thrown while executing UpdateAxis. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Questa funzione notifica ai client remoting l'aggiunta di un allarme.
        /// </summary>
        public void NotifyAlarmAddition(int alarm_group, string alarm_number, string alarm_description, string alarm_time)
        {
            // Nothing is kept in the server. The Addition operation code is sent first, followed
            // by group, number, description and time, in that order.
            if (AlarmNotification == null)
                return;

            bool time_out = false;

            AlarmNotificationEventHandler handler = null;
            Delegate[] delegate_array = AlarmNotification.GetInvocationList();
            WriteRemotingDebugFile("NotifyAlarmAddition: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((AlarmNotificationEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    IAsyncResult iar = handler.BeginInvoke((int)AlarmOperation.Addition, alarm_group, alarm_number, alarm_description, alarm_time, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("NotifyAlarmAddition: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.AlarmNotification -= handler;
                        WriteRemotingDebugFile("NotifyAlarmAddition: AlarmNotification was set to null because a RemotingException was thrown while executing AlarmNotification. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("NotifyAlarmAddition: An exception was thrown while executing NotifyAlarmAddition. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Questa funzione notifica ai client remoting la rimozione di un allarme.
        /// </summary>
        public void NotifyAlarmRemoval(int alarm_group, string alarm_number, string alarm_time)
        {
            if (AlarmNotification == null)
                return;

            bool time_out = false;

            AlarmNotificationEventHandler handler = null;
            Delegate[] delegate_array = AlarmNotification.GetInvocationList();
            WriteRemotingDebugFile("NotifyAlarmRemoval: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((AlarmNotificationEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    // For a removal the third argument is an empty string and the alarm number
                    // goes in the fourth, the position that carries the description for an
                    // addition, followed by the time.
                    IAsyncResult iar = handler.BeginInvoke((int)AlarmOperation.Deletion, alarm_group, "", alarm_number, alarm_time, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("NotifyAlarmRemoval: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.AlarmNotification -= handler;
                        WriteRemotingDebugFile("NotifyAlarmRemoval: AlarmNotification was set to null because a RemotingException was thrown while executing AlarmNotification. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("NotifyAlarmRemoval: An exception was thrown while executing NotifyAlarmRemoval. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Invia l'update del RPC ai client remoting.
        /// </summary>
        /// <param name="rpc_result">Variabile contenente il risultato del calcolo dell'RPC in microsecondi.</param>
        public void UpdateRPC(uint rpc_result)
        {
            // The value is forwarded unchanged and not stored, and no result is returned to the
            // caller.
            if (RPCUpdate == null)
                return;

            bool time_out = false;
            RPCUpdateEventHandler handler = null;
            Delegate[] delegate_array = RPCUpdate.GetInvocationList();
            WriteRemotingDebugFile("UpdateRPC: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((RPCUpdateEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    IAsyncResult iar = handler.BeginInvoke(rpc_result, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("UpdateRPC: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {
                    if (ex is RemotingException)
                    {
                        this.RPCUpdate -= handler;
                        WriteRemotingDebugFile("UpdateRPC: RemotingException has occurred: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("UpdateRPC: Exception has occurred: " + ex.Message);
                }
            }
        }


        public void UpdateLifetimeTick(ulong lt)
        {
            // The tick is stored first, so the Lifetime property reflects it even when there are
            // no subscribers.
            lifetime = lt;

            if (TickUpdate == null)
                return;

            bool time_out = false;
            TickUpdateEventHandler handler = null;
            Delegate[] delegate_array = TickUpdate.GetInvocationList();
            WriteRemotingDebugFile("UpdateLifetimeTick: Sending notification to registered subscribers: " + delegate_array.Length.ToString());
            foreach (Delegate del in delegate_array)
            {
                try
                {
                    handler = ((TickUpdateEventHandler)del);
                    DateTime timeout = DateTime.Now;
                    IAsyncResult iar = handler.BeginInvoke(lt, null, null);
                    time_out = false;
                    while (!iar.IsCompleted)
                    {
                        if ((DateTime.Now - timeout).TotalMilliseconds > 20)
                        {
                            WriteRemotingDebugFile("UpdateLifetimeTick: Timeout elapsed while waiting that IAsyncResult was completed.");
                            time_out = true;
                            break;
                        }
                    }
                    if (time_out)
                        continue;
                    handler.EndInvoke(iar);
                }
                catch (Exception ex)
                {

                    if (ex is RemotingException)
                    {
                        this.TickUpdate -= handler;
                        WriteRemotingDebugFile("UpdateLifetimeTick: TickUpdate was set to null because a RemotingException was thrown while executing TimeTick. Cause: " + ex.Message);
                    }
                    else
                        WriteRemotingDebugFile("UpdateLifetimeTick: An exception was thrown while executing UpdateLifetimeTick. Cause: " + ex.Message);
                }
            }
        }


        /// <summary>
        /// Only this method changes client_connected, which ClientConnected reports. OnConnect and
        /// OnClose leave it alone, so the flag follows this method's calls only.
        /// </summary>
        public bool SetClientConnectedDisconnectedStatus(bool connected_disconnected)
        {
            try
            {
                string msg = connected_disconnected ? "Client was set to connected state." : "Client was set to disconnected state.";

                WriteRemotingDebugFile("SetClientConnectedDisconnectedStatus: " + msg);

                client_connected = connected_disconnected;

                return true;
            }
            catch { return false; }
        }


        public void WriteRemotingDebugFile(string text)
        {
            // Each writing branch opens debug_file in append mode, writes one line with the
            // current time and a [Remoting] prefix, flushes it and closes the file. Any error,
            // such as a locked file or a missing directory, is swallowed so that logging does not
            // disturb the caller.
            if (debug_remote)
            {
                try
                {
                    if (debug_stream != null)
                    {
                        if (debug_stream.BaseStream != null)
                        {
                            if (debug_stream.BaseStream.CanWrite)
                            {
                                // The using block and the explicit Close both release the writer;
                                // the line is on disk once the block ends.
                                using (debug_stream = new StreamWriter(debug_file, true))
                                {
                                    debug_stream.AutoFlush = true;
                                    debug_stream.WriteLine(DateTime.Now.ToString() + " [Remoting] - " + text);
                                    debug_stream.Close();
                                }
                            }
                        }
                        else
                        {
                            using (debug_stream = new StreamWriter(debug_file, true))
                            {
                                debug_stream.AutoFlush = true;
                                debug_stream.WriteLine(DateTime.Now.ToString() + " [Remoting] - " + text);
                                debug_stream.Close();
                            }
                        }
                    }
                    else
                    {
                        using (debug_stream = new StreamWriter(debug_file, true))
                        {
                            debug_stream.AutoFlush = true;
                            debug_stream.WriteLine(DateTime.Now.ToString() + " [Remoting] - " + text);
                            debug_stream.Close();
                        }
                    }
                }
                catch
                {
                    
                }
            }
        }


        #region Events


        /// <summary>
        /// Metodo di delega per l'evento OnClientConnectDisconnectEvent.
        /// </summary>
        public event OnClientConnectDisconnectEventHandler ClientConnectDisconnect
        {
            add
            {
                // Each subscription and each removal is logged with the handler's ToString.
                // OnConnect and OnClose raise this delegate.
                client_connect_disconnect_event += value;
                WriteRemotingDebugFile("client_connect_disconnect_event changed. New value: " + value.ToString());
            }
            remove
            {
                WriteRemotingDebugFile("client_connect_disconnect_event changed. New value: " + value.ToString());
                client_connect_disconnect_event -= value;
            }
        }


        /// <summary>
        /// Metodo di delega per l'evento CommandRequestedEvent.
        /// </summary>
        public event CommandRequestedEventHandler CommandRequested
        {
            add
            {
                command_requested_event += value;
                WriteRemotingDebugFile("Command_requested_event changed. New value: " + value.ToString());
            }
            remove
            {
                WriteRemotingDebugFile("Command_requested_event changed. New value: " + value.ToString());
                command_requested_event -= value;
            }
        }


        /// <summary>
        /// Metodo di delega per l'evento MDIManagementEvent.
        /// </summary>
        public event MDIManagementEventHandler MDIManagement
        {
            // Subscriptions to MDIManagement and ISOCNCVisible are not logged, unlike those of the
            // other explicit events.
            add { mdi_management_event += value; }
            remove { mdi_management_event -= value; }
        }


        /// <summary>
        /// Metodo di delega per l'evento ISOCNCVisibleEvent.
        /// </summary>
        public event ISOCNCVisibleEventHandler ISOCNCVisible
        {
            add { isocnc_visible_event += value; }
            remove { isocnc_visible_event -= value; }
        }


        /// <summary>
        /// SetVariableCommand raises this event with only the event arguments, without a sender.
        /// </summary>
        public event VariableCommandRequestedEventHandler VariableCommandRequested
        {
            add
            {
                variable_command_request_event += value;
                WriteRemotingDebugFile("variable_command_request_event changed. New value: " + value.ToString());
            }
            remove
            {
                WriteRemotingDebugFile("variable_command_request_event changed. New value: " + value.ToString());
                variable_command_request_event -= value;
            }
        }


        /// <summary>
        /// Every program list edit raises this event before the edit is attempted, so it also fires
        /// for edits that are then refused, except a clear refused by the operating state.
        /// </summary>
        public event ProgramActionEventHandler ProgramAction
        {
            add
            {
                program_action_event += value;
                WriteRemotingDebugFile("program_action_event changed. New value: " + value.ToString());
            }
            remove
            {
                WriteRemotingDebugFile("program_action_event changed. New value: " + value.ToString());
                program_action_event -= value;
            }
        }


        /// <summary>
        /// Metodo di delega per l'evento AlarmsDeletionEvent.
        /// </summary>
        public event AlarmsDeletionEventHandler AlarmsDeletion
        {
            // DeleteAlarms raises this event with the alarm number as sender.
            add
            {
                alarms_deletion_event += value;
                WriteRemotingDebugFile("alarms_deletion_event changed. New value: " + value.ToString());
            }
            remove
            {
                WriteRemotingDebugFile("alarms_deletion_event changed. New value: " + value.ToString());
                alarms_deletion_event -= value;
            }
        }


        /// <summary>
        /// Metodo di delega per l'evento CommandExecuted.
        /// </summary>
        public event CommandExecutedEventHandler CommandExecuted;


        /// <summary>
        /// Metodo di delega per l'evento ServerError.
        /// </summary>
        public event ServerErrorEventHandler ServerError;


        /// <summary>
        /// Metodo di delega per l'evento AxisCoordinatesUpdate.
        /// </summary>
        public event AxesCoordinatesUpdateEventHandler AxisCoordinatesUpdate;


        /// <summary>
        /// Metodo di delega per l'evento OpStateUpdate.
        /// </summary>
        public event OpStateUpdateEventHandler OpStateUpdate;


        /// <summary>
        /// Metodo di delega per l'evento AlarmNotification.
        /// </summary>
        public event AlarmNotificationEventHandler AlarmNotification;


        /// <summary>
        /// RPCUpdate, like the other field-like events, is invoked asynchronously with the 20 ms
        /// wait, and a subscriber is dropped when its call throws a RemotingException.
        /// </summary>
        public event RPCUpdateEventHandler RPCUpdate;


        /// <summary>
        /// Metodo di delega per l'evento ListInfoResponse.
        /// </summary>
        public event ListInfoEventHandler ListInfoResponse;


        /// <summary>
        /// VariableCommandRequestExecuted notifies this event with the host's raw reply values.
        /// </summary>
        public event VariableCommandExecutedEventHandler VariableCommandExecuted;


        /// <summary>
        /// Metodo di delega per l'evento TimeTick.
        /// </summary>
        public event TickUpdateEventHandler TickUpdate;


        /// <summary>
        /// NotifyProgramActionExecuted raises this event after each successful list edit; an edit
        /// that fails sends nothing here.
        /// </summary>
        public event ProgramActionExecutedEventHandler ProgramActionExecuted;


        #endregion
    }


}
