// Stand-in for the alarm/log server's ErrorHandler component, APLog version (there is no COM here),
// built on the COM server stand-in. It keeps the alarms that the CNC side reports through Alarm and
// raises _IErrorHandlerEvents from them: ErrorOnCnc (set 1) for every alarm; for the control chosen
// by SetChannel, ErrorFromActiveCnc with that control's alarm list when the alarm is on the chosen
// channel (and on FireAll), ErrorOnOtherChannel (status 1) when it is on another channel. A list
// entry carries its channel (ErrorTyp), its 1-based index, number, line ("<number> <message>") and
// message. Its events go through APLog's own event provider, as a COM object's do.
using System;
using System.Collections.Generic;
using System.Linq;
using APLog;
using ComServer;

namespace APLogServer
{
    public class ErrorHandler : ComObject, APLog.ErrorHandler
    {
        private readonly List<(short Cnc, short Channel, int Number, string Message)> m_Alarms = new List<(short Cnc, short Channel, int Number, string Message)>();
        private short m_Cnc;
        private short m_Channel;

        public ErrorHandler() : base(typeof(_IErrorHandlerEvents))
        {
        }

        public event _IErrorHandlerEvents_ErrorFromActiveCncEventHandler ErrorFromActiveCnc
        {
            add { Events<_IErrorHandlerEvents_Event>().ErrorFromActiveCnc += value; }
            remove { Events<_IErrorHandlerEvents_Event>().ErrorFromActiveCnc -= value; }
        }

        public event _IErrorHandlerEvents_ErrorOnCncEventHandler ErrorOnCnc
        {
            add { Events<_IErrorHandlerEvents_Event>().ErrorOnCnc += value; }
            remove { Events<_IErrorHandlerEvents_Event>().ErrorOnCnc -= value; }
        }

        public event _IErrorHandlerEvents_ErrorOnOtherChannelEventHandler ErrorOnOtherChannel
        {
            add { Events<_IErrorHandlerEvents_Event>().ErrorOnOtherChannel += value; }
            remove { Events<_IErrorHandlerEvents_Event>().ErrorOnOtherChannel -= value; }
        }

        public event _IErrorHandlerEvents_ExceptionEventHandler Exception
        {
            add { Events<_IErrorHandlerEvents_Event>().Exception += value; }
            remove { Events<_IErrorHandlerEvents_Event>().Exception -= value; }
        }

        public void SetChannel(short CncNumber, short channel)
        {
            m_Cnc = CncNumber;
            m_Channel = channel;
        }

        public void FireAll()
        {
            var list = m_Alarms.Where(alarm => alarm.Cnc == m_Cnc).ToArray();
            short count = (short)list.Length;
            short[] types = list.Select(alarm => alarm.Channel).ToArray();
            short[] indexes = Enumerable.Range(1, count).Select(index => (short)index).ToArray();
            int[] numbers = list.Select(alarm => alarm.Number).ToArray();
            string[] lines = list.Select(alarm => alarm.Number + " " + alarm.Message).ToArray();
            string[] messages = list.Select(alarm => alarm.Message).ToArray();
            Fire<_IErrorHandlerEvents>(sink => sink.ErrorFromActiveCnc(m_Cnc, count, types, indexes, numbers, lines, messages));
        }

        // The members below are called by no code here.
        public void AcceptBootSysMessage(short cnc)
        {
            throw new NotImplementedException();
        }

        public void AcceptException(short cnc)
        {
            throw new NotImplementedException();
        }

        public void LockAllEvent(short value)
        {
            throw new NotImplementedException();
        }

        /// <summary>The CNC side: alarm number with its message comes up on a control's channel.</summary>
        public void Alarm(short cnc, short channel, int number, string message)
        {
            m_Alarms.Add((cnc, channel, number, message));
            Fire<_IErrorHandlerEvents>(sink => sink.ErrorOnCnc(cnc, channel, 1));
            if (cnc != m_Cnc)
                return;
            if (channel == m_Channel)
                FireAll();
            else
                Fire<_IErrorHandlerEvents>(sink => sink.ErrorOnOtherChannel(1));
        }
    }
}
