/*
 * Declares the shared types of the GEM_XGem300Pro namespace: an off/on enum, a numbering of PIO
 * signal names, a uint enum of access-right and wait constants, and delegate signatures for
 * callbacks. Nothing here holds state or runs logic; the delegates only fix the argument lists
 * that handlers must accept. Across the delegates, numbers travel as Int64 and lists travel as a
 * separate count next to arrays. Every delegate whose name contains Req leads with a message id,
 * and many response delegates report an Int64 result. OnEPTStateChanged has the same argument
 * shape as the FireeEPTStateChanged call made by LDeEpt.
 */
using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
	/// <summary>
	/// A two-valued switch; State_OFF is 0, so a default-initialised field or a zero cast reads as
	/// State_OFF.
	/// </summary>
	internal enum State
	{
		State_OFF = 0,
		State_ON = 1
	}

	/// <summary>
	/// Numbers the signals from 1 to 12 with no gaps, so casting an integer in 1..12 gives a named
	/// member, while 0, the default value of the enum, has no name. DI_ and DO_ members are
	/// interleaved in the numbering rather than grouped, and DOES at 12 carries neither prefix, so
	/// code must not assume one numeric range per prefix.
	/// </summary>
	internal enum PIOSignal
	{
		  DI_VALID = 1
		, DI_CS0 = 2
		, DI_CS1 = 3
		, DI_TREQ = 4
		, DO_LREQ = 5
		, DO_UREQ = 6
		, DO_REDY = 7
		, DI_BUSY = 8
		, DI_COMPT = 9
		, DI_CONT = 10
		, DO_H0AVBL = 11
		, DOES = 12
	}

	/// <summary>
	/// The members mix single-bit flags, combined masks and a zero value, and several members share
	/// a value: the three _ALL_ACCESS masks other than MUTEX are equal, the three _MODIFY_STATE
	/// values of 0x0002 are equal, and MUTEX_MODIFY_STATE equals TIMER_QUERY_STATE. A switch cannot
	/// hold separate cases for equal members, and turning such a value back into a name yields only
	/// one of the equal names.
	/// </summary>
	internal enum SyncObjectAccess : uint
	{
		  /// <summary>
		  /// WAIT_OBJECT_0 is zero, equal to default(SyncObjectAccess) and a no-op under |. The
		  /// masks are built from the single bits: DELETE|READ_CONTROL|WRITE_DAC|WRITE_OWNER =
		  /// 0x000F0000, adding SYNCHRONIZE gives 0x001F0000, and
		  /// TIMER_MODIFY_STATE|TIMER_QUERY_STATE = 0x0003 completes TIMER_ALL_ACCESS = 0x001F0003,
		  /// while MUTEX_ALL_ACCESS adds only MUTEX_MODIFY_STATE for 0x001F0001.
		  /// </summary>
		  WAIT_OBJECT_0 = 0u
		, DELETE = 0x00010000u
		, READ_CONTROL = 0x00020000u
		, WRITE_DAC = 0x00040000u
		, WRITE_OWNER = 0x00080000u
		, SYNCHRONIZE = 0x00100000u
		, EVENT_ALL_ACCESS = 0x001F0003u
		, EVENT_MODIFY_STATE = 0x0002u
		, MUTEX_ALL_ACCESS = 0x001F0001u
		, MUTEX_MODIFY_STATE = 0x0001u
		, SEMAPHORE_ALL_ACCESS = 0x001F0003u
		, SEMAPHORE_MODIFY_STATE = 0x0002u
		, TIMER_ALL_ACCESS = 0x001F0003u
		, TIMER_MODIFY_STATE = 0x0002u
		, TIMER_QUERY_STATE = 0x0001u
	}

	/// <summary>
	/// The count and the job id array arrive as separate arguments; the signature does not tie
	/// nCountPRJob to psPRJobID.Length.
	/// </summary>
	public delegate void OnCJCreated(string sCJobID, Int64 nStartMethod, Int64 nCountPRJob, string[] psPRJobID);
	public delegate void OnCJDeleted(string sCJobID);
	public delegate void OnCJGetHOQJob(string sCJobID);
	public delegate void OnCJHOQJobChanged(string sCJobID);
	public delegate void OnCJManualStartDisplay(string sCJobID);
	/// <summary>
	/// Every delegate whose name contains Req takes its message id as the first parameter, spelled
	/// nMsgId or nMsgID.
	/// </summary>
	public delegate void OnCJReqCommand(Int64 nMsgId, string sCJobID, Int64 nCommand, string sCPName, string sCPVal);
	public delegate void OnCJReqVerify(Int64 nMsgId, string sCJobID, Int64 nCarrierCount, string[] psCarrId, Int64 nCountPRJob, string[] psPRJobID, Int64 nProcessOrderMgmt, Int64 nStartMethod);
	/// <summary>
	/// Many Rsp delegates, like this one, end with an Int64 nResult, but the family is not uniform:
	/// OnGEMRspGetDateTime, OnGEMRspLoopback, OnGEMRspPP, OnGEMRspPPEx and the GetJob and
	/// GetAllJobID responses carry no result, and OnGEMRspEnhancedPP puts nResult first.
	/// </summary>
	public delegate void OnCJRspCommand(string sCJobID, Int64 nCommand, Int64 nResult);
	public delegate void OnCJRspCreate(string sCJobID, Int64 nResult);
	public delegate void OnCJRspGetAllJobID(Int64 nCountCJob, string[] psCJobID);
	public delegate void OnCJRspGetJob(string sCJobID, Int64 nStartMethod, Int64 nCountPRJob, string[] psPRJobID, Int64 nResult);
	public delegate void OnCJRspHOQJob(string sCJobID, Int64 nResult);
	public delegate void OnCJRspSelect(string sCJobID, Int64 nResult);
	public delegate void OnCJStateChanged(string sCJobID, Int64 nState);
	/// <summary>
	/// Communication, control and other state callbacks pass the state as a raw Int64 code, not as
	/// the State enum above.
	/// </summary>
	public delegate void OnGEMCommStateChanged(Int64 nState);
	public delegate void OnGEMControlStateChanged(Int64 nState);
	/// <summary>
	/// Ids arrive as Int64[] and values as string[], with the count as a third, separate argument.
	/// </summary>
	public delegate void OnGEMECVChanged(Int64 nCount, Int64[] pnEcids, string[] psVals);
	public delegate void OnGEMErrorEvent(string sErrorName, Int64 nErrorCode);
	public delegate void OnGEMNotifyPerformanceWarning(Int64 nLevel);
	public delegate void OnGEMRecvUserMessage(Int64 nObjectID, string sCommand, Int64 nTransId);
	public delegate void OnGEMReportedEvent(Int64 nEventID);
	/// <summary>
	/// Same as OnGEMReportedEvent with an added nSysbyte argument.
	/// </summary>
	public delegate void OnGEMReportedEvent2(Int64 nEventID, Int64 nSysbyte);
	public delegate void OnGEMReqChangeECV(Int64 nMsgId, Int64 nCount, Int64[] pnEcids, string[] psVals);
	public delegate void OnGEMReqDateTime(Int64 nMsgId, string sSystemTime);
	public delegate void OnGEMReqEnhancedPP(Int64 nMsgId, string sPpid);
	public delegate void OnGEMReqEnhancedPPDelete(Int64 nMsgId, Int64 nCount, string[] psPpIDs);
	public delegate void OnGEMReqEnhancedPPList(Int64 nMsgId);
	public delegate void OnGEMReqEnhancedPPSend(Int64 nMsgId, string sPpPath, string sPpid, Int64 nLength, string sVersion);
	public delegate void OnGEMReqGetDateTime(Int64 nMsgId);
	public delegate void OnGEMReqOffline(Int64 nMsgId, Int64 nFromState, Int64 nToState);
	public delegate void OnGEMReqOnline(Int64 nMsgId, Int64 nFromState, Int64 nToState);
	public delegate void OnGEMReqPP(Int64 nMsgId, string sPpid);
	public delegate void OnGEMReqPPDelete(Int64 nMsgId, Int64 nCount, string[] psPpid);
	public delegate void OnGEMReqPPEx(Int64 nMsgId, string sPpid, string sRecipePath);
	public delegate void OnGEMReqPPFmt(Int64 nMsgId, string sPpid);
	/// <summary>
	/// nCount sits beside psCCode and the per-entry pnParamCount array, while psParamNames is a
	/// single array; OnGEMReqPPFmtSend2 has the same shape plus psParamValues.
	/// </summary>
	public delegate void OnGEMReqPPFmtSend(Int64 nMsgId, string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames);
	public delegate void OnGEMReqPPFmtSend2(Int64 nMsgId, string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames, string[] psParamValues);
	public delegate void OnGEMReqPPList(Int64 nMsgId);
	public delegate void OnGEMReqPPLoadInquire(Int64 nMsgId, string sPpid, Int64 nLength);
	/// <summary>
	/// Delivers the recipe body as bytes, whereas OnGEMReqPPSendEx delivers a recipe path instead
	/// of a body; OnGEMRspPP and OnGEMRspPPEx split the same way.
	/// </summary>
	public delegate void OnGEMReqPPSend(Int64 nMsgId, string sPPID, byte[] baBody);
	public delegate void OnGEMReqPPSendEx(Int64 nMsgId, string sPpid, string sRecipePath);
	public delegate void OnGEMReqRemoteCommand(Int64 nMsgId, string sRcmd, Int64 nCount, string[] psNames, string[] psVals);
	/// <summary>
	/// Despite the l prefix, lCount and plVid are Int64; besides plVid there are six string arrays,
	/// so default, min, max and unit arrive as text just like the values.
	/// </summary>
	public delegate void OnGEMRspAllECInfo(Int64 lCount, Int64[] plVid, string[] psName, string[] psValue, string[] psDefault, string[] psMin, string[] psMax, string[] psUnit);
	public delegate void OnGEMRspEnhancedPP(Int64 nResult, string sPpPath, string sPpid, Int64 nLength, string sVersion);
	public delegate void OnGEMRspEnhancedPPSend(string sPpid, Int64 nResult);
	public delegate void OnGEMRspGetDateTime(string sSystemTime);
	public delegate void OnGEMRspLoopback(Int64 nCount, Int64[] pnAbs);
	public delegate void OnGEMRspPP(string sPpid, byte[] baBody);
	public delegate void OnGEMRspPPEx(string sPpid, string sRecipePath);
	public delegate void OnGEMRspPPFmt(string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames);
	public delegate void OnGEMRspPPFmt2(string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames, string[] psParamValues);
	public delegate void OnGEMRspPPFmtSend(string sPpid, Int64 nResult);
	public delegate void OnGEMRspPPFmtVerification(string sPpid, Int64 nResult);
	public delegate void OnGEMRspPPLoadInquire(string sPpid, Int64 nResult);
	public delegate void OnGEMRspPPSend(string sPpid, Int64 nResult);
	public delegate void OnGEMRspPPSendEx(string sPpid, string sRecipePath, Int64 nResult);
	public delegate void OnGEMSecondaryMsgReceived(Int64 nS, Int64 nF, Int64 nSysbyte, string sParam1, string sParam2, string sParam3);
	public delegate void OnGEMSpoolStateChanged(Int64 nState, Int64 nLoadState, Int64 nUnloadState, string sFullTime, Int64 nMaxTransmit, Int64 nMsgNum, Int64 nTotalNum, Int64 nTransmitFail);
	public delegate void OnGEMTerminalMessage(Int64 nTid, string sMsg);
	public delegate void OnGEMTerminalMultiMessage(Int64 nTid, Int64 nCount, string[] psMsg);
	/// <summary>
	/// OnPJCreated and OnPJCreatedEx differ only in the last parameter, recipe parameter values as
	/// string[] here and as Int64[] in the Ex form; OnPJReqVerify, OnPJRspGetJob and
	/// OnPJReqSetRecipeVariable pair with their Ex forms in the same way.
	/// </summary>
	public delegate void OnPJCreated(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart, Int64 nMtrlOrder, Int64 nMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64 nRcpMethod, string sRcpID, Int64 nRcpParCount, string[] psRcpParName, string[] psRcpParValue);
	public delegate void OnPJCreatedEx(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart, Int64 nMtrlOrder, Int64 nMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64 nRcpMethod, string sRcpID, Int64 nRcpParCount, string[] psRcpParName, Int64[] pnRcpParValue);
	public delegate void OnPJDeleted(string sPJobID);
	public delegate void OnPJManualStartDisplay(string sPJobID);
	public delegate void OnPJReqCommand(Int64 nMsgID, string sPJobID, Int64 nCommand);
	/// <summary>
	/// One call can describe several process jobs: nPJobCount sits beside per-job arrays such as
	/// pnMtrlCount and pnRcpParCount, while material ids, slot info and recipe parameter names and
	/// values come in single arrays, and the signature does not say how those arrays split across
	/// jobs.
	/// </summary>
	public delegate void OnPJReqVerify(Int64 nMsgID, Int64 nPJobCount, string[] psPJobID, Int64[] pnMtrlFormat, Int64[] pnAutoStart, Int64[] pnMtrlOrder, Int64[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64[] pnRcpMethod, string[] psRcpID, Int64[] pnRcpParCount, string[] psRcpParName, string[] psRcpParValue);
	public delegate void OnPJReqVerifyEx(Int64 nMsgID, Int64 nPJobCount, string[] psPJobID, Int64[] pnMtrlFormat, Int64[] pnAutoStart, Int64[] pnMtrlOrder, Int64[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64[] pnRcpMethod, string[] psRcpID, Int64[] pnRcpParCount, string[] psRcpParName, Int64[] pnRcpParValue);
	public delegate void OnPJReqSetMtrlOrder(Int64 nMsgID, Int64 nMtrlOrder);
	public delegate void OnPJReqSetRecipeVariable(Int64 nMsgID, string sPJobID, Int64 nRcpCount, string[] psRcpParName, string[] psRcpParValue);
	public delegate void OnPJReqSetRecipeVariableEx(Int64 nMsgID, string sPJobID, Int64 nRcpCount, string[] psRcpParName, Int64[] pnRcpParValue);
	public delegate void OnPJReqSetStartMethod(Int64 nMsgID, Int64 nPJobCount, string[] psPJobID, Int64 nProcessStart);
	public delegate void OnPJRspCommand(string sPJobID, Int64 nCommand, Int64 nResult);
	public delegate void OnPJRspCreate(string sPJobID, Int64 nResult);
	public delegate void OnPJRspGetAllJobID(Int64 nPJobCount, string[] psPJobID);
	public delegate void OnPJRspGetJob(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart, Int64 nMtrlOrder, Int64 nMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64 nRcpMethod, string sRcpID, Int64 nRcpParCount, string[] psRcpParName, string[] psRcpParValue);
	public delegate void OnPJRspGetJobEx(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart, Int64 nMtrlOrder, Int64 nMtrlCount, string[] psMtrlID, string[] psSlotInfo, Int64 nRcpMethod, string sRcpID, Int64 nRcpParCount, string[] psRcpParName, Int64[] pnRcpParValue);
	public delegate void OnPJSettingUpStart(string sPJobID);
	public delegate void OnPJStateChanged(string sPJobID, Int64 nState);
	public delegate void OnSECSMessageReceived(Int64 nObjectID, Int64 nStream, Int64 nFunction, Int64 nSysbyte);
	public delegate void OnSTSBatchLocStateChanged(string sBatchLocID, Int64 nState);
	public delegate void OnSTSConfirmDisplay(string sSubstLocID, string sSubstrateID, string sReadSubstID);
	public delegate void OnSTSConfirmFailed(string sSubstLocID, string sSubstrateID);
	public delegate void OnSTSConfirmSucceeded(string sSubstLocID, string sSubstrateID, string sReadSubstID);
	public delegate void OnSTSProcessingChanged(string sSubstLocID, string sSubstrateID, Int64 nState);
	public delegate void OnSTSReadingChanged(string sSubstLocID, string sSubstrateID, Int64 nState);
	public delegate void OnSTSReqCancelSubstrate(Int64 nMsgID, string sSubstLocID, string sSubstrateID);
	public delegate void OnSTSReqCreateSubstrate(Int64 nMsgID, string sSubstLocID, string sSubstrateID);
	public delegate void OnSTSReqDeleteSubstrate(Int64 nMsgID, string sSubstLocID, string sSubstrateID);
	public delegate void OnSTSReqUpdateSubstrate(Int64 nMsgID, string sSubstLocID, string sSubstrateID, Int64 nSubstType, Int64 nTransportState, Int64 nProcessingState);
	public delegate void OnSTSRspCancelSubstrate(string sSubstLocID, string sSubstrateID, Int64 nResult);
	public delegate void OnSTSRspCreateSubstrate(string sSubstLocID, string sSubstrateID, Int64 nResult);
	public delegate void OnSTSRspDeleteSubstrate(string sSubstLocID, string sSubstrateID, Int64 nResult);
	public delegate void OnSTSSubstLocStateChanged(string sSubstLocID, Int64 nState);
	public delegate void OnSTSSubstrateCreated(string sSubstLocID, string sSubstrateID, Int64 nSubstType, Int64 nTransportState, Int64 nProcessingState);
	public delegate void OnSTSSubstrateDeleted(string sSubstrateID);
	public delegate void OnSTSTransportChanged(string sSubstLocID, string sSubstrateID, Int64 nState);
	public delegate void OnXGEMStateEvent(Int64 nState);
	public delegate void OnCMSAccessModeStateChanged(string sLocID, Int64 nState);
	public delegate void OnCMSAssociationStateChanged(string sLocID, Int64 nState);
	/// <summary>
	/// The only delegate in this set that takes no arguments.
	/// </summary>
	public delegate void OnCMSCancelAllCarrierOut();
	public delegate void OnCMSCarrierAccessStatusChanged(string sLocID, Int64 nState, string sCarrierID);
	public delegate void OnCMSCarrierDeleted(string sCarrierID);
	public delegate void OnCMSCarrierIDStatusChanged(string sLocID, Int64 nState, string sCarrierID);
	public delegate void OnCMSCarrierIDVerifyDisplay(string sLocID, string sCarrierID, Int64 nType, Int64 nResult);
	public delegate void OnCMSCarrierInStart(string sLocID, string sCarrierID);
	public delegate void OnCMSCarrierReCreated(string sLocID, string sCarrierID);
	/// <summary>
	/// The verify failure and success delegates lead with nVerifyType, while
	/// OnCMSCarrierIDVerifyDisplay and OnCMSSlotMapVerifyDisplay take nType after the ids.
	/// </summary>
	public delegate void OnCMSCarrierVerifyFailed(Int64 nVerifyType, string sLocID, string sCarrierID, Int64 nFailReason);
	public delegate void OnCMSCarrierVerifySucceeded(Int64 nVerifyType, string sLocID, string sCarrierID, string sSlotMap, Int64 nCount, string[] psLotID, string[] psSubstrateID, string sUsage);
	public delegate void OnCMSReqCancelCarrier(Int64 nMsgId, string sLocID, string sCarrierID);
	public delegate void OnCMSReqCancelCarrierAtPort(Int64 nMsgId, string sLocID);
	public delegate void OnCMSReqCancelCarrierOut(Int64 nMsgId, string sCarrierID);
	public delegate void OnCMSReqCarrierIn(Int64 nMsgId, string sLocID, string sCarrierID);
	public delegate void OnCMSReqCarrierOut(Int64 nMsgId, string sLocID, string sCarrierID);
	public delegate void OnCMSReqCarrierRelease(Int64 nMsgId, string sLocID, string sCarrierID);
	public delegate void OnCMSReqCarrierTagReadData(Int64 nMsgId, string sLocID, string sCarrierID, string sDataSeg, Int64 nLength);
	public delegate void OnCMSReqCarrierTagWriteData(Int64 nMsgId, string sLocID, string sCarrierID, string sDataSeg, Int64 nLength, string sData);
	/// <summary>
	/// Takes one mode for a list of locations, whereas OnCMSRspChangeAccess carries a single sLocID
	/// and one nResult per call.
	/// </summary>
	public delegate void OnCMSReqChangeAccess(Int64 nMsgId, Int64 nMode, Int64 nCount, string[] psLocID);
	public delegate void OnCMSReqChangeServiceStatus(Int64 nMsgId, string sLocID, Int64 nState);
	public delegate void OnCMSReservationStateChanged(string sLocID, Int64 nState);
	public delegate void OnCMSRspBind(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspCancelBind(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspCancelCarrier(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspCarrierIn(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspCarrierOut(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspCarrierReCreate(string sLocID, string sCarrierID, Int64 nResult);
	public delegate void OnCMSRspChangeAccess(Int64 nMode, string sLocID, Int64 nResult);
	public delegate void OnCMSRspChangeServiceStatus(string sLocID, Int64 nState, Int64 nResult);
	public delegate void OnCMSRspProceedCarrier(string sLocID, string sCarrierID, Int64 nCount, string[] psLotID, string[] psSubstrateID, string sUsage, Int64 nResult);
	public delegate void OnCMSServiceReceived(Int64 nService, string sLocID, string sCarrierID, string sSlotMap, Int64 nCount, string[] psLotID, string[] psSubstrateID, string sUsage);
	public delegate void OnCMSSlotMapStatusChanged(string sLocID, Int64 nState, string sCarrierID);
	public delegate void OnCMSSlotMapVerifyDisplay(string sLocID, string sCarrierID, Int64 nType, string sSlotMap, string sRealMap, Int64 nResult);
	public delegate void OnCMSSubstrateCountChanged(string sCarrierID, Int64 nSubstCount);
	public delegate void OnCMSTransferStateChanged(string sLocID, Int64 nState);
	public delegate void OnCMSUsageChanged(string sCarrierID, string sUsage);
	/// <summary>
	/// Its shape (string, Int64, string) matches the FireeEPTStateChanged call in LDeEpt, which
	/// passes the tracker id, the U1 state widened to Int64 and the task name.
	/// </summary>
	public delegate void OnEPTStateChanged(string sEPTTrackerID, Int64 nState, string sTaskName);

}
