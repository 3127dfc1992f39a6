// Stand-in for the controller server's DPosition component (axis positions; there is no COM here),
// built on the COM server stand-in. It keeps the axis values that the CNC side reports through Move.
// Init binds it to the group manager that the handle names (status 0; -1 when the handle names
// none). FireValues then raises PositionChanged with the axis indices and their values as two
// parallel arrays (short[] and int[], by axis index) and returns 0; before a successful Init it
// raises nothing and returns -1. Its events go through CydeRio's own event provider, as a COM
// object's do.
using System;
using System.Collections.Generic;
using System.Linq;
using CydeRio;
using ComServer;

namespace CydeRioServer
{
    public class DPosition : ComObject, CydeRio.DPosition
    {
        private readonly SortedDictionary<short, int> m_Values = new SortedDictionary<short, int>();
        private DGroupManager m_GroupManager;

        public DPosition() : base(typeof(IDPositionEvents))
        {
        }

        public event IDPositionEvents_ValidAxisChangedEventHandler ValidAxisChanged
        {
            add { Events<IDPositionEvents_Event>().ValidAxisChanged += value; }
            remove { Events<IDPositionEvents_Event>().ValidAxisChanged -= value; }
        }

        public event IDPositionEvents_PositionChangedEventHandler PositionChanged
        {
            add { Events<IDPositionEvents_Event>().PositionChanged += value; }
            remove { Events<IDPositionEvents_Event>().PositionChanged -= value; }
        }

        public event IDPositionEvents_DeltaChangedEventHandler DeltaChanged
        {
            add { Events<IDPositionEvents_Event>().DeltaChanged += value; }
            remove { Events<IDPositionEvents_Event>().DeltaChanged -= value; }
        }

        public event IDPositionEvents_OffsetChangedEventHandler OffsetChanged
        {
            add { Events<IDPositionEvents_Event>().OffsetChanged += value; }
            remove { Events<IDPositionEvents_Event>().OffsetChanged -= value; }
        }

        public event IDPositionEvents_EndposChangedEventHandler EndposChanged
        {
            add { Events<IDPositionEvents_Event>().EndposChanged += value; }
            remove { Events<IDPositionEvents_Event>().EndposChanged -= value; }
        }

        public event IDPositionEvents_ValuesChangedEventHandler ValuesChanged
        {
            add { Events<IDPositionEvents_Event>().ValuesChanged += value; }
            remove { Events<IDPositionEvents_Event>().ValuesChanged -= value; }
        }

        public short Init(int groupManagerHandle)
        {
            m_GroupManager = DGroupManager.FromHandle(groupManagerHandle);
            return (short)(m_GroupManager == null ? -1 : 0);
        }

        public short FireValues()
        {
            if (m_GroupManager == null)
                return -1;
            short[] indices = m_Values.Keys.ToArray();
            int[] values = m_Values.Values.ToArray();
            Fire<IDPositionEvents>(sink => sink.PositionChanged(indices, values));
            return 0;
        }

        // The members below are called by no code here.
        public int GetValue(short index)
        {
            throw new NotImplementedException();
        }

        public short FireValidAxis()
        {
            throw new NotImplementedException();
        }

        public void Close()
        {
            throw new NotImplementedException();
        }

        /// <summary>The CNC side: an axis stands at a value.</summary>
        public void Move(short axis, int value)
        {
            m_Values[axis] = value;
        }
    }
}
