using System;
using System.Windows.Forms;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        #region Event Fire

        /// <summary>
        /// Each Fire method below delivers one event in one of two exclusive ways. If a handler
        /// object is registered, only that handler is called and the C# event is never raised.
        /// Otherwise the event's subscribers, if any, are invoked. With neither present, the event
        /// is dropped silently.
        /// </summary>
        internal void FireeCMSRspCarrierIn(string sLocID, string sCarrierID, long nResult)
        {
            // The registered handler takes precedence over event subscribers, so registering a
            // handler mutes every subscriber of every event in this region.
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierIn(sLocID, sCarrierID, nResult);
                // This return keeps an event from being delivered twice. Without it, a registered
                // handler and the subscribers would both receive the same event.
                return;
            }
            // The null test avoids a NullReferenceException when nothing is subscribed. In that
            // case the event is simply lost.
            if (eCMSRspCarrierIn != null)
                eCMSRspCarrierIn(sLocID, sCarrierID, nResult);
        }

        /// <summary>
        /// nCount is passed beside psLotID and psSubstrateID as it stands. This method does not
        /// check that it matches their lengths or that the arrays are non-null.
        /// </summary>
        internal void FireeCMSRspProceedCarrier(string sLocID, string sCarrierID, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspProceedCarrier(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult);
                return;
            }
            if (eCMSRspProceedCarrier != null)
                eCMSRspProceedCarrier(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult);
        }

        internal void FireeCMSRspChangeServiceStatus(string sLocID, long nState, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspChangeServiceStatus(sLocID, nState, nResult);
                return;
            }
            if (eCMSRspChangeServiceStatus != null)
                eCMSRspChangeServiceStatus(sLocID, nState, nResult);
        }

        /// <summary>
        /// Request events carry nMsgId, which identifies the host message. Receivers need it to
        /// build their reply, so it must be kept, not replaced.
        /// </summary>
        internal void FireeCMSReqCarrierOut(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierOut(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (eCMSReqCarrierOut != null)
                eCMSReqCarrierOut(nMsgId, sLocID, sCarrierID);
        }

        internal void FireeCMSRspCarrierOut(string sLocID, string sCarrierID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierOut(sLocID, sCarrierID, nResult);
                return;
            }
            if (eCMSRspCarrierOut != null)
                eCMSRspCarrierOut(sLocID, sCarrierID, nResult);
        }

        /// <summary>
        /// Carries the same carrier content fields as FireeCMSServiceReceived, and the count and
        /// array arguments are forwarded without being checked against each other.
        /// </summary>
        internal void FireeCMSCarrierVerifySucceeded(long nVerifyType, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
                return;
            }
            if (eCMSCarrierVerifySucceeded != null)
                eCMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
        }

        internal void FireeCMSCarrierVerifyFailed(long nVerifyType, string sLocID, string sCarrierID, long nFailReason)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason);
                return;
            }
            if (eCMSCarrierVerifyFailed != null)
                eCMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason);
        }

        internal void FireeCMSRspChangeAccess(long nMode, string sLocID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspChangeAccess(nMode, sLocID, nResult);
                return;
            }
            if (eCMSRspChangeAccess != null)
                eCMSRspChangeAccess(nMode, sLocID, nResult);
        }

        /// <summary>
        /// psLocID is forwarded with nCount as received. Receivers should not assume the two agree,
        /// since nothing here compares them.
        /// </summary>
        internal void FireeCMSReqChangeAccess(long nMsgId, long nMode, long nCount, string[] psLocID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqChangeAccess(nMsgId, nMode, nCount, psLocID);
                return;
            }
            if (eCMSReqChangeAccess != null)
                eCMSReqChangeAccess(nMsgId, nMode, nCount, psLocID);
        }

        internal void FireeCMSReqChangeServiceStatus(long nMsgId, string sLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqChangeServiceStatus(nMsgId, sLocID, nState);
                return;
            }
            if (eCMSReqChangeServiceStatus != null)
                eCMSReqChangeServiceStatus(nMsgId, sLocID, nState);
        }

        internal void FireeCMSAccessModeStateChanged(string sLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSAccessModeStateChanged(sLocID, nState);
                return;
            }
            if (eCMSAccessModeStateChanged != null)
                eCMSAccessModeStateChanged(sLocID, nState);
        }

        internal void FireeCMSRspCarrierReCreate(string sLocID, string sCarrierID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSRspCarrierReCreate(sLocID, sCarrierID, nResult);
                return;
            }
            if (eCMSRspCarrierReCreate != null)
                eCMSRspCarrierReCreate(sLocID, sCarrierID, nResult);
        }

        internal void FireeCMSCarrierReCreated(string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierReCreated(sLocID, sCarrierID);
                return;
            }
            if (eCMSCarrierReCreated != null)
                eCMSCarrierReCreated(sLocID, sCarrierID);
        }

        /// <summary>
        /// nLength and sDataSeg are forwarded unchecked.
        /// </summary>
        internal void FireeCMSReqCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);
                return;
            }
            if (eCMSReqCarrierTagReadData != null)
                eCMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);
        }

        /// <summary>
        /// sData is passed as received, with no check against nLength.
        /// </summary>
        internal void FireeCMSReqCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, string sDataSeg, long nLength, string sData)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);
                return;
            }
            if (eCMSReqCarrierTagWriteData != null)
                eCMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);
        }

        internal void FireeCMSReqCarrierRelease(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierRelease(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (eCMSReqCarrierRelease != null)
                eCMSReqCarrierRelease(nMsgId, sLocID, sCarrierID);
        }

        internal void FireeCMSReqCarrierIn(long nMsgId, string sLocID, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCarrierIn(nMsgId, sLocID, sCarrierID);
                return;
            }
            if (eCMSReqCarrierIn != null)
                eCMSReqCarrierIn(nMsgId, sLocID, sCarrierID);
        }

        internal void FireeCMSSubstrateCountChanged(string sCarrierID, long nSubstCount)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSSubstrateCountChanged(sCarrierID, nSubstCount);
                return;
            }
            if (eCMSSubstrateCountChanged != null)
                eCMSSubstrateCountChanged(sCarrierID, nSubstCount);
        }

        internal void FireeCMSUsageChanged(string sCarrierID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSUsageChanged(sCarrierID, sUsage);
                return;
            }
            if (eCMSUsageChanged != null)
                eCMSUsageChanged(sCarrierID, sUsage);
        }

        internal void FireeCMSReqCancelCarrierOut(long nMsgId, string sCarrierID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSReqCancelCarrierOut(nMsgId, sCarrierID);
                return;
            }
            if (eCMSReqCancelCarrierOut != null)
                eCMSReqCancelCarrierOut(nMsgId, sCarrierID);
        }

        /// <summary>
        /// Has no arguments, so receivers cannot tell which carriers were affected.
        /// </summary>
        internal void FireeCMSCancelAllCarrierOut()
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCancelAllCarrierOut();
                return;
            }
            if (eCMSCancelAllCarrierOut != null)
                eCMSCancelAllCarrierOut();
        }

        /// <summary>
        /// nService selects what the receiver should do. Like other numeric codes here, it is
        /// forwarded without range checking.
        /// </summary>
        internal void FireeCMSServiceReceived(long nService, string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
                return;
            }
            if (eCMSServiceReceived != null)
                eCMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
        }

        internal void FireeCMSCarrierIDVerifyDisplay(string sLocID, string sCarrierID, long nType, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult);
                return;
            }
            if (eCMSCarrierIDVerifyDisplay != null)
                eCMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult);
        }

        internal void FireePJRspCommand(string sPJobID, long nCommand, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspCommand(sPJobID, nCommand, nResult);
                return;
            }
            if (ePJRspCommand != null)
                ePJRspCommand(sPJobID, nCommand, nResult);
        }

        /// <summary>
        /// Three count/array groups are forwarded unchecked: nMtrlCount with psMtrlID and
        /// psSlotInfo, and nRcpParCount with the parameter name and value arrays.
        /// </summary>
        internal void FireePJRspGetJob(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (ePJRspGetJob != null)
                ePJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
        }

        internal void FireePJRspGetAllJobID(long nPJobCount, string[] psPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetAllJobID(nPJobCount, psPJobID);
                return;
            }
            if (ePJRspGetAllJobID != null)
                ePJRspGetAllJobID(nPJobCount, psPJobID);
        }

        internal void FireePJRspCreate(string sPJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspCreate(sPJobID, nResult);
                return;
            }
            if (ePJRspCreate != null)
                ePJRspCreate(sPJobID, nResult);
        }

        /// <summary>
        /// The arrays carry nPJobCount jobs laid side by side. The per-job arrays (pnMtrlFormat,
        /// pnMtrlCount, pnRcpParCount, and so on) index by job, while psMtrlID, psSlotInfo,
        /// psRcpParName and psRcpParValue look flattened, with the per-job counts telling how many
        /// entries belong to each job. Nothing here checks that layout.
        /// </summary>
        internal void FireePJReqVerify(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqVerify(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (ePJReqVerify != null)
                ePJReqVerify(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// Same argument shape as FireePJRspGetJob, but raised on creation rather than in answer to
        /// a get request.
        /// </summary>
        internal void FireePJCreated(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
                return;
            }
            if (ePJCreated != null)
                ePJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue);
        }

        internal void FireePJStateChanged(string sPJobID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJStateChanged(sPJobID, nState);
                return;
            }
            if (ePJStateChanged != null)
                ePJStateChanged(sPJobID, nState);
        }

        internal void FireePJReqCommand(long nMsgID, string sPJobID, long nCommand)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqCommand(nMsgID, sPJobID, nCommand);
                return;
            }
            if (ePJReqCommand != null)
                ePJReqCommand(nMsgID, sPJobID, nCommand);
        }

        internal void FireePJManualStartDisplay(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJManualStartDisplay(sPJobID);
                return;
            }
            if (ePJManualStartDisplay != null)
                ePJManualStartDisplay(sPJobID);
        }

        internal void FireePJSettingUpStart(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJSettingUpStart(sPJobID);
                return;
            }
            if (ePJSettingUpStart != null)
                ePJSettingUpStart(sPJobID);
        }

        internal void FireePJDeleted(string sPJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJDeleted(sPJobID);
                return;
            }
            if (ePJDeleted != null)
                ePJDeleted(sPJobID);
        }

        /// <summary>
        /// nRcpCount goes with the name and value arrays, unchecked.
        /// </summary>
        internal void FireePJReqSetRecipeVariable(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, string[] psRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetRecipeVariable(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue);
                return;
            }
            if (ePJReqSetRecipeVariable != null)
                ePJReqSetRecipeVariable(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue);
        }

        /// <summary>
        /// The start method in nProcessStart applies to every job in psPJobID.
        /// </summary>
        internal void FireePJReqSetStartMethod(long nMsgID, long nPJobCount, string[] psPJobID, long nProcessStart)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetStartMethod(nMsgID, nPJobCount, psPJobID, nProcessStart);
                return;
            }
            if (ePJReqSetStartMethod != null)
                ePJReqSetStartMethod(nMsgID, nPJobCount, psPJobID, nProcessStart);
        }

        internal void FireePJReqSetMtrlOrder(long nMsgID, long nMtrlOrder)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetMtrlOrder(nMsgID, nMtrlOrder);
                return;
            }
            if (ePJReqSetMtrlOrder != null)
                ePJReqSetMtrlOrder(nMsgID, nMtrlOrder);
        }

        internal void FireeCJRspCommand(string sCJobID, long nCommand, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspCommand(sCJobID, nCommand, nResult);
                return;
            }
            if (eCJRspCommand != null)
                eCJRspCommand(sCJobID, nCommand, nResult);
        }

        /// <summary>
        /// nCountPRJob goes with psPRJobID, unchecked.
        /// </summary>
        internal void FireeCJRspGetJob(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspGetJob(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult);
                return;
            }
            if (eCJRspGetJob != null)
                eCJRspGetJob(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult);
        }

        internal void FireeCJRspGetAllJobID(long nCountCJob, string[] psCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspGetAllJobID(nCountCJob, psCJobID);
                return;
            }
            if (eCJRspGetAllJobID != null)
                eCJRspGetAllJobID(nCountCJob, psCJobID);
        }

        internal void FireeCJRspCreate(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspCreate(sCJobID, nResult);
                return;
            }
            if (eCJRspCreate != null)
                eCJRspCreate(sCJobID, nResult);
        }

        internal void FireeCJCreated(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJCreated(sCJobID, nStartMethod, nCountPRJob, psPRJobID);
                return;
            }
            if (eCJCreated != null)
                eCJCreated(sCJobID, nStartMethod, nCountPRJob, psPRJobID);
        }

        internal void FireeCJStateChanged(string sCJobID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJStateChanged(sCJobID, nState);
                return;
            }
            if (eCJStateChanged != null)
                eCJStateChanged(sCJobID, nState);
        }

        internal void FireeCJManualStartDisplay(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJManualStartDisplay(sCJobID);
                return;
            }
            if (eCJManualStartDisplay != null)
                eCJManualStartDisplay(sCJobID);
        }

        internal void FireeCJRspSelect(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspSelect(sCJobID, nResult);
                return;
            }
            if (eCJRspSelect != null)
                eCJRspSelect(sCJobID, nResult);
        }

        internal void FireeCJDeleted(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJDeleted(sCJobID);
                return;
            }
            if (eCJDeleted != null)
                eCJDeleted(sCJobID);
        }

        internal void FireeCJRspHOQJob(string sCJobID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJRspHOQJob(sCJobID, nResult);
                return;
            }
            if (eCJRspHOQJob != null)
                eCJRspHOQJob(sCJobID, nResult);
        }

        internal void FireeCJGetHOQJob(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJGetHOQJob(sCJobID);
                return;
            }
            if (eCJGetHOQJob != null)
                eCJGetHOQJob(sCJobID);
        }

        internal void FireeCJHOQJobChanged(string sCJobID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJHOQJobChanged(sCJobID);
                return;
            }
            if (eCJHOQJobChanged != null)
                eCJHOQJobChanged(sCJobID);
        }

        /// <summary>
        /// Two count/array pairs, carriers and process jobs, are forwarded as they are. nMsgId must
        /// be kept for the reply.
        /// </summary>
        internal void FireeCJReqVerify(long nMsgId, string sCJobID, long nCarrierCount, string[] psCarrId, long nCountPRJob, string[] psPRJobID, long nProcessOrderMgmt, long nStartMethod)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJReqVerify(nMsgId, sCJobID, nCarrierCount, psCarrId, nCountPRJob, psPRJobID, nProcessOrderMgmt, nStartMethod);
                return;
            }
            if (eCJReqVerify != null)
                eCJReqVerify(nMsgId, sCJobID, nCarrierCount, psCarrId, nCountPRJob, psPRJobID, nProcessOrderMgmt, nStartMethod);
        }

        /// <summary>
        /// sCPName and sCPVal are a single name/value pair; any meaning is left to the receiver.
        /// </summary>
        internal void FireeCJReqCommand(long nMsgId, string sCJobID, long nCommand, string sCPName, string sCPVal)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnCJReqCommand(nMsgId, sCJobID, nCommand, sCPName, sCPVal);
                return;
            }
            if (eCJReqCommand != null)
                eCJReqCommand(nMsgId, sCJobID, nCommand, sCPName, sCPVal);
        }

        internal void FireeSTSSubstLocStateChanged(string sSubstLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstLocStateChanged(sSubstLocID, nState);
                return;
            }
            if (eSTSSubstLocStateChanged != null)
                eSTSSubstLocStateChanged(sSubstLocID, nState);
        }

        internal void FireeSTSBatchLocStateChanged(string sBatchLocID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSBatchLocStateChanged(sBatchLocID, nState);
                return;
            }
            if (eSTSBatchLocStateChanged != null)
                eSTSBatchLocStateChanged(sBatchLocID, nState);
        }

        internal void FireeSTSTransportChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSTransportChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (eSTSTransportChanged != null)
                eSTSTransportChanged(sSubstLocID, sSubstrateID, nState);
        }

        internal void FireeSTSProcessingChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSProcessingChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (eSTSProcessingChanged != null)
                eSTSProcessingChanged(sSubstLocID, sSubstrateID, nState);
        }

        internal void FireeSTSReadingChanged(string sSubstLocID, string sSubstrateID, long nState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReadingChanged(sSubstLocID, sSubstrateID, nState);
                return;
            }
            if (eSTSReadingChanged != null)
                eSTSReadingChanged(sSubstLocID, sSubstrateID, nState);
        }

        internal void FireeSTSReqCreateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (eSTSReqCreateSubstrate != null)
                eSTSReqCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        internal void FireeSTSRspCreateSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspCreateSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            if (eSTSRspCreateSubstrate != null)
                eSTSRspCreateSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        internal void FireeSTSReqCancelSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (eSTSReqCancelSubstrate != null)
                eSTSReqCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        internal void FireeSTSRspCancelSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspCancelSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            if (eSTSRspCancelSubstrate != null)
                eSTSRspCancelSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        internal void FireeSTSReqUpdateSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
                return;
            }
            if (eSTSReqUpdateSubstrate != null)
                eSTSReqUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
        }

        internal void FireeSTSReqDeleteSubstrate(long nMsgID, string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSReqDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID);
                return;
            }
            if (eSTSReqDeleteSubstrate != null)
                eSTSReqDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID);
        }

        internal void FireeSTSRspDeleteSubstrate(string sSubstLocID, string sSubstrateID, long nResult)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSRspDeleteSubstrate(sSubstLocID, sSubstrateID, nResult);
                return;
            }
            if (eSTSRspDeleteSubstrate != null)
                eSTSRspDeleteSubstrate(sSubstLocID, sSubstrateID, nResult);
        }

        internal void FireeSTSSubstrateCreated(string sSubstLocID, string sSubstrateID, long nSubstType, long nTransportState, long nProcessingState)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstrateCreated(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
                return;
            }
            if (eSTSSubstrateCreated != null)
                eSTSSubstrateCreated(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState);
        }

        internal void FireeSTSSubstrateDeleted(string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSSubstrateDeleted(sSubstrateID);
                return;
            }
            if (eSTSSubstrateDeleted != null)
                eSTSSubstrateDeleted(sSubstrateID);
        }

        internal void FireeSTSConfirmSucceeded(string sSubstLocID, string sSubstrateID, string sReadSubstID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmSucceeded(sSubstLocID, sSubstrateID, sReadSubstID);
                return;
            }
            if (eSTSConfirmSucceeded != null)
                eSTSConfirmSucceeded(sSubstLocID, sSubstrateID, sReadSubstID);
        }

        internal void FireeSTSConfirmFailed(string sSubstLocID, string sSubstrateID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmFailed(sSubstLocID, sSubstrateID);
                return;
            }
            if (eSTSConfirmFailed != null)
                eSTSConfirmFailed(sSubstLocID, sSubstrateID);
        }

        internal void FireeSTSConfirmDisplay(string sSubstLocID, string sSubstrateID, string sReadSubstID)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnSTSConfirmDisplay(sSubstLocID, sSubstrateID, sReadSubstID);
                return;
            }
            if (eSTSConfirmDisplay != null)
                eSTSConfirmDisplay(sSubstLocID, sSubstrateID, sReadSubstID);
        }

        /// <summary>
        /// The Ex variants differ from their plain counterparts only in that recipe parameter
        /// values arrive as long values instead of strings. They go through their own handler
        /// method and event, so subscribers of the plain event do not see them.
        /// </summary>
        internal void FireePJRspGetJobEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJRspGetJobEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (ePJRspGetJobEx != null)
                ePJRspGetJobEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// Same flattened layout as FireePJReqVerify, with the parameter values given as long
        /// values.
        /// </summary>
        internal void FireePJReqVerifyEx(long nMsgID, long nPJobCount, string[] psPJobID, long[] pnMtrlFormat, long[] pnAutoStart, long[] pnMtrlOrder, long[] pnMtrlCount, string[] psMtrlID, string[] psSlotInfo, long[] pnRcpMethod, string[] psRcpID, long[] pnRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqVerifyEx(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (ePJReqVerifyEx != null)
                ePJReqVerifyEx(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, pnRcpParValue);
        }

        internal void FireePJCreatedEx(string sPJobID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMtrlCount, string[] psMtrlID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJCreatedEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (ePJCreatedEx != null)
                ePJCreatedEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// Long-valued form of FireePJReqSetRecipeVariable, delivered on its own channel.
        /// </summary>
        internal void FireePJReqSetRecipeVariableEx(long nMsgID, string sPJobID, long nRcpCount, string[] psRcpParName, long[] pnRcpParValue)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnPJReqSetRecipeVariableEx(nMsgID, sPJobID, nRcpCount, psRcpParName, pnRcpParValue);
                return;
            }
            if (ePJReqSetRecipeVariableEx != null)
                ePJReqSetRecipeVariableEx(nMsgID, sPJobID, nRcpCount, psRcpParName, pnRcpParValue);
        }

        /// <summary>
        /// The task-tracking state change carries the tracker id, the new state and the task name,
        /// forwarded unchanged.
        /// </summary>
        internal void FireeEPTStateChanged(string sEPTTrackerID, long nState, string sTaskName)
        {
            if (m_eventHandler != null)
            {
                m_eventHandler.OnEPTStateChanged(sEPTTrackerID, nState, sTaskName);
                return;
            }
            if (eEPTStateChanged != null)
                eEPTStateChanged(sEPTTrackerID, nState, sTaskName);
        }

        #endregion

        #region Functions

        /// <summary>
        /// Sends a process program to the host as a recipe file path rather than as program body
        /// data. Returns -10009 when no GEM spec is loaded, -10020 for a null or empty PPID or a
        /// null path, and otherwise whatever m_pXGemProc.GEMReqPPSendEx returns.
        /// </summary>
        public long GEMReqPPSendEx(string sPpid, string sRecipePath)
        {
            // Every branch only assigns nRet and falls through to the single exit, so ReleaseData
            // always runs after AccessData. An early return added inside the branches would skip
            // the release.
            long nRet = 0;
            // Must stay paired with the ReleaseData call below, under the same name string; the
            // two names have to match exactly.
            AccessData("XGem.GEMReqPPSendEx");
            // Without a loaded GEM spec there is no processor to forward to, so the call ends here
            // with -10009 and nothing is sent.
            if(m_pXGemProc == null)
            {
                //Exception! GEM spec is not loaded
                nRet = -10009;
            }
            else
            {
                // The argument checks run in this order and all report the same -10020, so a
                // caller cannot tell from the code which argument failed.
                if (sPpid == null)
                    nRet = -10020;
                else if (sPpid.CompareTo(String.Empty) == 0)
                    nRet = -10020;
                else if (sRecipePath == null)
                    nRet = -10020;
                else
                {
                    // Reached only with a non-empty PPID and a non-null path. An empty path string
                    // is not rejected here and is passed through as it stands.
                    nRet = m_pXGemProc.GEMReqPPSendEx( sPpid, sRecipePath );
                }
            }
            // Runs on every path, including the -10009 and -10020 results, so the lock taken above
            // is always given back.
            ReleaseData("XGem.GEMReqPPSendEx");
            return nRet;
        }

        /// <summary>
        /// Answers a host request for a process program, identified by nMsgId, with a recipe file
        /// path. Returns -10009 when no GEM spec is loaded and -10020 for a null PPID or path;
        /// otherwise it returns the processor's result.
        /// </summary>
        public long GEMRspPPEx(long nMsgId, string sPpid, string sRecipePath)
        {
            // Same single-exit shape as GEMReqPPSendEx, so AccessData and ReleaseData stay
            // balanced on every outcome.
            long nRet = 0;
            // Paired with the ReleaseData call below under the same name string.
            AccessData("XGem.GEMRspPPEx");
            if(m_pXGemProc == null)
            {
                //Exception! GEM spec is not loaded
                nRet = -10009;
            }
            else
            {
                // Unlike GEMReqPPSendEx, only null is rejected here. An empty PPID passes through
                // to the processor, so the two methods do not validate the same way.
                if (sPpid == null)
                    nRet = -10020;
                else if (sRecipePath == null)
                    nRet = -10020;
                else
                {
                    // nMsgId is passed on unchecked; it should be the id that came with the
                    // matching request event so the reply links to that request.
                    nRet = m_pXGemProc.GEMRspPPEx( nMsgId, sPpid, sRecipePath );
                }
            }
            // Always reached, also after a -10009 or -10020 result.
            ReleaseData("XGem.GEMRspPPEx");
            return nRet;
        }

        #endregion
    }
}
