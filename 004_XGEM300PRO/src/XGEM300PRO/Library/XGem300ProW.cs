/*
 * Wraps a native engine in a managed, disposable class. The constructor runs CreateCtrl, which
 * creates a native lock and the engine, binds each m_cb delegate to a private Fire_ method, and
 * registers the delegate's function pointer with the engine under the name of its delegate type,
 * keeping a GCHandle for each delegate. When the engine calls back, the matching Fire_ method
 * copies any native arrays or byte blocks into managed arrays through the Read helpers. It then
 * raises the public event of the same name if anyone has subscribed. Dispose runs DeleteCtrl once;
 * it destroys the lock and the engine, releases the log path buffer if one is set, and frees the
 * delegate handles last.
 */
namespace XGEM300PRO.Library
{
    using System;
    using System.Linq;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public class XGem300ProW : IDisposable
    {
        /// <summary>
        /// Native engine pointer. It is null before CreateCtrl and after DeleteCtrl, and holds the
        /// result of __CreateXGem300Pro in between. SetCallback calls through it, so the engine has
        /// to exist before the first callback is registered. Dispose tests it to tell whether
        /// teardown has already run.
        /// </summary>
        private unsafe IXGem300Pro* m_pLib;
        /// <summary>
        /// Native lock allocated with Class40Wrapper.@new at exactly sizeof(_RTL_CRITICAL_SECTION)
        /// bytes, then initialized before the engine is created. DeleteCtrl deinitializes it with
        /// DeleteCriticalSection before it releases the memory with Class40Wrapper.delete, which
        /// reverses the allocate-then-initialize order of creation.
        /// </summary>
        private unsafe _RTL_CRITICAL_SECTION* m_pCrSection;
        private bool m_fEnableLog;
        /// <summary>
        /// Native string buffer owned by this wrapper. DeleteCtrl releases it with
        /// Class40Wrapper.free only when it is non-null and then resets it, so teardown also copes
        /// with a path that was never set.
        /// </summary>
        private unsafe sbyte* m_pszLogPath;
        /// <summary>
        /// Each m_gch field is a normal GCHandle that keeps one m_cb delegate reachable without
        /// pinning it. Native code holds only the raw function pointer, and that pointer would
        /// dangle if the delegate were collected. SetCallback allocates every handle and DeleteCtrl
        /// frees every one, so this list, the registrations in CreateCtrl and the Free calls in
        /// DeleteCtrl must stay in step.
        /// </summary>
        private GCHandle m_gchGEMCommStateChanged;
        private GCHandle m_gchGEMControlStateChanged;
        private GCHandle m_gchGEMECVChanged;
        private GCHandle m_gchGEMErrorEvent;
        private GCHandle m_gchGEMNotifyPerformanceWarning;
        private GCHandle m_gchGEMReportedEvent;
        private GCHandle m_gchGEMReqChangeECV;
        private GCHandle m_gchGEMReqDateTime;
        private GCHandle m_gchGEMReqGetDateTime;
        private GCHandle m_gchGEMReqOffline;
        private GCHandle m_gchGEMReqOnline;
        private GCHandle m_gchGEMReqPP;
        private GCHandle m_gchGEMReqPPDelete;
        private GCHandle m_gchGEMReqPPEx;
        private GCHandle m_gchGEMReqPPFmt;
        private GCHandle m_gchGEMReqPPFmtSend;
        private GCHandle m_gchGEMReqPPFmtSend2;
        private GCHandle m_gchGEMReqPPList;
        private GCHandle m_gchGEMReqPPLoadInquire;
        private GCHandle m_gchGEMReqPPSend;
        private GCHandle m_gchGEMReqPPSendEx;
        private GCHandle m_gchGEMReqRemoteCommand;
        private GCHandle m_gchGEMRspAllECInfo;
        private GCHandle m_gchGEMRspGetDateTime;
        private GCHandle m_gchGEMRspLoopback;
        private GCHandle m_gchGEMRspPP;
        private GCHandle m_gchGEMRspPPEx;
        private GCHandle m_gchGEMRspPPFmt;
        private GCHandle m_gchGEMRspPPFmt2;
        private GCHandle m_gchGEMRspPPFmtSend;
        private GCHandle m_gchGEMRspPPFmtVerification;
        private GCHandle m_gchGEMRspPPLoadInquire;
        private GCHandle m_gchGEMRspPPSend;
        private GCHandle m_gchGEMRspPPSendEx;
        private GCHandle m_gchGEMSecondaryMsgReceived;
        private GCHandle m_gchGEMSpoolStateChanged;
        private GCHandle m_gchGEMTerminalMessage;
        private GCHandle m_gchGEMTerminalMultiMessage;
        private GCHandle m_gchSECSMessageReceived;
        private GCHandle m_gchXGEMStateEvent;
        private GCHandle m_gchGEMReportedEvent2;
        private GCHandle m_gchRecvSignal;
        private GCHandle m_gchGEMReqEnhancedPPSend;
        private GCHandle m_gchGEMRspEnhancedPPSend;
        private GCHandle m_gchGEMReqEnhancedPP;
        private GCHandle m_gchGEMRspEnhancedPP;
        private GCHandle m_gchGEMReqEnhancedPPList;
        private GCHandle m_gchGEMReqEnhancedPPDelete;
        private GCHandle m_gchCMSAccessModeStateChanged;
        private GCHandle m_gchCMSAssociationStateChanged;
        private GCHandle m_gchCMSCancelAllCarrierOut;
        private GCHandle m_gchCMSCarrierAccessStatusChanged;
        private GCHandle m_gchCMSCarrierDeleted;
        private GCHandle m_gchCMSCarrierIDStatusChanged;
        private GCHandle m_gchCMSCarrierIDVerifyDisplay;
        private GCHandle m_gchCMSCarrierInStart;
        private GCHandle m_gchCMSCarrierReCreated;
        private GCHandle m_gchCMSCarrierVerifyFailed;
        private GCHandle m_gchCMSCarrierVerifySucceeded;
        private GCHandle m_gchCMSReqCancelCarrier;
        private GCHandle m_gchCMSReqCancelCarrierAtPort;
        private GCHandle m_gchCMSReqCancelCarrierOut;
        private GCHandle m_gchCMSReqCarrierIn;
        private GCHandle m_gchCMSReqCarrierOut;
        private GCHandle m_gchCMSReqCarrierRelease;
        private GCHandle m_gchCMSReqCarrierTagReadData;
        private GCHandle m_gchCMSReqCarrierTagWriteData;
        private GCHandle m_gchCMSReqChangeAccess;
        private GCHandle m_gchCMSReqChangeServiceStatus;
        private GCHandle m_gchCMSReservationStateChanged;
        private GCHandle m_gchCMSRspBind;
        private GCHandle m_gchCMSRspCancelBind;
        private GCHandle m_gchCMSRspCancelCarrier;
        private GCHandle m_gchCMSRspCarrierIn;
        private GCHandle m_gchCMSRspCarrierOut;
        private GCHandle m_gchCMSRspCarrierReCreate;
        private GCHandle m_gchCMSRspChangeAccess;
        private GCHandle m_gchCMSRspChangeServiceStatus;
        private GCHandle m_gchCMSRspProceedCarrier;
        private GCHandle m_gchCMSServiceReceived;
        private GCHandle m_gchCMSSlotMapStatusChanged;
        private GCHandle m_gchCMSSlotMapVerifyDisplay;
        private GCHandle m_gchCMSSubstrateCountChanged;
        private GCHandle m_gchCMSTransferStateChanged;
        private GCHandle m_gchCMSUsageChanged;
        private GCHandle m_gchPJCreated;
        private GCHandle m_gchPJCreatedEx;
        private GCHandle m_gchPJDeleted;
        private GCHandle m_gchPJManualStartDisplay;
        private GCHandle m_gchPJReqCommand;
        private GCHandle m_gchPJReqSetMtrlOrder;
        private GCHandle m_gchPJReqSetRecipeVariable;
        private GCHandle m_gchPJReqSetRecipeVariableEx;
        private GCHandle m_gchPJReqSetStartMethod;
        private GCHandle m_gchPJReqVerify;
        private GCHandle m_gchPJReqVerifyEx;
        private GCHandle m_gchPJRspCommand;
        private GCHandle m_gchPJRspCreate;
        private GCHandle m_gchPJRspGetAllJobID;
        private GCHandle m_gchPJRspGetJob;
        private GCHandle m_gchPJRspGetJobEx;
        private GCHandle m_gchPJSettingUpStart;
        private GCHandle m_gchPJStateChanged;
        private GCHandle m_gchCJCreated;
        private GCHandle m_gchCJDeleted;
        private GCHandle m_gchCJGetHOQJob;
        private GCHandle m_gchCJHOQJobChanged;
        private GCHandle m_gchCJManualStartDisplay;
        private GCHandle m_gchCJReqCommand;
        private GCHandle m_gchCJReqVerify;
        private GCHandle m_gchCJRspCommand;
        private GCHandle m_gchCJRspCreate;
        private GCHandle m_gchCJRspGetAllJobID;
        private GCHandle m_gchCJRspGetJob;
        private GCHandle m_gchCJRspHOQJob;
        private GCHandle m_gchCJRspSelect;
        private GCHandle m_gchCJStateChanged;
        private GCHandle m_gchSTSBatchLocStateChanged;
        private GCHandle m_gchSTSConfirmDisplay;
        private GCHandle m_gchSTSConfirmFailed;
        private GCHandle m_gchSTSConfirmSucceeded;
        private GCHandle m_gchSTSProcessingChanged;
        private GCHandle m_gchSTSReadingChanged;
        private GCHandle m_gchSTSReqCancelSubstrate;
        private GCHandle m_gchSTSReqCreateSubstrate;
        private GCHandle m_gchSTSReqDeleteSubstrate;
        private GCHandle m_gchSTSReqUpdateSubstrate;
        private GCHandle m_gchSTSRspCancelSubstrate;
        private GCHandle m_gchSTSRspCreateSubstrate;
        private GCHandle m_gchSTSRspDeleteSubstrate;
        private GCHandle m_gchSTSSubstLocStateChanged;
        private GCHandle m_gchSTSSubstrateCreated;
        private GCHandle m_gchSTSSubstrateDeleted;
        private GCHandle m_gchSTSTransportChanged;
        private GCHandle m_gchEPTStateChanged;
        /// <summary>
        /// Each m_cb field holds the delegate bound to one Fire_ method. The field's declared
        /// delegate type supplies the name SetCallback sends to the engine, so changing a field's
        /// type changes which native callback it registers as.
        /// </summary>
        private CLR_ON_GEM_COMM_STATE_CHANGED m_cbGEMCommStateChanged;
        private CLR_ON_GEM_CONTROL_STATE_CHANGED m_cbGEMControlStateChanged;
        private CLR_ON_GEM_ECV_CHANGED m_cbGEMECVChanged;
        private CLR_ON_GEM_ERROR_EVENT m_cbGEMErrorEvent;
        private CLR_ON_GEM_NOTIFY_PERFORMANCE_WARNING m_cbGEMNotifyPerformanceWarning;
        private CLR_ON_GEM_REPORTED_EVENT m_cbGEMReportedEvent;
        private CLR_ON_GEM_REQ_CHANGE_ECV m_cbGEMReqChangeECV;
        private CLR_ON_GEM_REQ_DATE_TIME m_cbGEMReqDateTime;
        private CLR_ON_GEM_REQ_GET_DATE_TIME m_cbGEMReqGetDateTime;
        private CLR_ON_GEM_REQ_OFFLINE m_cbGEMReqOffline;
        private CLR_ON_GEM_REQ_ONLINE m_cbGEMReqOnline;
        private CLR_ON_GEM_REQ_PP m_cbGEMReqPP;
        private CLR_ON_GEM_REQ_PP_DELETE m_cbGEMReqPPDelete;
        private CLR_ON_GEM_REQ_PP_EX m_cbGEMReqPPEx;
        private CLR_ON_GEM_REQ_PP_FMT m_cbGEMReqPPFmt;
        private CLR_ON_GEM_REQ_PP_FMT_SEND m_cbGEMReqPPFmtSend;
        private CLR_ON_GEM_REQ_PP_FMT_SEND2 m_cbGEMReqPPFmtSend2;
        private CLR_ON_GEM_REQ_PP_LIST m_cbGEMReqPPList;
        private CLR_ON_GEM_REQ_PP_LOAD_INQUIRE m_cbGEMReqPPLoadInquire;
        private CLR_ON_GEM_REQ_PP_SEND m_cbGEMReqPPSend;
        private CLR_ON_GEM_REQ_PP_SEND_EX m_cbGEMReqPPSendEx;
        private CLR_ON_GEM_REQ_REMOTE_COMMAND m_cbGEMReqRemoteCommand;
        private CLR_ON_GEM_RSP_ALL_EC_INFO m_cbGEMRspAllECInfo;
        private CLR_ON_GEM_RSP_GET_DATE_TIME m_cbGEMRspGetDateTime;
        private CLR_ON_GEM_RSP_LOOPBACK m_cbGEMRspLoopback;
        private CLR_ON_GEM_RSP_PP m_cbGEMRspPP;
        private CLR_ON_GEM_RSP_PP_EX m_cbGEMRspPPEx;
        private CLR_ON_GEM_RSP_PP_FMT m_cbGEMRspPPFmt;
        private CLR_ON_GEM_RSP_PP_FMT2 m_cbGEMRspPPFmt2;
        private CLR_ON_GEM_RSP_PP_FMT_SEND m_cbGEMRspPPFmtSend;
        private CLR_ON_GEM_RSP_PP_FMT_VERIFICATION m_cbGEMRspPPFmtVerification;
        private CLR_ON_GEM_RSP_PP_LOAD_INQUIRE m_cbGEMRspPPLoadInquire;
        private CLR_ON_GEM_RSP_PP_SEND m_cbGEMRspPPSend;
        private CLR_ON_GEM_RSP_PP_SEND_EX m_cbGEMRspPPSendEx;
        private CLR_ON_GEM_SECONDARY_MSG_RECEIVED m_cbGEMSecondaryMsgReceived;
        private CLR_ON_GEM_SPOOL_STATE_CHANGED m_cbGEMSpoolStateChanged;
        private CLR_ON_GEM_TERMINAL_MESSAGE m_cbGEMTerminalMessage;
        private CLR_ON_GEM_TERMINAL_MULTI_MESSAGE m_cbGEMTerminalMultiMessage;
        private CLR_ON_SECS_MESSAGE_RECEIVED m_cbSECSMessageReceived;
        private CLR_ON_XGEM_STATE_EVENT m_cbXGEMStateEvent;
        private CLR_ON_GEM_REPORTED_EVENT2 m_cbGEMReportedEvent2;
        private CLR_ON_RECV_SIGNAL m_cbRecvSignal;
        private CLR_ON_GEM_REQ_ENHANCED_PP_SEND m_cbGEMReqEnhancedPPSend;
        private CLR_ON_GEM_RSP_ENHANCED_PP_SEND m_cbGEMRspEnhancedPPSend;
        private CLR_ON_GEM_REQ_ENHANCED_PP m_cbGEMReqEnhancedPP;
        private CLR_ON_GEM_RSP_ENHANCED_PP m_cbGEMRspEnhancedPP;
        private CLR_ON_GEM_REQ_ENHANCED_PP_LIST m_cbGEMReqEnhancedPPList;
        private CLR_ON_GEM_REQ_ENHANCED_PP_DELETE m_cbGEMReqEnhancedPPDelete;
        private CLR_ON_CMS_ACCESS_MODE_STATE_CHANGED m_cbCMSAccessModeStateChanged;
        private CLR_ON_CMS_ASSOCIATION_STATE_CHANGED m_cbCMSAssociationStateChanged;
        private CLR_ON_CMS_CANCEL_ALL_CARRIER_OUT m_cbCMSCancelAllCarrierOut;
        private CLR_ON_CMS_CARRIER_ACCESS_STATUS_CHANGED m_cbCMSCarrierAccessStatusChanged;
        private CLR_ON_CMS_CARRIER_DELETED m_cbCMSCarrierDeleted;
        private CLR_ON_CMS_CARRIER_ID_STATUS_CHANGED m_cbCMSCarrierIDStatusChanged;
        private CLR_ON_CMS_CARRIER_ID_VERIFY_DISPLAY m_cbCMSCarrierIDVerifyDisplay;
        private CLR_ON_CMS_CARRIER_IN_START m_cbCMSCarrierInStart;
        private CLR_ON_CMS_CARRIER_RE_CREATED m_cbCMSCarrierReCreated;
        private CLR_ON_CMS_CARRIER_VERIFY_FAILED m_cbCMSCarrierVerifyFailed;
        private CLR_ON_CMS_CARRIER_VERIFY_SUCCEEDED m_cbCMSCarrierVerifySucceeded;
        private CLR_ON_CMS_REQ_CANCEL_CARRIER m_cbCMSReqCancelCarrier;
        private CLR_ON_CMS_REQ_CANCEL_CARRIER_AT_PORT m_cbCMSReqCancelCarrierAtPort;
        private CLR_ON_CMS_REQ_CANCEL_CARRIER_OUT m_cbCMSReqCancelCarrierOut;
        private CLR_ON_CMS_REQ_CARRIER_IN m_cbCMSReqCarrierIn;
        private CLR_ON_CMS_REQ_CARRIER_OUT m_cbCMSReqCarrierOut;
        private CLR_ON_CMS_REQ_CARRIER_RELEASE m_cbCMSReqCarrierRelease;
        private CLR_ON_CMS_REQ_CARRIER_TAG_READ_DATA m_cbCMSReqCarrierTagReadData;
        private CLR_ON_CMS_REQ_CARRIER_TAG_WRITE_DATA m_cbCMSReqCarrierTagWriteData;
        private CLR_ON_CMS_REQ_CHANGE_ACCESS m_cbCMSReqChangeAccess;
        private CLR_ON_CMS_REQ_CHANGE_SERVICE_STATUS m_cbCMSReqChangeServiceStatus;
        private CLR_ON_CMS_RESERVATION_STATE_CHANGED m_cbCMSReservationStateChanged;
        private CLR_ON_CMS_RSP_BIND m_cbCMSRspBind;
        private CLR_ON_CMS_RSP_CANCEL_BIND m_cbCMSRspCancelBind;
        private CLR_ON_CMS_RSP_CANCEL_CARRIER m_cbCMSRspCancelCarrier;
        private CLR_ON_CMS_RSP_CARRIER_IN m_cbCMSRspCarrierIn;
        private CLR_ON_CMS_RSP_CARRIER_OUT m_cbCMSRspCarrierOut;
        private CLR_ON_CMS_RSP_CARRIER_RE_CREATE m_cbCMSRspCarrierReCreate;
        private CLR_ON_CMS_RSP_CHANGE_ACCESS m_cbCMSRspChangeAccess;
        private CLR_ON_CMS_RSP_CHANGE_SERVICE_STATUS m_cbCMSRspChangeServiceStatus;
        private CLR_ON_CMS_RSP_PROCEED_CARRIER m_cbCMSRspProceedCarrier;
        private CLR_ON_CMS_SERVICE_RECEIVED m_cbCMSServiceReceived;
        private CLR_ON_CMS_SLOT_MAP_STATUS_CHANGED m_cbCMSSlotMapStatusChanged;
        private CLR_ON_CMS_SLOT_MAP_VERIFY_DISPLAY m_cbCMSSlotMapVerifyDisplay;
        private CLR_ON_CMS_SUBSTRATE_COUNT_CHANGED m_cbCMSSubstrateCountChanged;
        private CLR_ON_CMS_TRANSFER_STATE_CHANGED m_cbCMSTransferStateChanged;
        private CLR_ON_CMS_USAGE_CHANGED m_cbCMSUsageChanged;
        private CLR_ON_PJ_CREATED m_cbPJCreated;
        private CLR_ON_PJ_CREATED_EX m_cbPJCreatedEx;
        private CLR_ON_PJ_DELETED m_cbPJDeleted;
        private CLR_ON_PJ_MANUAL_START_DISPLAY m_cbPJManualStartDisplay;
        private CLR_ON_PJ_REQ_COMMAND m_cbPJReqCommand;
        private CLR_ON_PJ_REQ_SET_MTRL_ORDER m_cbPJReqSetMtrlOrder;
        private CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE m_cbPJReqSetRecipeVariable;
        private CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE_EX m_cbPJReqSetRecipeVariableEx;
        private CLR_ON_PJ_REQ_SET_START_METHOD m_cbPJReqSetStartMethod;
        private CLR_ON_PJ_REQ_VERIFY m_cbPJReqVerify;
        private CLR_ON_PJ_REQ_VERIFY_EX m_cbPJReqVerifyEx;
        private CLR_ON_PJ_RSP_COMMAND m_cbPJRspCommand;
        private CLR_ON_PJ_RSP_CREATE m_cbPJRspCreate;
        private CLR_ON_PJ_RSP_GET_ALL_JOB_ID m_cbPJRspGetAllJobID;
        private CLR_ON_PJ_RSP_GET_JOB m_cbPJRspGetJob;
        private CLR_ON_PJ_RSP_GET_JOB_EX m_cbPJRspGetJobEx;
        private CLR_ON_PJ_SETTING_UP_START m_cbPJSettingUpStart;
        private CLR_ON_PJ_STATE_CHANGED m_cbPJStateChanged;
        private CLR_ON_CJ_CREATED m_cbCJCreated;
        private CLR_ON_CJ_DELETED m_cbCJDeleted;
        private CLR_ON_CJ_GET_HOQ_JOB m_cbCJGetHOQJob;
        private CLR_ON_CJ_HOQ_JOB_CHANGED m_cbCJHOQJobChanged;
        private CLR_ON_CJ_MANUAL_START_DISPLAY m_cbCJManualStartDisplay;
        private CLR_ON_CJ_REQ_COMMAND m_cbCJReqCommand;
        private CLR_ON_CJ_REQ_VERIFY m_cbCJReqVerify;
        private CLR_ON_CJ_RSP_COMMAND m_cbCJRspCommand;
        private CLR_ON_CJ_RSP_CREATE m_cbCJRspCreate;
        private CLR_ON_CJ_RSP_GET_ALL_JOB_ID m_cbCJRspGetAllJobID;
        private CLR_ON_CJ_RSP_GET_JOB m_cbCJRspGetJob;
        private CLR_ON_CJ_RSP_HOQ_JOB m_cbCJRspHOQJob;
        private CLR_ON_CJ_RSP_SELECT m_cbCJRspSelect;
        private CLR_ON_CJ_STATE_CHANGED m_cbCJStateChanged;
        private CLR_ON_STS_BATCH_LOC_STATE_CHANGED m_cbSTSBatchLocStateChanged;
        private CLR_ON_STS_CONFIRM_DISPLAY m_cbSTSConfirmDisplay;
        private CLR_ON_STS_CONFIRM_FAILED m_cbSTSConfirmFailed;
        private CLR_ON_STS_CONFIRM_SUCCEEDED m_cbSTSConfirmSucceeded;
        private CLR_ON_STS_PROCESSING_CHANGED m_cbSTSProcessingChanged;
        private CLR_ON_STS_READING_CHANGED m_cbSTSReadingChanged;
        private CLR_ON_STS_REQ_CANCEL_SUBSTRATE m_cbSTSReqCancelSubstrate;
        private CLR_ON_STS_REQ_CREATE_SUBSTRATE m_cbSTSReqCreateSubstrate;
        private CLR_ON_STS_REQ_DELETE_SUBSTRATE m_cbSTSReqDeleteSubstrate;
        private CLR_ON_STS_REQ_UPDATE_SUBSTRATE m_cbSTSReqUpdateSubstrate;
        private CLR_ON_STS_RSP_CANCEL_SUBSTRATE m_cbSTSRspCancelSubstrate;
        private CLR_ON_STS_RSP_CREATE_SUBSTRATE m_cbSTSRspCreateSubstrate;
        private CLR_ON_STS_RSP_DELETE_SUBSTRATE m_cbSTSRspDeleteSubstrate;
        private CLR_ON_STS_SUBST_LOC_STATE_CHANGED m_cbSTSSubstLocStateChanged;
        private CLR_ON_STS_SUBSTRATE_CREATED m_cbSTSSubstrateCreated;
        private CLR_ON_STS_SUBSTRATE_DELETED m_cbSTSSubstrateDeleted;
        private CLR_ON_STS_TRANSPORT_CHANGED m_cbSTSTransportChanged;
        private CLR_ON_EPT_STATE_CHANGED m_cbEPTStateChanged;

        /// <summary>
        /// These events are raised only by the Fire_ methods. They run synchronously inside the
        /// native callback, on whichever thread the engine calls from, so a slow handler delays the
        /// engine's call. Each raise works on a snapshot of the subscriber list, so subscribing or
        /// unsubscribing during a raise does not affect that raise.
        /// </summary>
        public event OnGEMCommStateChanged OnGEMCommStateChanged;

        public event OnGEMControlStateChanged OnGEMControlStateChanged;

        /// <summary>
        /// Subscribers get managed copies: an int[] of ids and a string[] of values, each nCount
        /// long. The copies stay valid after the callback returns and may be kept.
        /// </summary>
        public event OnGEMECVChanged OnGEMECVChanged;

        public event OnGEMErrorEvent OnGEMErrorEvent;

        public event OnGEMNotifyPerformanceWarning OnGEMNotifyPerformanceWarning;

        public event OnGEMReportedEvent OnGEMReportedEvent;

        /// <summary>
        /// Carries the same id and value array pair as OnGEMECVChanged, with nMsgId placed in
        /// front.
        /// </summary>
        public event OnGEMReqChangeECV OnGEMReqChangeECV;

        public event OnGEMReqDateTime OnGEMReqDateTime;

        public event OnGEMReqGetDateTime OnGEMReqGetDateTime;

        public event OnGEMReqOffline OnGEMReqOffline;

        public event OnGEMReqOnline OnGEMReqOnline;

        public event OnGEMReqPP OnGEMReqPP;

        /// <summary>
        /// Subscribers get a string[] of nCount ids. An entry is null where the native array held a
        /// zero pointer.
        /// </summary>
        public event OnGEMReqPPDelete OnGEMReqPPDelete;

        public event OnGEMReqPPEx OnGEMReqPPEx;

        public event OnGEMReqPPFmt OnGEMReqPPFmt;

        /// <summary>
        /// Subscribers get codes and per-code counts, each nCount long, plus one flat name array
        /// whose length is the sum of the counts. To split the names, walk the counts in order.
        /// </summary>
        public event OnGEMReqPPFmtSend OnGEMReqPPFmtSend;

        /// <summary>
        /// Adds a value array as long as the flat name array, so value j belongs to name j.
        /// </summary>
        public event OnGEMReqPPFmtSend2 OnGEMReqPPFmtSend2;

        public event OnGEMReqPPList OnGEMReqPPList;

        public event OnGEMReqPPLoadInquire OnGEMReqPPLoadInquire;

        /// <summary>
        /// The body arrives as a byte[] with no separate length argument; its Length is the nLength
        /// the engine passed.
        /// </summary>
        public event OnGEMReqPPSend OnGEMReqPPSend;

        public event OnGEMReqPPSendEx OnGEMReqPPSendEx;

        /// <summary>
        /// Names and values arrive as two parallel string arrays of nCount entries each.
        /// </summary>
        public event OnGEMReqRemoteCommand OnGEMReqRemoteCommand;

        /// <summary>
        /// Subscribers get seven parallel arrays of lCount entries each: one int[] and six
        /// string[].
        /// </summary>
        public event OnGEMRspAllECInfo OnGEMRspAllECInfo;

        public event OnGEMRspGetDateTime OnGEMRspGetDateTime;

        /// <summary>
        /// Subscribers get an int[] of nCount values copied out of native memory.
        /// </summary>
        public event OnGEMRspLoopback OnGEMRspLoopback;

        /// <summary>
        /// The body arrives as a byte[] without a length argument, as in OnGEMReqPPSend.
        /// </summary>
        public event OnGEMRspPP OnGEMRspPP;

        public event OnGEMRspPPEx OnGEMRspPPEx;

        /// <summary>
        /// Uses the same flat code, count and name layout as OnGEMReqPPFmtSend, without a message
        /// id.
        /// </summary>
        public event OnGEMRspPPFmt OnGEMRspPPFmt;

        /// <summary>
        /// Adds a value array that matches the flat name array entry for entry.
        /// </summary>
        public event OnGEMRspPPFmt2 OnGEMRspPPFmt2;

        public event OnGEMRspPPFmtSend OnGEMRspPPFmtSend;

        public event OnGEMRspPPFmtVerification OnGEMRspPPFmtVerification;

        public event OnGEMRspPPLoadInquire OnGEMRspPPLoadInquire;

        public event OnGEMRspPPSend OnGEMRspPPSend;

        public event OnGEMRspPPSendEx OnGEMRspPPSendEx;

        public event OnGEMSecondaryMsgReceived OnGEMSecondaryMsgReceived;

        public event OnGEMSpoolStateChanged OnGEMSpoolStateChanged;

        public event OnGEMTerminalMessage OnGEMTerminalMessage;

        /// <summary>
        /// Subscribers get a string[] of nCount messages, in the order of the native array.
        /// </summary>
        public event OnGEMTerminalMultiMessage OnGEMTerminalMultiMessage;

        public event OnSECSMessageReceived OnSECSMessageReceived;

        public event OnXGEMStateEvent OnXGEMStateEvent;

        public event OnGEMReportedEvent2 OnGEMReportedEvent2;

        public event OnRecvSignal OnRecvSignal;

        public event OnGEMReqEnhancedPPSend OnGEMReqEnhancedPPSend;

        public event OnGEMRspEnhancedPPSend OnGEMRspEnhancedPPSend;

        public event OnGEMReqEnhancedPP OnGEMReqEnhancedPP;

        public event OnGEMRspEnhancedPP OnGEMRspEnhancedPP;

        public event OnGEMReqEnhancedPPList OnGEMReqEnhancedPPList;

        /// <summary>
        /// Subscribers get a string[] of nCount ids, copied the same way as for OnGEMReqPPDelete.
        /// </summary>
        public event OnGEMReqEnhancedPPDelete OnGEMReqEnhancedPPDelete;

        public event OnCMSAccessModeStateChanged OnCMSAccessModeStateChanged;

        public event OnCMSAssociationStateChanged OnCMSAssociationStateChanged;

        public event OnCMSCancelAllCarrierOut OnCMSCancelAllCarrierOut;

        public event OnCMSCarrierAccessStatusChanged OnCMSCarrierAccessStatusChanged;

        public event OnCMSCarrierDeleted OnCMSCarrierDeleted;

        public event OnCMSCarrierIDStatusChanged OnCMSCarrierIDStatusChanged;

        public event OnCMSCarrierIDVerifyDisplay OnCMSCarrierIDVerifyDisplay;

        public event OnCMSCarrierInStart OnCMSCarrierInStart;

        public event OnCMSCarrierReCreated OnCMSCarrierReCreated;

        public event OnCMSCarrierVerifyFailed OnCMSCarrierVerifyFailed;

        /// <summary>
        /// The lot id and substrate id arrays are parallel and each nCount long; the slot map and
        /// usage stay single strings.
        /// </summary>
        public event OnCMSCarrierVerifySucceeded OnCMSCarrierVerifySucceeded;

        public event OnCMSReqCancelCarrier OnCMSReqCancelCarrier;

        public event OnCMSReqCancelCarrierAtPort OnCMSReqCancelCarrierAtPort;

        public event OnCMSReqCancelCarrierOut OnCMSReqCancelCarrierOut;

        public event OnCMSReqCarrierIn OnCMSReqCarrierIn;

        public event OnCMSReqCarrierOut OnCMSReqCarrierOut;

        public event OnCMSReqCarrierRelease OnCMSReqCarrierRelease;

        public event OnCMSReqCarrierTagReadData OnCMSReqCarrierTagReadData;

        public event OnCMSReqCarrierTagWriteData OnCMSReqCarrierTagWriteData;

        /// <summary>
        /// Subscribers get one nMode together with a string[] of nCount locations.
        /// </summary>
        public event OnCMSReqChangeAccess OnCMSReqChangeAccess;

        public event OnCMSReqChangeServiceStatus OnCMSReqChangeServiceStatus;

        public event OnCMSReservationStateChanged OnCMSReservationStateChanged;

        public event OnCMSRspBind OnCMSRspBind;

        public event OnCMSRspCancelBind OnCMSRspCancelBind;

        public event OnCMSRspCancelCarrier OnCMSRspCancelCarrier;

        public event OnCMSRspCarrierIn OnCMSRspCarrierIn;

        public event OnCMSRspCarrierOut OnCMSRspCarrierOut;

        public event OnCMSRspCarrierReCreate OnCMSRspCarrierReCreate;

        public event OnCMSRspChangeAccess OnCMSRspChangeAccess;

        public event OnCMSRspChangeServiceStatus OnCMSRspChangeServiceStatus;

        /// <summary>
        /// Carries the same parallel lot and substrate arrays as OnCMSCarrierVerifySucceeded, with
        /// nResult last.
        /// </summary>
        public event OnCMSRspProceedCarrier OnCMSRspProceedCarrier;

        /// <summary>
        /// Carries the same two parallel arrays of nCount entries, led by the nService integer.
        /// </summary>
        public event OnCMSServiceReceived OnCMSServiceReceived;

        public event OnCMSSlotMapStatusChanged OnCMSSlotMapStatusChanged;

        public event OnCMSSlotMapVerifyDisplay OnCMSSlotMapVerifyDisplay;

        public event OnCMSSubstrateCountChanged OnCMSSubstrateCountChanged;

        public event OnCMSTransferStateChanged OnCMSTransferStateChanged;

        public event OnCMSUsageChanged OnCMSUsageChanged;

        /// <summary>
        /// Subscribers get two arrays of nMtrlCount entries and two of nRcpParCount entries; the
        /// two counts are independent.
        /// </summary>
        public event OnPJCreated OnPJCreated;

        /// <summary>
        /// Same as OnPJCreated, except that the recipe values arrive as an int[] rather than a
        /// string[].
        /// </summary>
        public event OnPJCreatedEx OnPJCreatedEx;

        public event OnPJDeleted OnPJDeleted;

        public event OnPJManualStartDisplay OnPJManualStartDisplay;

        public event OnPJReqCommand OnPJReqCommand;

        public event OnPJReqSetMtrlOrder OnPJReqSetMtrlOrder;

        /// <summary>
        /// Recipe names and values arrive as two parallel string arrays of nRcpCount entries.
        /// </summary>
        public event OnPJReqSetRecipeVariable OnPJReqSetRecipeVariable;

        /// <summary>
        /// Recipe values arrive as an int[] that runs parallel to the names.
        /// </summary>
        public event OnPJReqSetRecipeVariableEx OnPJReqSetRecipeVariableEx;

        /// <summary>
        /// Subscribers get a string[] of nPJobCount ids and one nProcessStart for the whole call.
        /// </summary>
        public event OnPJReqSetStartMethod OnPJReqSetStartMethod;

        /// <summary>
        /// Per-job arrays hold nPJobCount entries. The material and parameter arrays are flattened,
        /// so use the per-job count arrays to split them job after job.
        /// </summary>
        public event OnPJReqVerify OnPJReqVerify;

        /// <summary>
        /// Same layout as OnPJReqVerify, except that the flattened parameter values are an int[].
        /// </summary>
        public event OnPJReqVerifyEx OnPJReqVerifyEx;

        public event OnPJRspCommand OnPJRspCommand;

        public event OnPJRspCreate OnPJRspCreate;

        /// <summary>
        /// Subscribers get a string[] of nPJobCount ids.
        /// </summary>
        public event OnPJRspGetAllJobID OnPJRspGetAllJobID;

        public event OnPJRspGetJob OnPJRspGetJob;

        public event OnPJRspGetJobEx OnPJRspGetJobEx;

        public event OnPJSettingUpStart OnPJSettingUpStart;

        public event OnPJStateChanged OnPJStateChanged;

        /// <summary>
        /// Subscribers get a string[] of nCountPRJob ids.
        /// </summary>
        public event OnCJCreated OnCJCreated;

        public event OnCJDeleted OnCJDeleted;

        public event OnCJGetHOQJob OnCJGetHOQJob;

        public event OnCJHOQJobChanged OnCJHOQJobChanged;

        public event OnCJManualStartDisplay OnCJManualStartDisplay;

        public event OnCJReqCommand OnCJReqCommand;

        /// <summary>
        /// Subscribers get two independent string arrays, sized by nCarrierCount and by nPJobCount.
        /// </summary>
        public event OnCJReqVerify OnCJReqVerify;

        public event OnCJRspCommand OnCJRspCommand;

        public event OnCJRspCreate OnCJRspCreate;

        /// <summary>
        /// Subscribers get a string[] of nCountCJob ids.
        /// </summary>
        public event OnCJRspGetAllJobID OnCJRspGetAllJobID;

        /// <summary>
        /// The id array holds nCountPRJob entries, and nResult follows it.
        /// </summary>
        public event OnCJRspGetJob OnCJRspGetJob;

        public event OnCJRspHOQJob OnCJRspHOQJob;

        public event OnCJRspSelect OnCJRspSelect;

        public event OnCJStateChanged OnCJStateChanged;

        public event OnSTSBatchLocStateChanged OnSTSBatchLocStateChanged;

        public event OnSTSConfirmDisplay OnSTSConfirmDisplay;

        public event OnSTSConfirmFailed OnSTSConfirmFailed;

        public event OnSTSConfirmSucceeded OnSTSConfirmSucceeded;

        public event OnSTSProcessingChanged OnSTSProcessingChanged;

        public event OnSTSReadingChanged OnSTSReadingChanged;

        public event OnSTSReqCancelSubstrate OnSTSReqCancelSubstrate;

        public event OnSTSReqCreateSubstrate OnSTSReqCreateSubstrate;

        public event OnSTSReqDeleteSubstrate OnSTSReqDeleteSubstrate;

        public event OnSTSReqUpdateSubstrate OnSTSReqUpdateSubstrate;

        public event OnSTSRspCancelSubstrate OnSTSRspCancelSubstrate;

        public event OnSTSRspCreateSubstrate OnSTSRspCreateSubstrate;

        public event OnSTSRspDeleteSubstrate OnSTSRspDeleteSubstrate;

        public event OnSTSSubstLocStateChanged OnSTSSubstLocStateChanged;

        public event OnSTSSubstrateCreated OnSTSSubstrateCreated;

        public event OnSTSSubstrateDeleted OnSTSSubstrateDeleted;

        public event OnSTSTransportChanged OnSTSTransportChanged;

        public event OnEPTStateChanged OnEPTStateChanged;

        /// <summary>
        /// Every Fire_ method copies its event into a local before the null test. A handler removed
        /// on another thread between the test and the call therefore cannot leave a null delegate
        /// to invoke, and with no subscribers the callback simply returns.
        /// </summary>
        private void Fire_GEMCommStateChanged(int nState)
        {
            OnGEMCommStateChanged handler = OnGEMCommStateChanged;
            if (handler != null)
            {
                handler(nState);
            }
        }

        /// <summary>
        /// Registered as CLR_ON_GEM_CONTROL_STATE_CHANGED. Like the comm-state raiser above, it
        /// hands a single state integer straight through without any range check.
        /// </summary>
        private void Fire_GEMControlStateChanged(int nState)
        {
            OnGEMControlStateChanged handler = OnGEMControlStateChanged;
            if (handler != null)
            {
                handler(nState);
            }
        }

        /// <summary>
        /// Both values arrive already converted by the delegate signature, and they are forwarded
        /// unchanged in the same order.
        /// </summary>
        private void Fire_GEMErrorEvent(string sInterfaceName, int nErrorCode)
        {
            OnGEMErrorEvent handler = OnGEMErrorEvent;
            if (handler != null)
            {
                handler(sInterfaceName, nErrorCode);
            }
        }

        /// <summary>
        /// nLevel is forwarded as received, with no mapping applied, so subscribers see the
        /// engine's raw value.
        /// </summary>
        private void Fire_GEMNotifyPerformanceWarning(int nLevel)
        {
            OnGEMNotifyPerformanceWarning handler = OnGEMNotifyPerformanceWarning;
            if (handler != null)
            {
                handler(nLevel);
            }
        }

        /// <summary>
        /// Forwards only the event id. Fire_GEMReportedEvent2 below is a separate registration that
        /// adds nSysbyte, and each one raises only its own event.
        /// </summary>
        private void Fire_GEMReportedEvent(int nEventID)
        {
            OnGEMReportedEvent handler = OnGEMReportedEvent;
            if (handler != null)
            {
                handler(nEventID);
            }
        }

        /// <summary>
        /// sSystemTime is forwarded as the engine's string and is not parsed into a DateTime, so
        /// checking its format is up to the subscriber.
        /// </summary>
        private void Fire_GEMReqDateTime(int nMsgId, string sSystemTime)
        {
            OnGEMReqDateTime handler = OnGEMReqDateTime;
            if (handler != null)
            {
                handler(nMsgId, sSystemTime);
            }
        }

        /// <summary>
        /// Carries only nMsgId. The method returns nothing, so the call hands no result back to the
        /// engine.
        /// </summary>
        private void Fire_GEMReqGetDateTime(int nMsgId)
        {
            OnGEMReqGetDateTime handler = OnGEMReqGetDateTime;
            if (handler != null)
            {
                handler(nMsgId);
            }
        }

        /// <summary>
        /// nFromState and nToState are forwarded in that order. The online raiser below has the
        /// same three-integer shape, so subscribing a handler to the wrong one of the two would
        /// still compile.
        /// </summary>
        private void Fire_GEMReqOffline(int nMsgId, int nFromState, int nToState)
        {
            OnGEMReqOffline handler = OnGEMReqOffline;
            if (handler != null)
            {
                handler(nMsgId, nFromState, nToState);
            }
        }

        /// <summary>
        /// Mirrors Fire_GEMReqOffline and is bound to CLR_ON_GEM_REQ_ONLINE.
        /// </summary>
        private void Fire_GEMReqOnline(int nMsgId, int nFromState, int nToState)
        {
            OnGEMReqOnline handler = OnGEMReqOnline;
            if (handler != null)
            {
                handler(nMsgId, nFromState, nToState);
            }
        }

        /// <summary>
        /// Forwards sPpid alone. Fire_GEMReqPPEx adds a recipe path and is registered separately
        /// under CLR_ON_GEM_REQ_PP_EX.
        /// </summary>
        private void Fire_GEMReqPP(int nMsgId, string sPpid)
        {
            OnGEMReqPP handler = OnGEMReqPP;
            if (handler != null)
            {
                handler(nMsgId, sPpid);
            }
        }

        private void Fire_GEMReqPPEx(int nMsgId, string sPpid, string sRecipePath)
        {
            OnGEMReqPPEx handler = OnGEMReqPPEx;
            if (handler != null)
            {
                handler(nMsgId, sPpid, sRecipePath);
            }
        }

        /// <summary>
        /// Takes the same two arguments as Fire_GEMReqPP but raises a different event. The engine
        /// tells the two apart only by the delegate type name each was registered under.
        /// </summary>
        private void Fire_GEMReqPPFmt(int nMsgId, string sPpid)
        {
            OnGEMReqPPFmt handler = OnGEMReqPPFmt;
            if (handler != null)
            {
                handler(nMsgId, sPpid);
            }
        }

        /// <summary>
        /// The message id is the only data. Fire_GEMReqEnhancedPPList has the same shape under its
        /// own registration.
        /// </summary>
        private void Fire_GEMReqPPList(int nMsgId)
        {
            OnGEMReqPPList handler = OnGEMReqPPList;
            if (handler != null)
            {
                handler(nMsgId);
            }
        }

        /// <summary>
        /// nLength is a plain integer here and no buffer is read, unlike Fire_GEMReqPPSend, where
        /// the length sizes a ReadBytes copy.
        /// </summary>
        private void Fire_GEMReqPPLoadInquire(int nMsgId, string sPpid, int nLength)
        {
            OnGEMReqPPLoadInquire handler = OnGEMReqPPLoadInquire;
            if (handler != null)
            {
                handler(nMsgId, sPpid, nLength);
            }
        }

        /// <summary>
        /// Passes a recipe path rather than a body, so no native memory is read here.
        /// </summary>
        private void Fire_GEMReqPPSendEx(int nMsgId, string sPpid, string sRecipePath)
        {
            OnGEMReqPPSendEx handler = OnGEMReqPPSendEx;
            if (handler != null)
            {
                handler(nMsgId, sPpid, sRecipePath);
            }
        }

        /// <summary>
        /// Unlike the request-side raisers, this response carries no message id.
        /// </summary>
        private void Fire_GEMRspGetDateTime(string sSystemTime)
        {
            OnGEMRspGetDateTime handler = OnGEMRspGetDateTime;
            if (handler != null)
            {
                handler(sSystemTime);
            }
        }

        private void Fire_GEMRspPPEx(string sPpid, string sRecipePath)
        {
            OnGEMRspPPEx handler = OnGEMRspPPEx;
            if (handler != null)
            {
                handler(sPpid, sRecipePath);
            }
        }

        /// <summary>
        /// nResult passes through unchanged and this class gives it no meaning. The next three Rsp
        /// raisers share the same (sPpid, nResult) shape.
        /// </summary>
        private void Fire_GEMRspPPFmtSend(string sPpid, int nResult)
        {
            OnGEMRspPPFmtSend handler = OnGEMRspPPFmtSend;
            if (handler != null)
            {
                handler(sPpid, nResult);
            }
        }

        private void Fire_GEMRspPPFmtVerification(string sPpid, int nResult)
        {
            OnGEMRspPPFmtVerification handler = OnGEMRspPPFmtVerification;
            if (handler != null)
            {
                handler(sPpid, nResult);
            }
        }

        private void Fire_GEMRspPPLoadInquire(string sPpid, int nResult)
        {
            OnGEMRspPPLoadInquire handler = OnGEMRspPPLoadInquire;
            if (handler != null)
            {
                handler(sPpid, nResult);
            }
        }

        private void Fire_GEMRspPPSend(string sPpid, int nResult)
        {
            OnGEMRspPPSend handler = OnGEMRspPPSend;
            if (handler != null)
            {
                handler(sPpid, nResult);
            }
        }

        /// <summary>
        /// Three values are forwarded, with nResult after the path.
        /// </summary>
        private void Fire_GEMRspPPSendEx(string sPpid, string sRecipePath, int nResult)
        {
            OnGEMRspPPSendEx handler = OnGEMRspPPSendEx;
            if (handler != null)
            {
                handler(sPpid, sRecipePath, nResult);
            }
        }

        /// <summary>
        /// All six values, three integers and then three strings, pass through in the order
        /// received, and none is checked or combined here.
        /// </summary>
        private void Fire_GEMSecondaryMsgReceived(int nS, int nF, int nSysbyte, string sParam1, string sParam2, string sParam3)
        {
            OnGEMSecondaryMsgReceived handler = OnGEMSecondaryMsgReceived;
            if (handler != null)
            {
                handler(nS, nF, nSysbyte, sParam1, sParam2, sParam3);
            }
        }

        /// <summary>
        /// The eight values are forwarded in the order received. sFullTime stays a string, and the
        /// counters are not checked against each other.
        /// </summary>
        private void Fire_GEMSpoolStateChanged(int nState, int nLoadState, int nUnloadState, string sFullTime, int nMaxTransmit, int nMsgNum, int nTotalNum, int nTransmitFail)
        {
            OnGEMSpoolStateChanged handler = OnGEMSpoolStateChanged;
            if (handler != null)
            {
                handler(nState, nLoadState, nUnloadState, sFullTime, nMaxTransmit, nMsgNum, nTotalNum, nTransmitFail);
            }
        }

        /// <summary>
        /// Handles the single-message form; Fire_GEMTerminalMultiMessage handles the form that
        /// carries a native string array.
        /// </summary>
        private void Fire_GEMTerminalMessage(int nTid, string sMsg)
        {
            OnGEMTerminalMessage handler = OnGEMTerminalMessage;
            if (handler != null)
            {
                handler(nTid, sMsg);
            }
        }

        /// <summary>
        /// Only identifiers and numbers arrive, so no message body is read here.
        /// </summary>
        private void Fire_SECSMessageReceived(int nObjectID, int nStream, int nFunction, int nSysbyte)
        {
            OnSECSMessageReceived handler = OnSECSMessageReceived;
            if (handler != null)
            {
                handler(nObjectID, nStream, nFunction, nSysbyte);
            }
        }

        private void Fire_XGEMStateEvent(int nState)
        {
            OnXGEMStateEvent handler = OnXGEMStateEvent;
            if (handler != null)
            {
                handler(nState);
            }
        }

        /// <summary>
        /// A separate registration from Fire_GEMReportedEvent, with nSysbyte added after the id.
        /// </summary>
        private void Fire_GEMReportedEvent2(int nEventID, int nSysbyte)
        {
            OnGEMReportedEvent2 handler = OnGEMReportedEvent2;
            if (handler != null)
            {
                handler(nEventID, nSysbyte);
            }
        }

        /// <summary>
        /// The two strings come first and nObjectID comes last.
        /// </summary>
        private void Fire_RecvSignal(string sFrom, string sSignal, int nObjectID)
        {
            OnRecvSignal handler = OnRecvSignal;
            if (handler != null)
            {
                handler(sFrom, sSignal, nObjectID);
            }
        }

        /// <summary>
        /// nLength is forwarded as a number alongside the path. Unlike Fire_GEMReqPPSend, no body
        /// buffer is copied.
        /// </summary>
        private void Fire_GEMReqEnhancedPPSend(int nMsgId, string sPpPath, string sPpid, int nLength, string sVersion)
        {
            OnGEMReqEnhancedPPSend handler = OnGEMReqEnhancedPPSend;
            if (handler != null)
            {
                handler(nMsgId, sPpPath, sPpid, nLength, sVersion);
            }
        }

        private void Fire_GEMRspEnhancedPPSend(string sPpid, int nResult)
        {
            OnGEMRspEnhancedPPSend handler = OnGEMRspEnhancedPPSend;
            if (handler != null)
            {
                handler(sPpid, nResult);
            }
        }

        private void Fire_GEMReqEnhancedPP(int nMsgId, string sPpid)
        {
            OnGEMReqEnhancedPP handler = OnGEMReqEnhancedPP;
            if (handler != null)
            {
                handler(nMsgId, sPpid);
            }
        }

        /// <summary>
        /// nResult comes first here, while the other Rsp raisers that carry nResult put it last, so
        /// handlers must follow this order.
        /// </summary>
        private void Fire_GEMRspEnhancedPP(int nResult, string sPpPath, string sPpid, int nLength, string sVersion)
        {
            OnGEMRspEnhancedPP handler = OnGEMRspEnhancedPP;
            if (handler != null)
            {
                handler(nResult, sPpPath, sPpid, nLength, sVersion);
            }
        }

        /// <summary>
        /// Carries only the message id, the same shape as Fire_GEMReqPPList, but under its own
        /// registration.
        /// </summary>
        private void Fire_GEMReqEnhancedPPList(int nMsgId)
        {
            OnGEMReqEnhancedPPList handler = OnGEMReqEnhancedPPList;
            if (handler != null)
            {
                handler(nMsgId);
            }
        }

        /// <summary>
        /// sLocID and nState pass through in that order. The association, reservation and transfer
        /// state raisers below share this (location, state) shape.
        /// </summary>
        private void Fire_CMSAccessModeStateChanged(string sLocID, int nState)
        {
            OnCMSAccessModeStateChanged handler = OnCMSAccessModeStateChanged;
            if (handler != null)
            {
                handler(sLocID, nState);
            }
        }

        private void Fire_CMSAssociationStateChanged(string sLocID, int nState)
        {
            OnCMSAssociationStateChanged handler = OnCMSAssociationStateChanged;
            if (handler != null)
            {
                handler(sLocID, nState);
            }
        }

        /// <summary>
        /// The only raiser with no arguments, so the handler learns nothing beyond the fact of the
        /// call.
        /// </summary>
        private void Fire_CMSCancelAllCarrierOut()
        {
            OnCMSCancelAllCarrierOut handler = OnCMSCancelAllCarrierOut;
            if (handler != null)
            {
                handler();
            }
        }

        /// <summary>
        /// sCarrierID comes last, after the state, here and in the carrier-id and slot-map status
        /// raisers.
        /// </summary>
        private void Fire_CMSCarrierAccessStatusChanged(string sLocID, int nState, string sCarrierID)
        {
            OnCMSCarrierAccessStatusChanged handler = OnCMSCarrierAccessStatusChanged;
            if (handler != null)
            {
                handler(sLocID, nState, sCarrierID);
            }
        }

        private void Fire_CMSCarrierDeleted(string sCarrierID)
        {
            OnCMSCarrierDeleted handler = OnCMSCarrierDeleted;
            if (handler != null)
            {
                handler(sCarrierID);
            }
        }

        private void Fire_CMSCarrierIDStatusChanged(string sLocID, int nState, string sCarrierID)
        {
            OnCMSCarrierIDStatusChanged handler = OnCMSCarrierIDStatusChanged;
            if (handler != null)
            {
                handler(sLocID, nState, sCarrierID);
            }
        }

        /// <summary>
        /// The four values go out in the order received; nType and nResult are raw integers that
        /// are not interpreted here.
        /// </summary>
        private void Fire_CMSCarrierIDVerifyDisplay(string sLocID, string sCarrierID, int nType, int nResult)
        {
            OnCMSCarrierIDVerifyDisplay handler = OnCMSCarrierIDVerifyDisplay;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nType, nResult);
            }
        }

        private void Fire_CMSCarrierInStart(string sLocID, string sCarrierID)
        {
            OnCMSCarrierInStart handler = OnCMSCarrierInStart;
            if (handler != null)
            {
                handler(sLocID, sCarrierID);
            }
        }

        private void Fire_CMSCarrierReCreated(string sLocID, string sCarrierID)
        {
            OnCMSCarrierReCreated handler = OnCMSCarrierReCreated;
            if (handler != null)
            {
                handler(sLocID, sCarrierID);
            }
        }

        /// <summary>
        /// nVerifyType comes first and nFailReason last. The success counterpart,
        /// Fire_CMSCarrierVerifySucceeded, also reads native string arrays.
        /// </summary>
        private void Fire_CMSCarrierVerifyFailed(int nVerifyType, string sLocID, string sCarrierID, int nFailReason)
        {
            OnCMSCarrierVerifyFailed handler = OnCMSCarrierVerifyFailed;
            if (handler != null)
            {
                handler(nVerifyType, sLocID, sCarrierID, nFailReason);
            }
        }

        private void Fire_CMSReqCancelCarrier(int nMsgId, string sLocID, string sCarrierID)
        {
            OnCMSReqCancelCarrier handler = OnCMSReqCancelCarrier;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID);
            }
        }

        private void Fire_CMSReqCancelCarrierAtPort(int nMsgId, string sLocID)
        {
            OnCMSReqCancelCarrierAtPort handler = OnCMSReqCancelCarrierAtPort;
            if (handler != null)
            {
                handler(nMsgId, sLocID);
            }
        }

        private void Fire_CMSReqCancelCarrierOut(int nMsgId, string sCarrierID)
        {
            OnCMSReqCancelCarrierOut handler = OnCMSReqCancelCarrierOut;
            if (handler != null)
            {
                handler(nMsgId, sCarrierID);
            }
        }

        private void Fire_CMSReqCarrierIn(int nMsgId, string sLocID, string sCarrierID)
        {
            OnCMSReqCarrierIn handler = OnCMSReqCarrierIn;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID);
            }
        }

        private void Fire_CMSReqCarrierOut(int nMsgId, string sLocID, string sCarrierID)
        {
            OnCMSReqCarrierOut handler = OnCMSReqCarrierOut;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID);
            }
        }

        private void Fire_CMSReqCarrierRelease(int nMsgId, string sLocID, string sCarrierID)
        {
            OnCMSReqCarrierRelease handler = OnCMSReqCarrierRelease;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID);
            }
        }

        /// <summary>
        /// nLength is only forwarded. sDataSeg arrives as a string, so nLength sizes no native read
        /// here.
        /// </summary>
        private void Fire_CMSReqCarrierTagReadData(int nMsgId, string sLocID, string sCarrierID, string sDataSeg, int nLength)
        {
            OnCMSReqCarrierTagReadData handler = OnCMSReqCarrierTagReadData;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);
            }
        }

        /// <summary>
        /// sData arrives as a string rather than as a byte block, so no ReadBytes copy is made.
        /// nLength passes through unchanged and is not compared with sData.
        /// </summary>
        private void Fire_CMSReqCarrierTagWriteData(int nMsgId, string sLocID, string sCarrierID, string sDataSeg, int nLength, string sData)
        {
            OnCMSReqCarrierTagWriteData handler = OnCMSReqCarrierTagWriteData;
            if (handler != null)
            {
                handler(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);
            }
        }

        private void Fire_CMSReqChangeServiceStatus(int nMsgId, string sLocID, int nState)
        {
            OnCMSReqChangeServiceStatus handler = OnCMSReqChangeServiceStatus;
            if (handler != null)
            {
                handler(nMsgId, sLocID, nState);
            }
        }

        private void Fire_CMSReservationStateChanged(string sLocID, int nState)
        {
            OnCMSReservationStateChanged handler = OnCMSReservationStateChanged;
            if (handler != null)
            {
                handler(sLocID, nState);
            }
        }

        private void Fire_CMSRspBind(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspBind handler = OnCMSRspBind;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        private void Fire_CMSRspCancelBind(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspCancelBind handler = OnCMSRspCancelBind;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        private void Fire_CMSRspCancelCarrier(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspCancelCarrier handler = OnCMSRspCancelCarrier;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        private void Fire_CMSRspCarrierIn(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspCarrierIn handler = OnCMSRspCarrierIn;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        private void Fire_CMSRspCarrierOut(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspCarrierOut handler = OnCMSRspCarrierOut;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        private void Fire_CMSRspCarrierReCreate(string sLocID, string sCarrierID, int nResult)
        {
            OnCMSRspCarrierReCreate handler = OnCMSRspCarrierReCreate;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nResult);
            }
        }

        /// <summary>
        /// nMode comes before the location, unlike the other CMS Rsp raisers, which start with
        /// sLocID.
        /// </summary>
        private void Fire_CMSRspChangeAccess(int nMode, string sLocID, int nResult)
        {
            OnCMSRspChangeAccess handler = OnCMSRspChangeAccess;
            if (handler != null)
            {
                handler(nMode, sLocID, nResult);
            }
        }

        private void Fire_CMSRspChangeServiceStatus(string sLocID, int nState, int nResult)
        {
            OnCMSRspChangeServiceStatus handler = OnCMSRspChangeServiceStatus;
            if (handler != null)
            {
                handler(sLocID, nState, nResult);
            }
        }

        private void Fire_CMSSlotMapStatusChanged(string sLocID, int nState, string sCarrierID)
        {
            OnCMSSlotMapStatusChanged handler = OnCMSSlotMapStatusChanged;
            if (handler != null)
            {
                handler(sLocID, nState, sCarrierID);
            }
        }

        /// <summary>
        /// sSlotMap and sRealMap both arrive as strings and are forwarded without being compared
        /// here.
        /// </summary>
        private void Fire_CMSSlotMapVerifyDisplay(string sLocID, string sCarrierID, int nType, string sSlotMap, string sRealMap, int nResult)
        {
            OnCMSSlotMapVerifyDisplay handler = OnCMSSlotMapVerifyDisplay;
            if (handler != null)
            {
                handler(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult);
            }
        }

        /// <summary>
        /// Raises OnCMSSubstrateCountChanged. CreateCtrl binds it by this exact method name, so
        /// renaming it means editing that binding as well.
        /// </summary>
        private void Fire_CMSSuIntPtrateCountChanged(string sCarrierID, int nSubstCount)
        {
            OnCMSSubstrateCountChanged handler = OnCMSSubstrateCountChanged;
            if (handler != null)
            {
                handler(sCarrierID, nSubstCount);
            }
        }

        private void Fire_CMSTransferStateChanged(string sLocID, int nState)
        {
            OnCMSTransferStateChanged handler = OnCMSTransferStateChanged;
            if (handler != null)
            {
                handler(sLocID, nState);
            }
        }

        private void Fire_CMSUsageChanged(string sCarrierID, string sUsage)
        {
            OnCMSUsageChanged handler = OnCMSUsageChanged;
            if (handler != null)
            {
                handler(sCarrierID, sUsage);
            }
        }

        private void Fire_PJDeleted(string sPJobID)
        {
            OnPJDeleted handler = OnPJDeleted;
            if (handler != null)
            {
                handler(sPJobID);
            }
        }

        private void Fire_PJManualStartDisplay(string sPJobID)
        {
            OnPJManualStartDisplay handler = OnPJManualStartDisplay;
            if (handler != null)
            {
                handler(sPJobID);
            }
        }

        /// <summary>
        /// nCommand is forwarded raw and is not checked against any set of commands.
        /// </summary>
        private void Fire_PJReqCommand(int nMsgId, string sPJobID, int nCommand)
        {
            OnPJReqCommand handler = OnPJReqCommand;
            if (handler != null)
            {
                handler(nMsgId, sPJobID, nCommand);
            }
        }

        private void Fire_PJReqSetMtrlOrder(int nMsgId, int nMtrlOrder)
        {
            OnPJReqSetMtrlOrder handler = OnPJReqSetMtrlOrder;
            if (handler != null)
            {
                handler(nMsgId, nMtrlOrder);
            }
        }

        private void Fire_PJRspCommand(string sPRJobID, int nCommand, int nResult)
        {
            OnPJRspCommand handler = OnPJRspCommand;
            if (handler != null)
            {
                handler(sPRJobID, nCommand, nResult);
            }
        }

        private void Fire_PJRspCreate(string sPJobID, int nResult)
        {
            OnPJRspCreate handler = OnPJRspCreate;
            if (handler != null)
            {
                handler(sPJobID, nResult);
            }
        }

        private void Fire_PJSettingUpStart(string sPJobID)
        {
            OnPJSettingUpStart handler = OnPJSettingUpStart;
            if (handler != null)
            {
                handler(sPJobID);
            }
        }

        private void Fire_PJStateChanged(string sPJobID, int nState)
        {
            OnPJStateChanged handler = OnPJStateChanged;
            if (handler != null)
            {
                handler(sPJobID, nState);
            }
        }

        private void Fire_CJDeleted(string sCJobID)
        {
            OnCJDeleted handler = OnCJDeleted;
            if (handler != null)
            {
                handler(sCJobID);
            }
        }

        /// <summary>
        /// Shares its one-string shape with Fire_CJHOQJobChanged, but the two raise different
        /// events.
        /// </summary>
        private void Fire_CJGetHOQJob(string sCJobID)
        {
            OnCJGetHOQJob handler = OnCJGetHOQJob;
            if (handler != null)
            {
                handler(sCJobID);
            }
        }

        private void Fire_CJHOQJobChanged(string sCJobID)
        {
            OnCJHOQJobChanged handler = OnCJHOQJobChanged;
            if (handler != null)
            {
                handler(sCJobID);
            }
        }

        private void Fire_CJManualStartDisplay(string sCJobID)
        {
            OnCJManualStartDisplay handler = OnCJManualStartDisplay;
            if (handler != null)
            {
                handler(sCJobID);
            }
        }

        /// <summary>
        /// Carries one command parameter as a name and value string pair rather than as arrays, so
        /// nothing is read from native memory.
        /// </summary>
        private void Fire_CJReqCommand(int nMsgId, string sCJobID, int nCommand, string sCPName, string sCPVal)
        {
            OnCJReqCommand handler = OnCJReqCommand;
            if (handler != null)
            {
                handler(nMsgId, sCJobID, nCommand, sCPName, sCPVal);
            }
        }

        private void Fire_CJRspCommand(string sCJobID, int nCommand, int nResult)
        {
            OnCJRspCommand handler = OnCJRspCommand;
            if (handler != null)
            {
                handler(sCJobID, nCommand, nResult);
            }
        }

        private void Fire_CJRspCreate(string sCJobID, int nResult)
        {
            OnCJRspCreate handler = OnCJRspCreate;
            if (handler != null)
            {
                handler(sCJobID, nResult);
            }
        }

        private void Fire_CJRspHOQJob(string sCJobID, int nResult)
        {
            OnCJRspHOQJob handler = OnCJRspHOQJob;
            if (handler != null)
            {
                handler(sCJobID, nResult);
            }
        }

        private void Fire_CJRspSelect(string sCJobID, int nResult)
        {
            OnCJRspSelect handler = OnCJRspSelect;
            if (handler != null)
            {
                handler(sCJobID, nResult);
            }
        }

        private void Fire_CJStateChanged(string sCJobID, int nState)
        {
            OnCJStateChanged handler = OnCJStateChanged;
            if (handler != null)
            {
                handler(sCJobID, nState);
            }
        }

        private void Fire_STSBatchLocStateChanged(string sBatchLocID, int nState)
        {
            OnSTSBatchLocStateChanged handler = OnSTSBatchLocStateChanged;
            if (handler != null)
            {
                handler(sBatchLocID, nState);
            }
        }

        /// <summary>
        /// Forwards three strings in the order received. Fire_STSConfirmSucceeded has the same
        /// shape under its own registration, and the failed form drops sReadSubstID.
        /// </summary>
        private void Fire_STSConfirmDisplay(string sSubstLocID, string sSuIntPtrateID, string sReadSubstID)
        {
            OnSTSConfirmDisplay handler = OnSTSConfirmDisplay;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, sReadSubstID);
            }
        }

        private void Fire_STSConfirmFailed(string sSubstLocID, string sSuIntPtrateID)
        {
            OnSTSConfirmFailed handler = OnSTSConfirmFailed;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID);
            }
        }

        private void Fire_STSConfirmSucceeded(string sSubstLocID, string sSuIntPtrateID, string sReadSubstID)
        {
            OnSTSConfirmSucceeded handler = OnSTSConfirmSucceeded;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, sReadSubstID);
            }
        }

        private void Fire_STSProcessingChanged(string sSubstLocID, string sSuIntPtrateID, int nState)
        {
            OnSTSProcessingChanged handler = OnSTSProcessingChanged;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nState);
            }
        }

        private void Fire_STSReadingChanged(string sSubstLocID, string sSuIntPtrateID, int nState)
        {
            OnSTSReadingChanged handler = OnSTSReadingChanged;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nState);
            }
        }

        /// <summary>
        /// CreateCtrl binds the STS substrate raisers below under these method spellings to
        /// delegate types named Substrate. The engine sees only the delegate type names.
        /// </summary>
        private void Fire_STSReqCancelSuIntPtrate(int nMsgId, string sSubstLocID, string sSuIntPtrateID)
        {
            OnSTSReqCancelSubstrate handler = OnSTSReqCancelSubstrate;
            if (handler != null)
            {
                handler(nMsgId, sSubstLocID, sSuIntPtrateID);
            }
        }

        private void Fire_STSReqCreateSuIntPtrate(int nMsgId, string sSubstLocID, string sSuIntPtrateID)
        {
            OnSTSReqCreateSubstrate handler = OnSTSReqCreateSubstrate;
            if (handler != null)
            {
                handler(nMsgId, sSubstLocID, sSuIntPtrateID);
            }
        }

        private void Fire_STSReqDeleteSuIntPtrate(int nMsgId, string sSubstLocID, string sSuIntPtrateID)
        {
            OnSTSReqDeleteSubstrate handler = OnSTSReqDeleteSubstrate;
            if (handler != null)
            {
                handler(nMsgId, sSubstLocID, sSuIntPtrateID);
            }
        }

        /// <summary>
        /// The three state integers follow the two identifiers in the same order
        /// Fire_STSSuIntPtrateCreated uses: type, transport state, processing state.
        /// </summary>
        private void Fire_STSReqUpdateSuIntPtrate(int nMsgId, string sSubstLocID, string sSuIntPtrateID, int nSubstType, int nTransportState, int nProcessingState)
        {
            OnSTSReqUpdateSubstrate handler = OnSTSReqUpdateSubstrate;
            if (handler != null)
            {
                handler(nMsgId, sSubstLocID, sSuIntPtrateID, nSubstType, nTransportState, nProcessingState);
            }
        }

        private void Fire_STSRspCancelSuIntPtrate(string sSubstLocID, string sSuIntPtrateID, int nResult)
        {
            OnSTSRspCancelSubstrate handler = OnSTSRspCancelSubstrate;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nResult);
            }
        }

        private void Fire_STSRspCreateSuIntPtrate(string sSubstLocID, string sSuIntPtrateID, int nResult)
        {
            OnSTSRspCreateSubstrate handler = OnSTSRspCreateSubstrate;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nResult);
            }
        }

        private void Fire_STSRspDeleteSuIntPtrate(string sSubstLocID, string sSuIntPtrateID, int nResult)
        {
            OnSTSRspDeleteSubstrate handler = OnSTSRspDeleteSubstrate;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nResult);
            }
        }

        private void Fire_STSSubstLocStateChanged(string sSubstLocID, int nState)
        {
            OnSTSSubstLocStateChanged handler = OnSTSSubstLocStateChanged;
            if (handler != null)
            {
                handler(sSubstLocID, nState);
            }
        }

        private void Fire_STSSuIntPtrateCreated(string sSubstLocID, string sSuIntPtrateID, int nSubstType, int nTransportState, int nProcessingState)
        {
            OnSTSSubstrateCreated handler = OnSTSSubstrateCreated;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nSubstType, nTransportState, nProcessingState);
            }
        }

        private void Fire_STSSuIntPtrateDeleted(string sSuIntPtrateID)
        {
            OnSTSSubstrateDeleted handler = OnSTSSubstrateDeleted;
            if (handler != null)
            {
                handler(sSuIntPtrateID);
            }
        }

        private void Fire_STSTransportChanged(string sSubstLocID, string sSuIntPtrateID, int nState)
        {
            OnSTSTransportChanged handler = OnSTSTransportChanged;
            if (handler != null)
            {
                handler(sSubstLocID, sSuIntPtrateID, nState);
            }
        }

        /// <summary>
        /// Forwards the state integer between two strings, in the order received.
        /// </summary>
        private void Fire_EPTStateChanged(string sEPTTrackerID, int nState, string sTaskName)
        {
            OnEPTStateChanged handler = OnEPTStateChanged;
            if (handler != null)
            {
                handler(sEPTTrackerID, nState, sTaskName);
            }
        }

        /// <summary>
        /// The Fire_ methods of callbacks that carry native arrays copy each array into a managed
        /// one, reading exactly as many entries as its count gives. The native blocks belong to the
        /// engine and are valid only during the callback, so nothing keeps a pointer to them.
        /// </summary>
        private void Fire_GEMECVChanged(int nCount, nint pnEcIds, nint psVals)
        {
            // The handler is tested before any read, so with no subscribers the native arrays are
            // never touched.
            OnGEMECVChanged handler = OnGEMECVChanged;
            if (handler != null)
            {
                // Both arrays are read with the same nCount. For example, nCount 2 gives an int[2]
                // from the 8 bytes at pnEcIds and a string[2] from two pointers at psVals. A count
                // of zero yields empty arrays without dereferencing either pointer.
                handler(nCount, ReadInts(pnEcIds, nCount), ReadStrings(psVals, nCount));
            }
        }

        private void Fire_GEMReqChangeECV(int nMsgId, int nCount, nint pnEcIds, nint psVals)
        {
            OnGEMReqChangeECV handler = OnGEMReqChangeECV;
            if (handler != null)
            {
                // Makes the same copy as Fire_GEMECVChanged, with nMsgId passed first.
                handler(nMsgId, nCount, ReadInts(pnEcIds, nCount), ReadStrings(psVals, nCount));
            }
        }

        private void Fire_GEMReqPPDelete(int nMsgId, int nCount, nint psPpid)
        {
            OnGEMReqPPDelete handler = OnGEMReqPPDelete;
            if (handler != null)
            {
                // psPpid is a block of nCount string pointers. A zero entry in it becomes a null
                // string in the copy, because PtrToStringAnsi returns null for a zero pointer.
                handler(nMsgId, nCount, ReadStrings(psPpid, nCount));
            }
        }

        /// <summary>
        /// psParamNames is one array for all codes; entry i of pnParamCount gives how many of its
        /// names belong to code i, so it holds the sum of the counts.
        /// </summary>
        private void Fire_GEMReqPPFmtSend(int nMsgId, string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames)
        {
            OnGEMReqPPFmtSend handler = OnGEMReqPPFmtSend;
            if (handler != null)
            {
                // The per-code counts are read first because their total sizes the flat name
                // array.
                int[] pnCount = ReadInts(pnParamCount, nCount);
                // For example, nCount 2 with pnParamCount [3, 1] reads two codes and then 3 + 1 =
                // 4 names: the first three belong to code 0 and the last to code 1. Sum uses
                // checked arithmetic, so counts that add up past int.MaxValue throw
                // OverflowException instead of wrapping.
                handler(nMsgId, sPpid, sMdln, sSoftRev, nCount, ReadStrings(psCCode, nCount), pnCount, ReadStrings(psParamNames, pnCount.Sum()));
            }
        }

        private void Fire_GEMReqPPFmtSend2(int nMsgId, string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames, nint psParamValues)
        {
            OnGEMReqPPFmtSend2 handler = OnGEMReqPPFmtSend2;
            if (handler != null)
            {
                // Uses the same count-first read as Fire_GEMReqPPFmtSend; the values need the same
                // total.
                int[] pnCount = ReadInts(pnParamCount, nCount);
                // Names and values are both read with the summed count, so value j pairs with name
                // j. With counts [2, 0, 1], each array holds 3 entries and code 1 contributes
                // none.
                handler(nMsgId, sPpid, sMdln, sSoftRev, nCount, ReadStrings(psCCode, nCount), pnCount, ReadStrings(psParamNames, pnCount.Sum()), ReadStrings(psParamValues, pnCount.Sum()));
            }
        }

        /// <summary>
        /// The recipe body is raw data, read by its length and not as a string.
        /// </summary>
        private void Fire_GEMReqPPSend(int nMsgId, string sPpid, int nLength, nint pbBody)
        {
            OnGEMReqPPSend handler = OnGEMReqPPSend;
            if (handler != null)
            {
                // nLength 0 gives an empty array without reading pbBody. A negative length makes
                // the byte[] allocation throw OverflowException inside the callback.
                handler(nMsgId, sPpid, ReadBytes(pbBody, nLength));
            }
        }

        private void Fire_GEMReqRemoteCommand(int nMsgId, string sRcmd, int nCount, nint psNames, nint psVals)
        {
            OnGEMReqRemoteCommand handler = OnGEMReqRemoteCommand;
            if (handler != null)
            {
                // Names and values are two parallel arrays of nCount entries, and entry i of each
                // belongs together.
                handler(nMsgId, sRcmd, nCount, ReadStrings(psNames, nCount), ReadStrings(psVals, nCount));
            }
        }

        private void Fire_GEMRspAllECInfo(int lCount, nint plVid, nint psName, nint psValue, nint psDefault, nint psMin, nint psMax, nint psUnit)
        {
            OnGEMRspAllECInfo handler = OnGEMRspAllECInfo;
            if (handler != null)
            {
                // Reads seven parallel arrays, each of lCount entries: the ids as 32-bit integers
                // and the rest as strings. For example, lCount 3 yields 3 ints and 18 strings, and
                // entry i across all seven belongs together.
                handler(lCount, ReadInts(plVid, lCount), ReadStrings(psName, lCount), ReadStrings(psValue, lCount), ReadStrings(psDefault, lCount), ReadStrings(psMin, lCount), ReadStrings(psMax, lCount), ReadStrings(psUnit, lCount));
            }
        }

        private void Fire_GEMRspLoopback(int nCount, nint pnAbs)
        {
            OnGEMRspLoopback handler = OnGEMRspLoopback;
            if (handler != null)
            {
                // pnAbs is read as 32-bit integers spaced four bytes apart.
                handler(nCount, ReadInts(pnAbs, nCount));
            }
        }

        private void Fire_GEMRspPP(string sPpid, int nLength, nint pbBody)
        {
            OnGEMRspPP handler = OnGEMRspPP;
            if (handler != null)
            {
                // The response body carries no message id, and nLength bytes are copied the same
                // way as on the request side.
                handler(sPpid, ReadBytes(pbBody, nLength));
            }
        }

        private void Fire_GEMRspPPFmt(string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames)
        {
            OnGEMRspPPFmt handler = OnGEMRspPPFmt;
            if (handler != null)
            {
                int[] pnCount = ReadInts(pnParamCount, nCount);
                // Uses the same code, count and name layout as Fire_GEMReqPPFmtSend, without a
                // message id.
                handler(sPpid, sMdln, sSoftRev, nCount, ReadStrings(psCCode, nCount), pnCount, ReadStrings(psParamNames, pnCount.Sum()));
            }
        }

        private void Fire_GEMRspPPFmt2(string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames, nint psParamValues)
        {
            OnGEMRspPPFmt2 handler = OnGEMRspPPFmt2;
            if (handler != null)
            {
                int[] pnCount = ReadInts(pnParamCount, nCount);
                // pnCount.Sum() runs twice on the same array, so the name and value arrays always
                // come out the same length.
                handler(sPpid, sMdln, sSoftRev, nCount, ReadStrings(psCCode, nCount), pnCount, ReadStrings(psParamNames, pnCount.Sum()), ReadStrings(psParamValues, pnCount.Sum()));
            }
        }

        private void Fire_GEMTerminalMultiMessage(int nTid, int nCount, nint psMsg)
        {
            OnGEMTerminalMultiMessage handler = OnGEMTerminalMultiMessage;
            if (handler != null)
            {
                // Reads nCount string pointers and keeps their order in the copy.
                handler(nTid, nCount, ReadStrings(psMsg, nCount));
            }
        }

        private void Fire_GEMReqEnhancedPPDelete(int nMsgId, int nCount, nint psPpIDs)
        {
            OnGEMReqEnhancedPPDelete handler = OnGEMReqEnhancedPPDelete;
            if (handler != null)
            {
                // Reads the ids the same way as Fire_GEMReqPPDelete, nCount string pointers long.
                handler(nMsgId, nCount, ReadStrings(psPpIDs, nCount));
            }
        }

        private void Fire_CMSCarrierVerifySucceeded(int nVerifyType, string sLocID, string sCarrierID, string sSlotMap, int nCount, nint psLotID, nint psSubstrateID, string sUsage)
        {
            OnCMSCarrierVerifySucceeded handler = OnCMSCarrierVerifySucceeded;
            if (handler != null)
            {
                // psLotID and psSubstrateID are parallel arrays, both nCount long. sSlotMap and
                // sUsage arrive as plain strings and are not split.
                handler(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, ReadStrings(psLotID, nCount), ReadStrings(psSubstrateID, nCount), sUsage);
            }
        }

        private void Fire_CMSReqChangeAccess(int nMsgId, int nMode, int nCount, nint psLocID)
        {
            OnCMSReqChangeAccess handler = OnCMSReqChangeAccess;
            if (handler != null)
            {
                // Reads one location string per entry, nCount of them, and passes them with the
                // single nMode.
                handler(nMsgId, nMode, nCount, ReadStrings(psLocID, nCount));
            }
        }

        private void Fire_CMSRspProceedCarrier(string sLocID, string sCarrierID, int nCount, nint psLotID, nint psSubstrateID, string sUsage, int nResult)
        {
            OnCMSRspProceedCarrier handler = OnCMSRspProceedCarrier;
            if (handler != null)
            {
                // Reads the same two parallel arrays as the verify-succeeded raiser, with nResult
                // forwarded last after sUsage.
                handler(sLocID, sCarrierID, nCount, ReadStrings(psLotID, nCount), ReadStrings(psSubstrateID, nCount), sUsage, nResult);
            }
        }

        private void Fire_CMSServiceReceived(int nService, string sLocID, string sCarrierID, string sSlotMap, int nCount, nint psLotID, nint psSubstrateID, string sUsage)
        {
            OnCMSServiceReceived handler = OnCMSServiceReceived;
            if (handler != null)
            {
                // nService leads, and the rest matches the verify-succeeded layout: two nCount
                // arrays between plain strings.
                handler(nService, sLocID, sCarrierID, sSlotMap, nCount, ReadStrings(psLotID, nCount), ReadStrings(psSubstrateID, nCount), sUsage);
            }
        }

        private void Fire_PJCreated(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint psRcpParValue)
        {
            OnPJCreated handler = OnPJCreated;
            if (handler != null)
            {
                // Material ids and slot infos both use nMtrlCount, and recipe names and values
                // both use nRcpParCount; the two counts are independent. For example, nMtrlCount 2
                // and nRcpParCount 3 give two arrays of 2 entries and two of 3.
                handler(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, ReadStrings(psMtrlID, nMtrlCount), ReadStrings(psSlotInfo, nMtrlCount), nRcpMethod, sRcpID, nRcpParCount, ReadStrings(psRcpParName, nRcpParCount), ReadStrings(psRcpParValue, nRcpParCount));
            }
        }

        private void Fire_PJCreatedEx(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint pnRcpParValue)
        {
            OnPJCreatedEx handler = OnPJCreatedEx;
            if (handler != null)
            {
                // In this Ex form, recipe values are read through ReadInts as 32-bit integers
                // rather than as string pointers; everything else matches Fire_PJCreated.
                handler(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, ReadStrings(psMtrlID, nMtrlCount), ReadStrings(psSlotInfo, nMtrlCount), nRcpMethod, sRcpID, nRcpParCount, ReadStrings(psRcpParName, nRcpParCount), ReadInts(pnRcpParValue, nRcpParCount));
            }
        }

        private void Fire_PJReqSetRecipeVariable(int nMsgId, string sPJobID, int nRcpCount, nint psRcpParName, nint psRcpParValue)
        {
            OnPJReqSetRecipeVariable handler = OnPJReqSetRecipeVariable;
            if (handler != null)
            {
                // Names and values are both read with nRcpCount, so they come out parallel.
                handler(nMsgId, sPJobID, nRcpCount, ReadStrings(psRcpParName, nRcpCount), ReadStrings(psRcpParValue, nRcpCount));
            }
        }

        private void Fire_PJReqSetRecipeVariableEx(int nMsgId, string sPJobID, int nRcpCount, nint psRcpParName, nint pnRcpParValue)
        {
            OnPJReqSetRecipeVariableEx handler = OnPJReqSetRecipeVariableEx;
            if (handler != null)
            {
                // Values are read as 32-bit integers, four bytes apart, while the names are read
                // as string pointers.
                handler(nMsgId, sPJobID, nRcpCount, ReadStrings(psRcpParName, nRcpCount), ReadInts(pnRcpParValue, nRcpCount));
            }
        }

        private void Fire_PJReqSetStartMethod(int nMsgId, int nPJobCount, nint psPJobID, int nProcessStart)
        {
            OnPJReqSetStartMethod handler = OnPJReqSetStartMethod;
            if (handler != null)
            {
                // The id array is nPJobCount long, and nProcessStart is a single integer for the
                // whole call, not one per job.
                handler(nMsgId, nPJobCount, ReadStrings(psPJobID, nPJobCount), nProcessStart);
            }
        }

        /// <summary>
        /// Every pointer holds one entry per job. Material and recipe-parameter entries are
        /// themselves arrays, sized by the job's pnMtrlCount and pnRcpParCount entries; they are
        /// handed on as one array each, job after job.
        /// </summary>
        private void Fire_PJReqVerify(int nMsgId, int nPJobCount, nint psPJobID, nint pnMtrlFormat, nint pnAutoStart, nint pnMtrlOrder, nint pnMtrlCount, nint psMtrlID, nint psSlotInfo, nint pnRcpMethod, nint psRcpID, nint pnRcpParCount, nint psRcpParName, nint psRcpParValue)
        {
            OnPJReqVerify handler = OnPJReqVerify;
            if (handler != null)
            {
                // The per-job material counts are read first. They size the inner arrays that the
                // int[] overloads walk below.
                int[] pnMtrl = ReadInts(pnMtrlCount, nPJobCount);
                // The recipe-parameter counts per job are read the same way and are independent of
                // the material counts.
                int[] pnRcpPar = ReadInts(pnRcpParCount, nPJobCount);
                // Per-job values are read with nPJobCount, and the nested ones are flattened. For
                // example, 2 jobs with material counts [2, 1] and parameter counts [0, 3] give 3
                // material ids, 3 slot infos, 3 parameter names and 3 values, with the first job
                // owning none of the parameters.
                handler(nMsgId, nPJobCount, ReadStrings(psPJobID, nPJobCount), ReadInts(pnMtrlFormat, nPJobCount), ReadInts(pnAutoStart, nPJobCount), ReadInts(pnMtrlOrder, nPJobCount), pnMtrl, ReadStrings(psMtrlID, pnMtrl), ReadStrings(psSlotInfo, pnMtrl), ReadInts(pnRcpMethod, nPJobCount), ReadStrings(psRcpID, nPJobCount), pnRcpPar, ReadStrings(psRcpParName, pnRcpPar), ReadStrings(psRcpParValue, pnRcpPar));
            }
        }

        private void Fire_PJReqVerifyEx(int nMsgId, int nPJobCount, nint psPJobID, nint pnMtrlFormat, nint pnAutoStart, nint pnMtrlOrder, nint pnMtrlCount, nint psMtrlID, nint psSlotInfo, nint pnRcpMethod, nint psRcpID, nint pnRcpParCount, nint psRcpParName, nint pnRcpParValue)
        {
            OnPJReqVerifyEx handler = OnPJReqVerifyEx;
            if (handler != null)
            {
                int[] pnMtrl = ReadInts(pnMtrlCount, nPJobCount);
                int[] pnRcpPar = ReadInts(pnRcpParCount, nPJobCount);
                // Differs from Fire_PJReqVerify only in the last array, which is read as nested
                // 32-bit integers through the int[] overload of ReadInts.
                handler(nMsgId, nPJobCount, ReadStrings(psPJobID, nPJobCount), ReadInts(pnMtrlFormat, nPJobCount), ReadInts(pnAutoStart, nPJobCount), ReadInts(pnMtrlOrder, nPJobCount), pnMtrl, ReadStrings(psMtrlID, pnMtrl), ReadStrings(psSlotInfo, pnMtrl), ReadInts(pnRcpMethod, nPJobCount), ReadStrings(psRcpID, nPJobCount), pnRcpPar, ReadStrings(psRcpParName, pnRcpPar), ReadInts(pnRcpParValue, pnRcpPar));
            }
        }

        private void Fire_PJRspGetAllJobID(int nPJobCount, nint psPJobID)
        {
            OnPJRspGetAllJobID handler = OnPJRspGetAllJobID;
            if (handler != null)
            {
                // Reads nPJobCount string pointers; a count of zero gives an empty array.
                handler(nPJobCount, ReadStrings(psPJobID, nPJobCount));
            }
        }

        private void Fire_PJRspGetJob(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint psRcpParValue)
        {
            OnPJRspGetJob handler = OnPJRspGetJob;
            if (handler != null)
            {
                // Same reads as Fire_PJCreated, with material arrays sized by nMtrlCount and
                // parameter arrays by nRcpParCount.
                handler(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, ReadStrings(psMtrlID, nMtrlCount), ReadStrings(psSlotInfo, nMtrlCount), nRcpMethod, sRcpID, nRcpParCount, ReadStrings(psRcpParName, nRcpParCount), ReadStrings(psRcpParValue, nRcpParCount));
            }
        }

        private void Fire_PJRspGetJobEx(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint pnRcpParValue)
        {
            OnPJRspGetJobEx handler = OnPJRspGetJobEx;
            if (handler != null)
            {
                // Same reads as Fire_PJCreatedEx, with the parameter values read as integers.
                handler(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, ReadStrings(psMtrlID, nMtrlCount), ReadStrings(psSlotInfo, nMtrlCount), nRcpMethod, sRcpID, nRcpParCount, ReadStrings(psRcpParName, nRcpParCount), ReadInts(pnRcpParValue, nRcpParCount));
            }
        }

        private void Fire_CJCreated(string sCJobID, int nStartMethod, int nCountPRJob, nint psPRJobID)
        {
            OnCJCreated handler = OnCJCreated;
            if (handler != null)
            {
                // Reads nCountPRJob string pointers; nStartMethod is forwarded as a single value.
                handler(sCJobID, nStartMethod, nCountPRJob, ReadStrings(psPRJobID, nCountPRJob));
            }
        }

        /// <summary>
        /// The carrier and process-job arrays are read each by its own count.
        /// </summary>
        private void Fire_CJReqVerify(int nMsgId, string sCJobID, int nCarrierCount, nint psCarrierID, int nPJobCount, nint psPJobID, int nProcessOrderMgmt, int nStartMethod)
        {
            OnCJReqVerify handler = OnCJReqVerify;
            if (handler != null)
            {
                // For example, 2 carriers and 3 jobs read 2 and 3 string pointers. Either count at
                // zero yields an empty array for that list only.
                handler(nMsgId, sCJobID, nCarrierCount, ReadStrings(psCarrierID, nCarrierCount), nPJobCount, ReadStrings(psPJobID, nPJobCount), nProcessOrderMgmt, nStartMethod);
            }
        }

        private void Fire_CJRspGetAllJobID(int nCountCJob, nint psCJobID)
        {
            OnCJRspGetAllJobID handler = OnCJRspGetAllJobID;
            if (handler != null)
            {
                // Reads nCountCJob string pointers in order.
                handler(nCountCJob, ReadStrings(psCJobID, nCountCJob));
            }
        }

        private void Fire_CJRspGetJob(string sCJobID, int nStartMethod, int nCountPRJob, nint psPRJobID, int nResult)
        {
            OnCJRspGetJob handler = OnCJRspGetJob;
            if (handler != null)
            {
                // Reads the nCountPRJob ids, and nResult follows them unchanged.
                handler(sCJobID, nStartMethod, nCountPRJob, ReadStrings(psPRJobID, nCountPRJob), nResult);
            }
        }

        /// <summary>
        /// Copies nCount 32-bit integers stored back to back; the offset i * 4 fixes the element
        /// size at four bytes on every platform. A count of zero gives an empty array without
        /// touching pn, and a negative count makes the allocation throw OverflowException.
        /// </summary>
        private static int[] ReadInts(nint pn, int nCount)
        {
            int[] pnValues = new int[nCount];
            for (int i = 0; i < nCount; i++)
            {
                pnValues[i] = Marshal.ReadInt32(pn, i * 4);
            }
            return pnValues;
        }

        /// <summary>
        /// Reads nCount pointers spaced IntPtr.Size apart (8 bytes in a 64-bit process, 4 in a
        /// 32-bit one) and decodes each as a null-terminated ANSI string. A zero pointer gives
        /// null, and each string ends at its first zero byte.
        /// </summary>
        private static string[] ReadStrings(nint ps, int nCount)
        {
            string[] psValues = new string[nCount];
            for (int i = 0; i < nCount; i++)
            {
                psValues[i] = Marshal.PtrToStringAnsi(Marshal.ReadIntPtr(ps, i * IntPtr.Size));
            }
            return psValues;
        }

        /// <summary>
        /// Copies exactly nLength bytes, one at a time. Zero bytes inside the block are kept,
        /// whereas a string read would stop at them.
        /// </summary>
        private static byte[] ReadBytes(nint pb, int nLength)
        {
            byte[] baValues = new byte[nLength];
            for (int i = 0; i < nLength; i++)
            {
                baValues[i] = Marshal.ReadByte(pb, i);
            }
            return baValues;
        }

        /// <summary>
        /// Reads one array per job, job i holding pnCount[i] entries, into one array in job order.
        /// </summary>
        private static string[] ReadStrings(nint ps, int[] pnCount)
        {
            // The index overload of SelectMany pairs each count with its job index i, and pointer
            // i of ps leads to that job's own array of string pointers. For example, pnCount [2,
            // 0, 1] reads 2 strings through pointer 0, reads pointer 1 but nothing behind it, and
            // reads 1 string through pointer 2, giving 3 strings in all.
            return pnCount.SelectMany((nCount, i) => ReadStrings(Marshal.ReadIntPtr(ps, i * IntPtr.Size), nCount)).ToArray();
        }

        private static int[] ReadInts(nint pn, int[] pnCount)
        {
            // The integer counterpart of the string overload: it makes the same per-job pointer
            // walk and reads each inner array as 32-bit values.
            return pnCount.SelectMany((nCount, i) => ReadInts(Marshal.ReadIntPtr(pn, i * IntPtr.Size), nCount)).ToArray();
        }

        private unsafe void DeleteCtrl()
        {
            // The lock is deinitialized before the engine is destroyed; its memory stays allocated
            // until the Class40Wrapper.delete call below.
            Class40Wrapper.DeleteCriticalSection(this.m_pCrSection);
            // Destroys the engine, which holds every registered function pointer. The delegates
            // those pointers lead to stay reachable through their handles until the Free calls at
            // the end.
            Class40Wrapper.__DeleteXGem300ProWithDialog(this.m_pLib);
            // Clearing the pointer is what makes a later Dispose skip DeleteCtrl.
            this.m_pLib = null;
            if (this.m_pszLogPath != null)
            {
                Class40Wrapper.free(this.m_pszLogPath);
                this.m_pszLogPath = null;
            }
            if (this.m_pCrSection != null)
            {
                Class40Wrapper.delete(this.m_pCrSection);
                this.m_pCrSection = null;
            }
            // Forces a full collection while the handles are still allocated, so none of the
            // delegates can be among what it reclaims.
            GC.Collect();
            // Every handle freed here was allocated in CreateCtrl. GCHandle.Free throws
            // InvalidOperationException on a handle that was never allocated, so a new callback
            // needs a line in both lists. After these calls, only the m_cb fields keep the
            // delegates reachable while this object lives.
            this.m_gchGEMCommStateChanged.Free();
            this.m_gchGEMControlStateChanged.Free();
            this.m_gchGEMECVChanged.Free();
            this.m_gchGEMErrorEvent.Free();
            this.m_gchGEMNotifyPerformanceWarning.Free();
            this.m_gchGEMReportedEvent.Free();
            this.m_gchGEMReqChangeECV.Free();
            this.m_gchGEMReqDateTime.Free();
            this.m_gchGEMReqGetDateTime.Free();
            this.m_gchGEMReqOffline.Free();
            this.m_gchGEMReqOnline.Free();
            this.m_gchGEMReqPP.Free();
            this.m_gchGEMReqPPDelete.Free();
            this.m_gchGEMReqPPEx.Free();
            this.m_gchGEMReqPPFmt.Free();
            this.m_gchGEMReqPPFmtSend.Free();
            this.m_gchGEMReqPPFmtSend2.Free();
            this.m_gchGEMReqPPList.Free();
            this.m_gchGEMReqPPLoadInquire.Free();
            this.m_gchGEMReqPPSend.Free();
            this.m_gchGEMReqPPSendEx.Free();
            this.m_gchGEMReqRemoteCommand.Free();
            this.m_gchGEMRspAllECInfo.Free();
            this.m_gchGEMRspGetDateTime.Free();
            this.m_gchGEMRspLoopback.Free();
            this.m_gchGEMRspPP.Free();
            this.m_gchGEMRspPPEx.Free();
            this.m_gchGEMRspPPFmt.Free();
            this.m_gchGEMRspPPFmt2.Free();
            this.m_gchGEMRspPPFmtSend.Free();
            this.m_gchGEMRspPPFmtVerification.Free();
            this.m_gchGEMRspPPLoadInquire.Free();
            this.m_gchGEMRspPPSend.Free();
            this.m_gchGEMRspPPSendEx.Free();
            this.m_gchGEMSecondaryMsgReceived.Free();
            this.m_gchGEMSpoolStateChanged.Free();
            this.m_gchGEMTerminalMessage.Free();
            this.m_gchGEMTerminalMultiMessage.Free();
            this.m_gchSECSMessageReceived.Free();
            this.m_gchXGEMStateEvent.Free();
            this.m_gchGEMReportedEvent2.Free();
            this.m_gchRecvSignal.Free();
            this.m_gchGEMReqEnhancedPPSend.Free();
            this.m_gchGEMRspEnhancedPPSend.Free();
            this.m_gchGEMReqEnhancedPP.Free();
            this.m_gchGEMRspEnhancedPP.Free();
            this.m_gchGEMReqEnhancedPPList.Free();
            this.m_gchGEMReqEnhancedPPDelete.Free();
            this.m_gchCMSAccessModeStateChanged.Free();
            this.m_gchCMSAssociationStateChanged.Free();
            this.m_gchCMSCancelAllCarrierOut.Free();
            this.m_gchCMSCarrierAccessStatusChanged.Free();
            this.m_gchCMSCarrierDeleted.Free();
            this.m_gchCMSCarrierIDStatusChanged.Free();
            this.m_gchCMSCarrierIDVerifyDisplay.Free();
            this.m_gchCMSCarrierInStart.Free();
            this.m_gchCMSCarrierReCreated.Free();
            this.m_gchCMSCarrierVerifyFailed.Free();
            this.m_gchCMSCarrierVerifySucceeded.Free();
            this.m_gchCMSReqCancelCarrier.Free();
            this.m_gchCMSReqCancelCarrierAtPort.Free();
            this.m_gchCMSReqCancelCarrierOut.Free();
            this.m_gchCMSReqCarrierIn.Free();
            this.m_gchCMSReqCarrierOut.Free();
            this.m_gchCMSReqCarrierRelease.Free();
            this.m_gchCMSReqCarrierTagReadData.Free();
            this.m_gchCMSReqCarrierTagWriteData.Free();
            this.m_gchCMSReqChangeAccess.Free();
            this.m_gchCMSReqChangeServiceStatus.Free();
            this.m_gchCMSReservationStateChanged.Free();
            this.m_gchCMSRspBind.Free();
            this.m_gchCMSRspCancelBind.Free();
            this.m_gchCMSRspCancelCarrier.Free();
            this.m_gchCMSRspCarrierIn.Free();
            this.m_gchCMSRspCarrierOut.Free();
            this.m_gchCMSRspCarrierReCreate.Free();
            this.m_gchCMSRspChangeAccess.Free();
            this.m_gchCMSRspChangeServiceStatus.Free();
            this.m_gchCMSRspProceedCarrier.Free();
            this.m_gchCMSServiceReceived.Free();
            this.m_gchCMSSlotMapStatusChanged.Free();
            this.m_gchCMSSlotMapVerifyDisplay.Free();
            this.m_gchCMSSubstrateCountChanged.Free();
            this.m_gchCMSTransferStateChanged.Free();
            this.m_gchCMSUsageChanged.Free();
            this.m_gchPJCreated.Free();
            this.m_gchPJCreatedEx.Free();
            this.m_gchPJDeleted.Free();
            this.m_gchPJManualStartDisplay.Free();
            this.m_gchPJReqCommand.Free();
            this.m_gchPJReqSetMtrlOrder.Free();
            this.m_gchPJReqSetRecipeVariable.Free();
            this.m_gchPJReqSetRecipeVariableEx.Free();
            this.m_gchPJReqSetStartMethod.Free();
            this.m_gchPJReqVerify.Free();
            this.m_gchPJReqVerifyEx.Free();
            this.m_gchPJRspCommand.Free();
            this.m_gchPJRspCreate.Free();
            this.m_gchPJRspGetAllJobID.Free();
            this.m_gchPJRspGetJob.Free();
            this.m_gchPJRspGetJobEx.Free();
            this.m_gchPJSettingUpStart.Free();
            this.m_gchPJStateChanged.Free();
            this.m_gchCJCreated.Free();
            this.m_gchCJDeleted.Free();
            this.m_gchCJGetHOQJob.Free();
            this.m_gchCJHOQJobChanged.Free();
            this.m_gchCJManualStartDisplay.Free();
            this.m_gchCJReqCommand.Free();
            this.m_gchCJReqVerify.Free();
            this.m_gchCJRspCommand.Free();
            this.m_gchCJRspCreate.Free();
            this.m_gchCJRspGetAllJobID.Free();
            this.m_gchCJRspGetJob.Free();
            this.m_gchCJRspHOQJob.Free();
            this.m_gchCJRspSelect.Free();
            this.m_gchCJStateChanged.Free();
            this.m_gchSTSBatchLocStateChanged.Free();
            this.m_gchSTSConfirmDisplay.Free();
            this.m_gchSTSConfirmFailed.Free();
            this.m_gchSTSConfirmSucceeded.Free();
            this.m_gchSTSProcessingChanged.Free();
            this.m_gchSTSReadingChanged.Free();
            this.m_gchSTSReqCancelSubstrate.Free();
            this.m_gchSTSReqCreateSubstrate.Free();
            this.m_gchSTSReqDeleteSubstrate.Free();
            this.m_gchSTSReqUpdateSubstrate.Free();
            this.m_gchSTSRspCancelSubstrate.Free();
            this.m_gchSTSRspCreateSubstrate.Free();
            this.m_gchSTSRspDeleteSubstrate.Free();
            this.m_gchSTSSubstLocStateChanged.Free();
            this.m_gchSTSSubstrateCreated.Free();
            this.m_gchSTSSubstrateDeleted.Free();
            this.m_gchSTSTransportChanged.Free();
            this.m_gchEPTStateChanged.Free();
        }

        /// <summary>
        /// Creates the native engine and its lock, then sets every m_cb delegate to its Fire_
        /// method and hands it to the engine. DeleteCtrl undoes all of it.
        /// </summary>
        private unsafe void CreateCtrl()
        {
            // The allocation size is sizeof(_RTL_CRITICAL_SECTION) taken at run time, which needs
            // the unsafe context this method declares.
            this.m_pCrSection = (_RTL_CRITICAL_SECTION*)Class40Wrapper.@new((ulong)sizeof(_RTL_CRITICAL_SECTION));
            // The lock is initialized right after allocation; DeleteCtrl deinitializes it as its
            // first step.
            Class40Wrapper.InitializeCriticalSection(this.m_pCrSection);
            // The engine must exist before the first SetCallback below, because SetCallback calls
            // through m_pLib.
            this.m_pLib = Class40Wrapper.__CreateXGem300Pro();
            // Each pair stores the delegate in its m_cb field first and then registers it. The
            // field reference plus the handle keep the delegate reachable for as long as the
            // engine may call it.
            this.m_cbGEMCommStateChanged = new CLR_ON_GEM_COMM_STATE_CHANGED(this.Fire_GEMCommStateChanged);
            // Registers under the name CLR_ON_GEM_COMM_STATE_CHANGED, which SetCallback takes from
            // the field's delegate type.
            this.m_gchGEMCommStateChanged = this.SetCallback(this.m_cbGEMCommStateChanged);
            this.m_cbGEMControlStateChanged = new CLR_ON_GEM_CONTROL_STATE_CHANGED(this.Fire_GEMControlStateChanged);
            this.m_gchGEMControlStateChanged = this.SetCallback(this.m_cbGEMControlStateChanged);
            this.m_cbGEMECVChanged = new CLR_ON_GEM_ECV_CHANGED(this.Fire_GEMECVChanged);
            this.m_gchGEMECVChanged = this.SetCallback(this.m_cbGEMECVChanged);
            this.m_cbGEMErrorEvent = new CLR_ON_GEM_ERROR_EVENT(this.Fire_GEMErrorEvent);
            this.m_gchGEMErrorEvent = this.SetCallback(this.m_cbGEMErrorEvent);
            this.m_cbGEMNotifyPerformanceWarning = new CLR_ON_GEM_NOTIFY_PERFORMANCE_WARNING(this.Fire_GEMNotifyPerformanceWarning);
            this.m_gchGEMNotifyPerformanceWarning = this.SetCallback(this.m_cbGEMNotifyPerformanceWarning);
            this.m_cbGEMReportedEvent = new CLR_ON_GEM_REPORTED_EVENT(this.Fire_GEMReportedEvent);
            this.m_gchGEMReportedEvent = this.SetCallback(this.m_cbGEMReportedEvent);
            this.m_cbGEMReqChangeECV = new CLR_ON_GEM_REQ_CHANGE_ECV(this.Fire_GEMReqChangeECV);
            this.m_gchGEMReqChangeECV = this.SetCallback(this.m_cbGEMReqChangeECV);
            this.m_cbGEMReqDateTime = new CLR_ON_GEM_REQ_DATE_TIME(this.Fire_GEMReqDateTime);
            this.m_gchGEMReqDateTime = this.SetCallback(this.m_cbGEMReqDateTime);
            this.m_cbGEMReqGetDateTime = new CLR_ON_GEM_REQ_GET_DATE_TIME(this.Fire_GEMReqGetDateTime);
            this.m_gchGEMReqGetDateTime = this.SetCallback(this.m_cbGEMReqGetDateTime);
            this.m_cbGEMReqOffline = new CLR_ON_GEM_REQ_OFFLINE(this.Fire_GEMReqOffline);
            this.m_gchGEMReqOffline = this.SetCallback(this.m_cbGEMReqOffline);
            this.m_cbGEMReqOnline = new CLR_ON_GEM_REQ_ONLINE(this.Fire_GEMReqOnline);
            this.m_gchGEMReqOnline = this.SetCallback(this.m_cbGEMReqOnline);
            this.m_cbGEMReqPP = new CLR_ON_GEM_REQ_PP(this.Fire_GEMReqPP);
            this.m_gchGEMReqPP = this.SetCallback(this.m_cbGEMReqPP);
            this.m_cbGEMReqPPDelete = new CLR_ON_GEM_REQ_PP_DELETE(this.Fire_GEMReqPPDelete);
            this.m_gchGEMReqPPDelete = this.SetCallback(this.m_cbGEMReqPPDelete);
            this.m_cbGEMReqPPEx = new CLR_ON_GEM_REQ_PP_EX(this.Fire_GEMReqPPEx);
            this.m_gchGEMReqPPEx = this.SetCallback(this.m_cbGEMReqPPEx);
            this.m_cbGEMReqPPFmt = new CLR_ON_GEM_REQ_PP_FMT(this.Fire_GEMReqPPFmt);
            this.m_gchGEMReqPPFmt = this.SetCallback(this.m_cbGEMReqPPFmt);
            this.m_cbGEMReqPPFmtSend = new CLR_ON_GEM_REQ_PP_FMT_SEND(this.Fire_GEMReqPPFmtSend);
            this.m_gchGEMReqPPFmtSend = this.SetCallback(this.m_cbGEMReqPPFmtSend);
            this.m_cbGEMReqPPFmtSend2 = new CLR_ON_GEM_REQ_PP_FMT_SEND2(this.Fire_GEMReqPPFmtSend2);
            this.m_gchGEMReqPPFmtSend2 = this.SetCallback(this.m_cbGEMReqPPFmtSend2);
            this.m_cbGEMReqPPList = new CLR_ON_GEM_REQ_PP_LIST(this.Fire_GEMReqPPList);
            this.m_gchGEMReqPPList = this.SetCallback(this.m_cbGEMReqPPList);
            this.m_cbGEMReqPPLoadInquire = new CLR_ON_GEM_REQ_PP_LOAD_INQUIRE(this.Fire_GEMReqPPLoadInquire);
            this.m_gchGEMReqPPLoadInquire = this.SetCallback(this.m_cbGEMReqPPLoadInquire);
            // Fire_GEMReqPPSend takes the native length and pointer and turns them into a single
            // byte[] for its subscribers.
            this.m_cbGEMReqPPSend = new CLR_ON_GEM_REQ_PP_SEND(this.Fire_GEMReqPPSend);
            this.m_gchGEMReqPPSend = this.SetCallback(this.m_cbGEMReqPPSend);
            this.m_cbGEMReqPPSendEx = new CLR_ON_GEM_REQ_PP_SEND_EX(this.Fire_GEMReqPPSendEx);
            this.m_gchGEMReqPPSendEx = this.SetCallback(this.m_cbGEMReqPPSendEx);
            this.m_cbGEMReqRemoteCommand = new CLR_ON_GEM_REQ_REMOTE_COMMAND(this.Fire_GEMReqRemoteCommand);
            this.m_gchGEMReqRemoteCommand = this.SetCallback(this.m_cbGEMReqRemoteCommand);
            this.m_cbGEMRspAllECInfo = new CLR_ON_GEM_RSP_ALL_EC_INFO(this.Fire_GEMRspAllECInfo);
            this.m_gchGEMRspAllECInfo = this.SetCallback(this.m_cbGEMRspAllECInfo);
            this.m_cbGEMRspGetDateTime = new CLR_ON_GEM_RSP_GET_DATE_TIME(this.Fire_GEMRspGetDateTime);
            this.m_gchGEMRspGetDateTime = this.SetCallback(this.m_cbGEMRspGetDateTime);
            this.m_cbGEMRspLoopback = new CLR_ON_GEM_RSP_LOOPBACK(this.Fire_GEMRspLoopback);
            this.m_gchGEMRspLoopback = this.SetCallback(this.m_cbGEMRspLoopback);
            this.m_cbGEMRspPP = new CLR_ON_GEM_RSP_PP(this.Fire_GEMRspPP);
            this.m_gchGEMRspPP = this.SetCallback(this.m_cbGEMRspPP);
            this.m_cbGEMRspPPEx = new CLR_ON_GEM_RSP_PP_EX(this.Fire_GEMRspPPEx);
            this.m_gchGEMRspPPEx = this.SetCallback(this.m_cbGEMRspPPEx);
            this.m_cbGEMRspPPFmt = new CLR_ON_GEM_RSP_PP_FMT(this.Fire_GEMRspPPFmt);
            this.m_gchGEMRspPPFmt = this.SetCallback(this.m_cbGEMRspPPFmt);
            this.m_cbGEMRspPPFmt2 = new CLR_ON_GEM_RSP_PP_FMT2(this.Fire_GEMRspPPFmt2);
            this.m_gchGEMRspPPFmt2 = this.SetCallback(this.m_cbGEMRspPPFmt2);
            this.m_cbGEMRspPPFmtSend = new CLR_ON_GEM_RSP_PP_FMT_SEND(this.Fire_GEMRspPPFmtSend);
            this.m_gchGEMRspPPFmtSend = this.SetCallback(this.m_cbGEMRspPPFmtSend);
            this.m_cbGEMRspPPFmtVerification = new CLR_ON_GEM_RSP_PP_FMT_VERIFICATION(this.Fire_GEMRspPPFmtVerification);
            this.m_gchGEMRspPPFmtVerification = this.SetCallback(this.m_cbGEMRspPPFmtVerification);
            this.m_cbGEMRspPPLoadInquire = new CLR_ON_GEM_RSP_PP_LOAD_INQUIRE(this.Fire_GEMRspPPLoadInquire);
            this.m_gchGEMRspPPLoadInquire = this.SetCallback(this.m_cbGEMRspPPLoadInquire);
            this.m_cbGEMRspPPSend = new CLR_ON_GEM_RSP_PP_SEND(this.Fire_GEMRspPPSend);
            this.m_gchGEMRspPPSend = this.SetCallback(this.m_cbGEMRspPPSend);
            this.m_cbGEMRspPPSendEx = new CLR_ON_GEM_RSP_PP_SEND_EX(this.Fire_GEMRspPPSendEx);
            this.m_gchGEMRspPPSendEx = this.SetCallback(this.m_cbGEMRspPPSendEx);
            this.m_cbGEMSecondaryMsgReceived = new CLR_ON_GEM_SECONDARY_MSG_RECEIVED(this.Fire_GEMSecondaryMsgReceived);
            this.m_gchGEMSecondaryMsgReceived = this.SetCallback(this.m_cbGEMSecondaryMsgReceived);
            this.m_cbGEMSpoolStateChanged = new CLR_ON_GEM_SPOOL_STATE_CHANGED(this.Fire_GEMSpoolStateChanged);
            this.m_gchGEMSpoolStateChanged = this.SetCallback(this.m_cbGEMSpoolStateChanged);
            this.m_cbGEMTerminalMessage = new CLR_ON_GEM_TERMINAL_MESSAGE(this.Fire_GEMTerminalMessage);
            this.m_gchGEMTerminalMessage = this.SetCallback(this.m_cbGEMTerminalMessage);
            this.m_cbGEMTerminalMultiMessage = new CLR_ON_GEM_TERMINAL_MULTI_MESSAGE(this.Fire_GEMTerminalMultiMessage);
            this.m_gchGEMTerminalMultiMessage = this.SetCallback(this.m_cbGEMTerminalMultiMessage);
            this.m_cbSECSMessageReceived = new CLR_ON_SECS_MESSAGE_RECEIVED(this.Fire_SECSMessageReceived);
            this.m_gchSECSMessageReceived = this.SetCallback(this.m_cbSECSMessageReceived);
            this.m_cbXGEMStateEvent = new CLR_ON_XGEM_STATE_EVENT(this.Fire_XGEMStateEvent);
            this.m_gchXGEMStateEvent = this.SetCallback(this.m_cbXGEMStateEvent);
            this.m_cbGEMReportedEvent2 = new CLR_ON_GEM_REPORTED_EVENT2(this.Fire_GEMReportedEvent2);
            this.m_gchGEMReportedEvent2 = this.SetCallback(this.m_cbGEMReportedEvent2);
            this.m_cbRecvSignal = new CLR_ON_RECV_SIGNAL(this.Fire_RecvSignal);
            this.m_gchRecvSignal = this.SetCallback(this.m_cbRecvSignal);
            this.m_cbGEMReqEnhancedPPSend = new CLR_ON_GEM_REQ_ENHANCED_PP_SEND(this.Fire_GEMReqEnhancedPPSend);
            this.m_gchGEMReqEnhancedPPSend = this.SetCallback(this.m_cbGEMReqEnhancedPPSend);
            this.m_cbGEMRspEnhancedPPSend = new CLR_ON_GEM_RSP_ENHANCED_PP_SEND(this.Fire_GEMRspEnhancedPPSend);
            this.m_gchGEMRspEnhancedPPSend = this.SetCallback(this.m_cbGEMRspEnhancedPPSend);
            this.m_cbGEMReqEnhancedPP = new CLR_ON_GEM_REQ_ENHANCED_PP(this.Fire_GEMReqEnhancedPP);
            this.m_gchGEMReqEnhancedPP = this.SetCallback(this.m_cbGEMReqEnhancedPP);
            this.m_cbGEMRspEnhancedPP = new CLR_ON_GEM_RSP_ENHANCED_PP(this.Fire_GEMRspEnhancedPP);
            this.m_gchGEMRspEnhancedPP = this.SetCallback(this.m_cbGEMRspEnhancedPP);
            this.m_cbGEMReqEnhancedPPList = new CLR_ON_GEM_REQ_ENHANCED_PP_LIST(this.Fire_GEMReqEnhancedPPList);
            this.m_gchGEMReqEnhancedPPList = this.SetCallback(this.m_cbGEMReqEnhancedPPList);
            this.m_cbGEMReqEnhancedPPDelete = new CLR_ON_GEM_REQ_ENHANCED_PP_DELETE(this.Fire_GEMReqEnhancedPPDelete);
            this.m_gchGEMReqEnhancedPPDelete = this.SetCallback(this.m_cbGEMReqEnhancedPPDelete);
            // From here on, the CMS callbacks follow the same two-step pattern; only the delegate
            // type and the Fire_ target change from pair to pair.
            this.m_cbCMSAccessModeStateChanged = new CLR_ON_CMS_ACCESS_MODE_STATE_CHANGED(this.Fire_CMSAccessModeStateChanged);
            this.m_gchCMSAccessModeStateChanged = this.SetCallback(this.m_cbCMSAccessModeStateChanged);
            this.m_cbCMSAssociationStateChanged = new CLR_ON_CMS_ASSOCIATION_STATE_CHANGED(this.Fire_CMSAssociationStateChanged);
            this.m_gchCMSAssociationStateChanged = this.SetCallback(this.m_cbCMSAssociationStateChanged);
            this.m_cbCMSCancelAllCarrierOut = new CLR_ON_CMS_CANCEL_ALL_CARRIER_OUT(this.Fire_CMSCancelAllCarrierOut);
            this.m_gchCMSCancelAllCarrierOut = this.SetCallback(this.m_cbCMSCancelAllCarrierOut);
            this.m_cbCMSCarrierAccessStatusChanged = new CLR_ON_CMS_CARRIER_ACCESS_STATUS_CHANGED(this.Fire_CMSCarrierAccessStatusChanged);
            this.m_gchCMSCarrierAccessStatusChanged = this.SetCallback(this.m_cbCMSCarrierAccessStatusChanged);
            this.m_cbCMSCarrierDeleted = new CLR_ON_CMS_CARRIER_DELETED(this.Fire_CMSCarrierDeleted);
            this.m_gchCMSCarrierDeleted = this.SetCallback(this.m_cbCMSCarrierDeleted);
            this.m_cbCMSCarrierIDStatusChanged = new CLR_ON_CMS_CARRIER_ID_STATUS_CHANGED(this.Fire_CMSCarrierIDStatusChanged);
            this.m_gchCMSCarrierIDStatusChanged = this.SetCallback(this.m_cbCMSCarrierIDStatusChanged);
            this.m_cbCMSCarrierIDVerifyDisplay = new CLR_ON_CMS_CARRIER_ID_VERIFY_DISPLAY(this.Fire_CMSCarrierIDVerifyDisplay);
            this.m_gchCMSCarrierIDVerifyDisplay = this.SetCallback(this.m_cbCMSCarrierIDVerifyDisplay);
            this.m_cbCMSCarrierInStart = new CLR_ON_CMS_CARRIER_IN_START(this.Fire_CMSCarrierInStart);
            this.m_gchCMSCarrierInStart = this.SetCallback(this.m_cbCMSCarrierInStart);
            this.m_cbCMSCarrierReCreated = new CLR_ON_CMS_CARRIER_RE_CREATED(this.Fire_CMSCarrierReCreated);
            this.m_gchCMSCarrierReCreated = this.SetCallback(this.m_cbCMSCarrierReCreated);
            this.m_cbCMSCarrierVerifyFailed = new CLR_ON_CMS_CARRIER_VERIFY_FAILED(this.Fire_CMSCarrierVerifyFailed);
            this.m_gchCMSCarrierVerifyFailed = this.SetCallback(this.m_cbCMSCarrierVerifyFailed);
            this.m_cbCMSCarrierVerifySucceeded = new CLR_ON_CMS_CARRIER_VERIFY_SUCCEEDED(this.Fire_CMSCarrierVerifySucceeded);
            this.m_gchCMSCarrierVerifySucceeded = this.SetCallback(this.m_cbCMSCarrierVerifySucceeded);
            this.m_cbCMSReqCancelCarrier = new CLR_ON_CMS_REQ_CANCEL_CARRIER(this.Fire_CMSReqCancelCarrier);
            this.m_gchCMSReqCancelCarrier = this.SetCallback(this.m_cbCMSReqCancelCarrier);
            this.m_cbCMSReqCancelCarrierAtPort = new CLR_ON_CMS_REQ_CANCEL_CARRIER_AT_PORT(this.Fire_CMSReqCancelCarrierAtPort);
            this.m_gchCMSReqCancelCarrierAtPort = this.SetCallback(this.m_cbCMSReqCancelCarrierAtPort);
            this.m_cbCMSReqCancelCarrierOut = new CLR_ON_CMS_REQ_CANCEL_CARRIER_OUT(this.Fire_CMSReqCancelCarrierOut);
            this.m_gchCMSReqCancelCarrierOut = this.SetCallback(this.m_cbCMSReqCancelCarrierOut);
            this.m_cbCMSReqCarrierIn = new CLR_ON_CMS_REQ_CARRIER_IN(this.Fire_CMSReqCarrierIn);
            this.m_gchCMSReqCarrierIn = this.SetCallback(this.m_cbCMSReqCarrierIn);
            this.m_cbCMSReqCarrierOut = new CLR_ON_CMS_REQ_CARRIER_OUT(this.Fire_CMSReqCarrierOut);
            this.m_gchCMSReqCarrierOut = this.SetCallback(this.m_cbCMSReqCarrierOut);
            this.m_cbCMSReqCarrierRelease = new CLR_ON_CMS_REQ_CARRIER_RELEASE(this.Fire_CMSReqCarrierRelease);
            this.m_gchCMSReqCarrierRelease = this.SetCallback(this.m_cbCMSReqCarrierRelease);
            this.m_cbCMSReqCarrierTagReadData = new CLR_ON_CMS_REQ_CARRIER_TAG_READ_DATA(this.Fire_CMSReqCarrierTagReadData);
            this.m_gchCMSReqCarrierTagReadData = this.SetCallback(this.m_cbCMSReqCarrierTagReadData);
            this.m_cbCMSReqCarrierTagWriteData = new CLR_ON_CMS_REQ_CARRIER_TAG_WRITE_DATA(this.Fire_CMSReqCarrierTagWriteData);
            this.m_gchCMSReqCarrierTagWriteData = this.SetCallback(this.m_cbCMSReqCarrierTagWriteData);
            this.m_cbCMSReqChangeAccess = new CLR_ON_CMS_REQ_CHANGE_ACCESS(this.Fire_CMSReqChangeAccess);
            this.m_gchCMSReqChangeAccess = this.SetCallback(this.m_cbCMSReqChangeAccess);
            this.m_cbCMSReqChangeServiceStatus = new CLR_ON_CMS_REQ_CHANGE_SERVICE_STATUS(this.Fire_CMSReqChangeServiceStatus);
            this.m_gchCMSReqChangeServiceStatus = this.SetCallback(this.m_cbCMSReqChangeServiceStatus);
            this.m_cbCMSReservationStateChanged = new CLR_ON_CMS_RESERVATION_STATE_CHANGED(this.Fire_CMSReservationStateChanged);
            this.m_gchCMSReservationStateChanged = this.SetCallback(this.m_cbCMSReservationStateChanged);
            this.m_cbCMSRspBind = new CLR_ON_CMS_RSP_BIND(this.Fire_CMSRspBind);
            this.m_gchCMSRspBind = this.SetCallback(this.m_cbCMSRspBind);
            this.m_cbCMSRspCancelBind = new CLR_ON_CMS_RSP_CANCEL_BIND(this.Fire_CMSRspCancelBind);
            this.m_gchCMSRspCancelBind = this.SetCallback(this.m_cbCMSRspCancelBind);
            this.m_cbCMSRspCancelCarrier = new CLR_ON_CMS_RSP_CANCEL_CARRIER(this.Fire_CMSRspCancelCarrier);
            this.m_gchCMSRspCancelCarrier = this.SetCallback(this.m_cbCMSRspCancelCarrier);
            this.m_cbCMSRspCarrierIn = new CLR_ON_CMS_RSP_CARRIER_IN(this.Fire_CMSRspCarrierIn);
            this.m_gchCMSRspCarrierIn = this.SetCallback(this.m_cbCMSRspCarrierIn);
            this.m_cbCMSRspCarrierOut = new CLR_ON_CMS_RSP_CARRIER_OUT(this.Fire_CMSRspCarrierOut);
            this.m_gchCMSRspCarrierOut = this.SetCallback(this.m_cbCMSRspCarrierOut);
            this.m_cbCMSRspCarrierReCreate = new CLR_ON_CMS_RSP_CARRIER_RE_CREATE(this.Fire_CMSRspCarrierReCreate);
            this.m_gchCMSRspCarrierReCreate = this.SetCallback(this.m_cbCMSRspCarrierReCreate);
            this.m_cbCMSRspChangeAccess = new CLR_ON_CMS_RSP_CHANGE_ACCESS(this.Fire_CMSRspChangeAccess);
            this.m_gchCMSRspChangeAccess = this.SetCallback(this.m_cbCMSRspChangeAccess);
            this.m_cbCMSRspChangeServiceStatus = new CLR_ON_CMS_RSP_CHANGE_SERVICE_STATUS(this.Fire_CMSRspChangeServiceStatus);
            this.m_gchCMSRspChangeServiceStatus = this.SetCallback(this.m_cbCMSRspChangeServiceStatus);
            this.m_cbCMSRspProceedCarrier = new CLR_ON_CMS_RSP_PROCEED_CARRIER(this.Fire_CMSRspProceedCarrier);
            this.m_gchCMSRspProceedCarrier = this.SetCallback(this.m_cbCMSRspProceedCarrier);
            this.m_cbCMSServiceReceived = new CLR_ON_CMS_SERVICE_RECEIVED(this.Fire_CMSServiceReceived);
            this.m_gchCMSServiceReceived = this.SetCallback(this.m_cbCMSServiceReceived);
            this.m_cbCMSSlotMapStatusChanged = new CLR_ON_CMS_SLOT_MAP_STATUS_CHANGED(this.Fire_CMSSlotMapStatusChanged);
            this.m_gchCMSSlotMapStatusChanged = this.SetCallback(this.m_cbCMSSlotMapStatusChanged);
            this.m_cbCMSSlotMapVerifyDisplay = new CLR_ON_CMS_SLOT_MAP_VERIFY_DISPLAY(this.Fire_CMSSlotMapVerifyDisplay);
            this.m_gchCMSSlotMapVerifyDisplay = this.SetCallback(this.m_cbCMSSlotMapVerifyDisplay);
            // The delegate type and field are named Substrate while the target is
            // Fire_CMSSuIntPtrateCountChanged. Only the delegate type's name reaches the engine.
            this.m_cbCMSSubstrateCountChanged = new CLR_ON_CMS_SUBSTRATE_COUNT_CHANGED(this.Fire_CMSSuIntPtrateCountChanged);
            this.m_gchCMSSubstrateCountChanged = this.SetCallback(this.m_cbCMSSubstrateCountChanged);
            this.m_cbCMSTransferStateChanged = new CLR_ON_CMS_TRANSFER_STATE_CHANGED(this.Fire_CMSTransferStateChanged);
            this.m_gchCMSTransferStateChanged = this.SetCallback(this.m_cbCMSTransferStateChanged);
            this.m_cbCMSUsageChanged = new CLR_ON_CMS_USAGE_CHANGED(this.Fire_CMSUsageChanged);
            this.m_gchCMSUsageChanged = this.SetCallback(this.m_cbCMSUsageChanged);
            this.m_cbPJCreated = new CLR_ON_PJ_CREATED(this.Fire_PJCreated);
            this.m_gchPJCreated = this.SetCallback(this.m_cbPJCreated);
            this.m_cbPJCreatedEx = new CLR_ON_PJ_CREATED_EX(this.Fire_PJCreatedEx);
            this.m_gchPJCreatedEx = this.SetCallback(this.m_cbPJCreatedEx);
            this.m_cbPJDeleted = new CLR_ON_PJ_DELETED(this.Fire_PJDeleted);
            this.m_gchPJDeleted = this.SetCallback(this.m_cbPJDeleted);
            this.m_cbPJManualStartDisplay = new CLR_ON_PJ_MANUAL_START_DISPLAY(this.Fire_PJManualStartDisplay);
            this.m_gchPJManualStartDisplay = this.SetCallback(this.m_cbPJManualStartDisplay);
            this.m_cbPJReqCommand = new CLR_ON_PJ_REQ_COMMAND(this.Fire_PJReqCommand);
            this.m_gchPJReqCommand = this.SetCallback(this.m_cbPJReqCommand);
            this.m_cbPJReqSetMtrlOrder = new CLR_ON_PJ_REQ_SET_MTRL_ORDER(this.Fire_PJReqSetMtrlOrder);
            this.m_gchPJReqSetMtrlOrder = this.SetCallback(this.m_cbPJReqSetMtrlOrder);
            this.m_cbPJReqSetRecipeVariable = new CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE(this.Fire_PJReqSetRecipeVariable);
            this.m_gchPJReqSetRecipeVariable = this.SetCallback(this.m_cbPJReqSetRecipeVariable);
            this.m_cbPJReqSetRecipeVariableEx = new CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE_EX(this.Fire_PJReqSetRecipeVariableEx);
            this.m_gchPJReqSetRecipeVariableEx = this.SetCallback(this.m_cbPJReqSetRecipeVariableEx);
            this.m_cbPJReqSetStartMethod = new CLR_ON_PJ_REQ_SET_START_METHOD(this.Fire_PJReqSetStartMethod);
            this.m_gchPJReqSetStartMethod = this.SetCallback(this.m_cbPJReqSetStartMethod);
            // Fire_PJReqVerify takes fourteen arguments, most of them native pointers. The
            // delegate type must match that signature exactly, or constructing the delegate fails
            // to compile.
            this.m_cbPJReqVerify = new CLR_ON_PJ_REQ_VERIFY(this.Fire_PJReqVerify);
            this.m_gchPJReqVerify = this.SetCallback(this.m_cbPJReqVerify);
            this.m_cbPJReqVerifyEx = new CLR_ON_PJ_REQ_VERIFY_EX(this.Fire_PJReqVerifyEx);
            this.m_gchPJReqVerifyEx = this.SetCallback(this.m_cbPJReqVerifyEx);
            this.m_cbPJRspCommand = new CLR_ON_PJ_RSP_COMMAND(this.Fire_PJRspCommand);
            this.m_gchPJRspCommand = this.SetCallback(this.m_cbPJRspCommand);
            this.m_cbPJRspCreate = new CLR_ON_PJ_RSP_CREATE(this.Fire_PJRspCreate);
            this.m_gchPJRspCreate = this.SetCallback(this.m_cbPJRspCreate);
            this.m_cbPJRspGetAllJobID = new CLR_ON_PJ_RSP_GET_ALL_JOB_ID(this.Fire_PJRspGetAllJobID);
            this.m_gchPJRspGetAllJobID = this.SetCallback(this.m_cbPJRspGetAllJobID);
            this.m_cbPJRspGetJob = new CLR_ON_PJ_RSP_GET_JOB(this.Fire_PJRspGetJob);
            this.m_gchPJRspGetJob = this.SetCallback(this.m_cbPJRspGetJob);
            this.m_cbPJRspGetJobEx = new CLR_ON_PJ_RSP_GET_JOB_EX(this.Fire_PJRspGetJobEx);
            this.m_gchPJRspGetJobEx = this.SetCallback(this.m_cbPJRspGetJobEx);
            this.m_cbPJSettingUpStart = new CLR_ON_PJ_SETTING_UP_START(this.Fire_PJSettingUpStart);
            this.m_gchPJSettingUpStart = this.SetCallback(this.m_cbPJSettingUpStart);
            this.m_cbPJStateChanged = new CLR_ON_PJ_STATE_CHANGED(this.Fire_PJStateChanged);
            this.m_gchPJStateChanged = this.SetCallback(this.m_cbPJStateChanged);
            // The CJ registrations follow, in the same field order the m_cb and m_gch lists use.
            this.m_cbCJCreated = new CLR_ON_CJ_CREATED(this.Fire_CJCreated);
            this.m_gchCJCreated = this.SetCallback(this.m_cbCJCreated);
            this.m_cbCJDeleted = new CLR_ON_CJ_DELETED(this.Fire_CJDeleted);
            this.m_gchCJDeleted = this.SetCallback(this.m_cbCJDeleted);
            this.m_cbCJGetHOQJob = new CLR_ON_CJ_GET_HOQ_JOB(this.Fire_CJGetHOQJob);
            this.m_gchCJGetHOQJob = this.SetCallback(this.m_cbCJGetHOQJob);
            this.m_cbCJHOQJobChanged = new CLR_ON_CJ_HOQ_JOB_CHANGED(this.Fire_CJHOQJobChanged);
            this.m_gchCJHOQJobChanged = this.SetCallback(this.m_cbCJHOQJobChanged);
            this.m_cbCJManualStartDisplay = new CLR_ON_CJ_MANUAL_START_DISPLAY(this.Fire_CJManualStartDisplay);
            this.m_gchCJManualStartDisplay = this.SetCallback(this.m_cbCJManualStartDisplay);
            this.m_cbCJReqCommand = new CLR_ON_CJ_REQ_COMMAND(this.Fire_CJReqCommand);
            this.m_gchCJReqCommand = this.SetCallback(this.m_cbCJReqCommand);
            this.m_cbCJReqVerify = new CLR_ON_CJ_REQ_VERIFY(this.Fire_CJReqVerify);
            this.m_gchCJReqVerify = this.SetCallback(this.m_cbCJReqVerify);
            this.m_cbCJRspCommand = new CLR_ON_CJ_RSP_COMMAND(this.Fire_CJRspCommand);
            this.m_gchCJRspCommand = this.SetCallback(this.m_cbCJRspCommand);
            this.m_cbCJRspCreate = new CLR_ON_CJ_RSP_CREATE(this.Fire_CJRspCreate);
            this.m_gchCJRspCreate = this.SetCallback(this.m_cbCJRspCreate);
            this.m_cbCJRspGetAllJobID = new CLR_ON_CJ_RSP_GET_ALL_JOB_ID(this.Fire_CJRspGetAllJobID);
            this.m_gchCJRspGetAllJobID = this.SetCallback(this.m_cbCJRspGetAllJobID);
            this.m_cbCJRspGetJob = new CLR_ON_CJ_RSP_GET_JOB(this.Fire_CJRspGetJob);
            this.m_gchCJRspGetJob = this.SetCallback(this.m_cbCJRspGetJob);
            this.m_cbCJRspHOQJob = new CLR_ON_CJ_RSP_HOQ_JOB(this.Fire_CJRspHOQJob);
            this.m_gchCJRspHOQJob = this.SetCallback(this.m_cbCJRspHOQJob);
            this.m_cbCJRspSelect = new CLR_ON_CJ_RSP_SELECT(this.Fire_CJRspSelect);
            this.m_gchCJRspSelect = this.SetCallback(this.m_cbCJRspSelect);
            this.m_cbCJStateChanged = new CLR_ON_CJ_STATE_CHANGED(this.Fire_CJStateChanged);
            this.m_gchCJStateChanged = this.SetCallback(this.m_cbCJStateChanged);
            this.m_cbSTSBatchLocStateChanged = new CLR_ON_STS_BATCH_LOC_STATE_CHANGED(this.Fire_STSBatchLocStateChanged);
            this.m_gchSTSBatchLocStateChanged = this.SetCallback(this.m_cbSTSBatchLocStateChanged);
            this.m_cbSTSConfirmDisplay = new CLR_ON_STS_CONFIRM_DISPLAY(this.Fire_STSConfirmDisplay);
            this.m_gchSTSConfirmDisplay = this.SetCallback(this.m_cbSTSConfirmDisplay);
            this.m_cbSTSConfirmFailed = new CLR_ON_STS_CONFIRM_FAILED(this.Fire_STSConfirmFailed);
            this.m_gchSTSConfirmFailed = this.SetCallback(this.m_cbSTSConfirmFailed);
            this.m_cbSTSConfirmSucceeded = new CLR_ON_STS_CONFIRM_SUCCEEDED(this.Fire_STSConfirmSucceeded);
            this.m_gchSTSConfirmSucceeded = this.SetCallback(this.m_cbSTSConfirmSucceeded);
            this.m_cbSTSProcessingChanged = new CLR_ON_STS_PROCESSING_CHANGED(this.Fire_STSProcessingChanged);
            this.m_gchSTSProcessingChanged = this.SetCallback(this.m_cbSTSProcessingChanged);
            this.m_cbSTSReadingChanged = new CLR_ON_STS_READING_CHANGED(this.Fire_STSReadingChanged);
            this.m_gchSTSReadingChanged = this.SetCallback(this.m_cbSTSReadingChanged);
            // The substrate requests bind to the Fire_ methods spelled SuIntPtrate, while the
            // engine sees CLR_ON_STS_REQ_CANCEL_SUBSTRATE and its siblings.
            this.m_cbSTSReqCancelSubstrate = new CLR_ON_STS_REQ_CANCEL_SUBSTRATE(this.Fire_STSReqCancelSuIntPtrate);
            this.m_gchSTSReqCancelSubstrate = this.SetCallback(this.m_cbSTSReqCancelSubstrate);
            this.m_cbSTSReqCreateSubstrate = new CLR_ON_STS_REQ_CREATE_SUBSTRATE(this.Fire_STSReqCreateSuIntPtrate);
            this.m_gchSTSReqCreateSubstrate = this.SetCallback(this.m_cbSTSReqCreateSubstrate);
            this.m_cbSTSReqDeleteSubstrate = new CLR_ON_STS_REQ_DELETE_SUBSTRATE(this.Fire_STSReqDeleteSuIntPtrate);
            this.m_gchSTSReqDeleteSubstrate = this.SetCallback(this.m_cbSTSReqDeleteSubstrate);
            this.m_cbSTSReqUpdateSubstrate = new CLR_ON_STS_REQ_UPDATE_SUBSTRATE(this.Fire_STSReqUpdateSuIntPtrate);
            this.m_gchSTSReqUpdateSubstrate = this.SetCallback(this.m_cbSTSReqUpdateSubstrate);
            this.m_cbSTSRspCancelSubstrate = new CLR_ON_STS_RSP_CANCEL_SUBSTRATE(this.Fire_STSRspCancelSuIntPtrate);
            this.m_gchSTSRspCancelSubstrate = this.SetCallback(this.m_cbSTSRspCancelSubstrate);
            this.m_cbSTSRspCreateSubstrate = new CLR_ON_STS_RSP_CREATE_SUBSTRATE(this.Fire_STSRspCreateSuIntPtrate);
            this.m_gchSTSRspCreateSubstrate = this.SetCallback(this.m_cbSTSRspCreateSubstrate);
            this.m_cbSTSRspDeleteSubstrate = new CLR_ON_STS_RSP_DELETE_SUBSTRATE(this.Fire_STSRspDeleteSuIntPtrate);
            this.m_gchSTSRspDeleteSubstrate = this.SetCallback(this.m_cbSTSRspDeleteSubstrate);
            this.m_cbSTSSubstLocStateChanged = new CLR_ON_STS_SUBST_LOC_STATE_CHANGED(this.Fire_STSSubstLocStateChanged);
            this.m_gchSTSSubstLocStateChanged = this.SetCallback(this.m_cbSTSSubstLocStateChanged);
            this.m_cbSTSSubstrateCreated = new CLR_ON_STS_SUBSTRATE_CREATED(this.Fire_STSSuIntPtrateCreated);
            this.m_gchSTSSubstrateCreated = this.SetCallback(this.m_cbSTSSubstrateCreated);
            this.m_cbSTSSubstrateDeleted = new CLR_ON_STS_SUBSTRATE_DELETED(this.Fire_STSSuIntPtrateDeleted);
            this.m_gchSTSSubstrateDeleted = this.SetCallback(this.m_cbSTSSubstrateDeleted);
            this.m_cbSTSTransportChanged = new CLR_ON_STS_TRANSPORT_CHANGED(this.Fire_STSTransportChanged);
            this.m_gchSTSTransportChanged = this.SetCallback(this.m_cbSTSTransportChanged);
            // The last registration. A new callback needs a field pair, a line pair here, and a
            // Free in DeleteCtrl.
            this.m_cbEPTStateChanged = new CLR_ON_EPT_STATE_CHANGED(this.Fire_EPTStateChanged);
            this.m_gchEPTStateChanged = this.SetCallback(this.m_cbEPTStateChanged);
        }

        /// <summary>
        /// Allocates the handle that keeps the delegate alive before native code gets its function
        /// pointer. The engine knows each callback by the name of its delegate type.
        /// </summary>
        private unsafe GCHandle SetCallback<T>(T cb) where T : Delegate
        {
            // GCHandle.Alloc with no type argument makes a normal handle, which keeps cb reachable
            // without pinning it. The function pointer obtained below stays valid for as long as
            // the delegate lives.
            GCHandle gch = GCHandle.Alloc(cb);
            // typeof(T).Name is the simple name of the declared delegate type; for example,
            // passing m_cbGEMReqPP sends "CLR_ON_GEM_REQ_PP". T is inferred from the argument's
            // static type, so an argument typed as plain Delegate would send "Delegate".
            this.m_pLib->SetCallback(typeof(T).Name, Marshal.GetFunctionPointerForDelegate(cb));
            // The caller stores the returned handle in its m_gch field so that DeleteCtrl can free
            // it.
            return gch;
        }

        /// <summary>
        /// The engine pointer starts null until CreateCtrl creates the engine and registers the
        /// callbacks.
        /// </summary>
        public unsafe XGem300ProW()
        {
            this.m_pLib = null;
            // All engine setup and callback registration happen during construction. No handler
            // can be attached before the constructor returns, so any callback the engine makes
            // during CreateCtrl finds the events empty and returns.
            this.CreateCtrl();
        }

        /// <summary>
        /// Tears the engine down through DeleteCtrl, once: DeleteCtrl leaves the engine pointer
        /// null, and a later call then does nothing.
        /// </summary>
        public unsafe void Dispose()
        {
            if (this.m_pLib != null)
            {
                this.DeleteCtrl();
            }
        }
    }
}
