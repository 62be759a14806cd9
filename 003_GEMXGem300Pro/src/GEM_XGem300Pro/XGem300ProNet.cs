using System;
using System.Threading;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        /// <summary>
        /// Declared with a by-ref COPYDATASTRUCT so the struct is marshalled as a pointer in
        /// lParam, which is the layout WM_COPYDATA expects. The call blocks until the receiving
        /// window has handled the message.
        /// </summary>
        [DllImport("User32.dll")]
        internal static extern int SendMessage(IntPtr hwnd, int Msg,
            int wParam, ref COPYDATASTRUCT lParam);
        /// <summary>
        /// Searches child windows of hWnd1 after hWnd2. Passing 0 for both searches the top-level
        /// windows from the start. A null class or title string matches any value.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern int FindWindowEx(int hWnd1,
            int hWnd2, string lpsz1, string lpsz2);
        /// <summary>
        /// Looks up a top-level window by class name and/or title. A null argument acts as a
        /// wildcard. A result of 0 means no window matched, so check it before using it as a
        /// SendMessage target.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern int FindWindow(string lpClassName,
            string lpWindowName);
        /// <summary>
        /// Windows message number for WM_COPYDATA. The data is copied into the receiving process
        /// only for the duration of the SendMessage call, so the receiver must copy out anything it
        /// keeps.
        /// </summary>
        internal const int WM_COPYDATA = 0x004A;
        /// <summary>
        /// Library process object that the events below relay.
        /// </summary>
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// Backing fields for the events. Null means no subscriber, and a removal that empties a
        /// list puts the field back to null. These fields must only be replaced through the
        /// compare-exchange loops in the accessors, not assigned directly, or a concurrent
        /// subscribe can be lost.
        /// </summary>
        private OnSECSMessageReceived m_onSECSMessageReceived = null;
        private OnGEMCommStateChanged m_onGEMCommStateChanged = null;
        private OnGEMControlStateChanged m_onGEMControlStateChanged = null;
        private OnGEMReqChangeECV m_onGEMReqChangeECV = null;
        private OnGEMECVChanged m_onGEMECVChanged = null;
        private OnGEMReqGetDateTime m_onGEMReqGetDateTime = null;
        private OnGEMRspGetDateTime m_onGEMRspGetDateTime = null;
        private OnGEMReqDateTime m_onGEMReqDateTime = null;
        private OnGEMErrorEvent m_onGEMErrorEvent = null;
        private OnGEMReqRemoteCommand m_onGEMReqRemoteCommand = null;
        private OnGEMReqPPLoadInquire m_onGEMReqPPLoadInquire = null;
        private OnGEMRspPPLoadInquire m_onGEMRspPPLoadInquire = null;
        private OnGEMReqPPSend m_onGEMReqPPSend = null;
        private OnGEMRspPPSend m_onGEMRspPPSend = null;
        private OnGEMReqPP m_onGEMReqPP = null;
        private OnGEMRspPP m_onGEMRspPP = null;
        private OnGEMReqPPDelete m_onGEMReqPPDelete = null;
        private OnGEMReqPPList m_onGEMReqPPList = null;
        private OnGEMReqPPFmtSend m_onGEMReqPPFmtSend = null;
        private OnGEMReqPPFmtSend2 m_onGEMReqPPFmtSend2 = null;
        private OnGEMRspPPFmtSend m_onGEMRspPPFmtSend = null;
        private OnGEMReqPPFmt m_onGEMReqPPFmt = null;
        private OnGEMRspPPFmt m_onGEMRspPPFmt = null;
        private OnGEMRspPPFmt2 m_onGEMRspPPFmt2 = null;
        private OnGEMRspPPFmtVerification m_onGEMRspPPFmtVerification = null;
        private OnGEMTerminalMessage m_onGEMTerminalMessage = null;
        private OnGEMTerminalMultiMessage ak = null;
        private OnGEMSpoolStateChanged al = null;
        private OnXGEMStateEvent am = null;
        private OnGEMRspAllECInfo an = null;
        private OnGEMReqPPSendEx ao = null;
        private OnGEMRspPPEx ap = null;
        private OnGEMReqPPEx aq = null;
        private OnGEMRspPPSendEx at = null;
        private OnGEMReportedEvent au = null;
        private OnGEMReportedEvent2 av = null;
        private OnGEMRspLoopback aw = null;
        private OnGEMReqOnline ax = null;
        private OnGEMReqOffline ay = null;
        private OnGEMNotifyPerformanceWarning az = null;
        private OnGEMSecondaryMsgReceived ba = null;
        private OnGEMRecvUserMessage bb = null;
        private OnGEMReqEnhancedPPSend bc = null;
        private OnGEMRspEnhancedPPSend bd = null;
        private OnGEMReqEnhancedPP be = null;
        private OnGEMRspEnhancedPP bf = null;
        private OnGEMReqEnhancedPPList bg = null;
        private OnGEMReqEnhancedPPDelete bh = null;
        private OnCMSTransferStateChanged bi = null;
        private OnCMSCarrierDeleted bj = null;
        private OnCMSCarrierInStart bk = null;
        private OnCMSReservationStateChanged bl = null;
        private OnCMSAssociationStateChanged bm = null;
        private OnCMSCarrierIDStatusChanged bn = null;
        private OnCMSSlotMapStatusChanged bo = null;
        private OnCMSCarrierAccessStatusChanged bp = null;
        private OnCMSSlotMapVerifyDisplay bq = null;
        private OnCMSRspBind br = null;
        private OnCMSRspCancelBind bs = null;
        private OnCMSReqCancelCarrier bt = null;
        private OnCMSRspCancelCarrier bu = null;
        private OnCMSReqCancelCarrierAtPort bv = null;
        private OnCMSRspCarrierIn bw = null;
        private OnCMSRspProceedCarrier bx = null;
        private OnCMSRspChangeServiceStatus bz = null;
        private OnCMSReqCarrierOut ca = null;
        private OnCMSRspCarrierOut cb = null;
        private OnCMSCarrierVerifySucceeded cc = null;
        private OnCMSCarrierVerifyFailed cd = null;
        private OnCMSRspChangeAccess ce = null;
        private OnCMSReqChangeAccess cf = null;
        private OnCMSReqChangeServiceStatus cg = null;
        private OnCMSAccessModeStateChanged ch = null;
        private OnCMSRspCarrierReCreate ci = null;
        private OnCMSCarrierReCreated cj = null;
        private OnCMSReqCarrierTagReadData ck = null;
        private OnCMSReqCarrierTagWriteData cl = null;
        private OnCMSReqCarrierRelease cm = null;
        private OnCMSReqCarrierIn cn = null;
        private OnCMSSubstrateCountChanged co = null;
        private OnCMSUsageChanged cp = null;
        private OnCMSReqCancelCarrierOut cq = null;
        private OnCMSCancelAllCarrierOut cr = null;
        private OnCMSServiceReceived cs = null;
        private OnCMSCarrierIDVerifyDisplay ct = null;
        private OnPJRspCommand cu = null;
        private OnPJRspGetJob cv = null;
        private OnPJRspGetAllJobID cw = null;
        private OnPJRspCreate cx = null;
        private OnPJReqVerify cy = null;
        private OnSTSRspDeleteSubstrate ej = null;
        private OnSTSSubstrateCreated ek = null;
        private OnSTSSubstrateDeleted el = null;
        private OnSTSConfirmSucceeded em = null;
        private OnSTSConfirmFailed en = null;
        private OnSTSConfirmDisplay eo = null;
        private OnPJRspGetJobEx ep = null;
        private OnPJReqVerifyEx eq = null;
        private OnPJCreatedEx er = null;
        private OnPJReqSetRecipeVariableEx es = null;
        private OnEPTStateChanged et = null;
        /// <summary>
        /// Handler object kept by this wrapper. It is internal so other parts of the class can
        /// reach it.
        /// </summary>
        internal XGemEventHandler m_eventHandler;

        /// <summary>
        /// All events in this class use the same lock-free accessor pattern, which is spelled out
        /// here once. Subscribing and unsubscribing may happen on any thread without a lock.
        /// </summary>
        public event OnSECSMessageReceived OnSECSMessageReceived
        {
            // Delegates are immutable. Combine builds a new invocation list, and the field is
            // switched to it only if nobody changed it since it was read. A thread already
            // invoking the old list keeps a consistent snapshot.
            add
            {
                // Snapshot of the current list. It may already be stale by the time it is used,
                // which the loop below tolerates.
                OnSECSMessageReceived onSECSMessageReceived = this.m_onSECSMessageReceived;
                OnSECSMessageReceived onSECSMessageReceived2;
                do
                {
                    // Remembers which list the new value was built from, so the exchange can tell
                    // whether that list is still current.
                    onSECSMessageReceived2 = onSECSMessageReceived;
                    // Combine appends the handler at the end, so handlers run in subscription
                    // order. Combining with a null field gives just value. A null value leaves the
                    // list unchanged. Adding the same handler twice makes it run twice.
                    OnSECSMessageReceived value2 = (OnSECSMessageReceived)System.Delegate.Combine(onSECSMessageReceived2, value);
                    // Writes value2 only if the field still holds the snapshot, and always returns
                    // what the field held. If another thread swapped in a different list between
                    // the read and here, nothing is written.
                    onSECSMessageReceived = Interlocked.CompareExchange<OnSECSMessageReceived>(ref this.m_onSECSMessageReceived, value2, onSECSMessageReceived2);
                }
                while (onSECSMessageReceived != onSECSMessageReceived2);
            }
            // Same retry scheme as add, using Remove in place of Combine.
            remove
            {
                // Snapshot of the list that the handler will be removed from.
                OnSECSMessageReceived onSECSMessageReceived = this.m_onSECSMessageReceived;
                OnSECSMessageReceived onSECSMessageReceived2;
                do
                {
                    onSECSMessageReceived2 = onSECSMessageReceived;
                    // Remove drops the last matching occurrence only. A handler that was never
                    // added leaves the list as it is, and removing the only handler yields null.
                    OnSECSMessageReceived value2 = (OnSECSMessageReceived)System.Delegate.Remove(onSECSMessageReceived2, value);
                    // A mismatch here means a concurrent add or remove won the race. The loop then
                    // retries against the fresh list, so neither change is lost.
                    onSECSMessageReceived = Interlocked.CompareExchange<OnSECSMessageReceived>(ref this.m_onSECSMessageReceived, value2, onSECSMessageReceived2);
                }
                while (onSECSMessageReceived != onSECSMessageReceived2);
            }
        }

        /// <summary>
        /// Raised when the GEM communication state changes. Same lock-free add/remove as
        /// OnSECSMessageReceived.
        /// </summary>
        public event OnGEMCommStateChanged OnGEMCommStateChanged
        {
            add
            {
                // Each add retries until its Combine is applied to the current list.
                OnGEMCommStateChanged onGEMCommStateChanged = this.m_onGEMCommStateChanged;
                OnGEMCommStateChanged onGEMCommStateChanged2;
                do
                {
                    onGEMCommStateChanged2 = onGEMCommStateChanged;
                    OnGEMCommStateChanged value2 = (OnGEMCommStateChanged)System.Delegate.Combine(onGEMCommStateChanged2, value);
                    onGEMCommStateChanged = Interlocked.CompareExchange<OnGEMCommStateChanged>(ref this.m_onGEMCommStateChanged, value2, onGEMCommStateChanged2);
                }
                while (onGEMCommStateChanged != onGEMCommStateChanged2);
            }
            remove
            {
                // Each remove retries until its Remove is applied to the current list.
                OnGEMCommStateChanged onGEMCommStateChanged = this.m_onGEMCommStateChanged;
                OnGEMCommStateChanged onGEMCommStateChanged2;
                do
                {
                    onGEMCommStateChanged2 = onGEMCommStateChanged;
                    OnGEMCommStateChanged value2 = (OnGEMCommStateChanged)System.Delegate.Remove(onGEMCommStateChanged2, value);
                    onGEMCommStateChanged = Interlocked.CompareExchange<OnGEMCommStateChanged>(ref this.m_onGEMCommStateChanged, value2, onGEMCommStateChanged2);
                }
                while (onGEMCommStateChanged != onGEMCommStateChanged2);
            }
        }

        /// <summary>
        /// Raised when the GEM control state changes. Same accessor pattern as above.
        /// </summary>
        public event OnGEMControlStateChanged OnGEMControlStateChanged
        {
            add
            {
                OnGEMControlStateChanged onGEMControlStateChanged = this.m_onGEMControlStateChanged;
                OnGEMControlStateChanged onGEMControlStateChanged2;
                do
                {
                    onGEMControlStateChanged2 = onGEMControlStateChanged;
                    OnGEMControlStateChanged value2 = (OnGEMControlStateChanged)System.Delegate.Combine(onGEMControlStateChanged2, value);
                    onGEMControlStateChanged = Interlocked.CompareExchange<OnGEMControlStateChanged>(ref this.m_onGEMControlStateChanged, value2, onGEMControlStateChanged2);
                }
                while (onGEMControlStateChanged != onGEMControlStateChanged2);
            }
            remove
            {
                OnGEMControlStateChanged onGEMControlStateChanged = this.m_onGEMControlStateChanged;
                OnGEMControlStateChanged onGEMControlStateChanged2;
                do
                {
                    onGEMControlStateChanged2 = onGEMControlStateChanged;
                    OnGEMControlStateChanged value2 = (OnGEMControlStateChanged)System.Delegate.Remove(onGEMControlStateChanged2, value);
                    onGEMControlStateChanged = Interlocked.CompareExchange<OnGEMControlStateChanged>(ref this.m_onGEMControlStateChanged, value2, onGEMControlStateChanged2);
                }
                while (onGEMControlStateChanged != onGEMControlStateChanged2);
            }
        }

        /// <summary>
        /// Request from the host to change equipment constant values. Same accessor pattern.
        /// </summary>
        public event OnGEMReqChangeECV OnGEMReqChangeECV
        {
            add
            {
                OnGEMReqChangeECV onGEMReqChangeECV = this.m_onGEMReqChangeECV;
                OnGEMReqChangeECV onGEMReqChangeECV2;
                do
                {
                    onGEMReqChangeECV2 = onGEMReqChangeECV;
                    OnGEMReqChangeECV value2 = (OnGEMReqChangeECV)System.Delegate.Combine(onGEMReqChangeECV2, value);
                    onGEMReqChangeECV = Interlocked.CompareExchange<OnGEMReqChangeECV>(ref this.m_onGEMReqChangeECV, value2, onGEMReqChangeECV2);
                }
                while (onGEMReqChangeECV != onGEMReqChangeECV2);
            }
            remove
            {
                OnGEMReqChangeECV onGEMReqChangeECV = this.m_onGEMReqChangeECV;
                OnGEMReqChangeECV onGEMReqChangeECV2;
                do
                {
                    onGEMReqChangeECV2 = onGEMReqChangeECV;
                    OnGEMReqChangeECV value2 = (OnGEMReqChangeECV)System.Delegate.Remove(onGEMReqChangeECV2, value);
                    onGEMReqChangeECV = Interlocked.CompareExchange<OnGEMReqChangeECV>(ref this.m_onGEMReqChangeECV, value2, onGEMReqChangeECV2);
                }
                while (onGEMReqChangeECV != onGEMReqChangeECV2);
            }
        }

        /// <summary>
        /// Notification that equipment constant values changed. Same accessor pattern.
        /// </summary>
        public event OnGEMECVChanged OnGEMECVChanged
        {
            add
            {
                OnGEMECVChanged onGEMECVChanged = this.m_onGEMECVChanged;
                OnGEMECVChanged onGEMECVChanged2;
                do
                {
                    onGEMECVChanged2 = onGEMECVChanged;
                    OnGEMECVChanged value2 = (OnGEMECVChanged)System.Delegate.Combine(onGEMECVChanged2, value);
                    onGEMECVChanged = Interlocked.CompareExchange<OnGEMECVChanged>(ref this.m_onGEMECVChanged, value2, onGEMECVChanged2);
                }
                while (onGEMECVChanged != onGEMECVChanged2);
            }
            remove
            {
                OnGEMECVChanged onGEMECVChanged = this.m_onGEMECVChanged;
                OnGEMECVChanged onGEMECVChanged2;
                do
                {
                    onGEMECVChanged2 = onGEMECVChanged;
                    OnGEMECVChanged value2 = (OnGEMECVChanged)System.Delegate.Remove(onGEMECVChanged2, value);
                    onGEMECVChanged = Interlocked.CompareExchange<OnGEMECVChanged>(ref this.m_onGEMECVChanged, value2, onGEMECVChanged2);
                }
                while (onGEMECVChanged != onGEMECVChanged2);
            }
        }

        /// <summary>
        /// Request for the equipment date and time. Same accessor pattern.
        /// </summary>
        public event OnGEMReqGetDateTime OnGEMReqGetDateTime
        {
            add
            {
                OnGEMReqGetDateTime onGEMReqGetDateTime = this.m_onGEMReqGetDateTime;
                OnGEMReqGetDateTime onGEMReqGetDateTime2;
                do
                {
                    onGEMReqGetDateTime2 = onGEMReqGetDateTime;
                    OnGEMReqGetDateTime value2 = (OnGEMReqGetDateTime)System.Delegate.Combine(onGEMReqGetDateTime2, value);
                    onGEMReqGetDateTime = Interlocked.CompareExchange<OnGEMReqGetDateTime>(ref this.m_onGEMReqGetDateTime, value2, onGEMReqGetDateTime2);
                }
                while (onGEMReqGetDateTime != onGEMReqGetDateTime2);
            }
            remove
            {
                OnGEMReqGetDateTime onGEMReqGetDateTime = this.m_onGEMReqGetDateTime;
                OnGEMReqGetDateTime onGEMReqGetDateTime2;
                do
                {
                    onGEMReqGetDateTime2 = onGEMReqGetDateTime;
                    OnGEMReqGetDateTime value2 = (OnGEMReqGetDateTime)System.Delegate.Remove(onGEMReqGetDateTime2, value);
                    onGEMReqGetDateTime = Interlocked.CompareExchange<OnGEMReqGetDateTime>(ref this.m_onGEMReqGetDateTime, value2, onGEMReqGetDateTime2);
                }
                while (onGEMReqGetDateTime != onGEMReqGetDateTime2);
            }
        }

        /// <summary>
        /// Response carrying a date and time. Same accessor pattern.
        /// </summary>
        public event OnGEMRspGetDateTime OnGEMRspGetDateTime
        {
            add
            {
                OnGEMRspGetDateTime onGEMRspGetDateTime = this.m_onGEMRspGetDateTime;
                OnGEMRspGetDateTime onGEMRspGetDateTime2;
                do
                {
                    onGEMRspGetDateTime2 = onGEMRspGetDateTime;
                    OnGEMRspGetDateTime value2 = (OnGEMRspGetDateTime)System.Delegate.Combine(onGEMRspGetDateTime2, value);
                    onGEMRspGetDateTime = Interlocked.CompareExchange<OnGEMRspGetDateTime>(ref this.m_onGEMRspGetDateTime, value2, onGEMRspGetDateTime2);
                }
                while (onGEMRspGetDateTime != onGEMRspGetDateTime2);
            }
            remove
            {
                OnGEMRspGetDateTime onGEMRspGetDateTime = this.m_onGEMRspGetDateTime;
                OnGEMRspGetDateTime onGEMRspGetDateTime2;
                do
                {
                    onGEMRspGetDateTime2 = onGEMRspGetDateTime;
                    OnGEMRspGetDateTime value2 = (OnGEMRspGetDateTime)System.Delegate.Remove(onGEMRspGetDateTime2, value);
                    onGEMRspGetDateTime = Interlocked.CompareExchange<OnGEMRspGetDateTime>(ref this.m_onGEMRspGetDateTime, value2, onGEMRspGetDateTime2);
                }
                while (onGEMRspGetDateTime != onGEMRspGetDateTime2);
            }
        }

        /// <summary>
        /// Date and time request from the host. Same accessor pattern.
        /// </summary>
        public event OnGEMReqDateTime OnGEMReqDateTime
        {
            add
            {
                OnGEMReqDateTime onGEMReqDateTime = this.m_onGEMReqDateTime;
                OnGEMReqDateTime onGEMReqDateTime2;
                do
                {
                    onGEMReqDateTime2 = onGEMReqDateTime;
                    OnGEMReqDateTime value2 = (OnGEMReqDateTime)System.Delegate.Combine(onGEMReqDateTime2, value);
                    onGEMReqDateTime = Interlocked.CompareExchange<OnGEMReqDateTime>(ref this.m_onGEMReqDateTime, value2, onGEMReqDateTime2);
                }
                while (onGEMReqDateTime != onGEMReqDateTime2);
            }
            remove
            {
                OnGEMReqDateTime onGEMReqDateTime = this.m_onGEMReqDateTime;
                OnGEMReqDateTime onGEMReqDateTime2;
                do
                {
                    onGEMReqDateTime2 = onGEMReqDateTime;
                    OnGEMReqDateTime value2 = (OnGEMReqDateTime)System.Delegate.Remove(onGEMReqDateTime2, value);
                    onGEMReqDateTime = Interlocked.CompareExchange<OnGEMReqDateTime>(ref this.m_onGEMReqDateTime, value2, onGEMReqDateTime2);
                }
                while (onGEMReqDateTime != onGEMReqDateTime2);
            }
        }

        /// <summary>
        /// Error reported by the library. Same accessor pattern. With no subscriber the field stays
        /// null.
        /// </summary>
        public event OnGEMErrorEvent OnGEMErrorEvent
        {
            add
            {
                OnGEMErrorEvent onGEMErrorEvent = this.m_onGEMErrorEvent;
                OnGEMErrorEvent onGEMErrorEvent2;
                do
                {
                    onGEMErrorEvent2 = onGEMErrorEvent;
                    OnGEMErrorEvent value2 = (OnGEMErrorEvent)System.Delegate.Combine(onGEMErrorEvent2, value);
                    onGEMErrorEvent = Interlocked.CompareExchange<OnGEMErrorEvent>(ref this.m_onGEMErrorEvent, value2, onGEMErrorEvent2);
                }
                while (onGEMErrorEvent != onGEMErrorEvent2);
            }
            remove
            {
                OnGEMErrorEvent onGEMErrorEvent = this.m_onGEMErrorEvent;
                OnGEMErrorEvent onGEMErrorEvent2;
                do
                {
                    onGEMErrorEvent2 = onGEMErrorEvent;
                    OnGEMErrorEvent value2 = (OnGEMErrorEvent)System.Delegate.Remove(onGEMErrorEvent2, value);
                    onGEMErrorEvent = Interlocked.CompareExchange<OnGEMErrorEvent>(ref this.m_onGEMErrorEvent, value2, onGEMErrorEvent2);
                }
                while (onGEMErrorEvent != onGEMErrorEvent2);
            }
        }

        /// <summary>
        /// Remote command from the host. Same accessor pattern. Several subscribers all run, in the
        /// order they were added.
        /// </summary>
        public event OnGEMReqRemoteCommand OnGEMReqRemoteCommand
        {
            add
            {
                OnGEMReqRemoteCommand onGEMReqRemoteCommand = this.m_onGEMReqRemoteCommand;
                OnGEMReqRemoteCommand onGEMReqRemoteCommand2;
                do
                {
                    onGEMReqRemoteCommand2 = onGEMReqRemoteCommand;
                    OnGEMReqRemoteCommand value2 = (OnGEMReqRemoteCommand)System.Delegate.Combine(onGEMReqRemoteCommand2, value);
                    onGEMReqRemoteCommand = Interlocked.CompareExchange<OnGEMReqRemoteCommand>(ref this.m_onGEMReqRemoteCommand, value2, onGEMReqRemoteCommand2);
                }
                while (onGEMReqRemoteCommand != onGEMReqRemoteCommand2);
            }
            remove
            {
                OnGEMReqRemoteCommand onGEMReqRemoteCommand = this.m_onGEMReqRemoteCommand;
                OnGEMReqRemoteCommand onGEMReqRemoteCommand2;
                do
                {
                    onGEMReqRemoteCommand2 = onGEMReqRemoteCommand;
                    OnGEMReqRemoteCommand value2 = (OnGEMReqRemoteCommand)System.Delegate.Remove(onGEMReqRemoteCommand2, value);
                    onGEMReqRemoteCommand = Interlocked.CompareExchange<OnGEMReqRemoteCommand>(ref this.m_onGEMReqRemoteCommand, value2, onGEMReqRemoteCommand2);
                }
                while (onGEMReqRemoteCommand != onGEMReqRemoteCommand2);
            }
        }

        /// <summary>
        /// Process program load inquiry request. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPLoadInquire OnGEMReqPPLoadInquire
        {
            add
            {
                OnGEMReqPPLoadInquire onGEMReqPPLoadInquire = this.m_onGEMReqPPLoadInquire;
                OnGEMReqPPLoadInquire onGEMReqPPLoadInquire2;
                do
                {
                    onGEMReqPPLoadInquire2 = onGEMReqPPLoadInquire;
                    OnGEMReqPPLoadInquire value2 = (OnGEMReqPPLoadInquire)System.Delegate.Combine(onGEMReqPPLoadInquire2, value);
                    onGEMReqPPLoadInquire = Interlocked.CompareExchange<OnGEMReqPPLoadInquire>(ref this.m_onGEMReqPPLoadInquire, value2, onGEMReqPPLoadInquire2);
                }
                while (onGEMReqPPLoadInquire != onGEMReqPPLoadInquire2);
            }
            remove
            {
                OnGEMReqPPLoadInquire onGEMReqPPLoadInquire = this.m_onGEMReqPPLoadInquire;
                OnGEMReqPPLoadInquire onGEMReqPPLoadInquire2;
                do
                {
                    onGEMReqPPLoadInquire2 = onGEMReqPPLoadInquire;
                    OnGEMReqPPLoadInquire value2 = (OnGEMReqPPLoadInquire)System.Delegate.Remove(onGEMReqPPLoadInquire2, value);
                    onGEMReqPPLoadInquire = Interlocked.CompareExchange<OnGEMReqPPLoadInquire>(ref this.m_onGEMReqPPLoadInquire, value2, onGEMReqPPLoadInquire2);
                }
                while (onGEMReqPPLoadInquire != onGEMReqPPLoadInquire2);
            }
        }

        /// <summary>
        /// Response to a process program load inquiry. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPPLoadInquire OnGEMRspPPLoadInquire
        {
            add
            {
                OnGEMRspPPLoadInquire onGEMRspPPLoadInquire = this.m_onGEMRspPPLoadInquire;
                OnGEMRspPPLoadInquire onGEMRspPPLoadInquire2;
                do
                {
                    onGEMRspPPLoadInquire2 = onGEMRspPPLoadInquire;
                    OnGEMRspPPLoadInquire value2 = (OnGEMRspPPLoadInquire)System.Delegate.Combine(onGEMRspPPLoadInquire2, value);
                    onGEMRspPPLoadInquire = Interlocked.CompareExchange<OnGEMRspPPLoadInquire>(ref this.m_onGEMRspPPLoadInquire, value2, onGEMRspPPLoadInquire2);
                }
                while (onGEMRspPPLoadInquire != onGEMRspPPLoadInquire2);
            }
            remove
            {
                OnGEMRspPPLoadInquire onGEMRspPPLoadInquire = this.m_onGEMRspPPLoadInquire;
                OnGEMRspPPLoadInquire onGEMRspPPLoadInquire2;
                do
                {
                    onGEMRspPPLoadInquire2 = onGEMRspPPLoadInquire;
                    OnGEMRspPPLoadInquire value2 = (OnGEMRspPPLoadInquire)System.Delegate.Remove(onGEMRspPPLoadInquire2, value);
                    onGEMRspPPLoadInquire = Interlocked.CompareExchange<OnGEMRspPPLoadInquire>(ref this.m_onGEMRspPPLoadInquire, value2, onGEMRspPPLoadInquire2);
                }
                while (onGEMRspPPLoadInquire != onGEMRspPPLoadInquire2);
            }
        }

        /// <summary>
        /// Request carrying a process program. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPSend OnGEMReqPPSend
        {
            add
            {
                OnGEMReqPPSend onGEMReqPPSend = this.m_onGEMReqPPSend;
                OnGEMReqPPSend onGEMReqPPSend2;
                do
                {
                    onGEMReqPPSend2 = onGEMReqPPSend;
                    OnGEMReqPPSend value2 = (OnGEMReqPPSend)System.Delegate.Combine(onGEMReqPPSend2, value);
                    onGEMReqPPSend = Interlocked.CompareExchange<OnGEMReqPPSend>(ref this.m_onGEMReqPPSend, value2, onGEMReqPPSend2);
                }
                while (onGEMReqPPSend != onGEMReqPPSend2);
            }
            remove
            {
                OnGEMReqPPSend onGEMReqPPSend = this.m_onGEMReqPPSend;
                OnGEMReqPPSend onGEMReqPPSend2;
                do
                {
                    onGEMReqPPSend2 = onGEMReqPPSend;
                    OnGEMReqPPSend value2 = (OnGEMReqPPSend)System.Delegate.Remove(onGEMReqPPSend2, value);
                    onGEMReqPPSend = Interlocked.CompareExchange<OnGEMReqPPSend>(ref this.m_onGEMReqPPSend, value2, onGEMReqPPSend2);
                }
                while (onGEMReqPPSend != onGEMReqPPSend2);
            }
        }

        /// <summary>
        /// Response to a process program send. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPPSend OnGEMRspPPSend
        {
            add
            {
                OnGEMRspPPSend onGEMRspPPSend = this.m_onGEMRspPPSend;
                OnGEMRspPPSend onGEMRspPPSend2;
                do
                {
                    onGEMRspPPSend2 = onGEMRspPPSend;
                    OnGEMRspPPSend value2 = (OnGEMRspPPSend)System.Delegate.Combine(onGEMRspPPSend2, value);
                    onGEMRspPPSend = Interlocked.CompareExchange<OnGEMRspPPSend>(ref this.m_onGEMRspPPSend, value2, onGEMRspPPSend2);
                }
                while (onGEMRspPPSend != onGEMRspPPSend2);
            }
            remove
            {
                OnGEMRspPPSend onGEMRspPPSend = this.m_onGEMRspPPSend;
                OnGEMRspPPSend onGEMRspPPSend2;
                do
                {
                    onGEMRspPPSend2 = onGEMRspPPSend;
                    OnGEMRspPPSend value2 = (OnGEMRspPPSend)System.Delegate.Remove(onGEMRspPPSend2, value);
                    onGEMRspPPSend = Interlocked.CompareExchange<OnGEMRspPPSend>(ref this.m_onGEMRspPPSend, value2, onGEMRspPPSend2);
                }
                while (onGEMRspPPSend != onGEMRspPPSend2);
            }
        }

        /// <summary>
        /// Request for a process program. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPP OnGEMReqPP
        {
            add
            {
                OnGEMReqPP onGEMReqPP = this.m_onGEMReqPP;
                OnGEMReqPP onGEMReqPP2;
                do
                {
                    onGEMReqPP2 = onGEMReqPP;
                    OnGEMReqPP value2 = (OnGEMReqPP)System.Delegate.Combine(onGEMReqPP2, value);
                    onGEMReqPP = Interlocked.CompareExchange<OnGEMReqPP>(ref this.m_onGEMReqPP, value2, onGEMReqPP2);
                }
                while (onGEMReqPP != onGEMReqPP2);
            }
            remove
            {
                OnGEMReqPP onGEMReqPP = this.m_onGEMReqPP;
                OnGEMReqPP onGEMReqPP2;
                do
                {
                    onGEMReqPP2 = onGEMReqPP;
                    OnGEMReqPP value2 = (OnGEMReqPP)System.Delegate.Remove(onGEMReqPP2, value);
                    onGEMReqPP = Interlocked.CompareExchange<OnGEMReqPP>(ref this.m_onGEMReqPP, value2, onGEMReqPP2);
                }
                while (onGEMReqPP != onGEMReqPP2);
            }
        }

        /// <summary>
        /// Response carrying a requested process program. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPP OnGEMRspPP
        {
            add
            {
                OnGEMRspPP onGEMRspPP = this.m_onGEMRspPP;
                OnGEMRspPP onGEMRspPP2;
                do
                {
                    onGEMRspPP2 = onGEMRspPP;
                    OnGEMRspPP value2 = (OnGEMRspPP)System.Delegate.Combine(onGEMRspPP2, value);
                    onGEMRspPP = Interlocked.CompareExchange<OnGEMRspPP>(ref this.m_onGEMRspPP, value2, onGEMRspPP2);
                }
                while (onGEMRspPP != onGEMRspPP2);
            }
            remove
            {
                OnGEMRspPP onGEMRspPP = this.m_onGEMRspPP;
                OnGEMRspPP onGEMRspPP2;
                do
                {
                    onGEMRspPP2 = onGEMRspPP;
                    OnGEMRspPP value2 = (OnGEMRspPP)System.Delegate.Remove(onGEMRspPP2, value);
                    onGEMRspPP = Interlocked.CompareExchange<OnGEMRspPP>(ref this.m_onGEMRspPP, value2, onGEMRspPP2);
                }
                while (onGEMRspPP != onGEMRspPP2);
            }
        }

        /// <summary>
        /// Request to delete process programs. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPDelete OnGEMReqPPDelete
        {
            add
            {
                OnGEMReqPPDelete onGEMReqPPDelete = this.m_onGEMReqPPDelete;
                OnGEMReqPPDelete onGEMReqPPDelete2;
                do
                {
                    onGEMReqPPDelete2 = onGEMReqPPDelete;
                    OnGEMReqPPDelete value2 = (OnGEMReqPPDelete)System.Delegate.Combine(onGEMReqPPDelete2, value);
                    onGEMReqPPDelete = Interlocked.CompareExchange<OnGEMReqPPDelete>(ref this.m_onGEMReqPPDelete, value2, onGEMReqPPDelete2);
                }
                while (onGEMReqPPDelete != onGEMReqPPDelete2);
            }
            remove
            {
                OnGEMReqPPDelete onGEMReqPPDelete = this.m_onGEMReqPPDelete;
                OnGEMReqPPDelete onGEMReqPPDelete2;
                do
                {
                    onGEMReqPPDelete2 = onGEMReqPPDelete;
                    OnGEMReqPPDelete value2 = (OnGEMReqPPDelete)System.Delegate.Remove(onGEMReqPPDelete2, value);
                    onGEMReqPPDelete = Interlocked.CompareExchange<OnGEMReqPPDelete>(ref this.m_onGEMReqPPDelete, value2, onGEMReqPPDelete2);
                }
                while (onGEMReqPPDelete != onGEMReqPPDelete2);
            }
        }

        /// <summary>
        /// Request for the process program list. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPList OnGEMReqPPList
        {
            add
            {
                OnGEMReqPPList onGEMReqPPList = this.m_onGEMReqPPList;
                OnGEMReqPPList onGEMReqPPList2;
                do
                {
                    onGEMReqPPList2 = onGEMReqPPList;
                    OnGEMReqPPList value2 = (OnGEMReqPPList)System.Delegate.Combine(onGEMReqPPList2, value);
                    onGEMReqPPList = Interlocked.CompareExchange<OnGEMReqPPList>(ref this.m_onGEMReqPPList, value2, onGEMReqPPList2);
                }
                while (onGEMReqPPList != onGEMReqPPList2);
            }
            remove
            {
                OnGEMReqPPList onGEMReqPPList = this.m_onGEMReqPPList;
                OnGEMReqPPList onGEMReqPPList2;
                do
                {
                    onGEMReqPPList2 = onGEMReqPPList;
                    OnGEMReqPPList value2 = (OnGEMReqPPList)System.Delegate.Remove(onGEMReqPPList2, value);
                    onGEMReqPPList = Interlocked.CompareExchange<OnGEMReqPPList>(ref this.m_onGEMReqPPList, value2, onGEMReqPPList2);
                }
                while (onGEMReqPPList != onGEMReqPPList2);
            }
        }

        /// <summary>
        /// Formatted process program send request. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPFmtSend OnGEMReqPPFmtSend
        {
            add
            {
                OnGEMReqPPFmtSend onGEMReqPPFmtSend = this.m_onGEMReqPPFmtSend;
                OnGEMReqPPFmtSend onGEMReqPPFmtSend2;
                do
                {
                    onGEMReqPPFmtSend2 = onGEMReqPPFmtSend;
                    OnGEMReqPPFmtSend value2 = (OnGEMReqPPFmtSend)System.Delegate.Combine(onGEMReqPPFmtSend2, value);
                    onGEMReqPPFmtSend = Interlocked.CompareExchange<OnGEMReqPPFmtSend>(ref this.m_onGEMReqPPFmtSend, value2, onGEMReqPPFmtSend2);
                }
                while (onGEMReqPPFmtSend != onGEMReqPPFmtSend2);
            }
            remove
            {
                OnGEMReqPPFmtSend onGEMReqPPFmtSend = this.m_onGEMReqPPFmtSend;
                OnGEMReqPPFmtSend onGEMReqPPFmtSend2;
                do
                {
                    onGEMReqPPFmtSend2 = onGEMReqPPFmtSend;
                    OnGEMReqPPFmtSend value2 = (OnGEMReqPPFmtSend)System.Delegate.Remove(onGEMReqPPFmtSend2, value);
                    onGEMReqPPFmtSend = Interlocked.CompareExchange<OnGEMReqPPFmtSend>(ref this.m_onGEMReqPPFmtSend, value2, onGEMReqPPFmtSend2);
                }
                while (onGEMReqPPFmtSend != onGEMReqPPFmtSend2);
            }
        }

        /// <summary>
        /// Second form of the formatted send request, with its own delegate type and field. The
        /// local named onGEMReqPPFmtSend2 here is the loop snapshot, not the field
        /// m_onGEMReqPPFmtSend2.
        /// </summary>
        public event OnGEMReqPPFmtSend2 OnGEMReqPPFmtSend2
        {
            add
            {
                // Reads m_onGEMReqPPFmtSend2, not m_onGEMReqPPFmtSend. Keep the field and the
                // CompareExchange target the same when editing this block.
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend = this.m_onGEMReqPPFmtSend2;
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend2;
                do
                {
                    onGEMReqPPFmtSend2 = onGEMReqPPFmtSend;
                    OnGEMReqPPFmtSend2 value2 = (OnGEMReqPPFmtSend2)System.Delegate.Combine(onGEMReqPPFmtSend2, value);
                    onGEMReqPPFmtSend = Interlocked.CompareExchange<OnGEMReqPPFmtSend2>(ref this.m_onGEMReqPPFmtSend2, value2, onGEMReqPPFmtSend2);
                }
                while (onGEMReqPPFmtSend != onGEMReqPPFmtSend2);
            }
            remove
            {
                // Must read the same field that the CompareExchange below targets, or the loop
                // never matches and never ends.
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend = this.m_onGEMReqPPFmtSend2;
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend2;
                do
                {
                    onGEMReqPPFmtSend2 = onGEMReqPPFmtSend;
                    OnGEMReqPPFmtSend2 value2 = (OnGEMReqPPFmtSend2)System.Delegate.Remove(onGEMReqPPFmtSend2, value);
                    onGEMReqPPFmtSend = Interlocked.CompareExchange<OnGEMReqPPFmtSend2>(ref this.m_onGEMReqPPFmtSend2, value2, onGEMReqPPFmtSend2);
                }
                while (onGEMReqPPFmtSend != onGEMReqPPFmtSend2);
            }
        }

        /// <summary>
        /// Response to a formatted process program send. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPPFmtSend OnGEMRspPPFmtSend
        {
            add
            {
                OnGEMRspPPFmtSend onGEMRspPPFmtSend = this.m_onGEMRspPPFmtSend;
                OnGEMRspPPFmtSend onGEMRspPPFmtSend2;
                do
                {
                    onGEMRspPPFmtSend2 = onGEMRspPPFmtSend;
                    OnGEMRspPPFmtSend value2 = (OnGEMRspPPFmtSend)System.Delegate.Combine(onGEMRspPPFmtSend2, value);
                    onGEMRspPPFmtSend = Interlocked.CompareExchange<OnGEMRspPPFmtSend>(ref this.m_onGEMRspPPFmtSend, value2, onGEMRspPPFmtSend2);
                }
                while (onGEMRspPPFmtSend != onGEMRspPPFmtSend2);
            }
            remove
            {
                OnGEMRspPPFmtSend onGEMRspPPFmtSend = this.m_onGEMRspPPFmtSend;
                OnGEMRspPPFmtSend onGEMRspPPFmtSend2;
                do
                {
                    onGEMRspPPFmtSend2 = onGEMRspPPFmtSend;
                    OnGEMRspPPFmtSend value2 = (OnGEMRspPPFmtSend)System.Delegate.Remove(onGEMRspPPFmtSend2, value);
                    onGEMRspPPFmtSend = Interlocked.CompareExchange<OnGEMRspPPFmtSend>(ref this.m_onGEMRspPPFmtSend, value2, onGEMRspPPFmtSend2);
                }
                while (onGEMRspPPFmtSend != onGEMRspPPFmtSend2);
            }
        }

        /// <summary>
        /// Request for a formatted process program. Same accessor pattern.
        /// </summary>
        public event OnGEMReqPPFmt OnGEMReqPPFmt
        {
            add
            {
                OnGEMReqPPFmt onGEMReqPPFmt = this.m_onGEMReqPPFmt;
                OnGEMReqPPFmt onGEMReqPPFmt2;
                do
                {
                    onGEMReqPPFmt2 = onGEMReqPPFmt;
                    OnGEMReqPPFmt value2 = (OnGEMReqPPFmt)System.Delegate.Combine(onGEMReqPPFmt2, value);
                    onGEMReqPPFmt = Interlocked.CompareExchange<OnGEMReqPPFmt>(ref this.m_onGEMReqPPFmt, value2, onGEMReqPPFmt2);
                }
                while (onGEMReqPPFmt != onGEMReqPPFmt2);
            }
            remove
            {
                OnGEMReqPPFmt onGEMReqPPFmt = this.m_onGEMReqPPFmt;
                OnGEMReqPPFmt onGEMReqPPFmt2;
                do
                {
                    onGEMReqPPFmt2 = onGEMReqPPFmt;
                    OnGEMReqPPFmt value2 = (OnGEMReqPPFmt)System.Delegate.Remove(onGEMReqPPFmt2, value);
                    onGEMReqPPFmt = Interlocked.CompareExchange<OnGEMReqPPFmt>(ref this.m_onGEMReqPPFmt, value2, onGEMReqPPFmt2);
                }
                while (onGEMReqPPFmt != onGEMReqPPFmt2);
            }
        }

        /// <summary>
        /// Response carrying a formatted process program. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPPFmt OnGEMRspPPFmt
        {
            add
            {
                OnGEMRspPPFmt onGEMRspPPFmt = this.m_onGEMRspPPFmt;
                OnGEMRspPPFmt onGEMRspPPFmt2;
                do
                {
                    onGEMRspPPFmt2 = onGEMRspPPFmt;
                    OnGEMRspPPFmt value2 = (OnGEMRspPPFmt)System.Delegate.Combine(onGEMRspPPFmt2, value);
                    onGEMRspPPFmt = Interlocked.CompareExchange<OnGEMRspPPFmt>(ref this.m_onGEMRspPPFmt, value2, onGEMRspPPFmt2);
                }
                while (onGEMRspPPFmt != onGEMRspPPFmt2);
            }
            remove
            {
                OnGEMRspPPFmt onGEMRspPPFmt = this.m_onGEMRspPPFmt;
                OnGEMRspPPFmt onGEMRspPPFmt2;
                do
                {
                    onGEMRspPPFmt2 = onGEMRspPPFmt;
                    OnGEMRspPPFmt value2 = (OnGEMRspPPFmt)System.Delegate.Remove(onGEMRspPPFmt2, value);
                    onGEMRspPPFmt = Interlocked.CompareExchange<OnGEMRspPPFmt>(ref this.m_onGEMRspPPFmt, value2, onGEMRspPPFmt2);
                }
                while (onGEMRspPPFmt != onGEMRspPPFmt2);
            }
        }

        /// <summary>
        /// Second form of the formatted process program response, with its own field. Locals reuse
        /// the names from OnGEMRspPPFmt, but the loop snapshot here is onGEMRspPPFmt2.
        /// </summary>
        public event OnGEMRspPPFmt2 OnGEMRspPPFmt2
        {
            add
            {
                // Reads m_onGEMRspPPFmt2. The read and the CompareExchange target must stay the
                // same field.
                OnGEMRspPPFmt2 onGEMRspPPFmt = this.m_onGEMRspPPFmt2;
                OnGEMRspPPFmt2 onGEMRspPPFmt2;
                do
                {
                    onGEMRspPPFmt2 = onGEMRspPPFmt;
                    OnGEMRspPPFmt2 value2 = (OnGEMRspPPFmt2)System.Delegate.Combine(onGEMRspPPFmt2, value);
                    onGEMRspPPFmt = Interlocked.CompareExchange<OnGEMRspPPFmt2>(ref this.m_onGEMRspPPFmt2, value2, onGEMRspPPFmt2);
                }
                while (onGEMRspPPFmt != onGEMRspPPFmt2);
            }
            remove
            {
                // Same field as the CompareExchange below. A mismatch would make the loop spin
                // forever.
                OnGEMRspPPFmt2 onGEMRspPPFmt = this.m_onGEMRspPPFmt2;
                OnGEMRspPPFmt2 onGEMRspPPFmt2;
                do
                {
                    onGEMRspPPFmt2 = onGEMRspPPFmt;
                    OnGEMRspPPFmt2 value2 = (OnGEMRspPPFmt2)System.Delegate.Remove(onGEMRspPPFmt2, value);
                    onGEMRspPPFmt = Interlocked.CompareExchange<OnGEMRspPPFmt2>(ref this.m_onGEMRspPPFmt2, value2, onGEMRspPPFmt2);
                }
                while (onGEMRspPPFmt != onGEMRspPPFmt2);
            }
        }

        /// <summary>
        /// Verification result for a formatted process program. Same accessor pattern.
        /// </summary>
        public event OnGEMRspPPFmtVerification OnGEMRspPPFmtVerification
        {
            add
            {
                OnGEMRspPPFmtVerification onGEMRspPPFmtVerification = this.m_onGEMRspPPFmtVerification;
                OnGEMRspPPFmtVerification onGEMRspPPFmtVerification2;
                do
                {
                    onGEMRspPPFmtVerification2 = onGEMRspPPFmtVerification;
                    OnGEMRspPPFmtVerification value2 = (OnGEMRspPPFmtVerification)System.Delegate.Combine(onGEMRspPPFmtVerification2, value);
                    onGEMRspPPFmtVerification = Interlocked.CompareExchange<OnGEMRspPPFmtVerification>(ref this.m_onGEMRspPPFmtVerification, value2, onGEMRspPPFmtVerification2);
                }
                while (onGEMRspPPFmtVerification != onGEMRspPPFmtVerification2);
            }
            remove
            {
                OnGEMRspPPFmtVerification onGEMRspPPFmtVerification = this.m_onGEMRspPPFmtVerification;
                OnGEMRspPPFmtVerification onGEMRspPPFmtVerification2;
                do
                {
                    onGEMRspPPFmtVerification2 = onGEMRspPPFmtVerification;
                    OnGEMRspPPFmtVerification value2 = (OnGEMRspPPFmtVerification)System.Delegate.Remove(onGEMRspPPFmtVerification2, value);
                    onGEMRspPPFmtVerification = Interlocked.CompareExchange<OnGEMRspPPFmtVerification>(ref this.m_onGEMRspPPFmtVerification, value2, onGEMRspPPFmtVerification2);
                }
                while (onGEMRspPPFmtVerification != onGEMRspPPFmtVerification2);
            }
        }

        /// <summary>
        /// Terminal message from the host. Same accessor pattern.
        /// </summary>
        public event OnGEMTerminalMessage OnGEMTerminalMessage
        {
            add
            {
                // Each subscriber is appended with its own retry, so concurrent adds all land in
                // the list.
                OnGEMTerminalMessage onGEMTerminalMessage = this.m_onGEMTerminalMessage;
                OnGEMTerminalMessage onGEMTerminalMessage2;
                do
                {
                    onGEMTerminalMessage2 = onGEMTerminalMessage;
                    OnGEMTerminalMessage value2 = (OnGEMTerminalMessage)System.Delegate.Combine(onGEMTerminalMessage2, value);
                    onGEMTerminalMessage = Interlocked.CompareExchange<OnGEMTerminalMessage>(ref this.m_onGEMTerminalMessage, value2, onGEMTerminalMessage2);
                }
                while (onGEMTerminalMessage != onGEMTerminalMessage2);
            }
            remove
            {
                // A handler removed while a raise is in progress may still be called once, from
                // the snapshot already taken.
                OnGEMTerminalMessage onGEMTerminalMessage = this.m_onGEMTerminalMessage;
                OnGEMTerminalMessage onGEMTerminalMessage2;
                do
                {
                    onGEMTerminalMessage2 = onGEMTerminalMessage;
                    OnGEMTerminalMessage value2 = (OnGEMTerminalMessage)System.Delegate.Remove(onGEMTerminalMessage2, value);
                    onGEMTerminalMessage = Interlocked.CompareExchange<OnGEMTerminalMessage>(ref this.m_onGEMTerminalMessage, value2, onGEMTerminalMessage2);
                }
                while (onGEMTerminalMessage != onGEMTerminalMessage2);
            }
        }
    }
}
