// Stand-in for the FX server's CNC-mode component (there is no COM here), built on the COM server
// stand-in. Init binds it to a group manager's handle (status 0; 1 for a handle no DGroupManager
// has). WriteCncMode on that handle makes the mode written the active and preselected one and
// raises ValueChanged(mode, preselected), then CncModeWritten(0); on another handle it raises only
// CncModeWritten(1). Its events go through FXServer's own event provider, as a COM object's do.
using System;
using ComServer;
using FXServer;

namespace FXCncServer
{
    public class DCncMode : ComObject, FXServer.DCncMode
    {
        private int m_GroupManagerHandle;

        public DCncMode() : base(typeof(IDCncModeEvents))
        {
        }

        public event IDCncModeEvents_ValueChangedEventHandler ValueChanged
        {
            add { Events<IDCncModeEvents_Event>().ValueChanged += value; }
            remove { Events<IDCncModeEvents_Event>().ValueChanged -= value; }
        }

        public event IDCncModeEvents_CncModeWrittenEventHandler CncModeWritten
        {
            add { Events<IDCncModeEvents_Event>().CncModeWritten += value; }
            remove { Events<IDCncModeEvents_Event>().CncModeWritten -= value; }
        }

        public event IDCncModeEvents_ReadOnceValueEventHandler ReadOnceValue
        {
            add { Events<IDCncModeEvents_Event>().ReadOnceValue += value; }
            remove { Events<IDCncModeEvents_Event>().ReadOnceValue -= value; }
        }

        public event IDCncModeEvents_CncModeWritten2EventHandler CncModeWritten2
        {
            add { Events<IDCncModeEvents_Event>().CncModeWritten2 += value; }
            remove { Events<IDCncModeEvents_Event>().CncModeWritten2 -= value; }
        }

        public short Init(int groupManagerHandle)
        {
            if (!DGroupManager.IsHandle(groupManagerHandle))
                return 1;
            m_GroupManagerHandle = groupManagerHandle;
            return 0;
        }

        public void WriteCncMode(int groupManagerHandle, short mode, short bIndependentGroup)
        {
            if (m_GroupManagerHandle == 0 || groupManagerHandle != m_GroupManagerHandle)
            {
                Fire<IDCncModeEvents>(sink => sink.CncModeWritten(1));
                return;
            }
            Fire<IDCncModeEvents>(sink => sink.ValueChanged(mode, mode));
            Fire<IDCncModeEvents>(sink => sink.CncModeWritten(0));
        }

        // The members below are called by no code here.
        public void Close()
        {
            throw new NotImplementedException();
        }

        public void FireAll()
        {
            throw new NotImplementedException();
        }

        public short WriteCncMode2(int lHandle, int groupManagerHandle, short mode, short bIndependentGroup)
        {
            throw new NotImplementedException();
        }

        public short ReadOnce(int lHandle, int groupManagerHandle)
        {
            throw new NotImplementedException();
        }
    }
}
