// Example: a stand-in DCncMode, bound to a stand-in DGroupManager's handle, writes the CNC mode
// given on the command line; the mode comes back through FXServer's own event provider and sink
// helper.
// Usage: FXServerExample.exe <mode number>
using System;
using FXServer;

namespace FXServerExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            short mode;
            if (args.Length != 1 || !short.TryParse(args[0], out mode))
            {
                Console.Error.WriteLine("usage: FXServerExample <mode number>");
                return 1;
            }
            DGroupManager groupManager = new FXCncServer.DGroupManager();
            DCncMode cncMode = new FXCncServer.DCncMode();
            int handle = groupManager._Handle;
            Console.WriteLine("Init on group manager " + handle + ": status " + cncMode.Init(handle));
            IDCncModeEvents_ValueChangedEventHandler onValue = (active, preselected) =>
                Console.WriteLine("ValueChanged: mode " + active + ", preselected " + preselected);
            cncMode.ValueChanged += onValue;
            cncMode.WriteCncMode(handle, mode, 0);
            cncMode.ValueChanged -= onValue;
            return 0;
        }
    }
}
