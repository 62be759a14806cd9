/*
 * Declares the callbacks an implementer receives, grouped by name prefix into GEM, CMS, PJ, CJ,
 * STS and EPT families, plus OnSECSMessageReceived and OnXGEMStateEvent. Every method returns
 * void, so a handler cannot answer through the call itself. Every callback named Req carries a
 * message id (nMsgId or nMsgID) ahead of its data, while many named Rsp carry an nResult and no
 * id. Lists arrive as a separate long count plus one or more arrays rather than as a single
 * collection, and states and results arrive as raw long values, not enum types.
 */
using XGemPro_XSock;

namespace GEM_XGem300Pro
{
    internal interface XGemEventHandler
    {
        /// <summary>
        /// Only header numbers of the message arrive here: object id, stream, function and system
        /// bytes, each widened to long. The message body is not a parameter.
        /// </summary>
        void OnSECSMessageReceived(long nObjectID, long nStream, long nFunction, long nSysbyte);
        void OnGEMCommStateChanged(long nState);
        void OnGEMControlStateChanged(long nState);
        /// <summary>
        /// pnEcids and psVals are read side by side for nCount entries, and each value arrives as a
        /// string whatever its item type. OnGEMECVChanged below has the same shape without the
        /// message id.
        /// </summary>
        void OnGEMReqChangeECV(long nMsgId, long nCount, long[] pnEcids, string[] psVals);
        void OnGEMECVChanged(long nCount, long[] pnEcids, string[] psVals);
        void OnGEMReqGetDateTime(long nMsgId);
        void OnGEMRspGetDateTime(string sSystemTime);
        void OnGEMReqDateTime(long nMsgId, string sSystemTime);
        void OnGEMErrorEvent(string sErrorName, long nErrorCode);
        /// <summary>
        /// A remote command arrives as its name sRcmd plus nCount name/value pairs split across
        /// psNames and psVals. Both arrays must be read with the same index.
        /// </summary>
        void OnGEMReqRemoteCommand(long nMsgId, string sRcmd, long nCount, string[] psNames, string[] psVals);
        void OnGEMReqPPLoadInquire(long nMsgId, string sPpid, long nLength);
        void OnGEMRspPPLoadInquire(string sPpid, long nResult);
        /// <summary>
        /// The recipe body arrives in memory as bytes. OnGEMReqPPSendEx carries the same request as
        /// a path string sRecipePath instead, and OnGEMRspPP and OnGEMRspPPEx split the same way.
        /// </summary>
        void OnGEMReqPPSend(long nMsgId, string sPPID, byte[] baBody);
        void OnGEMRspPPSend(string sPpid, long nResult);
        void OnGEMReqPP(long nMsgId, string sPpid);
        void OnGEMRspPP(string sPpid, byte[] baBody);
        /// <summary>
        /// Deletion names nCount recipes in psPpid. OnGEMReqEnhancedPPDelete has the same shape.
        /// </summary>
        void OnGEMReqPPDelete(long nMsgId, long nCount, string[] psPpid);
        void OnGEMReqPPList(long nMsgId);
        /// <summary>
        /// pnParamCount is an array rather than one number, so parameter counts can differ between
        /// the nCount entries of psCCode. OnGEMReqPPFmtSend2 and OnGEMRspPPFmt2 add psParamValues
        /// and otherwise match their plain forms.
        /// </summary>
        void OnGEMReqPPFmtSend(long nMsgId, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames);
        void OnGEMReqPPFmtSend2(long nMsgId, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames, string[] psParamValues);
        void OnGEMRspPPFmtSend(string sPpid, long nResult);
        void OnGEMReqPPFmt(long nMsgId, string sPpid);
        void OnGEMRspPPFmt(string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames);
        void OnGEMRspPPFmt2(string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames, string[] psParamValues);
        void OnGEMRspPPFmtVerification(string sPpid, long nResult);
        void OnGEMTerminalMessage(long nTid, string sMsg);
        void OnGEMTerminalMultiMessage(long nTid, long nCount, string[] psMsg);
        /// <summary>
        /// Spool status arrives in one call as eight separate values: three state codes, a time
        /// string and four counters.
        /// </summary>
        void OnGEMSpoolStateChanged(long nState, long nLoadState, long nUnloadState, string sFullTime, long nMaxTransmit, long nMsgNum, long nTotalNum, long nTransmitFail);
        void OnXGEMStateEvent(long nState);
        /// <summary>
        /// Equipment constant details come as eight arrays sized by lCount: ids in plVid plus seven
        /// string columns, including default, minimum, maximum and unit. Numeric limits therefore
        /// have to be parsed from strings.
        /// </summary>
        void OnGEMRspAllECInfo(long lCount, long[] plVid, string[] psName, string[] psValue, string[] psDefault, string[] psMin, string[] psMax, string[] psUnit);
        void OnGEMReqPPSendEx(long nMsgId, string sPpid, string sRecipePath);
        void OnGEMRspPPEx(string sPpid, string sRecipePath);
        void OnGEMReqPPEx(long nMsgId, string sPpid, string sRecipePath);
        void OnGEMRspPPSendEx(string sPpid, string sRecipePath, long nResult);
        void OnGEMReportedEvent(long nEventID);
        /// <summary>
        /// Same as OnGEMReportedEvent, with nSysbyte added.
        /// </summary>
        void OnGEMReportedEvent2(long nEventID, long nSysbyte);
        void OnGEMRspLoopback(long nCount, long[] pnAbs);
        /// <summary>
        /// Both the current and the requested state arrive with the request id, so a handler can
        /// judge the transition without tracking the state itself. OnGEMReqOffline has the same
        /// shape.
        /// </summary>
        void OnGEMReqOnline(long nMsgId, long nFromState, long nToState);
        void OnGEMReqOffline(long nMsgId, long nFromState, long nToState);
        void OnGEMNotifyPerformanceWarning(long nLevel);
        /// <summary>
        /// Stream and function arrive as nS and nF, with three string parameters whose meaning this
        /// signature does not fix.
        /// </summary>
        void OnGEMSecondaryMsgReceived(long nS, long nF, long nSysbyte, string sParam1, string sParam2, string sParam3);
        void OnGEMRecvUserMessage(long nObjectID, string sCommand, long nTransId);
        void OnCMSTransferStateChanged(string sLocID, long nState);
        void OnCMSCarrierDeleted(string sCarrierID);
        void OnCMSCarrierInStart(string sLocID, string sCarrierID);
        void OnCMSReservationStateChanged(string sLocID, long nState);
        void OnCMSAssociationStateChanged(string sLocID, long nState);
        void OnCMSCarrierIDStatusChanged(string sLocID, long nState, string sCarrierID);
        void OnCMSSlotMapStatusChanged(string sLocID, long nState, string sCarrierID);
        void OnCMSCarrierAccessStatusChanged(string sLocID, long nState, string sCarrierID);
        void OnCMSSlotMapVerifyDisplay(string sLocID, string sCarrierID, long nType, string sSlotMap, string sRealMap, long nResult);
        void OnCMSRspBind(string sLocID, string sCarrierID, long nResult);
        void OnCMSRspCancelBind(string sLocID, string sCarrierID, long nResult);
        void OnCMSReqCancelCarrier(long nMsgId, string sLocID, string sCarrierID);
        void OnCMSRspCancelCarrier(string sLocID, string sCarrierID, long nResult);
        void OnCMSReqCancelCarrierAtPort(long nMsgId, string sLocID);
        void OnCMSRspCarrierIn(string sLocID, string sCarrierID, long nResult);
        /// <summary>
        /// Lot and substrate ids come as two arrays sized by the single nCount, with the usage
        /// string and result alongside.
        /// </summary>
        void OnCMSRspProceedCarrier(string sLocID, string sCarrierID, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage, long nResult);
        void OnCMSRspChangeServiceStatus(string sLocID, long nState, long nResult);
        void OnCMSReqCarrierOut(long nMsgId, string sLocID, string sCarrierID);
        void OnCMSRspCarrierOut(string sLocID, string sCarrierID, long nResult);
        /// <summary>
        /// A successful verification brings the slot map plus lot and substrate lists sized by
        /// nCount. The failure callback on the next line brings only nFailReason.
        /// </summary>
        void OnCMSCarrierVerifySucceeded(long nVerifyType, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage);
        void OnCMSCarrierVerifyFailed(long nVerifyType, string sLocID, string sCarrierID, long nFailReason);
        void OnCMSRspChangeAccess(long nMode, string sLocID, long nResult);
        void OnCMSReqChangeAccess(long nMsgId, long nMode, long nCount, string[] psLocID);
        void OnCMSReqChangeServiceStatus(long nMsgId, string sLocID, long nState);
        void OnCMSAccessModeStateChanged(string sLocID, long nState);
        void OnCMSRspCarrierReCreate(string sLocID, string sCarrierID, long nResult);
        void OnCMSCarrierReCreated(string sLocID, string sCarrierID);
        void OnCMSReqCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength);
        void OnCMSReqCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength, string sData);
        void OnCMSReqCarrierRelease(long nMsgId, string sLocID, string sCarrierID);
        void OnCMSReqCarrierIn(long nMsgId, string sLocID, string sCarrierID);
        void OnCMSSubstrateCountChanged(string sCarrierID, long nSubstCount);
        void OnCMSUsageChanged(string sCarrierID, string sUsage);
        void OnCMSReqCancelCarrierOut(long nMsgId, string sCarrierID);
        /// <summary>
        /// The only callback here with no parameters, so it names no carrier or location.
        /// </summary>
        void OnCMSCancelAllCarrierOut();
        void OnCMSServiceReceived(long nService, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage);
        void OnCMSCarrierIDVerifyDisplay(string sLocID, string sCarrierID, long nType, long nResult);
        void OnPJRspCommand(string sPJobID, long nCommand, long nResult);
        void OnPJRspGetJob(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue);
        void OnPJRspGetAllJobID(long nPJobCount, string[] psPJobID);
        void OnPJRspCreate(string sPJobID, long nResult);
        /// <summary>
        /// Per-job fields arrive as parallel arrays with one slot per job, alongside nPJobCount.
        /// Material ids, slot info and recipe parameter names and values share the single arrays
        /// psMtrlID, psSlotInfo, psRcpParName and psRcpParValue. pnMtrlCount and pnRcpParCount are
        /// the only per-job counts given.
        /// </summary>
        void OnPJReqVerify(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, string[] psRcpParValue);
        void OnPJCreated(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue);
        void OnPJStateChanged(string sPJobID, long nState);
        void OnPJReqCommand(long nMsgID, string sPJobID, long nCommand);
        void OnPJManualStartDisplay(string sPJobID);
        void OnPJSettingUpStart(string sPJobID);
        void OnPJDeleted(string sPJobID);
        void OnPJReqSetRecipeVariable(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, string[] psRcpParValue);
        void OnPJReqSetStartMethod(long nMsgID, long nPJobCount, string[] psPJobID, long nProcessStart);
        void OnPJReqSetMtrlOrder(long nMsgID, long nMtrlOrder);
        void OnCJRspCommand(string sCJobID, long nCommand, long nResult);
        void OnCJRspGetJob(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID, long nResult);
        void OnCJRspGetAllJobID(long nCountCJob, string[] psCJobID);
        void OnCJRspCreate(string sCJobID, long nResult);
        void OnCJCreated(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID);
        void OnCJStateChanged(string sCJobID, long nState);
        void OnCJManualStartDisplay(string sCJobID);
        void OnCJRspSelect(string sCJobID, long nResult);
        void OnCJDeleted(string sCJobID);
        void OnCJRspHOQJob(string sCJobID, long nResult);
        void OnCJGetHOQJob(string sCJobID);
        void OnCJHOQJobChanged(string sCJobID);
        /// <summary>
        /// Carriers and process jobs arrive as two independent lists: psCarrId sized by
        /// nCarrierCount and psPRJobID sized by nCountPRJob.
        /// </summary>
        void OnCJReqVerify(long nMsgId, string sCJobID, long nCarrierCount, string[] psCarrId, long nCountPRJob, string[] psPRJobID, long nProcessOrderMgmt, long nStartMethod);
        /// <summary>
        /// Only one parameter name and one value can accompany the command, each as a single
        /// string.
        /// </summary>
        void OnCJReqCommand(long nMsgId, string sCJobID, long nCommand, string sCPName, string sCPVal);
        void OnSTSSubstLocStateChanged(string sSubstLocID, long nState);
        void OnSTSBatchLocStateChanged(string sBatchLocID, long nState);
        void OnSTSTransportChanged(string sSubstLocID, string sSubstrateID, long nState);
        void OnSTSProcessingChanged(string sSubstLocID, string sSubstrateID, long nState);
        void OnSTSReadingChanged(string sSubstLocID, string sSubstrateID, long nState);
        void OnSTSReqCreateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID);
        void OnSTSRspCreateSubstrate(string sSubstLocID, string sSubstrateID, long nResult);
        void OnSTSReqCancelSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID);
        void OnSTSRspCancelSubstrate(string sSubstLocID, string sSubstrateID, long nResult);
        void OnSTSReqUpdateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState);
        void OnSTSReqDeleteSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID);
        void OnSTSRspDeleteSubstrate(string sSubstLocID, string sSubstrateID, long nResult);
        void OnSTSSubstrateCreated(string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState);
        void OnSTSSubstrateDeleted(string sSubstrateID);
        void OnSTSConfirmSucceeded(string sSubstLocID, string sSubstrateID, string sReadSubstID);
        void OnSTSConfirmFailed(string sSubstLocID, string sSubstrateID);
        void OnSTSConfirmDisplay(string sSubstLocID, string sSubstrateID, string sReadSubstID);
        /// <summary>
        /// The Ex forms of the PJ callbacks match their plain forms, except that recipe parameter
        /// values come as long[] pnRcpParValue instead of string[] psRcpParValue.
        /// </summary>
        void OnPJRspGetJobEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue);
        void OnPJReqVerifyEx(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, long[] pnRcpParValue);
        void OnPJCreatedEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue);
        void OnPJReqSetRecipeVariableEx(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, long[] pnRcpParValue);
        void OnEPTStateChanged(string sEPTTrackerID, long nState, string sTaskName);
        /// <summary>
        /// Enhanced recipe transfers pass a path, length and version instead of a body.
        /// OnGEMRspEnhancedPP leads with nResult before the same fields.
        /// </summary>
        void OnGEMReqEnhancedPPSend(long nMsgId, string sPpPath, string sPpid, long nLength, string sVersion);
        void OnGEMRspEnhancedPPSend(string sPpid, long nResult);
        void OnGEMReqEnhancedPP(long nMsgId, string sPpid);
        void OnGEMRspEnhancedPP(long nResult, string sPpPath, string sPpid, long nLength, string sVersion);
        void OnGEMReqEnhancedPPList(long nMsgId);
        void OnGEMReqEnhancedPPDelete(long nMsgId, long nCount, string[] psPpIDs);
    }
}
