// Example: a stand-in ErrorHandler reports the alarm given on the command line; its events arrive
// through FXLog's own event provider and sink helpers.
// Usage: FXLogExample.exe <alarm text> <alarm number>
using System;
using FXLog;

namespace FXLogExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            int number;
            // Needs exactly two arguments, the second an int: `FXLogExample Overheat 42` reports
            // the text "Overheat" with number 42; anything else prints the usage line and returns
            // 1.
            if (args.Length != 2 || !int.TryParse(args[1], out number))
            {
                Console.Error.WriteLine("usage: FXLogExample <alarm text> <alarm number>");
                return 1;
            }
            var server = new FXLogServer.ErrorHandler();
            // Events are subscribed through the FXLog.ErrorHandler interface; the concrete server
            // is kept for Alarm, the call that reports an alarm.
            ErrorHandler errors = server;
            _IErrorHandlerEvents_ErrorOnCncEventHandler onCnc = (cnc, channel, set) =>
                Console.WriteLine("ErrorOnCnc: cnc " + cnc + ", channel " + channel + ", set " + set);
            // This handler uses the ErrorFromActiveCnc2 form, which adds a times array. Each array
            // arrives as object and is cast back, and the times are cast to DateTime[] and printed
            // as hours:minutes:seconds.
            _IErrorHandlerEvents_ErrorFromActiveCnc2EventHandler onActive = (cnc, count, type, index, numbers, lines, messages, times) =>
            {
                Console.WriteLine("ErrorFromActiveCnc2: cnc " + cnc + ", " + count + " error(s)");
                // The loop runs to count, so every array must hold at least count entries.
                for (int i = 0; i < count; i++)
                    Console.WriteLine("  #" + ((short[])index)[i] + " channel " + ((short[])type)[i] + ", number " + ((int[])numbers)[i] + ", line \"" + ((string[])lines)[i] + "\", message \"" + ((string[])messages)[i] + "\", at " + ((DateTime[])times)[i].ToString("HH:mm:ss"));
            };
            errors.ErrorOnCnc += onCnc;
            errors.ErrorFromActiveCnc2 += onActive;
            // Selects control 1, channel 1 before the alarm, matching the cnc and channel passed
            // to Alarm on the next line.
            errors.SetChannel(1, 1);
            server.Alarm(1, 1, number, args[0]);
            // Handlers are removed in reverse order of subscription, so the repeated Alarm below
            // reaches neither of them.
            errors.ErrorFromActiveCnc2 -= onActive;
            errors.ErrorOnCnc -= onCnc;
            server.Alarm(1, 1, number, args[0]);
            Console.WriteLine("Unsubscribed: the same alarm again delivers nothing.");
            return 0;
        }
    }
}
