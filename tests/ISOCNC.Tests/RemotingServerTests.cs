/*
 * Exercises the remoting server as a client sees it. The constructor publishes a server through
 * the shared fixture and opens a proxy to it with Activator.GetObject. Every remote event is
 * routed through an EventProxyManager into lambdas that write one text line each into the client
 * log, while the front end's reactions land in the host log. Tests then call the proxy or the
 * host-side server and check those lines through Expect. Two tests build an unpublished
 * Remoting_Server of their own to reach its list capacity and its debug-file setting directly.
 */
using System;
using System.IO;
using System.Linq;
using ISOCNC.Remoting;
using Xunit;

namespace ISOCNC.Tests
{
    /// <summary>
    /// Each test publishes a fresh Remoting_Server in the front end's domain and connects to it as a
    /// remote program does: through IRemoteObject, with its events relayed by an EventProxyManager.
    /// </summary>
    public class RemotingServerTests : IClassFixture<RemotingFixture>
    {
        /// <summary>
        /// Host-side object, used to play the front end's replies, such as completing a command or
        /// a variable request.
        /// </summary>
        private readonly Remoting_Server server;
        private readonly EventLog host;
        /// <summary>
        /// xUnit creates a new class instance per test, so this log only holds events seen by the
        /// current test.
        /// </summary>
        private readonly EventLog client = new EventLog();
        private readonly IRemoteObject remote;

        public RemotingServerTests(RemotingFixture fixture)
        {
            string url = fixture.FrontEnd.Publish();
            server = fixture.FrontEnd.Server;
            host = fixture.FrontEnd.Log;
            // This yields a transparent proxy; nothing crosses to the server until a member of
            // remote is used.
            remote = (IRemoteObject)Activator.GetObject(typeof(IRemoteObject), url);

            // Handlers given to the remote object are the proxy's methods, and the test's lambdas
            // attach only to the proxy's own local events.
            EventProxyManager proxy = new EventProxyManager();
            remote.OpStateUpdate += proxy.LocallyHandleOpStateUpdate;
            remote.CommandExecuted += proxy.LocallyHandleCommandExecuted;
            remote.ServerError += proxy.LocallyHandleServerError;
            remote.AxisCoordinatesUpdate += proxy.LocallyHandleAxisCoordinatesUpdate;
            remote.AlarmNotification += proxy.LocallyHandleAlarmNotification;
            remote.RPCUpdate += proxy.LocallyHandleRPCUpdate;
            remote.ListInfoResponse += proxy.LocallyHandleListInfo;
            remote.VariableCommandExecuted += proxy.LocallyHandleVariableCommandExecuted;
            remote.TickUpdate += proxy.LocallyHandleTickUpdate;
            remote.ProgramActionExecuted += proxy.LocallyHandleProgramActionExecuted;
            proxy.OpStateUpdate += state => client.Add("OpStateUpdate " + state);
            proxy.CommandExecuted += command => client.Add("CommandExecuted " + command);
            proxy.ServerError += (sender, e) => client.Add("ServerError " + e.Error);
            // Invariant formatting keeps 12.5 written with a dot under any culture, matching the
            // expected line "AxisCoordinatesUpdate 12.5|2".
            proxy.AxisCoordinatesUpdate += (value, axis) => client.Add(FormattableString.Invariant($"AxisCoordinatesUpdate {value}|{axis}"));
            proxy.AlarmNotification += (op, type, message, code, time) => client.Add($"AlarmNotification {op}|{type}|{message}|{code}|{time}");
            proxy.RPCUpdate += rpc => client.Add("RPCUpdate " + rpc);
            // A null list leaves an empty tail and null slots are skipped, so a count reply reads
            // "ListInfo 2||" and a list reply reads "ListInfo -1||B.iso,C.iso".
            proxy.ListInfoResponse += (count, program, list) => client.Add($"ListInfo {count}|{program}|" + (list == null ? "" : string.Join(",", list.Where(p => p != null))));
            proxy.VariableCommandExecuted += (command, executed, name, value, type) => client.Add($"VariableCommandExecuted {command}|{executed}|{name}|{value}|{type}");
            proxy.TickUpdate += tick => client.Add("TickUpdate " + tick);
            proxy.ProgramActionExecuted += action => client.Add("ProgramActionExecuted " + action);
        }

        private static void Expect(EventLog log, string line)
        {
            // On failure the message lists every line the log holds, to show what arrived instead.
            Assert.True(log.WaitFor(line), "expected '" + line + "' among: " + log.Joined());
        }

        [Fact]
        public void ConnectAndCloseReachTheFrontEnd()
        {
            Assert.True(remote.OnConnect());
            Expect(host, "ClientConnectDisconnect True");
            Assert.True(remote.OnClose());
            Expect(host, "ClientConnectDisconnect False");
        }

        [Fact]
        public void CommandRunsAtTheFrontEndOneAtATime()
        {
            // The host log shows Start as 1 and Stop as 2. A second command is refused while the
            // first is pending, until ResetCommand reports it done to the client.
            Assert.True(remote.SetCommand((int)Commands.Start));
            Expect(host, "CommandRequested 1");
            Assert.False(remote.SetCommand((int)Commands.Stop));
            server.ResetCommand("executed");
            Expect(client, "CommandExecuted 1");
            Assert.True(remote.SetCommand((int)Commands.Stop));
            Expect(host, "CommandRequested 2");
        }

        [Fact]
        public void MdiLinesAreAddedReplacedAndClearedUpToTen()
        {
            // Ten lines are accepted and the eleventh is refused. The tenth sits at MDILines[9].
            for (int i = 0; i < 10; i++)
                Assert.True(remote.AddMDIInstruction("G1 X" + i));
            Assert.False(remote.AddMDIInstruction("G1 X10"));
            Expect(host, "MDIManagement Add G1 X9");
            Assert.Equal("G1 X9", server.MDILines[9]);

            // The replacement leaves one line and the next add goes after it, so exactly two
            // non-null lines remain.
            Assert.True(remote.RemoveAllAndAddMDIInstruction("G0 Z5"));
            Assert.True(remote.AddMDIInstruction("M30"));
            Expect(host, "MDIManagement RemoveAndAdd G0 Z5");
            Assert.Equal(new[] { "G0 Z5", "M30" }, server.MDILines.Where(line => line != null));

            Assert.True(remote.RemoveMDIInstructions());
            Expect(host, "MDIManagement Remove ");
            Assert.All(server.MDILines, line => Assert.Null(line));
        }

        [Fact]
        public void VisibilityIsSetAtTheFrontEnd()
        {
            remote.ISOCNC_Visible = true;
            Expect(host, "ISOCNCVisible True");
            remote.ISOCNC_Visible = false;
            Expect(host, "ISOCNCVisible False");
            Assert.Equal(false, remote.ISOCNC_Visible);
        }

        [Fact]
        public void VariableWriteThenReadComeBackToTheClient()
        {
            // A read is refused while the write is pending. Once the host reports it, the client
            // sees the type as 4, the int value of Variable_Double.
            Assert.True(remote.SetVariableCommand((int)VariableCommands.WriteVar, "R10", "3.5"));
            Expect(host, "VariableCommandRequested 1 R10 3.5");
            Assert.False(remote.SetVariableCommand((int)VariableCommands.ReadVar, "R10", ""));
            server.VariableCommandRequestExecuted(1, true, "R10", "3.5", (int)VariableType.Variable_Double);
            Expect(client, "VariableCommandExecuted 1|True|R10|3.5|4");

            Assert.True(remote.SetVariableCommand((int)VariableCommands.ReadVar, "R10", ""));
            Expect(host, "VariableCommandRequested 0 R10 ");
            server.VariableCommandRequestExecuted(0, true, "R10", "3.5", (int)VariableType.Variable_Double);
            Expect(client, "VariableCommandExecuted 0|True|R10|3.5|4");
        }

        [Fact]
        public void ProgramListChangesAreReportedAndListed()
        {
            // After the three adds the list is A, B, C. Index 4 is past the end and is refused.
            // Removing "a.ISO" still matches A.iso, so the name match ignores case.
            Assert.True(remote.AddProgramToList("A.iso"));
            Assert.True(remote.AddProgramToList("C.iso"));
            Assert.True(remote.AddProgramToListAtIndex("B.iso", 1));
            Assert.False(remote.AddProgramToListAtIndex("D.iso", 4));
            Assert.True(remote.RemoveProgramFromList("a.ISO"));
            Expect(host, "ProgramAction 2 B.iso 1");
            Expect(client, "ProgramActionExecuted 1");
            Expect(client, "ProgramActionExecuted 2");
            Expect(client, "ProgramActionExecuted 3");

            // Count replies carry no program. Single-program and list replies carry -1 as the
            // count.
            remote.GetListInfo(ListInfoRequested.ProgramCount, 0);
            Expect(client, "ListInfo 2||");
            remote.GetListInfo(ListInfoRequested.ProgramAtIndex, 1);
            Expect(client, "ListInfo -1|C.iso|");
            remote.GetListInfo(ListInfoRequested.ProgramList, 0);
            Expect(client, "ListInfo -1||B.iso,C.iso");

            Assert.True(remote.RemoveProgramFromListAtIndex(0));
            Expect(client, "ProgramActionExecuted 4");
            Assert.Equal("C.iso", server.GetProgram(0));
        }

        [Fact]
        public void ProgramListRemovalLeavesNoDuplicateAndClearingWaitsForTheMachine()
        {
            // Has a capacity of 1000. Removing P0 shifts the rest down and leaves slot 999 null,
            // not a copy of P999. P1000 then fills 999, and the next removal moves it to 998.
            Remoting_Server local = new Remoting_Server();
            local.ResetAllFieldOnServerStart();
            for (int i = 0; i < 1000; i++)
                Assert.True(local.AddProgramToList("P" + i));
            Assert.False(local.AddProgramToList("P1000"));
            Assert.True(local.RemoveProgramFromList("P0"));
            Assert.Null(local.GetProgram(999));
            Assert.True(local.AddProgramToList("P1000"));
            Assert.True(local.RemoveProgramFromListAtIndex(0));
            Assert.Null(local.GetProgram(999));
            Assert.Equal("P1000", local.GetProgram(998));
            Assert.Equal(999, local.GetProgramCount());

            // Clearing the whole list is refused while the machine is in Start and allowed once it
            // reaches End.
            local.UpdateMachineOperatingState(MachineOperatingState.Start);
            Assert.False(local.RemoveAllProgramsFromList());
            local.UpdateMachineOperatingState(MachineOperatingState.End);
            Assert.True(local.RemoveAllProgramsFromList());
            Assert.Equal(0, local.GetProgramCount());
        }

        [Fact]
        public void AlarmDeletionIsPassedOnExceptForZero()
        {
            // Zero is refused and never forwarded. AlarmType.Cycle reaches the host as 4.
            Assert.False(remote.DeleteAlarms(0));
            Assert.True(remote.DeleteAlarms((int)AlarmType.Cycle));
            Expect(host, "AlarmsDeletion 4");
            Assert.False(host.Contains("AlarmsDeletion 0"));
        }

        [Fact]
        public void MachineDataReachesTheClient()
        {
            // Additions arrive with op 0. Removals arrive with op 1, an empty message and the code
            // in its own field, hence "1|4||E12|10:05".
            server.NotifyAlarmAddition(4, "E12", "Overheat", "10:00");
            server.NotifyAlarmRemoval(4, "E12", "10:05");
            server.UpdateAxis(2, 12.5);
            server.UpdateMachineOperatingState(MachineOperatingState.Stop);
            // This value exceeds the uint range, so the line checks the full ulong survives the
            // trip.
            server.UpdateLifetimeTick(5000000000UL);
            server.UpdateRPC(1500);
            Expect(client, "AlarmNotification 0|4|E12|Overheat|10:00");
            Expect(client, "AlarmNotification 1|4||E12|10:05");
            Expect(client, "AxisCoordinatesUpdate 12.5|2");
            Expect(client, "OpStateUpdate Stop");
            Expect(client, "TickUpdate 5000000000");
            Expect(client, "RPCUpdate 1500");
            Assert.Equal((int)MachineOperatingState.Stop, remote.MachineOperativeStatus);
        }

        [Fact]
        public void ServerErrorReachesTheClient()
        {
            server.ServerErrorNotification("Spindle fault");
            Expect(client, "ServerError Spindle fault");
        }

        [Fact]
        public void DebugLogIsWrittenPerModuleWhenTheSettingIsOn()
        {
            // A unique folder holds an ini that turns DebugRemoting on and points Report at the
            // same folder. TPA_INI directs the server to it, and the file name carries
            // ModuleNumber 3.
            string dir = Path.Combine(Path.GetTempPath(), "isocnc-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "tpa.ini"), "[REMOTING]\nDebugRemoting=ON\n[DIRECTORIES]\nReport=" + dir + "\n");
            Environment.SetEnvironmentVariable("TPA_INI", Path.Combine(dir, "tpa.ini"));
            try
            {
                Remoting_Server local = new Remoting_Server();
                local.ModuleNumber = 3;
                local.OnConnect();
                Assert.Contains("Client connected.", File.ReadAllText(Path.Combine(dir, "remoting_module3_debug.txt")));
            }
            finally
            {
                // Clearing the variable and deleting the folder keeps the debug setting from
                // reaching servers built in later tests.
                Environment.SetEnvironmentVariable("TPA_INI", null);
                Directory.Delete(dir, true);
            }
        }
    }
}
