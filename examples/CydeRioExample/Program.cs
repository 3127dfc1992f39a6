// Example: a stand-in DPosition holds the axis values given on the command line (axis 0, 1, ...);
// bound by Init to a stand-in group manager's handle, its FireValues sends them back through
// CydeRio's own event provider and sink helpers as PositionChanged.
// Usage: CydeRioExample.exe <axis value> [<axis value> ...]
using System;
using CydeRio;

namespace CydeRioExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            var values = new int[args.Length];
            bool valid = args.Length > 0;
            for (int i = 0; i < args.Length; i++)
                valid &= int.TryParse(args[i], out values[i]);
            if (!valid)
            {
                Console.Error.WriteLine("usage: CydeRioExample <axis value> [<axis value> ...]");
                return 1;
            }
            var server = new CydeRioServer.DPosition();
            for (short axis = 0; axis < values.Length; axis++)
                server.Move(axis, values[axis]);
            DPosition position = server;
            DGroupManager groupManager = new CydeRioServer.DGroupManager();
            IDPositionEvents_PositionChangedEventHandler onPosition = (vtArrayIndex, vtArrayValues) =>
            {
                short[] indices = (short[])vtArrayIndex;
                int[] positions = (int[])vtArrayValues;
                Console.WriteLine("PositionChanged: " + indices.Length + " axis value(s)");
                for (int i = 0; i < indices.Length; i++)
                    Console.WriteLine("  axis " + indices[i] + ": " + positions[i]);
            };
            position.PositionChanged += onPosition;
            int handle = groupManager._Handle;
            Console.WriteLine("Init(group manager handle " + handle + "): status " + position.Init(handle));
            Console.WriteLine("FireValues: status " + position.FireValues());
            position.PositionChanged -= onPosition;
            position.FireValues();
            Console.WriteLine("Unsubscribed: FireValues again delivers nothing.");
            return 0;
        }
    }
}
