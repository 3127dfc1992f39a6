#pragma warning disable 1591

namespace FXServer
{
    /// <summary>
    /// FHidden marks the type as hidden wherever it is listed in a type library.
    /// ClassInterfaceType.None keeps COM interop from generating a class interface, so COM callers
    /// reach this object only through the interfaces it implements, here IDGeneralFunctionsEvents.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDGeneralFunctionsEvents_SinkHelper : global::FXServer.IDGeneralFunctionsEvents
    {
        
        /// <summary>
        /// Each public field holds the handler for the interface method with the matching name.
        /// Because the fields are public, any code holding a reference to the helper can combine
        /// handlers into them with += or remove them with -=. A multicast value calls every handler
        /// in its list, in subscription order.
        /// </summary>
        public global::FXServer.IDGeneralFunctionsEvents_OnCncSkip2EventHandler m_OnCncSkip2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler m_OnCncSkipIndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncM012EventHandler m_OnCncM012Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler m_OnCncM01IndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler m_OnCncAxisRecall2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler m_OnCncAxisRecallIndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler m_OnCncCancelLagError2Delegate;
        
        /// <summary>
        /// The callback for this field, and for the next two, passes lHandle and errorCode even
        /// though the name has no 2 suffix. A handler assigned here must therefore accept both
        /// arguments.
        /// </summary>
        public global::FXServer.IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler m_OnSkipLevelWrittenDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler m_OnCncResetCompletedDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler m_OnCncResetIndepChannelCompletedDelegate;
        
        /// <summary>
        /// From here down to m_OnCncCancelLagErrorDelegate, every handler except the global error
        /// handler receives only errorCode. Each of those events has a separate counterpart field
        /// with a 2 suffix that also gets lHandle. A handler on one field of a pair is never called
        /// for the other.
        /// </summary>
        public global::FXServer.IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler m_JogIncrementWrittenDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_CncModeWrittenEventHandler m_CncModeWrittenDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_VariableWrittenEventHandler m_VariableWrittenDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStartEventHandler m_OnCncStartDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStopEventHandler m_OnCncStopDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncResetEventHandler m_OnCncResetDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_ProgramActivatedEventHandler m_ProgramActivatedDelegate;
        
        /// <summary>
        /// The only handler with three parameters: the error text first, then the two short
        /// numbers, in the order the callback supplies them.
        /// </summary>
        public global::FXServer.IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler m_GlobalErrorHandlerDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler m_OnCncStartIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler m_OnCncStopIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler m_OnCncResetIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler m_OnCncEmcyRetractDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler m_OnCncEmcyRetractIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncSkipEventHandler m_OnCncSkipDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler m_OnCncSkipIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncM01EventHandler m_OnCncM01Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler m_OnCncM01IndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler m_OnCncAxisRecallDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler m_OnCncAxisRecallIndepChannelDelegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler m_OnCncCancelLagErrorDelegate;
        
        /// <summary>
        /// Fields from here on serve the lHandle-carrying counterparts of the errorCode-only events
        /// above. Subscribing to m_OnCncStartDelegate, for example, does not deliver OnCncStart2
        /// callbacks; each needs its own handler.
        /// </summary>
        public global::FXServer.IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler m_JogIncrementWritten2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_CncModeWritten2EventHandler m_CncModeWritten2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_VariableWritten2EventHandler m_VariableWritten2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStart2EventHandler m_OnCncStart2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStop2EventHandler m_OnCncStop2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncReset2EventHandler m_OnCncReset2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_ProgramActivated2EventHandler m_ProgramActivated2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler m_OnCncStartIndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler m_OnCncStopIndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler m_OnCncResetIndepChannel2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler m_OnCncEmcyRetract2Delegate;
        
        public global::FXServer.IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler m_OnCncEmcyRetractIndepChannel2Delegate;
        
        /// <summary>
        /// Set to zero in the constructor. No method in this class reads or writes it afterward, so
        /// any other value it holds is assigned by code outside the class.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Pattern shared by every callback below: test the field, then invoke it with the same
        /// arguments. For example, OnCncSkip2(7, 0) with two handlers combined into the field calls
        /// both with (7, 0), first-subscribed first. If a handler throws, the exception leaves this
        /// method and the handlers after it in the list are not called.
        /// </summary>
        public void OnCncSkip2(int lHandle, short errorCode)
        {
            // The null check is what lets a callback arrive before anyone subscribes, or after
            // every handler has been removed. Invoking a null delegate would throw
            // NullReferenceException back to the caller instead of returning quietly.
            if ((this.m_OnCncSkip2Delegate != null))
            {
                this.m_OnCncSkip2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncSkipIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncSkipIndepChannel2Delegate != null))
            {
                this.m_OnCncSkipIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncM012(int lHandle, short errorCode)
        {
            if ((this.m_OnCncM012Delegate != null))
            {
                this.m_OnCncM012Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncM01IndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncM01IndepChannel2Delegate != null))
            {
                this.m_OnCncM01IndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncAxisRecall2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncAxisRecall2Delegate != null))
            {
                this.m_OnCncAxisRecall2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncAxisRecallIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncAxisRecallIndepChannel2Delegate != null))
            {
                this.m_OnCncAxisRecallIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncCancelLagError2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncCancelLagError2Delegate != null))
            {
                this.m_OnCncCancelLagError2Delegate(lHandle, errorCode);
            }
        }
        
        /// <summary>
        /// Same two-argument forwarding as the 2-suffixed callbacks. The name differs, but the
        /// order of lHandle then errorCode and the empty-field behaviour are identical.
        /// </summary>
        public void OnSkipLevelWritten(int lHandle, short errorCode)
        {
            if ((this.m_OnSkipLevelWrittenDelegate != null))
            {
                this.m_OnSkipLevelWrittenDelegate(lHandle, errorCode);
            }
        }
        
        public void OnCncResetCompleted(int lHandle, short errorCode)
        {
            if ((this.m_OnCncResetCompletedDelegate != null))
            {
                this.m_OnCncResetCompletedDelegate(lHandle, errorCode);
            }
        }
        
        public void OnCncResetIndepChannelCompleted(int lHandle, short errorCode)
        {
            if ((this.m_OnCncResetIndepChannelCompletedDelegate != null))
            {
                this.m_OnCncResetIndepChannelCompletedDelegate(lHandle, errorCode);
            }
        }
        
        /// <summary>
        /// First of the errorCode-only callbacks. Only the short is forwarded, so a handler here
        /// has no lHandle value to tell calls apart. Code that needs that value subscribes to
        /// JogIncrementWritten2 instead.
        /// </summary>
        public void JogIncrementWritten(short errorCode)
        {
            if ((this.m_JogIncrementWrittenDelegate != null))
            {
                this.m_JogIncrementWrittenDelegate(errorCode);
            }
        }
        
        public void CncModeWritten(short errorCode)
        {
            if ((this.m_CncModeWrittenDelegate != null))
            {
                this.m_CncModeWrittenDelegate(errorCode);
            }
        }
        
        public void VariableWritten(short errorCode)
        {
            if ((this.m_VariableWrittenDelegate != null))
            {
                this.m_VariableWrittenDelegate(errorCode);
            }
        }
        
        public void OnCncStart(short errorCode)
        {
            if ((this.m_OnCncStartDelegate != null))
            {
                this.m_OnCncStartDelegate(errorCode);
            }
        }
        
        public void OnCncStop(short errorCode)
        {
            if ((this.m_OnCncStopDelegate != null))
            {
                this.m_OnCncStopDelegate(errorCode);
            }
        }
        
        public void OnCncReset(short errorCode)
        {
            if ((this.m_OnCncResetDelegate != null))
            {
                this.m_OnCncResetDelegate(errorCode);
            }
        }
        
        /// <summary>
        /// The parameter is named nerrorCode rather than errorCode. It is still a short, forwarded
        /// to m_ProgramActivatedDelegate without change, exactly like errorCode elsewhere.
        /// </summary>
        public void ProgramActivated(short nerrorCode)
        {
            if ((this.m_ProgramActivatedDelegate != null))
            {
                this.m_ProgramActivatedDelegate(nerrorCode);
            }
        }
        
        /// <summary>
        /// Forwards all three arguments in their original order. Nothing here inspects sError, so a
        /// null or empty string reaches the handler as it arrived. Both numbers are passed through
        /// without range checks.
        /// </summary>
        public void GlobalErrorHandler(string sError, short nTextNumber, short nCncNumber)
        {
            if ((this.m_GlobalErrorHandlerDelegate != null))
            {
                this.m_GlobalErrorHandlerDelegate(sError, nTextNumber, nCncNumber);
            }
        }
        
        /// <summary>
        /// The IndepChannel callbacks follow the same single-argument shape as their plain
        /// counterparts above and read separate fields. A handler on m_OnCncStartDelegate is not
        /// called for OnCncStartIndepChannel.
        /// </summary>
        public void OnCncStartIndepChannel(short errorCode)
        {
            if ((this.m_OnCncStartIndepChannelDelegate != null))
            {
                this.m_OnCncStartIndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncStopIndepChannel(short errorCode)
        {
            if ((this.m_OnCncStopIndepChannelDelegate != null))
            {
                this.m_OnCncStopIndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncResetIndepChannel(short errorCode)
        {
            if ((this.m_OnCncResetIndepChannelDelegate != null))
            {
                this.m_OnCncResetIndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncEmcyRetract(short errorCode)
        {
            if ((this.m_OnCncEmcyRetractDelegate != null))
            {
                this.m_OnCncEmcyRetractDelegate(errorCode);
            }
        }
        
        public void OnCncEmcyRetractIndepChannel(short errorCode)
        {
            if ((this.m_OnCncEmcyRetractIndepChannelDelegate != null))
            {
                this.m_OnCncEmcyRetractIndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncSkip(short errorCode)
        {
            if ((this.m_OnCncSkipDelegate != null))
            {
                this.m_OnCncSkipDelegate(errorCode);
            }
        }
        
        public void OnCncSkipIndepChannel(short errorCode)
        {
            if ((this.m_OnCncSkipIndepChannelDelegate != null))
            {
                this.m_OnCncSkipIndepChannelDelegate(errorCode);
            }
        }
        
        /// <summary>
        /// M01 callbacks forward errorCode only. The two-argument form of this event arrives
        /// through OnCncM012, which reads m_OnCncM012Delegate, not this field.
        /// </summary>
        public void OnCncM01(short errorCode)
        {
            if ((this.m_OnCncM01Delegate != null))
            {
                this.m_OnCncM01Delegate(errorCode);
            }
        }
        
        public void OnCncM01IndepChannel(short errorCode)
        {
            if ((this.m_OnCncM01IndepChannelDelegate != null))
            {
                this.m_OnCncM01IndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncAxisRecall(short errorCode)
        {
            if ((this.m_OnCncAxisRecallDelegate != null))
            {
                this.m_OnCncAxisRecallDelegate(errorCode);
            }
        }
        
        public void OnCncAxisRecallIndepChannel(short errorCode)
        {
            if ((this.m_OnCncAxisRecallIndepChannelDelegate != null))
            {
                this.m_OnCncAxisRecallIndepChannelDelegate(errorCode);
            }
        }
        
        public void OnCncCancelLagError(short errorCode)
        {
            if ((this.m_OnCncCancelLagErrorDelegate != null))
            {
                this.m_OnCncCancelLagErrorDelegate(errorCode);
            }
        }
        
        /// <summary>
        /// From here to the end of the callbacks, each method is the lHandle variant of an
        /// errorCode-only callback above. lHandle is forwarded first and errorCode second, matching
        /// the interface method's parameter order.
        /// </summary>
        public void JogIncrementWritten2(int lHandle, short errorCode)
        {
            if ((this.m_JogIncrementWritten2Delegate != null))
            {
                this.m_JogIncrementWritten2Delegate(lHandle, errorCode);
            }
        }
        
        public void CncModeWritten2(int lHandle, short errorCode)
        {
            if ((this.m_CncModeWritten2Delegate != null))
            {
                this.m_CncModeWritten2Delegate(lHandle, errorCode);
            }
        }
        
        public void VariableWritten2(int lHandle, short errorCode)
        {
            if ((this.m_VariableWritten2Delegate != null))
            {
                this.m_VariableWritten2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncStart2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncStart2Delegate != null))
            {
                this.m_OnCncStart2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncStop2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncStop2Delegate != null))
            {
                this.m_OnCncStop2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncReset2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncReset2Delegate != null))
            {
                this.m_OnCncReset2Delegate(lHandle, errorCode);
            }
        }
        
        /// <summary>
        /// Unlike ProgramActivated, this variant names its parameter errorCode. It forwards lHandle
        /// along with it to m_ProgramActivated2Delegate.
        /// </summary>
        public void ProgramActivated2(int lHandle, short errorCode)
        {
            if ((this.m_ProgramActivated2Delegate != null))
            {
                this.m_ProgramActivated2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncStartIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncStartIndepChannel2Delegate != null))
            {
                this.m_OnCncStartIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncStopIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncStopIndepChannel2Delegate != null))
            {
                this.m_OnCncStopIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncResetIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncResetIndepChannel2Delegate != null))
            {
                this.m_OnCncResetIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        public void OnCncEmcyRetract2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncEmcyRetract2Delegate != null))
            {
                this.m_OnCncEmcyRetract2Delegate(lHandle, errorCode);
            }
        }
        
        /// <summary>
        /// Last callback. Like every other one it returns void, so nothing a handler computes flows
        /// back to whoever raised the event; only an exception escapes.
        /// </summary>
        public void OnCncEmcyRetractIndepChannel2(int lHandle, short errorCode)
        {
            if ((this.m_OnCncEmcyRetractIndepChannel2Delegate != null))
            {
                this.m_OnCncEmcyRetractIndepChannel2Delegate(lHandle, errorCode);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a helper. The body sets the cookie to
        /// 0 and every delegate field to null, the same values the runtime already gives the fields
        /// of a new object. A fresh instance therefore ignores all callbacks until handlers are
        /// assigned.
        /// </summary>
        internal IDGeneralFunctionsEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            // The null assignments follow the order of the field declarations, starting with the
            // 2-suffixed skip, M01, axis-recall and lag-error fields declared first.
            this.m_OnCncSkip2Delegate = null;
            this.m_OnCncSkipIndepChannel2Delegate = null;
            this.m_OnCncM012Delegate = null;
            this.m_OnCncM01IndepChannel2Delegate = null;
            this.m_OnCncAxisRecall2Delegate = null;
            this.m_OnCncAxisRecallIndepChannel2Delegate = null;
            this.m_OnCncCancelLagError2Delegate = null;
            this.m_OnSkipLevelWrittenDelegate = null;
            this.m_OnCncResetCompletedDelegate = null;
            this.m_OnCncResetIndepChannelCompletedDelegate = null;
            // These clear the errorCode-only fields, including the three-argument global error
            // handler.
            this.m_JogIncrementWrittenDelegate = null;
            this.m_CncModeWrittenDelegate = null;
            this.m_VariableWrittenDelegate = null;
            this.m_OnCncStartDelegate = null;
            this.m_OnCncStopDelegate = null;
            this.m_OnCncResetDelegate = null;
            this.m_ProgramActivatedDelegate = null;
            this.m_GlobalErrorHandlerDelegate = null;
            this.m_OnCncStartIndepChannelDelegate = null;
            this.m_OnCncStopIndepChannelDelegate = null;
            this.m_OnCncResetIndepChannelDelegate = null;
            this.m_OnCncEmcyRetractDelegate = null;
            this.m_OnCncEmcyRetractIndepChannelDelegate = null;
            this.m_OnCncSkipDelegate = null;
            this.m_OnCncSkipIndepChannelDelegate = null;
            this.m_OnCncM01Delegate = null;
            this.m_OnCncM01IndepChannelDelegate = null;
            this.m_OnCncAxisRecallDelegate = null;
            this.m_OnCncAxisRecallIndepChannelDelegate = null;
            this.m_OnCncCancelLagErrorDelegate = null;
            // These clear the lHandle-carrying counterparts declared after
            // m_OnCncCancelLagErrorDelegate.
            this.m_JogIncrementWritten2Delegate = null;
            this.m_CncModeWritten2Delegate = null;
            this.m_VariableWritten2Delegate = null;
            this.m_OnCncStart2Delegate = null;
            this.m_OnCncStop2Delegate = null;
            this.m_OnCncReset2Delegate = null;
            this.m_ProgramActivated2Delegate = null;
            this.m_OnCncStartIndepChannel2Delegate = null;
            this.m_OnCncStopIndepChannel2Delegate = null;
            this.m_OnCncResetIndepChannel2Delegate = null;
            this.m_OnCncEmcyRetract2Delegate = null;
            // Last assignment. After construction no method in this class changes any field, so
            // every later handler or cookie value is written by outside code.
            this.m_OnCncEmcyRetractIndepChannel2Delegate = null;
        }
    }
}
#pragma warning restore 1591
