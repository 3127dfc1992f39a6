// Example: a stand-in ErrorHandler reports the alarm given on the command line; its events arrive
// through APLog's own event provider and sink helpers.
// Usage: APLogExample.exe <alarm text> <alarm number>
using System;
using APLog;

namespace APLogExample
{
    internal static class Program
    {
        /// <summary>
        /// Returns 1 on bad arguments and 0 after the alarm has been reported twice.
        /// </summary>
        private static int Main(string[] args)
        {
            int number;
            // Needs exactly two arguments, the second an int: `APLogExample Overheat 42` reports
            // the text "Overheat" with number 42.
            if (args.Length != 2 || !int.TryParse(args[1], out number))
            {
                Console.Error.WriteLine("usage: APLogExample <alarm text> <alarm number>");
                return 1;
            }
            var server = new APLogServer.ErrorHandler();
            // Subscriptions go through the APLog.ErrorHandler interface, whose accessors route
            // them through the server's APLog event provider; the concrete server is kept for
            // Alarm, the CNC-side call.
            ErrorHandler errors = server;
            _IErrorHandlerEvents_ErrorOnCncEventHandler onCnc = (cnc, channel, set) =>
                Console.WriteLine("ErrorOnCnc: cnc " + cnc + ", channel " + channel + ", set " + set);
            // Every array arrives as object and is cast back: channels and indexes to short[],
            // numbers to int[], lines and messages to string[].
            _IErrorHandlerEvents_ErrorFromActiveCncEventHandler onActive = (cnc, count, type, index, numbers, lines, messages) =>
            {
                Console.WriteLine("ErrorFromActiveCnc: cnc " + cnc + ", " + count + " error(s)");
                for (int i = 0; i < count; i++)
                    Console.WriteLine("  #" + ((short[])index)[i] + " channel " + ((short[])type)[i] + ", number " + ((int[])numbers)[i] + ", line \"" + ((string[])lines)[i] + "\", message \"" + ((string[])messages)[i] + "\"");
            };
            errors.ErrorOnCnc += onCnc;
            errors.ErrorFromActiveCnc += onActive;
            // Must come before Alarm: only an alarm on the selected control and channel raises
            // ErrorFromActiveCnc, carrying that control's whole alarm list.
            errors.SetChannel(1, 1);
            server.Alarm(1, 1, number, args[0]);
            errors.ErrorFromActiveCnc -= onActive;
            errors.ErrorOnCnc -= onCnc;
            // The alarm is still stored, but no handler of this program hears it.
            server.Alarm(1, 1, number, args[0]);
            Console.WriteLine("Unsubscribed: the same alarm again delivers nothing.");
            return 0;
        }
    }
}
