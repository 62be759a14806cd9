/*
 * Declares Win32 entry points for finding windows and sending WM_COPYDATA, and keeps one private
 * multicast delegate field for each callback kind, several of which are exposed as public events.
 * Every event's add and remove accessor updates its field without a lock. It takes a snapshot of
 * the field, builds a new delegate with Delegate.Combine or Delegate.Remove, and publishes it with
 * Interlocked.CompareExchange, retrying whenever another thread changed the field in between. A
 * null field means no handler is attached. Handlers may be attached or detached from any thread in
 * any order.
 */
using System;
using System.Threading;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        /// <summary>
        /// SendMessage blocks until the receiving window's procedure returns, so its int result is
        /// whatever that procedure returned. COPYDATASTRUCT is passed by ref, so the marshaler
        /// passes a pointer to it, which is the form WM_COPYDATA expects in lParam.
        /// </summary>
        [DllImport("User32.dll")]
        internal static extern int SendMessage(IntPtr hwnd, int Msg,
            int wParam, ref COPYDATASTRUCT lParam);
        /// <summary>
        /// FindWindowEx searches the children of hWnd1 (0 means the desktop) for a window whose
        /// class matches lpsz1 and whose title matches lpsz2, starting after child hWnd2 (0 starts
        /// at the first). A null name matches any window. It returns 0 when nothing matches.
        /// "User32.dll" and "user32.dll" load the same library, because Windows file names ignore
        /// case.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern int FindWindowEx(int hWnd1,
            int hWnd2, string lpsz1, string lpsz2);
        /// <summary>
        /// FindWindow looks only at top-level windows and matches the class name and title exactly;
        /// null for either drops that criterion. A result of 0 means no window matched, so test for
        /// it before using the handle as a message target.
        /// </summary>
        [DllImport("user32.dll")]
        internal static extern int FindWindow(string lpClassName,
            string lpWindowName);
        /// <summary>
        /// Message number of WM_COPYDATA. The system copies the block that COPYDATASTRUCT points at
        /// into the receiving process. That copy is valid only while the receiver handles the
        /// message, so a receiver that keeps the data must copy it out before returning.
        /// </summary>
        internal const int WM_COPYDATA = 0x004A;
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// Each of these fields holds a whole invocation list as one immutable delegate, and null,
        /// the starting value, means no subscribers. Where a public event below names a field, the
        /// event's accessors replace the field with a new delegate instead of editing the old one.
        /// A delegate already read from the field therefore keeps a stable list while others
        /// subscribe.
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
        /// <summary>
        /// A separate field from m_onGEMReqPPFmtSend; a handler stored in one is never reached
        /// through the other.
        /// </summary>
        private OnGEMReqPPFmtSend2 m_onGEMReqPPFmtSend2 = null;
        private OnGEMRspPPFmtSend m_onGEMRspPPFmtSend = null;
        private OnGEMReqPPFmt m_onGEMReqPPFmt = null;
        private OnGEMRspPPFmt m_onGEMRspPPFmt = null;
        private OnGEMRspPPFmt2 m_onGEMRspPPFmt2 = null;
        private OnGEMRspPPFmtVerification m_onGEMRspPPFmtVerification = null;
        private OnGEMTerminalMessage m_onGEMTerminalMessage = null;
        private OnGEMTerminalMultiMessage m_onGEMTerminalMultiMessage = null;
        private OnGEMSpoolStateChanged m_onGEMSpoolStateChanged = null;
        private OnXGEMStateEvent m_onXGEMStateEvent = null;
        private OnGEMRspAllECInfo m_onGEMRspAllECInfo = null;
        private OnGEMReqPPSendEx m_onGEMReqPPSendEx = null;
        private OnGEMRspPPEx m_onGEMRspPPEx = null;
        private OnGEMReqPPEx m_onGEMReqPPEx = null;
        private OnGEMRspPPSendEx m_onGEMRspPPSendEx = null;
        private OnGEMReportedEvent m_onGEMReportedEvent = null;
        /// <summary>
        /// Independent of m_onGEMReportedEvent, so each of the two delegates must be set on its
        /// own.
        /// </summary>
        private OnGEMReportedEvent2 m_onGEMReportedEvent2 = null;
        private OnGEMRspLoopback m_onGEMRspLoopback = null;
        private OnGEMReqOnline m_onGEMReqOnline = null;
        private OnGEMReqOffline m_onGEMReqOffline = null;
        private OnGEMNotifyPerformanceWarning m_onGEMNotifyPerformanceWarning = null;
        private OnGEMSecondaryMsgReceived m_onGEMSecondaryMsgReceived = null;
        private OnGEMRecvUserMessage m_onGEMRecvUserMessage = null;
        private OnGEMReqEnhancedPPSend m_onGEMReqEnhancedPPSend = null;
        private OnGEMRspEnhancedPPSend m_onGEMRspEnhancedPPSend = null;
        private OnGEMReqEnhancedPP m_onGEMReqEnhancedPP = null;
        private OnGEMRspEnhancedPP m_onGEMRspEnhancedPP = null;
        private OnGEMReqEnhancedPPList m_onGEMReqEnhancedPPList = null;
        private OnGEMReqEnhancedPPDelete m_onGEMReqEnhancedPPDelete = null;
        private OnCMSTransferStateChanged m_onCMSTransferStateChanged = null;
        private OnCMSCarrierDeleted m_onCMSCarrierDeleted = null;
        private OnCMSCarrierInStart m_onCMSCarrierInStart = null;
        private OnCMSReservationStateChanged m_onCMSReservationStateChanged = null;
        private OnCMSAssociationStateChanged m_onCMSAssociationStateChanged = null;
        private OnCMSCarrierIDStatusChanged m_onCMSCarrierIDStatusChanged = null;
        private OnCMSSlotMapStatusChanged m_onCMSSlotMapStatusChanged = null;
        private OnCMSCarrierAccessStatusChanged m_onCMSCarrierAccessStatusChanged = null;
        private OnCMSSlotMapVerifyDisplay m_onCMSSlotMapVerifyDisplay = null;
        private OnCMSRspBind m_onCMSRspBind = null;
        private OnCMSRspCancelBind m_onCMSRspCancelBind = null;
        private OnCMSReqCancelCarrier m_onCMSReqCancelCarrier = null;
        private OnCMSRspCancelCarrier m_onCMSRspCancelCarrier = null;
        private OnCMSReqCancelCarrierAtPort m_onCMSReqCancelCarrierAtPort = null;
        private OnCMSRspCarrierIn m_onCMSRspCarrierIn = null;
        private OnCMSRspProceedCarrier m_onCMSRspProceedCarrier = null;
        private OnCMSRspChangeServiceStatus m_onCMSRspChangeServiceStatus = null;
        private OnCMSReqCarrierOut m_onCMSReqCarrierOut = null;
        private OnCMSRspCarrierOut m_onCMSRspCarrierOut = null;
        private OnCMSCarrierVerifySucceeded m_onCMSCarrierVerifySucceeded = null;
        private OnCMSCarrierVerifyFailed m_onCMSCarrierVerifyFailed = null;
        private OnCMSRspChangeAccess m_onCMSRspChangeAccess = null;
        private OnCMSReqChangeAccess m_onCMSReqChangeAccess = null;
        private OnCMSReqChangeServiceStatus m_onCMSReqChangeServiceStatus = null;
        private OnCMSAccessModeStateChanged m_onCMSAccessModeStateChanged = null;
        private OnCMSRspCarrierReCreate m_onCMSRspCarrierReCreate = null;
        private OnCMSCarrierReCreated m_onCMSCarrierReCreated = null;
        private OnCMSReqCarrierTagReadData m_onCMSReqCarrierTagReadData = null;
        private OnCMSReqCarrierTagWriteData m_onCMSReqCarrierTagWriteData = null;
        private OnCMSReqCarrierRelease m_onCMSReqCarrierRelease = null;
        private OnCMSReqCarrierIn m_onCMSReqCarrierIn = null;
        private OnCMSSubstrateCountChanged m_onCMSSubstrateCountChanged = null;
        private OnCMSUsageChanged m_onCMSUsageChanged = null;
        private OnCMSReqCancelCarrierOut m_onCMSReqCancelCarrierOut = null;
        private OnCMSCancelAllCarrierOut m_onCMSCancelAllCarrierOut = null;
        private OnCMSServiceReceived m_onCMSServiceReceived = null;
        private OnCMSCarrierIDVerifyDisplay m_onCMSCarrierIDVerifyDisplay = null;
        private OnPJRspCommand m_onPJRspCommand = null;
        private OnPJRspGetJob m_onPJRspGetJob = null;
        private OnPJRspGetAllJobID m_onPJRspGetAllJobID = null;
        private OnPJRspCreate m_onPJRspCreate = null;
        private OnPJReqVerify m_onPJReqVerify = null;
        private OnPJCreated m_onPJCreated = null;
        private OnPJStateChanged m_onPJStateChanged = null;
        private OnPJReqCommand m_onPJReqCommand = null;
        private OnPJManualStartDisplay m_onPJManualStartDisplay = null;
        private OnPJSettingUpStart m_onPJSettingUpStart = null;
        private OnPJDeleted m_onPJDeleted = null;
        private OnPJReqSetRecipeVariable m_onPJReqSetRecipeVariable = null;
        private OnPJReqSetStartMethod m_onPJReqSetStartMethod = null;
        private OnPJReqSetMtrlOrder m_onPJReqSetMtrlOrder = null;
        private OnCJRspCommand m_onCJRspCommand = null;
        private OnCJRspGetJob m_onCJRspGetJob = null;
        private OnCJRspGetAllJobID m_onCJRspGetAllJobID = null;
        private OnCJRspCreate m_onCJRspCreate = null;
        private OnCJCreated m_onCJCreated = null;
        private OnCJStateChanged m_onCJStateChanged = null;
        private OnCJManualStartDisplay m_onCJManualStartDisplay = null;
        private OnCJRspSelect m_onCJRspSelect = null;
        private OnCJDeleted m_onCJDeleted = null;
        private OnCJRspHOQJob m_onCJRspHOQJob = null;
        private OnCJGetHOQJob m_onCJGetHOQJob = null;
        private OnCJHOQJobChanged m_onCJHOQJobChanged = null;
        private OnCJReqVerify m_onCJReqVerify = null;
        private OnCJReqCommand m_onCJReqCommand = null;
        private OnSTSSubstLocStateChanged m_onSTSSubstLocStateChanged = null;
        private OnSTSBatchLocStateChanged m_onSTSBatchLocStateChanged = null;
        private OnSTSTransportChanged m_onSTSTransportChanged = null;
        private OnSTSProcessingChanged m_onSTSProcessingChanged = null;
        private OnSTSReadingChanged m_onSTSReadingChanged = null;
        private OnSTSReqCreateSubstrate m_onSTSReqCreateSubstrate = null;
        private OnSTSRspCreateSubstrate m_onSTSRspCreateSubstrate = null;
        private OnSTSReqCancelSubstrate m_onSTSReqCancelSubstrate = null;
        private OnSTSRspCancelSubstrate m_onSTSRspCancelSubstrate = null;
        private OnSTSReqUpdateSubstrate m_onSTSReqUpdateSubstrate = null;
        private OnSTSReqDeleteSubstrate m_onSTSReqDeleteSubstrate = null;
        private OnSTSRspDeleteSubstrate m_onSTSRspDeleteSubstrate = null;
        private OnSTSSubstrateCreated m_onSTSSubstrateCreated = null;
        private OnSTSSubstrateDeleted m_onSTSSubstrateDeleted = null;
        private OnSTSConfirmSucceeded m_onSTSConfirmSucceeded = null;
        private OnSTSConfirmFailed m_onSTSConfirmFailed = null;
        private OnSTSConfirmDisplay m_onSTSConfirmDisplay = null;
        /// <summary>
        /// The Ex-suffixed fields are distinct from their unsuffixed counterparts, for example
        /// m_onPJRspGetJob and m_onPJRspGetJobEx. A handler attached to one is not called through
        /// the other.
        /// </summary>
        private OnPJRspGetJobEx m_onPJRspGetJobEx = null;
        private OnPJReqVerifyEx m_onPJReqVerifyEx = null;
        private OnPJCreatedEx m_onPJCreatedEx = null;
        private OnPJReqSetRecipeVariableEx m_onPJReqSetRecipeVariableEx = null;
        private OnEPTStateChanged m_onEPTStateChanged = null;
        /// <summary>
        /// Internal access lets other types in the same assembly read and assign this field
        /// directly, without going through any accessor.
        /// </summary>
        internal XGemEventHandler m_eventHandler;

        /// <summary>
        /// The accessors are explicit, so outside callers can only use += and -=, which run these
        /// accessors. Even inside the class the event name cannot be invoked; raising it means
        /// reading m_onSECSMessageReceived.
        /// </summary>
        public event OnSECSMessageReceived OnSECSMessageReceived
        {
            add
            {
                // The field is read once before the loop. Later passes reuse the value
                // CompareExchange returned instead of reading the field again.
                OnSECSMessageReceived onSECSMessageReceived = this.m_onSECSMessageReceived;
                OnSECSMessageReceived onSECSMessageReceived2;
                do
                {
                    // The snapshot this pass builds on. CompareExchange installs the result only
                    // if the field still matches it.
                    onSECSMessageReceived2 = onSECSMessageReceived;
                    // Delegate.Combine returns a new delegate whose list is the snapshot's
                    // followed by value. It returns value alone when the snapshot is null and the
                    // snapshot itself when value is null, so attaching null changes nothing.
                    // Attaching the same handler twice lists it twice, and it then runs twice each
                    // time the delegate is invoked.
                    OnSECSMessageReceived value2 = (OnSECSMessageReceived)System.Delegate.Combine(onSECSMessageReceived2, value);
                    // CompareExchange writes value2 only if the field still equals the snapshot,
                    // and in every case it returns what the field held just before. Example:
                    // threads T1 and T2 both take null as their snapshot. T1 installs A. T2's
                    // exchange fails and returns A, so T2 loops, combines A with B and installs
                    // A+B, and neither handler is lost.
                    onSECSMessageReceived = Interlocked.CompareExchange<OnSECSMessageReceived>(ref this.m_onSECSMessageReceived, value2, onSECSMessageReceived2);
                }
                while (onSECSMessageReceived != onSECSMessageReceived2);
            }
            // Mirrors add but uses Delegate.Remove, so a detach that races with a concurrent
            // attach is redone from the newer list instead of overwriting it.
            remove
            {
                OnSECSMessageReceived onSECSMessageReceived = this.m_onSECSMessageReceived;
                OnSECSMessageReceived onSECSMessageReceived2;
                do
                {
                    onSECSMessageReceived2 = onSECSMessageReceived;
                    // Delegate.Remove drops the last occurrence of value's list: with A, B, A
                    // attached, removing A leaves A, B. If value is absent or null, the snapshot
                    // comes back unchanged and the exchange writes back the same delegate.
                    // Removing the only handler yields null, which returns the event to its
                    // no-subscriber state.
                    OnSECSMessageReceived value2 = (OnSECSMessageReceived)System.Delegate.Remove(onSECSMessageReceived2, value);
                    // Same publish-or-retry step as in add. The loop ends on the first pass in
                    // which no other thread changed the field between the snapshot and this
                    // exchange.
                    onSECSMessageReceived = Interlocked.CompareExchange<OnSECSMessageReceived>(ref this.m_onSECSMessageReceived, value2, onSECSMessageReceived2);
                }
                while (onSECSMessageReceived != onSECSMessageReceived2);
            }
        }

        /// <summary>
        /// Uses the same snapshot, combine-or-remove and compare-exchange loop as
        /// OnSECSMessageReceived, here over m_onGEMCommStateChanged. Attaching or detaching from
        /// several threads at once loses no update.
        /// </summary>
        public event OnGEMCommStateChanged OnGEMCommStateChanged
        {
            add
            {
                OnGEMCommStateChanged onGEMCommStateChanged = this.m_onGEMCommStateChanged;
                OnGEMCommStateChanged onGEMCommStateChanged2;
                do
                {
                    onGEMCommStateChanged2 = onGEMCommStateChanged;
                    // Combine appends, so handlers run in the order they were attached when the
                    // stored delegate is invoked.
                    OnGEMCommStateChanged value2 = (OnGEMCommStateChanged)System.Delegate.Combine(onGEMCommStateChanged2, value);
                    onGEMCommStateChanged = Interlocked.CompareExchange<OnGEMCommStateChanged>(ref this.m_onGEMCommStateChanged, value2, onGEMCommStateChanged2);
                }
                while (onGEMCommStateChanged != onGEMCommStateChanged2);
            }
            // Detaching a handler that was never attached leaves the list's contents as they were,
            // so an extra unsubscribe does no harm.
            remove
            {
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
        /// Backed by m_onGEMControlStateChanged. Outside code cannot read, reset or invoke this
        /// list; it can only attach or detach through these accessors.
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
                    // Interlocked.CompareExchange is a full memory fence, so a stale first read of
                    // the field costs only one extra pass. The exchange fails, returns the current
                    // value, and the next pass combines onto that value.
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
                    // A lambda must be detached with the delegate that was attached, or with one
                    // that has the same target and method. Writing the same lambda text again
                    // creates a different method, so Remove finds no match and the handler stays
                    // attached.
                    OnGEMControlStateChanged value2 = (OnGEMControlStateChanged)System.Delegate.Remove(onGEMControlStateChanged2, value);
                    onGEMControlStateChanged = Interlocked.CompareExchange<OnGEMControlStateChanged>(ref this.m_onGEMControlStateChanged, value2, onGEMControlStateChanged2);
                }
                while (onGEMControlStateChanged != onGEMControlStateChanged2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqChangeECV. No lock object is taken, so these accessors never block a
        /// caller.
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
                    // The cast is needed because Delegate.Combine is declared to return
                    // System.Delegate. Both operands here are OnGEMReqChangeECV, so the runtime
                    // type matches and the cast cannot fail.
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
                    // If value is itself multicast, Remove takes out its whole list only where
                    // that list appears as a contiguous run in the snapshot; otherwise nothing is
                    // removed.
                    OnGEMReqChangeECV value2 = (OnGEMReqChangeECV)System.Delegate.Remove(onGEMReqChangeECV2, value);
                    onGEMReqChangeECV = Interlocked.CompareExchange<OnGEMReqChangeECV>(ref this.m_onGEMReqChangeECV, value2, onGEMReqChangeECV2);
                }
                while (onGEMReqChangeECV != onGEMReqChangeECV2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMECVChanged. Each attached handler keeps its target object reachable
        /// from this instance until it is detached, so a short-lived subscriber has to detach to be
        /// collected.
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
                    // Each pass builds a fresh delegate. A value2 from a pass that lost the race
                    // is dropped and never written to the field.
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
                    // The exchange fails only if the field changed after the snapshot, and the
                    // value it returns then becomes the next pass's snapshot.
                    onGEMECVChanged = Interlocked.CompareExchange<OnGEMECVChanged>(ref this.m_onGEMECVChanged, value2, onGEMECVChanged2);
                }
                while (onGEMECVChanged != onGEMECVChanged2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqGetDateTime and updated through the same compare-exchange loop.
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
                    // Attaching only updates the list; these accessors never call a handler.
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
                    // A delegate read from the field before this removal still holds the old list,
                    // so code that captured it earlier can still call the removed handler once.
                    OnGEMReqGetDateTime value2 = (OnGEMReqGetDateTime)System.Delegate.Remove(onGEMReqGetDateTime2, value);
                    onGEMReqGetDateTime = Interlocked.CompareExchange<OnGEMReqGetDateTime>(ref this.m_onGEMReqGetDateTime, value2, onGEMReqGetDateTime2);
                }
                while (onGEMReqGetDateTime != onGEMReqGetDateTime2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMRspGetDateTime, which is separate from m_onGEMReqGetDateTime. A handler
        /// attached here is not reached through the other event.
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
                    // A retry is needed only when another thread's exchange succeeded in the
                    // meantime, so some thread always makes progress even though one thread may
                    // loop several times under contention.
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
                    // If an attach and a detach of the same handler race, the result depends on
                    // which exchange lands first. A detach that lands first finds nothing, and the
                    // later attach leaves the handler in place.
                    onGEMRspGetDateTime = Interlocked.CompareExchange<OnGEMRspGetDateTime>(ref this.m_onGEMRspGetDateTime, value2, onGEMRspGetDateTime2);
                }
                while (onGEMRspGetDateTime != onGEMRspGetDateTime2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqDateTime, a field distinct from both date-time fields above.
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
                    // Each event owns its own field. Updating two events is therefore not atomic
                    // as a pair, and code reading both fields in between can see one handler
                    // attached and not the other.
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
                    // Delegate equality for removal compares both target and method. A handler
                    // bound to one object therefore does not remove the same method bound to
                    // another object.
                    onGEMReqDateTime = Interlocked.CompareExchange<OnGEMReqDateTime>(ref this.m_onGEMReqDateTime, value2, onGEMReqDateTime2);
                }
                while (onGEMReqDateTime != onGEMReqDateTime2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMErrorEvent. When the stored multicast delegate is invoked directly, an
        /// exception thrown by one handler stops the handlers after it in the list.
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
                    // Same lock-free publish as the other events. The generic CompareExchange<T>
                    // overload applies because delegate types are reference types.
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
                    // Removing the last handler stores null here, so code reading the field must
                    // expect null after an unsubscribe as well as before any subscribe.
                    onGEMErrorEvent = Interlocked.CompareExchange<OnGEMErrorEvent>(ref this.m_onGEMErrorEvent, value2, onGEMErrorEvent2);
                }
                while (onGEMErrorEvent != onGEMErrorEvent2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqRemoteCommand, with the same lock-free add and remove.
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
                    // Combine never alters the snapshot; it creates a new delegate, so a pass that
                    // fails leaves every existing list intact.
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
                    // As in every remove accessor here, detaching one occurrence of a handler that
                    // was attached twice leaves one copy still attached.
                    onGEMReqRemoteCommand = Interlocked.CompareExchange<OnGEMReqRemoteCommand>(ref this.m_onGEMReqRemoteCommand, value2, onGEMReqRemoteCommand2);
                }
                while (onGEMReqRemoteCommand != onGEMReqRemoteCommand2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqPPLoadInquire.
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
                    // Installs the combined list only if the field still matches the snapshot;
                    // otherwise the loop repeats with the value returned.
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
        /// Backed by m_onGEMRspPPLoadInquire, a separate list from m_onGEMReqPPLoadInquire.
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
                    // Remove returns null once no handlers remain, and the exchange stores that
                    // null.
                    OnGEMRspPPLoadInquire value2 = (OnGEMRspPPLoadInquire)System.Delegate.Remove(onGEMRspPPLoadInquire2, value);
                    onGEMRspPPLoadInquire = Interlocked.CompareExchange<OnGEMRspPPLoadInquire>(ref this.m_onGEMRspPPLoadInquire, value2, onGEMRspPPLoadInquire2);
                }
                while (onGEMRspPPLoadInquire != onGEMRspPPLoadInquire2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqPPSend.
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
                    // Concurrent attaches are all kept. Their relative order in the list follows
                    // the order in which their exchanges succeeded.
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
        /// Backed by m_onGEMRspPPSend, which is independent of m_onGEMReqPPSend.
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
                    // Same compare-and-retry publish as the add accessor.
                    onGEMRspPPSend = Interlocked.CompareExchange<OnGEMRspPPSend>(ref this.m_onGEMRspPPSend, value2, onGEMRspPPSend2);
                }
                while (onGEMRspPPSend != onGEMRspPPSend2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqPP.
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
                    // With no handlers yet, Combine returns value itself, so the first
                    // subscriber's delegate is stored as is.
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
        /// Backed by m_onGEMRspPP.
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
                    // A detach using a delegate that was never attached leaves the snapshot as it
                    // is. The exchange then stores the same delegate, and the loop exits.
                    OnGEMRspPP value2 = (OnGEMRspPP)System.Delegate.Remove(onGEMRspPP2, value);
                    onGEMRspPP = Interlocked.CompareExchange<OnGEMRspPP>(ref this.m_onGEMRspPP, value2, onGEMRspPP2);
                }
                while (onGEMRspPP != onGEMRspPP2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqPPDelete.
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
                    // Lock-free publish; the loop runs again only if another thread changed the
                    // field between the snapshot and this exchange.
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
        /// Backed by m_onGEMReqPPList.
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
                    // Delegate.Remove searches from the end of the list, so the most recently
                    // attached copy of a handler is the one taken out.
                    OnGEMReqPPList value2 = (OnGEMReqPPList)System.Delegate.Remove(onGEMReqPPList2, value);
                    onGEMReqPPList = Interlocked.CompareExchange<OnGEMReqPPList>(ref this.m_onGEMReqPPList, value2, onGEMReqPPList2);
                }
                while (onGEMReqPPList != onGEMReqPPList2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMReqPPFmtSend.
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
                    // Attaching null here leaves the list as it was, because Combine with a null
                    // second argument returns the snapshot.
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
        /// Backed by m_onGEMReqPPFmtSend2, a separate field from m_onGEMReqPPFmtSend.
        /// </summary>
        public event OnGEMReqPPFmtSend2 OnGEMReqPPFmtSend2
        {
            add
            {
                // Despite the trailing 2, the local onGEMReqPPFmtSend holds the value read from
                // m_onGEMReqPPFmtSend2, and onGEMReqPPFmtSend2 is the snapshot for each pass. The
                // roles match the other accessors; only the names shift.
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
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend = this.m_onGEMReqPPFmtSend2;
                OnGEMReqPPFmtSend2 onGEMReqPPFmtSend2;
                do
                {
                    // The snapshot again lives in the variable whose name ends in 2, and the loop
                    // compares it with the value the exchange returned.
                    onGEMReqPPFmtSend2 = onGEMReqPPFmtSend;
                    OnGEMReqPPFmtSend2 value2 = (OnGEMReqPPFmtSend2)System.Delegate.Remove(onGEMReqPPFmtSend2, value);
                    onGEMReqPPFmtSend = Interlocked.CompareExchange<OnGEMReqPPFmtSend2>(ref this.m_onGEMReqPPFmtSend2, value2, onGEMReqPPFmtSend2);
                }
                while (onGEMReqPPFmtSend != onGEMReqPPFmtSend2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMRspPPFmtSend.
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
                    // The exchange is the only write to the field in this accessor, and value2
                    // stays invisible to other threads until it succeeds.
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
        /// Backed by m_onGEMReqPPFmt.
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
                    // Removing a multicast value whose entries are attached but not adjacent in
                    // the list removes nothing.
                    OnGEMReqPPFmt value2 = (OnGEMReqPPFmt)System.Delegate.Remove(onGEMReqPPFmt2, value);
                    onGEMReqPPFmt = Interlocked.CompareExchange<OnGEMReqPPFmt>(ref this.m_onGEMReqPPFmt, value2, onGEMReqPPFmt2);
                }
                while (onGEMReqPPFmt != onGEMReqPPFmt2);
            }
        }

        /// <summary>
        /// Backed by m_onGEMRspPPFmt.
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
                    // Same retry rule as the other add accessors: a stale snapshot fails the
                    // exchange and costs one more pass.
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
        /// Backed by m_onGEMRspPPFmt2, which is independent of m_onGEMRspPPFmt.
        /// </summary>
        public event OnGEMRspPPFmt2 OnGEMRspPPFmt2
        {
            add
            {
                // Here, too, onGEMRspPPFmt holds the value read from m_onGEMRspPPFmt2, and
                // onGEMRspPPFmt2 is the snapshot for each pass, despite the names.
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
        /// Backed by m_onGEMRspPPFmtVerification.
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
                    // The value2 from a failed pass is simply discarded. The retry rebuilds the
                    // combined list from the value the exchange returned.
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
        /// Backed by m_onGEMTerminalMessage, using the same accessor pattern as every event above.
        /// </summary>
        public event OnGEMTerminalMessage OnGEMTerminalMessage
        {
            add
            {
                OnGEMTerminalMessage onGEMTerminalMessage = this.m_onGEMTerminalMessage;
                OnGEMTerminalMessage onGEMTerminalMessage2;
                do
                {
                    onGEMTerminalMessage2 = onGEMTerminalMessage;
                    OnGEMTerminalMessage value2 = (OnGEMTerminalMessage)System.Delegate.Combine(onGEMTerminalMessage2, value);
                    // Subscribing from several threads at once is supported. Each handler lands in
                    // the list exactly once per attach.
                    onGEMTerminalMessage = Interlocked.CompareExchange<OnGEMTerminalMessage>(ref this.m_onGEMTerminalMessage, value2, onGEMTerminalMessage2);
                }
                while (onGEMTerminalMessage != onGEMTerminalMessage2);
            }
            remove
            {
                OnGEMTerminalMessage onGEMTerminalMessage = this.m_onGEMTerminalMessage;
                OnGEMTerminalMessage onGEMTerminalMessage2;
                do
                {
                    onGEMTerminalMessage2 = onGEMTerminalMessage;
                    // Removing the last handler sets the field back to null, the same state it
                    // starts in.
                    OnGEMTerminalMessage value2 = (OnGEMTerminalMessage)System.Delegate.Remove(onGEMTerminalMessage2, value);
                    onGEMTerminalMessage = Interlocked.CompareExchange<OnGEMTerminalMessage>(ref this.m_onGEMTerminalMessage, value2, onGEMTerminalMessage2);
                }
                while (onGEMTerminalMessage != onGEMTerminalMessage2);
            }
        }
    }
}
