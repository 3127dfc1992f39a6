// Stand-in for the FX server's group manager component (there is no COM here), built on the COM
// server stand-in. Each group manager has its own handle, its default member _Handle, which the
// components' Init(groupManagerHandle) takes; the stand-in components accept only such a handle.
using System;
using System.Collections.Generic;
using ComServer;
using FXServer;

namespace FXCncServer
{
    public class DGroupManager : ComObject, FXServer.DGroupManager
    {
        private static readonly HashSet<int> s_Handles = new HashSet<int>();

        public DGroupManager() : base(typeof(IDGroupManagerEvents))
        {
            lock (s_Handles)
            {
                _Handle = s_Handles.Count + 1;
                s_Handles.Add(_Handle);
            }
        }

        public int _Handle { get; }

        /// <summary>Whether the handle is a group manager's.</summary>
        internal static bool IsHandle(int handle)
        {
            lock (s_Handles)
                return s_Handles.Contains(handle);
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
        public void LockAllEvents(bool bLock)
        {
            throw new NotImplementedException();
        }

        public short FriendlyAttach(int groupManagerHandle)
        {
            throw new NotImplementedException();
        }

        public short GetCncAddress()
        {
            throw new NotImplementedException();
        }
    }
}
