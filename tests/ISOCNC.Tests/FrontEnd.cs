/*
 * Runs the ISOCNC front end in a second application domain so that every client call and event
 * crosses remoting. RemotingFixture creates that domain and a FrontEnd proxy into it. Publish
 * builds a Remoting_Server, logs its host-side events to an EventLog and marshals it at a new
 * loopback URL, which it returns. Tests read that log across the boundary, waiting for lines with
 * WaitFor.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Runtime.Serialization.Formatters;
using System.Threading;
using ISOCNC.Remoting;

namespace ISOCNC.Tests
{
    /// <summary>
    /// The lines a side of the connection has seen, readable from the other application domain.
    /// </summary>
    public class EventLog : MarshalByRefObject
    {
        private readonly List<string> lines = new List<string>();

        public void Add(string line)
        {
            // PulseAll wakes any WaitFor caller blocked on the list, so it rechecks at once
            // instead of at its next 100 ms timeout.
            lock (lines) { lines.Add(line); Monitor.PulseAll(lines); }
        }

        public bool Contains(string line)
        {
            lock (lines) return lines.Contains(line);
        }

        public bool WaitFor(string line)
        {
            // Gives up after about 10 seconds and then returns false; each Monitor.Wait releases
            // the lock so that Add can run meanwhile.
            DateTime end = DateTime.Now.AddSeconds(10);
            lock (lines)
            {
                while (!lines.Contains(line) && DateTime.Now < end)
                    Monitor.Wait(lines, TimeSpan.FromMilliseconds(100));
                return lines.Contains(line);
            }
        }

        public string Joined()
        {
            lock (lines) return string.Join(" / ", lines);
        }

        /// <summary>
        /// A null lease keeps the object alive until its domain unloads, so the other domain's
        /// proxy does not expire during a slow test.
        /// </summary>
        public override object InitializeLifetimeService() { return null; }
    }

    /// <summary>
    /// The front end's side, in its own application domain so that every call a client makes and
    /// every event it receives crosses a remoting boundary: it publishes a Remoting_Server on a
    /// loopback TcpChannel and logs the host-side events.
    /// </summary>
    public class FrontEnd : MarshalByRefObject
    {
        private readonly TcpChannel channel = RemotingFixture.RegisterChannel("ISOCNC front end");

        public Remoting_Server Server { get; private set; }

        public EventLog Log { get; private set; }

        public string Publish()
        {
            Server = new Remoting_Server();
            Server.ModuleNumber = 1;
            Server.ResetAllFieldOnServerStart();
            EventLog log = Log = new EventLog();
            Server.ClientConnectDisconnect += (sender, e) => log.Add("ClientConnectDisconnect " + e.IsConnect);
            Server.CommandRequested += (sender, e) => log.Add("CommandRequested " + e.Command);
            Server.MDIManagement += (sender, e) => log.Add("MDIManagement " + e.MDI_Function + " " + e.MDILine);
            Server.ISOCNCVisible += (sender, e) => log.Add("ISOCNCVisible " + e.Visible);
            Server.VariableCommandRequested += e => log.Add("VariableCommandRequested " + e.Command + " " + e.VariableName + " " + e.VariableValue_ForWrite);
            Server.ProgramAction += (sender, e) => log.Add("ProgramAction " + e.Action + " " + e.ProgramFilePath + " " + e.Index);
            Server.AlarmsDeletion += (sender, e) => log.Add("AlarmsDeletion " + e.AlarmsType);
            // A fresh URI for each Publish, so servers published in the same domain never share a
            // name.
            string uri = "ISOCNC" + Guid.NewGuid().ToString("N");
            RemotingServices.Marshal(Server, uri);
            return channel.GetUrlsForUri(uri)[0];
        }

        public void Close()
        {
            ChannelServices.UnregisterChannel(channel);
        }

        public override object InitializeLifetimeService() { return null; }
    }

    public sealed class RemotingFixture : IDisposable
    {
        private readonly AppDomain domain;
        /// <summary>
        /// Listens in the test domain so that the front end can call back the delegates that
        /// clients subscribe with.
        /// </summary>
        private readonly TcpChannel callback_channel = RemotingFixture.RegisterChannel("ISOCNC client callbacks");

        public FrontEnd FrontEnd { get; private set; }

        public RemotingFixture()
        {
            AppDomainSetup setup = new AppDomainSetup();
            // The new domain loads assemblies from the test assembly's folder, so it can find
            // FrontEnd's assembly.
            setup.ApplicationBase = System.IO.Path.GetDirectoryName(new Uri(typeof(FrontEnd).Assembly.CodeBase).LocalPath);
            domain = AppDomain.CreateDomain("ISOCNC front end", null, setup);
            // FrontEnd is a MarshalByRefObject, so the result is a proxy into the other domain.
            FrontEnd = (FrontEnd)domain.CreateInstanceAndUnwrap(typeof(FrontEnd).Assembly.FullName, typeof(FrontEnd).FullName);
        }

        /// <summary>
        /// A TcpChannel on 127.0.0.1 at a port the system picks, taking delegates and object references.
        /// </summary>
        public static TcpChannel RegisterChannel(string name)
        {
            IDictionary properties = new Hashtable();
            properties["name"] = name;
            // Port 0 lets the system pick a free port, so channels in different domains do not
            // clash.
            properties["port"] = 0;
            properties["bindTo"] = "127.0.0.1";
            properties["machineName"] = "127.0.0.1";
            BinaryServerFormatterSinkProvider formatter = new BinaryServerFormatterSinkProvider();
            // The Full filter level lets incoming calls carry delegates and object references,
            // which event subscriptions need.
            formatter.TypeFilterLevel = TypeFilterLevel.Full;
            TcpChannel channel = new TcpChannel(properties, null, formatter);
            ChannelServices.RegisterChannel(channel, false);
            return channel;
        }

        public void Dispose()
        {
            // The front end's channel is closed from its own domain before that domain is
            // unloaded; the callback channel goes last.
            FrontEnd.Close();
            AppDomain.Unload(domain);
            ChannelServices.UnregisterChannel(callback_channel);
        }
    }
}
