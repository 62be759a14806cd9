/*
 * Routes CMS, PJ, CJ, STS and EPT notifications to the application, and provides two calls that
 * pass a recipe path to m_pXGemProc. Each internal Fire method sends its notification to one
 * receiver. If m_eventHandler is set, it calls the matching On method on that object and returns.
 * If not, it calls the matching delegate when one is attached, and otherwise does nothing.
 * Arguments, including arrays and the counts that go with them, are passed through without checks.
 * The two public functions call AccessData and ReleaseData with the same name around their work,
 * check their arguments, and return either the code from m_pXGemProc or a Global error code.
 */
using System;
using System.Windows.Forms;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        #region Event Fire

        /// <summary>
        /// Every raiser in this region uses the same rule: the m_eventHandler object takes
        /// priority, so a delegate in m_onCMSRspCarrierIn is ignored while a handler object is set.
        /// If both are set, there is one call, to the handler. If both are null, there is no call
        /// and no error.
        /// </summary>
        internal void FireeCMSRspCarrierIn(string sLocID, string sCarrierID, long nResult)
        {
            // This is checked first, so a handler object takes priority over any delegate field.
            // An exception thrown by the receiver is not caught here and goes back to whoever
            // called the raiser.
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierIn(sLocID, sCarrierID, nResult);
                // The early return keeps the two receivers exclusive. Without it, the delegate
                // would also fire for the same notification.
                return;
            }
            // This is reached only when no handler object is set. The null test makes the raiser
            // do nothing when nothing is subscribed.
            if (m_onCMSRspCarrierIn != null)
                m_onCMSRspCarrierIn(sLocID, sCarrierID, nResult);
        }

        /// <summary>
        /// nCount is passed next to psLotID and psSubstrateID but is not compared with their
        /// lengths. The receiver gets the same array references the caller supplied, so any change
        /// it makes to array elements is visible to the caller afterwards.
        /// </summary>
        internal void FireeCMSRspProceedCarrier(string sLocID, string sCarrierID, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage, long nResult)
        {
            if (m_eventHandler != null)
            {
                // The handler gets the seven arguments in the same order as the raiser's
                // parameters, and this order must match the OnCMSRspProceedCarrier signature.
                m_eventHandler.OnCMSRspProceedCarrier(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult);
                return;
            }
            if (m_onCMSRspProceedCarrier != null)
                m_onCMSRspProceedCarrier(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult);
        }

        /// <summary>
        /// nState and nResult are forwarded as plain long codes. This layer does not interpret them
        /// or check their range.
        /// </summary>
        internal void FireeCMSRspChangeServiceStatus(string sLocID, long nState, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspChangeServiceStatus(sLocID, nState, nResult);
                return;
            }
            if (m_onCMSRspChangeServiceStatus != null)
                m_onCMSRspChangeServiceStatus(sLocID, nState, nResult);
        }

        /// <summary>
        /// This raiser carries nMsgId, which is forwarded unchanged. Nothing in this method stores
        /// or checks it.
        /// </summary>
        internal void FireeCMSReqCarrierOut(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierOut(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (m_onCMSReqCarrierOut != null)
                m_onCMSReqCarrierOut(nMsgId, sLocID, sCarrierID);
        }

        /// <summary>
        /// This has the same shape as the carrier-in response, with location, carrier and result
        /// code. Only the receiver member differs.
        /// </summary>
        internal void FireeCMSRspCarrierOut(string sLocID, string sCarrierID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierOut(sLocID, sCarrierID, nResult);
                return;
            }
            if (m_onCMSRspCarrierOut != null)
                m_onCMSRspCarrierOut(sLocID, sCarrierID, nResult);
        }

        /// <summary>
        /// This carries nVerifyType, sSlotMap and the lot and substrate arrays with their count. A
        /// null slot map or null array is passed on as null, because nothing here checks them.
        /// </summary>
        internal void FireeCMSCarrierVerifySucceeded(long nVerifyType, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
                return;
            }
            if (m_onCMSCarrierVerifySucceeded != null)
                m_onCMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
        }

        /// <summary>
        /// nFailReason is a numeric code passed as it is. Success and failure go through separate
        /// raisers, so a receiver needs both hooked to see both outcomes of a verify.
        /// </summary>
        internal void FireeCMSCarrierVerifyFailed(long nVerifyType, string sLocID, string sCarrierID, long nFailReason)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason);
                return;
            }
            if (m_onCMSCarrierVerifyFailed != null)
                m_onCMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason);
        }

        /// <summary>
        /// nMode comes first here, unlike the location-first order used by most CMS raisers, so
        /// take care with argument order at call sites.
        /// </summary>
        internal void FireeCMSRspChangeAccess(long nMode, string sLocID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspChangeAccess(nMode, sLocID, nResult);
                return;
            }
            if (m_onCMSRspChangeAccess != null)
                m_onCMSRspChangeAccess(nMode, sLocID, nResult);
        }

        /// <summary>
        /// psLocID and nCount are forwarded together, and a difference between nCount and the
        /// array's length is not detected here. With a null psLocID, the receiver gets null.
        /// </summary>
        internal void FireeCMSReqChangeAccess(long nMsgId, long nMode, long nCount, string[] psLocID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqChangeAccess(nMsgId, nMode, nCount, psLocID);
                return;
            }
            if (m_onCMSReqChangeAccess != null)
                m_onCMSReqChangeAccess(nMsgId, nMode, nCount, psLocID);
        }

        /// <summary>
        /// This has the message id, location and requested state. nState is not checked against any
        /// set of allowed values.
        /// </summary>
        internal void FireeCMSReqChangeServiceStatus(long nMsgId, string sLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqChangeServiceStatus(nMsgId, sLocID, nState);
                return;
            }
            if (m_onCMSReqChangeServiceStatus != null)
                m_onCMSReqChangeServiceStatus(nMsgId, sLocID, nState);
        }

        /// <summary>
        /// This is a notification with no message id or result code. It carries only the location
        /// and its new state value.
        /// </summary>
        internal void FireeCMSAccessModeStateChanged(string sLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSAccessModeStateChanged(sLocID, nState);
                return;
            }
            if (m_onCMSAccessModeStateChanged != null)
                m_onCMSAccessModeStateChanged(sLocID, nState);
        }

        /// <summary>
        /// This has the same argument shape as the carrier-in and carrier-out responses: location,
        /// carrier and result code.
        /// </summary>
        internal void FireeCMSRspCarrierReCreate(string sLocID, string sCarrierID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierReCreate(sLocID, sCarrierID, nResult);
                return;
            }
            if (m_onCMSRspCarrierReCreate != null)
                m_onCMSRspCarrierReCreate(sLocID, sCarrierID, nResult);
        }

        /// <summary>
        /// This carries only location and carrier, with no result code.
        /// </summary>
        internal void FireeCMSCarrierReCreated(string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierReCreated(sLocID, sCarrierID);
                return;
            }
            if (m_onCMSCarrierReCreated != null)
                m_onCMSCarrierReCreated(sLocID, sCarrierID);
        }

        /// <summary>
        /// sDataSeg and nLength are forwarded without bounds checks. As far as this method is
        /// concerned, nLength may be zero or negative.
        /// </summary>
        internal void FireeCMSReqCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);
                return;
            }
            if (m_onCMSReqCarrierTagReadData != null)
                m_onCMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);
        }

        /// <summary>
        /// This adds sData to the tag-read request's arguments. nLength is not compared with the
        /// length of sData.
        /// </summary>
        internal void FireeCMSReqCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength, string sData)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);
                return;
            }
            if (m_onCMSReqCarrierTagWriteData != null)
                m_onCMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);
        }

        /// <summary>
        /// This has the same message id, location and carrier shape as the carrier-in and
        /// carrier-out requests.
        /// </summary>
        internal void FireeCMSReqCarrierRelease(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierRelease(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (m_onCMSReqCarrierRelease != null)
                m_onCMSReqCarrierRelease(nMsgId, sLocID, sCarrierID);
        }

        internal void FireeCMSReqCarrierIn(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierIn(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (m_onCMSReqCarrierIn != null)
                m_onCMSReqCarrierIn(nMsgId, sLocID, sCarrierID);
        }

        /// <summary>
        /// This is keyed by sCarrierID alone, with no location argument.
        /// </summary>
        internal void FireeCMSSubstrateCountChanged(string sCarrierID, long nSubstCount)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSSubstrateCountChanged(sCarrierID, nSubstCount);
                return;
            }
            if (m_onCMSSubstrateCountChanged != null)
                m_onCMSSubstrateCountChanged(sCarrierID, nSubstCount);
        }

        /// <summary>
        /// This is also keyed by carrier only. sUsage is forwarded as a string and may be null or
        /// empty.
        /// </summary>
        internal void FireeCMSUsageChanged(string sCarrierID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSUsageChanged(sCarrierID, sUsage);
                return;
            }
            if (m_onCMSUsageChanged != null)
                m_onCMSUsageChanged(sCarrierID, sUsage);
        }

        /// <summary>
        /// This carries a message id and a carrier but no location.
        /// </summary>
        internal void FireeCMSReqCancelCarrierOut(long nMsgId, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCancelCarrierOut(nMsgId, sCarrierID);
                return;
            }
            if (m_onCMSReqCancelCarrierOut != null)
                m_onCMSReqCancelCarrierOut(nMsgId, sCarrierID);
        }

        /// <summary>
        /// Neither receiver form is given any arguments.
        /// </summary>
        internal void FireeCMSCancelAllCarrierOut()
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCancelAllCarrierOut();
                return;
            }
            if (m_onCMSCancelAllCarrierOut != null)
                m_onCMSCancelAllCarrierOut();
        }

        /// <summary>
        /// The payload is forwarded as a whole, with no check on nService or any field.
        /// </summary>
        internal void FireeCMSServiceReceived(long nService, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
                return;
            }
            if (m_onCMSServiceReceived != null)
                m_onCMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
        }

        /// <summary>
        /// This carries two numeric codes, nType and nResult, which are forwarded without being
        /// interpreted.
        /// </summary>
        internal void FireeCMSCarrierIDVerifyDisplay(string sLocID, string sCarrierID, long nType, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult);
                return;
            }
            if (m_onCMSCarrierIDVerifyDisplay != null)
                m_onCMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult);
        }

        /// <summary>
        /// PJ raisers follow the same handler-first rule. The job id and both codes are passed
        /// unchanged.
        /// </summary>
        internal void FireePJRspCommand(string sPJobID, long nCommand, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspCommand(sPJobID, nCommand, nResult);
                return;
            }
            if (m_onPJRspCommand != null)
                m_onPJRspCommand(sPJobID, nCommand, nResult);
        }

        /// <summary>
        /// This passes material and recipe data for one job. psMtrlID and psSlotInfo go with
        /// nMtrlCount, and psRcpParName and psRcpParValue go with nRcpParCount. None of these
        /// counts is checked against its arrays here.
        /// </summary>
        internal void FireePJRspGetJob(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (m_onPJRspGetJob != null)
                m_onPJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// nPJobCount is passed beside psPJobID without a length check. A zero count with a null
        /// array reaches the receiver unchanged.
        /// </summary>
        internal void FireePJRspGetAllJobID(long nPJobCount, string[] psPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetAllJobID(nPJobCount, psPJobID);
                return;
            }
            if (m_onPJRspGetAllJobID != null)
                m_onPJRspGetAllJobID(nPJobCount, psPJobID);
        }

        /// <summary>
        /// This carries only the job id and a result code.
        /// </summary>
        internal void FireePJRspCreate(string sPJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspCreate(sPJobID, nResult);
                return;
            }
            if (m_onPJRspCreate != null)
                m_onPJRspCreate(sPJobID, nResult);
        }

        /// <summary>
        /// This passes one long count and many arrays. The long arrays and string arrays are handed
        /// on as given, and nPJobCount is not compared with any of their lengths.
        /// </summary>
        internal void FireePJReqVerify(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqVerify(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (m_onPJReqVerify != null)
                m_onPJReqVerify(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// From here the fallback member is named OnPJCreated, and similar On-prefixed names are
        /// used below, rather than an m_on field. The handler-first rule and the null test are
        /// unchanged.
        /// </summary>
        internal void FireePJCreated(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (OnPJCreated != null)
                OnPJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// nState is forwarded as a raw long, and state transitions are not tracked here.
        /// </summary>
        internal void FireePJStateChanged(string sPJobID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJStateChanged(sPJobID, nState);
                return;
            }
            if (OnPJStateChanged != null)
                OnPJStateChanged(sPJobID, nState);
        }

        /// <summary>
        /// This has a message id, a job id and a command code. The command is not checked.
        /// </summary>
        internal void FireePJReqCommand(long nMsgID, string sPJobID, long nCommand)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqCommand(nMsgID, sPJobID, nCommand);
                return;
            }
            if (OnPJReqCommand != null)
                OnPJReqCommand(nMsgID, sPJobID, nCommand);
        }

        /// <summary>
        /// This carries the job id only.
        /// </summary>
        internal void FireePJManualStartDisplay(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJManualStartDisplay(sPJobID);
                return;
            }
            if (OnPJManualStartDisplay != null)
                OnPJManualStartDisplay(sPJobID);
        }

        /// <summary>
        /// This has the same single-argument shape as the manual-start display raiser, but a
        /// different receiver member.
        /// </summary>
        internal void FireePJSettingUpStart(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJSettingUpStart(sPJobID);
                return;
            }
            if (OnPJSettingUpStart != null)
                OnPJSettingUpStart(sPJobID);
        }

        /// <summary>
        /// After this call, no further record of the job is kept in this method.
        /// </summary>
        internal void FireePJDeleted(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJDeleted(sPJobID);
                return;
            }
            if (OnPJDeleted != null)
                OnPJDeleted(sPJobID);
        }

        /// <summary>
        /// nRcpCount is forwarded beside the name and value arrays without any length check.
        /// </summary>
        internal void FireePJReqSetRecipeVariable(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetRecipeVariable(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue);
                return;
            }
            if (OnPJReqSetRecipeVariable != null)
                OnPJReqSetRecipeVariable(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// One nProcessStart value is passed alongside the whole psPJobID array, so a single code
        /// covers every listed job in this call.
        /// </summary>
        internal void FireePJReqSetStartMethod(long nMsgID, long nPJobCount, string[] psPJobID, long nProcessStart)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetStartMethod(nMsgID, nPJobCount, psPJobID, nProcessStart);
                return;
            }
            if (OnPJReqSetStartMethod != null)
                OnPJReqSetStartMethod(nMsgID, nPJobCount, psPJobID, nProcessStart);
        }

        /// <summary>
        /// This carries only a message id and an order code, with no job id.
        /// </summary>
        internal void FireePJReqSetMtrlOrder(long nMsgID, long nMtrlOrder)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetMtrlOrder(nMsgID, nMtrlOrder);
                return;
            }
            if (OnPJReqSetMtrlOrder != null)
                OnPJReqSetMtrlOrder(nMsgID, nMtrlOrder);
        }

        /// <summary>
        /// CJ raisers use the same handler-first dispatch. The command and result codes are not
        /// interpreted.
        /// </summary>
        internal void FireeCJRspCommand(string sCJobID, long nCommand, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspCommand(sCJobID, nCommand, nResult);
                return;
            }
            if (OnCJRspCommand != null)
                OnCJRspCommand(sCJobID, nCommand, nResult);
        }

        /// <summary>
        /// nCountPRJob is forwarded beside psPRJobID without a length check. nResult comes last,
        /// after the job data.
        /// </summary>
        internal void FireeCJRspGetJob(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspGetJob(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult);
                return;
            }
            if (OnCJRspGetJob != null)
                OnCJRspGetJob(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult);
        }

        /// <summary>
        /// This has the same count-and-array shape as the PJ all-job-id response.
        /// </summary>
        internal void FireeCJRspGetAllJobID(long nCountCJob, string[] psCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspGetAllJobID(nCountCJob, psCJobID);
                return;
            }
            if (OnCJRspGetAllJobID != null)
                OnCJRspGetAllJobID(nCountCJob, psCJobID);
        }

        /// <summary>
        /// This carries only the job id and a result code.
        /// </summary>
        internal void FireeCJRspCreate(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspCreate(sCJobID, nResult);
                return;
            }
            if (OnCJRspCreate != null)
                OnCJRspCreate(sCJobID, nResult);
        }

        /// <summary>
        /// This uses the same job data as the get-job response, but without a result code.
        /// </summary>
        internal void FireeCJCreated(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJCreated(sCJobID, nStartMethod, nCountPRJob, psPRJobID);
                return;
            }
            if (OnCJCreated != null)
                OnCJCreated(sCJobID, nStartMethod, nCountPRJob, psPRJobID);
        }

        /// <summary>
        /// This uses the same id-and-state shape as the PJ state raiser.
        /// </summary>
        internal void FireeCJStateChanged(string sCJobID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJStateChanged(sCJobID, nState);
                return;
            }
            if (OnCJStateChanged != null)
                OnCJStateChanged(sCJobID, nState);
        }

        /// <summary>
        /// This carries only the job id.
        /// </summary>
        internal void FireeCJManualStartDisplay(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJManualStartDisplay(sCJobID);
                return;
            }
            if (OnCJManualStartDisplay != null)
                OnCJManualStartDisplay(sCJobID);
        }

        /// <summary>
        /// This carries the job id and a result code.
        /// </summary>
        internal void FireeCJRspSelect(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspSelect(sCJobID, nResult);
                return;
            }
            if (OnCJRspSelect != null)
                OnCJRspSelect(sCJobID, nResult);
        }

        /// <summary>
        /// This carries only the job id.
        /// </summary>
        internal void FireeCJDeleted(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJDeleted(sCJobID);
                return;
            }
            if (OnCJDeleted != null)
                OnCJDeleted(sCJobID);
        }

        /// <summary>
        /// This has the same id-and-result shape as the select and create responses.
        /// </summary>
        internal void FireeCJRspHOQJob(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspHOQJob(sCJobID, nResult);
                return;
            }
            if (OnCJRspHOQJob != null)
                OnCJRspHOQJob(sCJobID, nResult);
        }

        /// <summary>
        /// This passes only the job id, and no result comes back through this method.
        /// </summary>
        internal void FireeCJGetHOQJob(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJGetHOQJob(sCJobID);
                return;
            }
            if (OnCJGetHOQJob != null)
                OnCJGetHOQJob(sCJobID);
        }

        /// <summary>
        /// This carries only the job id.
        /// </summary>
        internal void FireeCJHOQJobChanged(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJHOQJobChanged(sCJobID);
                return;
            }
            if (OnCJHOQJobChanged != null)
                OnCJHOQJobChanged(sCJobID);
        }

        /// <summary>
        /// Two count-and-array pairs are forwarded independently: nCarrierCount with psCarrId, and
        /// nCountPRJob with psPRJobID. Neither pair is checked.
        /// </summary>
        internal void FireeCJReqVerify(long nMsgId, string sCJobID, long nCarrierCount, string[] psCarrId, long nCountPRJob, string[] psPRJobID, long nProcessOrderMgmt, long nStartMethod)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJReqVerify(nMsgId, sCJobID, nCarrierCount, psCarrId, nCountPRJob, psPRJobID, nProcessOrderMgmt, nStartMethod);
                return;
            }
            if (OnCJReqVerify != null)
                OnCJReqVerify(nMsgId, sCJobID, nCarrierCount, psCarrId, nCountPRJob, psPRJobID, nProcessOrderMgmt, nStartMethod);
        }

        /// <summary>
        /// sCPName and sCPVal are single strings, so each call carries at most one name and value
        /// pair.
        /// </summary>
        internal void FireeCJReqCommand(long nMsgId, string sCJobID, long nCommand, string sCPName, string sCPVal)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJReqCommand(nMsgId, sCJobID, nCommand, sCPName, sCPVal);
                return;
            }
            if (OnCJReqCommand != null)
                OnCJReqCommand(nMsgId, sCJobID, nCommand, sCPName, sCPVal);
        }

        /// <summary>
        /// STS raisers use the same dispatch. A location id and its state code are forwarded
        /// unchanged.
        /// </summary>
        internal void FireeSTSSubstLocStateChanged(string sSubstLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstLocStateChanged(sSubstLocID, nState);
                return;
            }
            if (OnSTSSubstLocStateChanged != null)
                OnSTSSubstLocStateChanged(sSubstLocID, nState);
        }

        /// <summary>
        /// This has the same shape as the substrate location raiser, but it is keyed by a batch
        /// location id.
        /// </summary>
        internal void FireeSTSBatchLocStateChanged(string sBatchLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSBatchLocStateChanged(sBatchLocID, nState);
                return;
            }
            if (OnSTSBatchLocStateChanged != null)
                OnSTSBatchLocStateChanged(sBatchLocID, nState);
        }

        /// <summary>
        /// The transport, processing and reading raisers share the same signature of location,
        /// substrate and state. The compiler cannot tell them apart at a call site, so choose the
        /// raiser by its name.
        /// </summary>
        internal void FireeSTSTransportChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSTransportChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (OnSTSTransportChanged != null)
                OnSTSTransportChanged(sSubstLocID, sSubstrateID, nState);
        }

        /// <summary>
        /// Only the receiver member differs from the transport raiser.
        /// </summary>
        internal void FireeSTSProcessingChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSProcessingChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (OnSTSProcessingChanged != null)
                OnSTSProcessingChanged(sSubstLocID, sSubstrateID, nState);
        }

        /// <summary>
        /// Only the receiver member differs from the transport and processing raisers.
        /// </summary>
        internal void FireeSTSReadingChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReadingChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (OnSTSReadingChanged != null)
                OnSTSReadingChanged(sSubstLocID, sSubstrateID, nState);
        }

        /// <summary>
        /// The create, cancel and delete raisers come in request and response pairs. The request
        /// form carries nMsgID and no result, and the response form carries nResult and no id.
        /// </summary>
        internal void FireeSTSReqCreateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (OnSTSReqCreateSubstrate != null)
                OnSTSReqCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        /// <summary>
        /// This is the response half of the create pair.
        /// </summary>
        internal void FireeSTSRspCreateSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspCreateSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            if (OnSTSRspCreateSubstrate != null)
                OnSTSRspCreateSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        /// <summary>
        /// This is the request half of the cancel pair.
        /// </summary>
        internal void FireeSTSReqCancelSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (OnSTSReqCancelSubstrate != null)
                OnSTSReqCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        /// <summary>
        /// This is the response half of the cancel pair.
        /// </summary>
        internal void FireeSTSRspCancelSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspCancelSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            if (OnSTSRspCancelSubstrate != null)
                OnSTSRspCancelSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        /// <summary>
        /// Three codes, nSubstType, nTransportState and nProcessingState, are forwarded together,
        /// and none of them is range-checked.
        /// </summary>
        internal void FireeSTSReqUpdateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
                return;
            }
            if (OnSTSReqUpdateSubstrate != null)
                OnSTSReqUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
        }

        /// <summary>
        /// This is the request half of the delete pair.
        /// </summary>
        internal void FireeSTSReqDeleteSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (OnSTSReqDeleteSubstrate != null)
                OnSTSReqDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        /// <summary>
        /// This is the response half of the delete pair.
        /// </summary>
        internal void FireeSTSRspDeleteSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspDeleteSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            // From here on, the fallback uses m_on-prefixed fields again.
            if (m_onSTSRspDeleteSubstrate != null)
                m_onSTSRspDeleteSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        /// <summary>
        /// This has the same three state codes as the update request, but no message id.
        /// </summary>
        internal void FireeSTSSubstrateCreated(string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstrateCreated(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
                return;
            }
            if (m_onSTSSubstrateCreated != null)
                m_onSTSSubstrateCreated(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
        }

        /// <summary>
        /// This passes only the substrate id, with no location.
        /// </summary>
        internal void FireeSTSSubstrateDeleted(string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstrateDeleted(sSubstrateID);
                return;
            }
            if (m_onSTSSubstrateDeleted != null)
                m_onSTSSubstrateDeleted(sSubstrateID);
        }

        /// <summary>
        /// sReadSubstID is forwarded beside sSubstrateID, and this method does not compare the two.
        /// </summary>
        internal void FireeSTSConfirmSucceeded(string sSubstLocID, string sSubstrateID, string sReadSubstID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmSucceeded(sSubstLocID, sSubstrateID, sReadSubstID);
                return;
            }
            if (m_onSTSConfirmSucceeded != null)
                m_onSTSConfirmSucceeded(sSubstLocID, sSubstrateID, sReadSubstID);
        }

        /// <summary>
        /// This carries no read id, only the location and the substrate.
        /// </summary>
        internal void FireeSTSConfirmFailed(string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmFailed(sSubstLocID, sSubstrateID);
                return;
            }
            if (m_onSTSConfirmFailed != null)
                m_onSTSConfirmFailed(sSubstLocID, sSubstrateID);
        }

        /// <summary>
        /// This has the same arguments as the confirm-succeeded raiser, but a different receiver
        /// member.
        /// </summary>
        internal void FireeSTSConfirmDisplay(string sSubstLocID, string sSubstrateID, string sReadSubstID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmDisplay(sSubstLocID, sSubstrateID, sReadSubstID);
                return;
            }
            if (m_onSTSConfirmDisplay != null)
                m_onSTSConfirmDisplay(sSubstLocID, sSubstrateID, sReadSubstID);
        }

        /// <summary>
        /// This differs from FireePJRspGetJob only in pnRcpParValue, which is long[] instead of
        /// string[]. The plain and Ex forms reach separate receiver members, so a receiver hooked
        /// to one does not see the other.
        /// </summary>
        internal void FireePJRspGetJobEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetJobEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (m_onPJRspGetJobEx != null)
                m_onPJRspGetJobEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// This is the Ex form of FireePJReqVerify, with recipe values as long[]. All count and
        /// length checks are still left to the receiver.
        /// </summary>
        internal void FireePJReqVerifyEx(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqVerifyEx(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (m_onPJReqVerifyEx != null)
                m_onPJReqVerifyEx(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// This is the Ex form of FireePJCreated, and its fallback uses m_onPJCreatedEx, not an
        /// On-prefixed member.
        /// </summary>
        internal void FireePJCreatedEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJCreatedEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (m_onPJCreatedEx != null)
                m_onPJCreatedEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// This is the Ex form of the recipe-variable request, with long values. nRcpCount is still
        /// not compared with the array lengths.
        /// </summary>
        internal void FireePJReqSetRecipeVariableEx(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetRecipeVariableEx(nMsgID, sPJobID, nRcpCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (m_onPJReqSetRecipeVariableEx != null)
                m_onPJReqSetRecipeVariableEx(nMsgID, sPJobID, nRcpCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// This is the only raiser here with a tracker id. nState and sTaskName are passed
        /// unchanged.
        /// </summary>
        internal void FireeEPTStateChanged(string sEPTTrackerID, long nState, string sTaskName)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnEPTStateChanged(sEPTTrackerID, nState, sTaskName);
                return;
            }
            if (m_onEPTStateChanged != null)
                m_onEPTStateChanged(sEPTTrackerID, nState, sTaskName);
        }

        #endregion

        #region Functions

        /// <summary>
        /// The order of checks sets which code is returned: a null m_pXGemProc is reported before
        /// any argument is checked. For example, with m_pXGemProc set and sPpid "", the result is
        /// EHI_INVALID_PARAMETER. With sPpid "A" and sRecipePath "", the call passes the checks,
        /// because only a null path is rejected.
        /// </summary>
        public long GEMReqPPSendEx(string sPpid, string sRecipePath)
        {
            long nRet = 0;
            // Both methods call AccessData and ReleaseData with the same name string on each path
            // through them, so error results are also released. Any new exit added between the two
            // calls has to keep that pairing.
            AccessData("XGem.GEMReqPPSendEx");
            if(m_pXGemProc == null)
            {
                //Exception! GEM spec is not loaded
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // Null is tested before CompareTo, so CompareTo is never called on a null
                // reference.
                if (sPpid == null)
                    nRet = Global.EHI_INVALID_PARAMETER;
                else if (sPpid.CompareTo(String.Empty) == 0)
                    nRet = Global.EHI_INVALID_PARAMETER;
                else if (sRecipePath == null)
                    nRet = Global.EHI_INVALID_PARAMETER;
                else
                {
                    // The code from m_pXGemProc is returned unchanged, so its success and failure
                    // values reach the caller as they are.
                    nRet = m_pXGemProc.GEMReqPPSendEx( sPpid, sRecipePath );
                }
            }
            ReleaseData("XGem.GEMReqPPSendEx");
            return nRet;
        }

        /// <summary>
        /// Unlike GEMReqPPSendEx, an empty sPpid is accepted here, and only a null sPpid or null
        /// sRecipePath is rejected. nMsgId is not checked and goes straight to m_pXGemProc.
        /// </summary>
        public long GEMRspPPEx(long nMsgId, string sPpid, string sRecipePath)
        {
            long nRet = 0;
            AccessData("XGem.GEMRspPPEx");
            // The initialization check comes before the argument checks, as in GEMReqPPSendEx, so
            // null arguments on an uninitialized object return EHI_NOT_INITIALIZED.
            if(m_pXGemProc == null)
            {
                //Exception! GEM spec is not loaded
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if (sPpid == null)
                    nRet = Global.EHI_INVALID_PARAMETER;
                else if (sRecipePath == null)
                    nRet = Global.EHI_INVALID_PARAMETER;
                else
                {
                    // nMsgId, sPpid and sRecipePath are forwarded in this order, and the result
                    // comes back unchanged.
                    nRet = m_pXGemProc.GEMRspPPEx( nMsgId, sPpid, sRecipePath );
                }
            }
            // ReleaseData is reached on each of the three result paths above before the code is
            // returned.
            ReleaseData("XGem.GEMRspPPEx");
            return nRet;
        }

        #endregion
    }
}
