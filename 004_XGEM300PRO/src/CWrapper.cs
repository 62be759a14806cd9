/*
 * Declares internal delegate types that fix the shapes of event handlers, and nothing here
 * creates, stores or invokes them. Each returns void and takes only ints, strings and native-sized
 * integers (nint), so a handler gets scalar values and raw native-sized values rather than managed
 * arrays or collections. Where a parameter list holds nint values, a neighbouring int is usually
 * the only size the signature carries, and the handler must turn those values into data itself.
 */
using System;



using System.Security;
using System.Runtime.CompilerServices;

/// <summary>
/// Identifies a message by four ints (an object id, stream, function and system byte) with no body,
/// so a handler receives only these numbers.
/// </summary>
internal delegate void CLR_ON_SECS_MESSAGE_RECEIVED(int nObjectID, int nStream, int nFunction, int nSysbyte);
/// <summary>
/// Carries the stream, function and sysbyte ints in the order nS, nF, nSysbyte, then three strings;
/// the order differs from CLR_ON_SECS_MESSAGE_RECEIVED, so a handler written for one does not match
/// the other.
/// </summary>
internal delegate void CLR_ON_GEM_SECONDARY_MSG_RECEIVED(int nS, int nF, int nSysbyte, string sParam1, string sParam2, string sParam3);
internal delegate void CLR_ON_GEM_ERROR_EVENT(string sInterfaceName, int nErrorCode);
/// <summary>
/// This and CLR_ON_GEM_CONTROL_STATE_CHANGED, CLR_ON_GEM_REPORTED_EVENT and CLR_ON_XGEM_STATE_EVENT
/// all take a single int. C# delegate types are never convertible to each other, so one method can
/// be bound to each, but an instance of one type cannot be stored as another.
/// </summary>
internal delegate void CLR_ON_GEM_COMM_STATE_CHANGED(int nState);
internal delegate void CLR_ON_GEM_CONTROL_STATE_CHANGED(int nState);
internal delegate void CLR_ON_GEM_REPORTED_EVENT(int nEventID);
/// <summary>
/// Same as CLR_ON_GEM_REPORTED_EVENT plus nSysbyte; a subscriber to the one-argument type never
/// sees that value.
/// </summary>
internal delegate void CLR_ON_GEM_REPORTED_EVENT2(int nEventID, int nSysbyte);
/// <summary>
/// nCount is the only length given for the two nint arguments, so a handler has to marshal whatever
/// they address itself, with nCount as its only bound.
/// </summary>
internal delegate void CLR_ON_GEM_ECV_CHANGED(int nCount, nint pnEcIds, nint psVals);
internal delegate void CLR_ON_GEM_TERMINAL_MESSAGE(int nTid, string sMsg);
/// <summary>
/// Unlike CLR_ON_GEM_TERMINAL_MESSAGE, which passes one managed string, this passes a count and one
/// nint that the handler must read itself.
/// </summary>
internal delegate void CLR_ON_GEM_TERMINAL_MULTI_MESSAGE(int nTid, int nCount, nint psMsg);
/// <summary>
/// Seven nint arguments share the single lCount.
/// </summary>
internal delegate void CLR_ON_GEM_RSP_ALL_EC_INFO(int lCount, nint plVid, nint psName, nint psValue, nint psDefault, nint psMin, nint psMax, nint psUnit);
internal delegate void CLR_ON_GEM_RSP_LOOPBACK(int nCount, nint pnAbs);
internal delegate void CLR_ON_GEM_RSP_GET_DATE_TIME(string sSystemTime);
/// <summary>
/// nLength is the only size given for pbBody; the ppid arrives as a managed string.
/// </summary>
internal delegate void CLR_ON_GEM_RSP_PP(string sPpid, int nLength, nint pbBody);
internal delegate void CLR_ON_GEM_RSP_PP_EX(string sPpid, string sRecipePath);
internal delegate void CLR_ON_GEM_RSP_PP_FMT(string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames);
/// <summary>
/// Identical to CLR_ON_GEM_RSP_PP_FMT apart from the trailing psParamValues. In both, nCount and
/// the nint pnParamCount come before psParamNames, so the sizes are split between an int and an
/// nint.
/// </summary>
internal delegate void CLR_ON_GEM_RSP_PP_FMT2(string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames, nint psParamValues);
internal delegate void CLR_ON_GEM_RSP_PP_LOAD_INQUIRE(string sPpid, int nResult);
internal delegate void CLR_ON_GEM_RSP_PP_FMT_VERIFICATION(string sPpid, int nResult);
internal delegate void CLR_ON_GEM_RSP_PP_SEND(string sPpid, int nResult);
internal delegate void CLR_ON_GEM_RSP_PP_SEND_EX(string sPpid, string sRecipePath, int nResult);
internal delegate void CLR_ON_GEM_RSP_PP_FMT_SEND(string sPpid, int nResult);
internal delegate void CLR_ON_GEM_RSP_ENHANCED_PP(int nResult, string sPpPath, string sPpid, int nLength, string sVersion);
internal delegate void CLR_ON_GEM_RSP_ENHANCED_PP_SEND(string sPpid, int nResult);
/// <summary>
/// Every delegate with REQ in its name takes int nMsgId as its first parameter. Apart from that
/// parameter, this one matches CLR_ON_GEM_ECV_CHANGED.
/// </summary>
internal delegate void CLR_ON_GEM_REQ_CHANGE_ECV(int nMsgId, int nCount, nint pnEcIds, nint psVals);
internal delegate void CLR_ON_GEM_REQ_PP_LOAD_INQUIRE(int nMsgId, string sPpid, int nLength);
internal delegate void CLR_ON_GEM_REQ_PP_SEND(int nMsgId, string sPpid, int nLength, nint pbBody);
internal delegate void CLR_ON_GEM_REQ_PP_SEND_EX(int nMsgId, string sPpid, string sRecipePath);
internal delegate void CLR_ON_GEM_REQ_PP(int nMsgId, string sPpid);
internal delegate void CLR_ON_GEM_REQ_PP_EX(int nMsgId, string sPpid, string sRecipePath);
internal delegate void CLR_ON_GEM_REQ_PP_FMT(int nMsgId, string sPpid);
internal delegate void CLR_ON_GEM_REQ_PP_FMT_SEND(int nMsgId, string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames);
internal delegate void CLR_ON_GEM_REQ_PP_FMT_SEND2(int nMsgId, string sPpid, string sMdln, string sSoftRev, int nCount, nint psCCode, nint pnParamCount, nint psParamNames, nint psParamValues);
internal delegate void CLR_ON_GEM_REQ_PP_DELETE(int nMsgId, int nCount, nint psPpid);
/// <summary>
/// Carries nothing but nMsgId.
/// </summary>
internal delegate void CLR_ON_GEM_REQ_PP_LIST(int nMsgId);
internal delegate void CLR_ON_GEM_REQ_REMOTE_COMMAND(int nMsgId, string sRcmd, int nCount, nint psNames, nint psVals);
internal delegate void CLR_ON_GEM_REQ_DATE_TIME(int nMsgId, string sSystemTime);
internal delegate void CLR_ON_GEM_REQ_GET_DATE_TIME(int nMsgId);
/// <summary>
/// CLR_ON_GEM_REQ_OFFLINE has the same three-int signature (nMsgId, nFromState, nToState), so only
/// the delegate type tells the two apart.
/// </summary>
internal delegate void CLR_ON_GEM_REQ_ONLINE(int nMsgId, int nFromState, int nToState);
internal delegate void CLR_ON_GEM_REQ_OFFLINE(int nMsgId, int nFromState, int nToState);
internal delegate void CLR_ON_GEM_REQ_ENHANCED_PP(int nMsgId, string sPpid);
internal delegate void CLR_ON_GEM_REQ_ENHANCED_PP_SEND(int nMsgId, string sPpPath, string sPpid, int nLength, string sVersion);
/// <summary>
/// Packs eight values, seven ints and one string, into one call, so argument order matters:
/// swapping any two of the adjacent int parameters still compiles.
/// </summary>
internal delegate void CLR_ON_GEM_SPOOL_STATE_CHANGED(int nState, int nLoadState, int nUnloadState, string sFullTime, int nMaxTransmit, int nMsgNum, int nTotalNum, int nTransmitFail);
internal delegate void CLR_ON_GEM_NOTIFY_PERFORMANCE_WARNING(int nLevel);
internal delegate void CLR_ON_GEM_REQ_ENHANCED_PP_LIST(int nMsgId);
internal delegate void CLR_ON_GEM_REQ_ENHANCED_PP_DELETE(int nMsgId, int nCount, nint psPpIDs);
internal delegate void CLR_ON_EPT_STATE_CHANGED(string sEPTTrackerID, int nState, string sTaskName);
internal delegate void CLR_ON_RECV_SIGNAL(string sFrom, string sSignal, int nObjectID);
/// <summary>
/// nCountPRJob is the only size given for psPRJobID.
/// </summary>
internal delegate void CLR_ON_CJ_CREATED(string sCJobID, int nStartMethod, int nCountPRJob, nint psPRJobID);
internal delegate void CLR_ON_CJ_DELETED(string sCJobID);
/// <summary>
/// Two separate counts each come right before their own nint (nCarrierCount before psCarrierID,
/// nPJobCount before psPJobID), followed by two more ints.
/// </summary>
internal delegate void CLR_ON_CJ_REQ_VERIFY(int nMsgId, string sCJobID, int nCarrierCount, nint psCarrierID, int nPJobCount, nint psPJobID, int nProcessOrderMgmt, int nStartMethod);
internal delegate void CLR_ON_CJ_REQ_COMMAND(int nMsgId, string sCJobID, int nCommand, string sCPName, string sCPVal);
internal delegate void CLR_ON_CJ_RSP_CREATE(string sCJobID, int nResult);
internal delegate void CLR_ON_CJ_RSP_SELECT(string sCJobID, int nResult);
internal delegate void CLR_ON_CJ_RSP_COMMAND(string sCJobID, int nCommand, int nResult);
internal delegate void CLR_ON_CJ_RSP_GET_ALL_JOB_ID(int nCountCJob, nint psCJobID);
internal delegate void CLR_ON_CJ_RSP_GET_JOB(string sCJobID, int nStartMethod, int nCountPRJob, nint psPRJobID, int nResult);
internal delegate void CLR_ON_CJ_STATE_CHANGED(string sCJobID, int nState);
internal delegate void CLR_ON_CJ_MANUAL_START_DISPLAY(string sCJobID);
internal delegate void CLR_ON_CJ_GET_HOQ_JOB(string sCJobID);
internal delegate void CLR_ON_CJ_RSP_HOQ_JOB(string sCJobID, int nResult);
internal delegate void CLR_ON_CJ_HOQ_JOB_CHANGED(string sCJobID);
internal delegate void CLR_ON_PJ_CREATED(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint psRcpParValue);
/// <summary>
/// Differs from CLR_ON_PJ_CREATED only by the name of its last parameter (pnRcpParValue instead of
/// psRcpParValue). Both are nint, so the two types have identical signatures, and the signature
/// says nothing about how that last value is laid out.
/// </summary>
internal delegate void CLR_ON_PJ_CREATED_EX(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint pnRcpParValue);
internal delegate void CLR_ON_PJ_DELETED(string sPJobID);
internal delegate void CLR_ON_PJ_RSP_CREATE(string sPJobID, int nResult);
/// <summary>
/// Fourteen parameters: nMsgId, then nPJobCount as the only int count, then twelve nint values, so
/// each per-job field arrives through an nint.
/// </summary>
internal delegate void CLR_ON_PJ_REQ_VERIFY(int nMsgId, int nPJobCount, nint psPJobID, nint pnMtrlFormat, nint pnAutoStart, nint pnMtrlOrder, nint pnMtrlCount, nint psMtrlID, nint psSlotInfo, nint pnRcpMethod, nint psRcpID, nint pnRcpParCount, nint psRcpParName, nint psRcpParValue);
/// <summary>
/// Same signature as CLR_ON_PJ_REQ_VERIFY; only the last parameter's name differs.
/// </summary>
internal delegate void CLR_ON_PJ_REQ_VERIFY_EX(int nMsgId, int nPJobCount, nint psPJobID, nint pnMtrlFormat, nint pnAutoStart, nint pnMtrlOrder, nint pnMtrlCount, nint psMtrlID, nint psSlotInfo, nint pnRcpMethod, nint psRcpID, nint pnRcpParCount, nint psRcpParName, nint pnRcpParValue);
internal delegate void CLR_ON_PJ_RSP_COMMAND(string sPRJobID, int nCommand, int nResult);
internal delegate void CLR_ON_PJ_REQ_COMMAND(int nMsgId, string sPJobID, int nCommand);
internal delegate void CLR_ON_PJ_STATE_CHANGED(string sPJobID, int nState);
internal delegate void CLR_ON_PJ_RSP_GET_ALL_JOB_ID(int nPJobCount, nint psPJobID);
internal delegate void CLR_ON_PJ_RSP_GET_JOB(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint psRcpParValue);
/// <summary>
/// Same signature as CLR_ON_PJ_RSP_GET_JOB; only the last parameter's name differs.
/// </summary>
internal delegate void CLR_ON_PJ_RSP_GET_JOB_EX(string sPJobID, int nMtrlFormat, int nAutoStart, int nMtrlOrder, int nMtrlCount, nint psMtrlID, nint psSlotInfo, int nRcpMethod, string sRcpID, int nRcpParCount, nint psRcpParName, nint pnRcpParValue);
internal delegate void CLR_ON_PJ_REQ_SET_START_METHOD(int nMsgId, int nPJobCount, nint psPJobID, int nProcessStart);
internal delegate void CLR_ON_PJ_REQ_SET_MTRL_ORDER(int nMsgId, int nMtrlOrder);
internal delegate void CLR_ON_PJ_SETTING_UP_START(string sPJobID);
internal delegate void CLR_ON_PJ_MANUAL_START_DISPLAY(string sPJobID);
internal delegate void CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE(int nMsgId, string sPJobID, int nRcpCount, nint psRcpParName, nint psRcpParValue);
/// <summary>
/// Same signature as CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE; only the last parameter's name differs.
/// </summary>
internal delegate void CLR_ON_PJ_REQ_SET_RECIPE_VARIABLE_EX(int nMsgId, string sPJobID, int nRcpCount, nint psRcpParName, nint pnRcpParValue);
internal delegate void CLR_ON_CMS_ACCESS_MODE_STATE_CHANGED(string sLocID, int nState);
internal delegate void CLR_ON_CMS_ASSOCIATION_STATE_CHANGED(string sLocID, int nState);
internal delegate void CLR_ON_CMS_RESERVATION_STATE_CHANGED(string sLocID, int nState);
internal delegate void CLR_ON_CMS_TRANSFER_STATE_CHANGED(string sLocID, int nState);
internal delegate void CLR_ON_CMS_SLOT_MAP_VERIFY_DISPLAY(string sLocID, string sCarrierID, int nType, string sSlotMap, string sRealMap, int nResult);
internal delegate void CLR_ON_CMS_CARRIER_ID_VERIFY_DISPLAY(string sLocID, string sCarrierID, int nType, int nResult);
internal delegate void CLR_ON_CMS_RSP_CHANGE_ACCESS(int nMode, string sLocID, int nResult);
internal delegate void CLR_ON_CMS_RSP_CHANGE_SERVICE_STATUS(string sLocID, int nState, int nResult);
internal delegate void CLR_ON_CMS_RSP_BIND(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_RSP_CANCEL_BIND(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_CARRIER_VERIFY_FAILED(int nVerifyType, string sLocID, string sCarrierID, int nFailReason);
/// <summary>
/// nCount is shared by psLotID and psSubstrateID, and the strings sSlotMap and sUsage sit on either
/// side of them.
/// </summary>
internal delegate void CLR_ON_CMS_CARRIER_VERIFY_SUCCEEDED(int nVerifyType, string sLocID, string sCarrierID, string sSlotMap, int nCount, nint psLotID, nint psSubstrateID, string sUsage);
internal delegate void CLR_ON_CMS_CARRIER_ACCESS_STATUS_CHANGED(string sLocID, int nState, string sCarrierID);
internal delegate void CLR_ON_CMS_CARRIER_ID_STATUS_CHANGED(string sLocID, int nState, string sCarrierID);
internal delegate void CLR_ON_CMS_SLOT_MAP_STATUS_CHANGED(string sLocID, int nState, string sCarrierID);
internal delegate void CLR_ON_CMS_SUBSTRATE_COUNT_CHANGED(string sCarrierID, int nSubstCount);
internal delegate void CLR_ON_CMS_USAGE_CHANGED(string sCarrierID, string sUsage);
internal delegate void CLR_ON_CMS_RSP_CARRIER_RE_CREATE(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_RSP_CARRIER_IN(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_RSP_CARRIER_OUT(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_RSP_CANCEL_CARRIER(string sLocID, string sCarrierID, int nResult);
internal delegate void CLR_ON_CMS_REQ_CARRIER_IN(int nMsgId, string sLocID, string sCarrierID);
internal delegate void CLR_ON_CMS_REQ_CARRIER_OUT(int nMsgId, string sLocID, string sCarrierID);
internal delegate void CLR_ON_CMS_REQ_CARRIER_RELEASE(int nMsgId, string sLocID, string sCarrierID);
internal delegate void CLR_ON_CMS_REQ_CANCEL_CARRIER(int nMsgId, string sLocID, string sCarrierID);
internal delegate void CLR_ON_CMS_REQ_CANCEL_CARRIER_OUT(int nMsgId, string sCarrierID);
internal delegate void CLR_ON_CMS_REQ_CANCEL_CARRIER_AT_PORT(int nMsgId, string sLocID);
/// <summary>
/// The only delegate here with no parameters.
/// </summary>
internal delegate void CLR_ON_CMS_CANCEL_ALL_CARRIER_OUT();
internal delegate void CLR_ON_CMS_CARRIER_IN_START(string sLocID, string sCarrierID);
internal delegate void CLR_ON_CMS_CARRIER_RE_CREATED(string sLocID, string sCarrierID);
/// <summary>
/// Same count-and-two-nint middle as CLR_ON_CMS_CARRIER_VERIFY_SUCCEEDED, with an int nResult at
/// the end.
/// </summary>
internal delegate void CLR_ON_CMS_RSP_PROCEED_CARRIER(string sLocID, string sCarrierID, int nCount, nint psLotID, nint psSubstrateID, string sUsage, int nResult);
internal delegate void CLR_ON_CMS_CARRIER_DELETED(string sCarrierID);
/// <summary>
/// nMode comes before the count, so the second int, not the first, is the size given for psLocID.
/// </summary>
internal delegate void CLR_ON_CMS_REQ_CHANGE_ACCESS(int nMsgId, int nMode, int nCount, nint psLocID);
internal delegate void CLR_ON_CMS_REQ_CHANGE_SERVICE_STATUS(int nMsgId, string sLocID, int nState);
internal delegate void CLR_ON_CMS_REQ_CARRIER_TAG_READ_DATA(int nMsgId, string sLocID, string sCarrierID, string sDataSeg, int nLength);
internal delegate void CLR_ON_CMS_REQ_CARRIER_TAG_WRITE_DATA(int nMsgId, string sLocID, string sCarrierID, string sDataSeg, int nLength, string sData);
/// <summary>
/// Same parameters as CLR_ON_CMS_CARRIER_VERIFY_SUCCEEDED except that it starts with nService where
/// that type has nVerifyType.
/// </summary>
internal delegate void CLR_ON_CMS_SERVICE_RECEIVED(int nService, string sLocID, string sCarrierID, string sSlotMap, int nCount, nint psLotID, nint psSubstrateID, string sUsage);
internal delegate void CLR_ON_STS_BATCH_LOC_STATE_CHANGED(string sBatchLocID, int nState);
internal delegate void CLR_ON_STS_CONFIRM_DISPLAY(string sSubstLocID, string sSubstrateID, string sReadSubstID);
internal delegate void CLR_ON_STS_CONFIRM_FAILED(string sSubstLocID, string sSubstrateID);
internal delegate void CLR_ON_STS_CONFIRM_SUCCEEDED(string sSubstLocID, string sSubstrateID, string sReadSubstID);
internal delegate void CLR_ON_STS_PROCESSING_CHANGED(string sSubstLocID, string sSubstrateID, int nState);
internal delegate void CLR_ON_STS_READING_CHANGED(string sSubstLocID, string sSubstrateID, int nState);
internal delegate void CLR_ON_STS_REQ_CANCEL_SUBSTRATE(int nMsgId, string sSubstLocID, string sSubstrateID);
internal delegate void CLR_ON_STS_REQ_CREATE_SUBSTRATE(int nMsgId, string sSubstLocID, string sSubstrateID);
internal delegate void CLR_ON_STS_REQ_DELETE_SUBSTRATE(int nMsgId, string sSubstLocID, string sSubstrateID);
/// <summary>
/// After nMsgId, the same five parameters as CLR_ON_STS_SUBSTRATE_CREATED in the same order.
/// </summary>
internal delegate void CLR_ON_STS_REQ_UPDATE_SUBSTRATE(int nMsgId, string sSubstLocID, string sSubstrateID, int nSubstType, int nTransportState, int nProcessingState);
internal delegate void CLR_ON_STS_RSP_CANCEL_SUBSTRATE(string sSubstLocID, string sSubstrateID, int nResult);
internal delegate void CLR_ON_STS_RSP_CREATE_SUBSTRATE(string sSubstLocID, string sSubstrateID, int nResult);
internal delegate void CLR_ON_STS_RSP_DELETE_SUBSTRATE(string sSubstLocID, string sSubstrateID, int nResult);
internal delegate void CLR_ON_STS_SUBST_LOC_STATE_CHANGED(string sSubstLocID, int nState);
internal delegate void CLR_ON_STS_SUBSTRATE_CREATED(string sSubstLocID, string sSubstrateID, int nSubstType, int nTransportState, int nProcessingState);
internal delegate void CLR_ON_STS_SUBSTRATE_DELETED(string sSubstrateID);
internal delegate void CLR_ON_STS_TRANSPORT_CHANGED(string sSubstLocID, string sSubstrateID, int nState);
internal delegate void CLR_ON_XGEM_STATE_EVENT(int nState);
