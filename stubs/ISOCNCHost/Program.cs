// Stand-in for the ISOCNC CNC front-end program (not in this repository), which hosts the remoting
// server. It publishes ISOCNC.Remoting_Server on a TcpChannel bound to 127.0.0.1, at
// tcp://127.0.0.1:<port>/ISOCNC (port: first argument, else ISOCNC_REMOTING_PORT, else 8085; module
// number: second argument, else 1). It logs every host-side event, finishes each requested command
// after a short run (ResetCommand) and answers variable requests from its own variable table.
// Each stdin line pushes machine data to the clients:
//   state <MachineOperatingState>  axis <index> <value>  alarm <group> <number> <description>
//   clear <group> <number>  rpc <microseconds>  tick <lifetime>  error <text>  quit
// At the end of stdin it goes on serving until it is stopped.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Runtime.Serialization.Formatters;
using System.Threading;
using ISOCNC;
using ISOCNC.Remoting;

namespace ISOCNCHost
{
    static class Program
    {
        static readonly Dictionary<string, string> variables = new Dictionary<string, string>();

        static int Main(string[] args)
        {
            int port = int.Parse(args.Length > 0 ? args[0] : Environment.GetEnvironmentVariable("ISOCNC_REMOTING_PORT") ?? "8085");
            IDictionary properties = new Hashtable();
            properties["port"] = port;
            properties["bindTo"] = "127.0.0.1";
            properties["machineName"] = "127.0.0.1";
            // Clients pass delegates to subscribe to the server's events, which needs the full filter level.
            BinaryServerFormatterSinkProvider formatter = new BinaryServerFormatterSinkProvider();
            formatter.TypeFilterLevel = TypeFilterLevel.Full;
            ChannelServices.RegisterChannel(new TcpChannel(properties, null, formatter), false);

            Remoting_Server server = new Remoting_Server();
            server.ModuleNumber = args.Length > 1 ? ushort.Parse(args[1]) : (ushort)1;
            server.ResetAllFieldOnServerStart();
            server.ClientConnectDisconnect += (sender, e) =>
            {
                Console.WriteLine("Client " + (e.IsConnect ? "connected" : "disconnected"));
                server.SetClientConnectedDisconnectedStatus(e.IsConnect);
            };
            server.CommandRequested += (sender, e) =>
            {
                Console.WriteLine("Command requested: " + (Commands)e.Command);
                // The server records the command once this handler returns; it runs for a moment.
                ThreadPool.QueueUserWorkItem(state => { Thread.Sleep(500); server.ResetCommand("executed"); Console.WriteLine("Command executed: " + (Commands)e.Command); });
            };
            server.MDIManagement += (sender, e) => Console.WriteLine("MDI " + e.MDI_Function + ": " + e.MDILine);
            server.ISOCNCVisible += (sender, e) => Console.WriteLine("Visible: " + e.Visible);
            server.ProgramAction += (sender, e) => Console.WriteLine("Program action " + (ActionsOnPrograms)e.Action + ": " + e.ProgramFilePath + " " + e.Index);
            server.AlarmsDeletion += (sender, e) => Console.WriteLine("Delete alarms of type " + e.AlarmsType);
            server.VariableCommandRequested += e =>
            {
                Console.WriteLine("Variable " + (VariableCommands)e.Command + ": " + e.VariableName + " " + e.VariableValue_ForWrite);
                string name = e.VariableName ?? "", value;
                if (e.Command == (int)VariableCommands.WriteVar) variables[name] = e.VariableValue_ForWrite;
                bool found = variables.TryGetValue(name, out value);
                double number;
                VariableType type = !found ? VariableType.NotDefined
                    : double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out number) ? VariableType.Variable_Double : VariableType.Variable_String;
                server.VariableCommandRequestExecuted(e.Command, found, name, value, (int)type);
            };
            RemotingServices.Marshal(server, "ISOCNC");
            Console.WriteLine("ISOCNC remoting server at tcp://127.0.0.1:" + port + "/ISOCNC");

            string line;
            while ((line = Console.ReadLine()) != null && line.Trim() != "quit")
            {
                string[] words = line.Trim().Split(new[] { ' ' }, 4, StringSplitOptions.RemoveEmptyEntries);
                try
                {
                    switch (words.Length > 0 ? words[0] : "")
                    {
                        case "state": server.UpdateMachineOperatingState((MachineOperatingState)Enum.Parse(typeof(MachineOperatingState), words[1], true)); break;
                        case "axis": server.UpdateAxis(int.Parse(words[1]), double.Parse(words[2], CultureInfo.InvariantCulture)); break;
                        case "alarm": server.NotifyAlarmAddition(int.Parse(words[1]), words[2], words.Length > 3 ? words[3] : "", DateTime.Now.ToString()); break;
                        case "clear": server.NotifyAlarmRemoval(int.Parse(words[1]), words[2], DateTime.Now.ToString()); break;
                        case "rpc": server.UpdateRPC(uint.Parse(words[1])); break;
                        case "tick": server.UpdateLifetimeTick(ulong.Parse(words[1])); break;
                        case "error": server.ServerErrorNotification(line.Trim().Substring(5).Trim()); break;
                        case "": break;
                        default: Console.WriteLine("Unknown input: " + line); break;
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Bad input '" + line + "': " + ex.Message);
                }
            }
            if (line == null) Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }
}
