/*
 * Implements the event interface that the COM source calls. Each of the six callbacks is forwarded
 * to its own delegate field and skipped while that field is null. The provider sets just one field
 * per sink, so each sink answers only the event it was made for. The cookie records the sink's
 * Advise registration.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace FXServer
{
#pragma warning disable 1591
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDVariablesEvents_SinkHelper : FXServer.IDVariablesEvents
    {
        /// <summary>
        /// One slot per event; each sink created by the provider has exactly one of them set.
        /// </summary>
        public FXServer.IDVariablesEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public FXServer.IDVariablesEvents_VariableWrittenEventHandler m_VariableWrittenDelegate;
        public FXServer.IDVariablesEvents_ReadOnceValueChangedEventHandler m_ReadOnceValueChangedDelegate;
        public FXServer.IDVariablesEvents_VariableWritten2EventHandler m_VariableWritten2Delegate;
        public FXServer.IDVariablesEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;
        public FXServer.IDVariablesEvents_ReadOnceValueChanged2EventHandler m_ReadOnceValueChanged2Delegate;
        /// <summary>
        /// The value returned by Advise, passed back to Unadvise on removal; 0 until set.
        /// </summary>
        public int m_dwCookie;

        public void ValueChanged(object Tag, object Value)
        {
            if (this.m_ValueChangedDelegate != null)
            {
                this.m_ValueChangedDelegate(Tag, Value);
            }
        }

        public void VariableWritten(short Index)
        {
            if (this.m_VariableWrittenDelegate != null)
            {
                this.m_VariableWrittenDelegate(Index);
            }
        }

        public void ReadOnceValueChanged(int OffsetInBlock, object Value)
        {
            if (this.m_ReadOnceValueChangedDelegate != null)
            {
                this.m_ReadOnceValueChangedDelegate(OffsetInBlock, Value);
            }
        }

        public void VariableWritten2(int MachineIndex, short Index)
        {
            if (this.m_VariableWritten2Delegate != null)
            {
                this.m_VariableWritten2Delegate(MachineIndex, Index);
            }
        }

        public void ValueChanged2(object Tag, object Value)
        {
            if (this.m_ValueChanged2Delegate != null)
            {
                this.m_ValueChanged2Delegate(Tag, Value);
            }
        }

        public void ReadOnceValueChanged2(int MachineIndex, object Value)
        {
            if (this.m_ReadOnceValueChanged2Delegate != null)
            {
                this.m_ReadOnceValueChanged2Delegate(MachineIndex, Value);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly creates sinks. Every delegate starts null, so
        /// events arriving before a handler is attached are dropped.
        /// </summary>
        internal IDVariablesEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_VariableWrittenDelegate = null;
            this.m_ReadOnceValueChangedDelegate = null;
            this.m_VariableWritten2Delegate = null;
            this.m_ValueChanged2Delegate = null;
            this.m_ReadOnceValueChanged2Delegate = null;
        }

    }
#pragma warning restore 1591
}
