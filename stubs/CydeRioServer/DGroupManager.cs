// Stand-in for the controller server's DGroupManager component (there is no COM here), built on the
// COM server stand-in. Each group manager gets its own handle, its default member _Handle; a
// component's Init(groupManagerHandle) finds the group manager by that handle (FromHandle). Its
// events go through CydeRio's own event provider, as a COM object's do.
using System;
using System.Collections.Generic;
using CydeRio;
using ComServer;

namespace CydeRioServer
{
    public class DGroupManager : ComObject, CydeRio.DGroupManager
    {
        private static readonly Dictionary<int, DGroupManager> s_Managers = new Dictionary<int, DGroupManager>();
        private static int s_LastHandle;

        public DGroupManager() : base(typeof(IDGroupManagerEvents))
        {
            lock (s_Managers)
            {
                _Handle = ++s_LastHandle;
                s_Managers.Add(_Handle, this);
            }
        }

        public int _Handle { get; }

        /// <summary>The group manager that a handle names, or null when it names none.</summary>
        public static DGroupManager FromHandle(int groupManagerHandle)
        {
            lock (s_Managers)
            {
                DGroupManager manager;
                return s_Managers.TryGetValue(groupManagerHandle, out manager) ? manager : null;
            }
        }

        public event IDGroupManagerEvents_ErrorHandlerEventHandler ErrorHandler
        {
            add { Events<IDGroupManagerEvents_Event>().ErrorHandler += value; }
            remove { Events<IDGroupManagerEvents_Event>().ErrorHandler -= value; }
        }

        public event IDGroupManagerEvents_AssignmentChangedEventHandler AssignmentChanged
        {
            add { Events<IDGroupManagerEvents_Event>().AssignmentChanged += value; }
            remove { Events<IDGroupManagerEvents_Event>().AssignmentChanged -= value; }
        }

        // The members below are called by no code here.
        public void LockAllEvents(int bLock)
        {
            throw new NotImplementedException();
        }

        public short FriendlyAttach(int groupManagerHandle)
        {
            throw new NotImplementedException();
        }

        public double GetTaskTimeSlowFactor()
        {
            throw new NotImplementedException();
        }
    }
}
