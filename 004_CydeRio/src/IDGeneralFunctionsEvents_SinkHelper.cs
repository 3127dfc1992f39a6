/*
 * Receives callbacks for the general-functions event interface and forwards each one to a .NET
 * delegate held in a public field. When the source raises an event, the method of the same name
 * checks its delegate field and invokes it with the arguments unchanged, or does nothing if the
 * field is null. The constructor is internal, so only code in the same assembly creates these
 * helpers and fills in their fields.
 */
namespace CydeRio
{
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// ClassInterfaceType.None exposes no generated class interface, so COM callers reach this
    /// object only through the event interface it implements; FHidden keeps the type out of
    /// type-library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDGeneralFunctionsEvents_SinkHelper : IDGeneralFunctionsEvents
    {
        /// <summary>
        /// One delegate slot per event, each null until assigned; a null slot makes the matching
        /// method a silent no-op. Assigning replaces any earlier delegate, so several listeners on
        /// one event need a combined delegate.
        /// </summary>
        public IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler m_AdoptMachinparameterWrittenDelegate;
        public IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler m_JogIncrementWrittenDelegate;
        public IDGeneralFunctionsEvents_CncModeWrittenEventHandler m_CncModeWrittenDelegate;
        public IDGeneralFunctionsEvents_VariableWrittenEventHandler m_VariableWrittenDelegate;
        public IDGeneralFunctionsEvents_OnCncStartEventHandler m_OnCncStartDelegate;
        public IDGeneralFunctionsEvents_OnCncStopEventHandler m_OnCncStopDelegate;
        public IDGeneralFunctionsEvents_OnCncResetEventHandler m_OnCncResetDelegate;
        public IDGeneralFunctionsEvents_OnPlcRunEventHandler m_OnPlcRunDelegate;
        public IDGeneralFunctionsEvents_OnPlcStopEventHandler m_OnPlcStopDelegate;
        public IDGeneralFunctionsEvents_OnPlcInitEventHandler m_OnPlcInitDelegate;
        public IDGeneralFunctionsEvents_ProgramActivatedEventHandler m_ProgramActivatedDelegate;
        public IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler m_GlobalErrorHandlerDelegate;
        public IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler m_OnClearCncMemoryDelegate;
        public IDGeneralFunctionsEvents_OnCncRebootEventHandler m_OnCncRebootDelegate;
        /// <summary>
        /// Connection cookie slot; the constructor sets it to 0 and no method in this class reads
        /// it, so its value matters only to whoever stores it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The field is read once for the null test and again for the call; the error code is
        /// passed through untouched.
        /// </summary>
        public void AdoptMachinparameterWritten(short errorcode)
        {
            if (this.m_AdoptMachinparameterWrittenDelegate != null)
            {
                this.m_AdoptMachinparameterWrittenDelegate(errorcode);
            }
        }

        public void CncModeWritten(short errorcode)
        {
            if (this.m_CncModeWrittenDelegate != null)
            {
                this.m_CncModeWrittenDelegate(errorcode);
            }
        }

        /// <summary>
        /// The only forwarder with more than one argument: text, code and CNC channel are passed on
        /// in the order the source supplies them.
        /// </summary>
        public void GlobalErrorHandler(string errorText, short errorCode, short wCncChannel)
        {
            if (this.m_GlobalErrorHandlerDelegate != null)
            {
                this.m_GlobalErrorHandlerDelegate(errorText, errorCode, wCncChannel);
            }
        }

        public void JogIncrementWritten(short errorcode)
        {
            if (this.m_JogIncrementWrittenDelegate != null)
            {
                this.m_JogIncrementWrittenDelegate(errorcode);
            }
        }

        public void OnClearCncMemory(short errorcode)
        {
            if (this.m_OnClearCncMemoryDelegate != null)
            {
                this.m_OnClearCncMemoryDelegate(errorcode);
            }
        }

        public void OnCncReboot(short errorcode)
        {
            if (this.m_OnCncRebootDelegate != null)
            {
                this.m_OnCncRebootDelegate(errorcode);
            }
        }

        public void OnCncReset(short errorcode)
        {
            if (this.m_OnCncResetDelegate != null)
            {
                this.m_OnCncResetDelegate(errorcode);
            }
        }

        public void OnCncStart(short errorcode)
        {
            if (this.m_OnCncStartDelegate != null)
            {
                this.m_OnCncStartDelegate(errorcode);
            }
        }

        public void OnCncStop(short errorcode)
        {
            if (this.m_OnCncStopDelegate != null)
            {
                this.m_OnCncStopDelegate(errorcode);
            }
        }

        public void OnPlcInit(short errorcode)
        {
            if (this.m_OnPlcInitDelegate != null)
            {
                this.m_OnPlcInitDelegate(errorcode);
            }
        }

        public void OnPlcRun(short errorcode)
        {
            if (this.m_OnPlcRunDelegate != null)
            {
                this.m_OnPlcRunDelegate(errorcode);
            }
        }

        public void OnPlcStop(short errorcode)
        {
            if (this.m_OnPlcStopDelegate != null)
            {
                this.m_OnPlcStopDelegate(errorcode);
            }
        }

        /// <summary>
        /// Same forwarding as the other methods even though the parameter is named nErrorcode.
        /// </summary>
        public void ProgramActivated(short nErrorcode)
        {
            if (this.m_ProgramActivatedDelegate != null)
            {
                this.m_ProgramActivatedDelegate(nErrorcode);
            }
        }

        public void VariableWritten(short errorcode)
        {
            if (this.m_VariableWrittenDelegate != null)
            {
                this.m_VariableWrittenDelegate(errorcode);
            }
        }

        /// <summary>
        /// The explicit zero and null assignments match the defaults fields already get, so a new
        /// helper forwards nothing until its fields are set.
        /// </summary>
        internal IDGeneralFunctionsEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_AdoptMachinparameterWrittenDelegate = null;
            this.m_JogIncrementWrittenDelegate = null;
            this.m_CncModeWrittenDelegate = null;
            this.m_VariableWrittenDelegate = null;
            this.m_OnCncStartDelegate = null;
            this.m_OnCncStopDelegate = null;
            this.m_OnCncResetDelegate = null;
            this.m_OnPlcRunDelegate = null;
            this.m_OnPlcStopDelegate = null;
            this.m_OnPlcInitDelegate = null;
            this.m_ProgramActivatedDelegate = null;
            this.m_GlobalErrorHandlerDelegate = null;
            this.m_OnClearCncMemoryDelegate = null;
            this.m_OnCncRebootDelegate = null;
        }
    }
}
