using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        //-------------------------------------------
        // GEM
        //-------------------------------------------
        #region|GEM|

        /// <summary>
        /// Fills the message handed to it; returns the encoder's result.
        /// </summary>
        private delegate int MakeGemMessage(ref XSecsMsg pMsg);

        /// <summary>
        /// The common body of the GEM calls that only send: -10008 when not executing, else the
        /// message is built by pMake and sent when the build returned 0. One summary log per call.
        /// </summary>
        private long SendGemMessage(string sFunc, MakeGemMessage pMake)
        {
            long lRet = 0;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", sFunc);
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = pMake(ref pMsg);
                if (lRet == 0)
                {
                    lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
                }
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send {0} = {1}", sFunc, lRet);
            else
                WriteStateLog("LXGemProc", "Success to send {0} = {1}", sFunc, lRet);

            return lRet;
        }

        /// <summary>
        /// Sends a request whose reply LXGemConnectMgr waits for (CheckReplyAck, CheckReplyData)
        /// and blocks until the reply arrives or the wait fails, as GEMGetEventEnable does. The
        /// result is the reply's header value, or the send or wait error.
        /// </summary>
        private long QueryGemMessage(XSecsMsg pMsg, _eRecvMessageName eRecvName)
        {
            long lRet;

            // Reset before sending, so neither an old signal nor a quick reply is mistaken.
            m_pGemConnectMgr.ResetRecvEvent(eRecvName);
            lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            if (lRet == 0)
            {
                m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                lRet = m_pGemConnectMgr.WaitingForHostReply();
            }
            return lRet;
        }

        /// <summary>
        /// Builds the value of object nObjectID (its items are taken off it); -10013 when it
        /// cannot be built, as in GEMSetVariableEx.
        /// </summary>
        private long MakeObjectValue(long nObjectID, ref XValue pValue, string sFunc)
        {
            long lRet = MakeXValue(ref pValue, nObjectID);
            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Invalid XValue.(Func:{0}).", sFunc);
                lRet = Global.EHI_INVALID_XVALUE;
            }
            return lRet;
        }

        private void WriteResultLog(long lRet, string sFunc, long lDataID)
        {
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get {0} = {1}, MsgId = {2}", sFunc, lRet, lDataID);
            else
                WriteStateLog("LXGemProc", "Success to get {0} = {1}", sFunc, lRet);
        }

        //-------------------------------------------
        // Parameters, communication and control state
        //-------------------------------------------

        /// <summary>
        /// Sends the new value of parameter sPName to the engine and, once sent, keeps it in the
        /// parameters read at connect time.
        /// </summary>
        public long GEMSetParam(string sPName, string sPValue)
        {
            long lRet = SendGemMessage("GEMSetParam", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetParam(sPName, sPValue, ref pMsg));
            if (lRet == 0)
            {
                m_pGEMParamManager.SetParam(sPName, sPValue);
            }
            return lRet;
        }

        /// <summary>
        /// Gives the value of parameter sPName from the parameters read at connect time; a name
        /// not among them is asked of the engine (GEMGetParam2, waiting for the reply) and kept.
        /// sPValue is written only on success.
        /// </summary>
        public long GEMGetParam(string sPName, ref string sPValue)
        {
            long lRet = 0;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetParam");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (m_pGEMParamManager.GetParam(sPName, ref sPValue) != 0)
            {
                lRet = new LEncodeManager().MakeGem_GEMGetParam2(sPName, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMGetParam2);
                }
                if (lRet == 0)
                {
                    lRet = m_pRecvDataManager.RecvGEMGetParam2(ref sPValue);
                }
                if (lRet == 0)
                {
                    m_pGEMParamManager.SetParam(sPName, sPValue);
                }
            }

            WriteResultLog(lRet, "GEMGetParam", 0);
            return lRet;
        }

        public long GEMSetEstablish(long bState)
        {
            return SendGemMessage("GEMSetEstablish", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetEstablish(bState, ref pMsg));
        }

        /// <summary>
        /// Asks for the control state Equipment Offline (1). GEMReqHostOffline asks for Host
        /// Offline (3), GEMReqLocal for Online Local (4), GEMReqRemote for Online Remote (5).
        /// </summary>
        public long GEMReqOffline()
        {
            return SendGemMessage("GEMReqOffline", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqControlState(1, ref pMsg));
        }

        public long GEMReqLocal()
        {
            return SendGemMessage("GEMReqLocal", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqControlState(4, ref pMsg));
        }

        public long GEMReqRemote()
        {
            return SendGemMessage("GEMReqRemote", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqControlState(5, ref pMsg));
        }

        //-------------------------------------------
        // Alarms, events, variables
        //-------------------------------------------

        public long GEMSetAlarm(long nID, long nState)
        {
            return SendGemMessage("GEMSetAlarm", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetAlarm(nID, nState, ref pMsg));
        }

        public long GEMSetEvent(long nEventID)
        {
            return SendGemMessage("GEMSetEvent", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetEvent(nEventID, ref pMsg));
        }

        /// <summary>
        /// Reports event nEventID with nCount variable values sent along; no reply is awaited, so
        /// the message id is 0.
        /// </summary>
        public long GEMSetEventEx(long nEventID, long nCount, long[] pnVID, string[] psValue)
        {
            return SendGemMessage("GEMSetEventEx", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetEventEx(0, nEventID, nCount, pnVID, psValue, ref pMsg));
        }

        public long GEMSetVariable(long nCount, long[] pnVid, string[] psValue)
        {
            return SendGemMessage("GEMSetVariable", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetVariable(nCount, pnVid, psValue, true, 0, ref pMsg));
        }

        public long GEMSetVarName(long nCount, string[] psVidName, string[] psValue)
        {
            return SendGemMessage("GEMSetVarName", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetVarName(nCount, psVidName, psValue, true, 0, ref pMsg));
        }

        /// <summary>
        /// Asks the engine for the values of nCount VIDs and waits for the reply; psValue is
        /// filled only on success (see LRecvDataManager for the reply's layout).
        /// </summary>
        public long GEMGetVariable(long nCount, ref long[] pnVID, ref string[] psValue)
        {
            long lRet = 0;
            long lDataID = 0;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetVariable");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();
                lRet = new LEncodeManager().MakeGem_GEMGetVariable(nCount, pnVID, psValue, true, lDataID, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMGetVariable);
                }
                if (lRet == 0)
                {
                    lRet = m_pRecvDataManager.RecvGEMGetVariable(lDataID, nCount, ref psValue);
                }
            }

            WriteResultLog(lRet, "GEMGetVariable", lDataID);
            return lRet;
        }

        /// <summary>
        /// Same as GEMGetVariable, with the variables named instead of numbered.
        /// </summary>
        public long GEMGetVarName(long nCount, ref string[] psVIDName, ref string[] psValue)
        {
            long lRet = 0;
            long lDataID = 0;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetVarName");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();
                lRet = new LEncodeManager().MakeGem_GEMGetVarName(nCount, psVIDName, psValue, true, lDataID, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMGetVarName);
                }
                if (lRet == 0)
                {
                    lRet = m_pRecvDataManager.RecvGEMGetVarName(lDataID, nCount, ref psValue);
                }
            }

            WriteResultLog(lRet, "GEMGetVarName", lDataID);
            return lRet;
        }

        /// <summary>
        /// Sets variable nVid to the value held by object nObjectID. A file-memory variable is
        /// written by GEMSetVariableEx; any other is sent to the engine. The object is removed
        /// once the value has gone out.
        /// </summary>
        public long GEMSetVariables(long nObjectID, long nVid)
        {
            long lRet = 0;
            XValue pValue = null;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMSetVariables");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (m_pDataMan.ChkV4File(nVid))
            {
                return GEMSetVariableEx(nObjectID, nVid);
            }
            else if ((lRet = MakeObjectValue(nObjectID, ref pValue, "GEMSetVariables")) == 0)
            {
                lRet = new LEncodeManager().MakeGem_GEMSetVariables(nVid, pValue, true, ref pMsg);
                if (lRet == 0)
                {
                    lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
                }
                if (lRet == 0)
                {
                    lRet = DeleteComplexListById(nObjectID);
                }
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMSetVariables = {0}", lRet);
            else
                WriteStateLog("LXGemProc", "Success to send GEMSetVariables = {0}", lRet);

            return lRet;
        }

        /// <summary>
        /// Asks the engine for the value of variable nVid and waits; on success the value is put
        /// into a new object whose id is given in pnObjectID.
        /// </summary>
        public long GEMGetVariables(ref long pnObjectID, long nVid)
        {
            long lRet = 0;
            long lDataID = 0;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetVariables");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();
                lRet = new LEncodeManager().MakeGem_GEMGetVariables(lDataID, nVid, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMGetVariables);
                }
                if (lRet == 0)
                {
                    lRet = m_pRecvDataManager.RecvGEMGetVariables(lDataID, ref pnObjectID);
                }
            }

            WriteResultLog(lRet, "GEMGetVariables", lDataID);
            return lRet;
        }

        /// <summary>
        /// Sends the message sMsgName with the value of object nObjectID and waits for the engine's
        /// answer, whose header value is the result. The object is removed on success.
        /// </summary>
        public long GEMSetSpecificMessage(long nObjectID, string sMsgName)
        {
            long lRet = 0;
            long lDataID = 0;
            XValue pValue = null;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMSetSpecificMessage");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if ((lRet = MakeObjectValue(nObjectID, ref pValue, "GEMSetSpecificMessage")) == 0)
            {
                lDataID = QofDataID.GetDataID();
                lRet = new LEncodeManager().MakeGem_GEMSetSpecificMessage(sMsgName, pValue, lDataID, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMSetSpecificMessage);
                }
                if (lRet == 0)
                {
                    lRet = DeleteComplexListById(nObjectID);
                }
            }

            WriteResultLog(lRet, "GEMSetSpecificMessage", lDataID);
            return lRet;
        }

        /// <summary>
        /// Sends the query sMsgName with the value of object nSObjectID and waits; the answer's
        /// value is put into a new object given in pnRObjectID. nSObjectID is removed on success.
        /// </summary>
        public long GEMGetSpecificMessage(long nSObjectID, ref long pnRObjectID, string sMsgName)
        {
            long lRet = 0;
            long lDataID = 0;
            XValue pValue = null;
            XSecsMsg pMsg = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetSpecificMessage");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if ((lRet = MakeObjectValue(nSObjectID, ref pValue, "GEMGetSpecificMessage")) == 0)
            {
                lDataID = QofDataID.GetDataID();
                lRet = new LEncodeManager().MakeGem_GEMGetSpecificMessage(sMsgName, pValue, lDataID, ref pMsg);
                if (lRet == 0)
                {
                    lRet = QueryGemMessage(pMsg, _eRecvMessageName.GEMGetSpecificMessage);
                }
                if (lRet == 0)
                {
                    lRet = m_pRecvDataManager.RecvGEMGetSpecificMessage(lDataID, ref pnRObjectID);
                }
                if (lRet == 0)
                {
                    lRet = DeleteComplexListById(nSObjectID);
                }
            }

            WriteResultLog(lRet, "GEMGetSpecificMessage", lDataID);
            return lRet;
        }

        public long GEMSetTerminalMessage(long nTid, string sMsg)
        {
            return SendGemMessage("GEMSetTerminalMessage", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetTerminalMessage(nTid, sMsg, ref pMsg));
        }

        //-------------------------------------------
        // Clock, remote commands, equipment constants
        //-------------------------------------------

        public long GEMReqGetDateTime()
        {
            return SendGemMessage("GEMReqGetDateTime", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqGetDateTime(ref pMsg));
        }

        public long GEMRspGetDateTime(long nMsgId, string sSystemTime)
        {
            return SendGemMessage("GEMRspGetDateTime", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspGetDateTime(nMsgId, sSystemTime, ref pMsg));
        }

        public long GEMRspDateTime(long nMsgId, long nResult)
        {
            return SendGemMessage("GEMRspDateTime", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspDateTime(nMsgId, nResult, ref pMsg));
        }

        public long GEMRspRemoteCommand(long nMsgId, string sCmd, long nHCAck, long nCount, string[] psCpName, long[] pnCpAck)
        {
            return SendGemMessage("GEMRspRemoteCommand", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspRemoteCommand(nMsgId, sCmd, nHCAck, nCount, psCpName, pnCpAck, ref pMsg));
        }

        public long GEMRspChangeECV(long nMsgId, long nResult)
        {
            return SendGemMessage("GEMRspChangeECV", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspChangeECV(nMsgId, nResult, ref pMsg));
        }

        public long GEMSetECVChanged(long nCount, long[] pnEcIds, string[] psEcVals)
        {
            return SendGemMessage("GEMSetECVChanged", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetECVChanged(nCount, pnEcIds, psEcVals, ref pMsg));
        }

        /// <summary>
        /// The engine answers later with the event OnGEMRspAllECInfo.
        /// </summary>
        public long GEMReqAllECInfo()
        {
            return SendGemMessage("GEMReqAllECInfo", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqAllECInfo(ref pMsg));
        }

        //-------------------------------------------
        // Process programs
        //-------------------------------------------

        public long GEMSetPPChanged(long nMode, string sPpid, long nSize, byte[] baBody)
        {
            return SendGemMessage("GEMSetPPChanged", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetPPChanged(nMode, sPpid, nSize, baBody, ref pMsg));
        }

        public long GEMReqPPLoadInquire(string sPpid, long nLength)
        {
            return SendGemMessage("GEMReqPPLoadInquire", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPPLoadInquire(sPpid, nLength, ref pMsg));
        }

        public long GEMRspPPLoadInquire(long nMsgId, string sPpid, long nResult)
        {
            return SendGemMessage("GEMRspPPLoadInquire", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPLoadInquire(nMsgId, sPpid, nResult, ref pMsg));
        }

        public long GEMReqPPSend(string sPpid, byte[] baBody)
        {
            return SendGemMessage("GEMReqPPSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPPSend(sPpid, baBody, ref pMsg));
        }

        public long GEMRspPPSend(long nMsgId, string sPpid, long nResult)
        {
            return SendGemMessage("GEMRspPPSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPSend(nMsgId, sPpid, nResult, ref pMsg));
        }

        public long GEMReqPP(string sPpid)
        {
            return SendGemMessage("GEMReqPP", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPP(sPpid, ref pMsg));
        }

        public long GEMRspPP(long nMsgId, string sPpid, byte[] baBody)
        {
            return SendGemMessage("GEMRspPP", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPP(nMsgId, sPpid, baBody, ref pMsg));
        }

        public long GEMRspPPDelete(long nMsgId, long nCount, string[] psPpids, long nResult)
        {
            return SendGemMessage("GEMRspPPDelete", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPDelete(nMsgId, nCount, psPpids, nResult, ref pMsg));
        }

        public long GEMRspPPList(long nMsgId, long nCount, string[] psPpids)
        {
            return SendGemMessage("GEMRspPPList", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPList(nMsgId, nCount, psPpids, ref pMsg));
        }

        public long GEMSetPPFmtChanged(long nMode, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            return SendGemMessage("GEMSetPPFmtChanged", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMSetPPFmtChanged(nMode, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames, ref pMsg));
        }

        /// <summary>
        /// The formatted process program without parameter values: each parameter is sent with an
        /// empty value (GEMReqPPFmtSend2 sends the values).
        /// </summary>
        public long GEMReqPPFmtSend(string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            return SendGemMessage("GEMReqPPFmtSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPPFmtSend(sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames, null, ref pMsg));
        }

        public long GEMRspPPFmtSend(long nMsgId, string sPpid, long nResult)
        {
            return SendGemMessage("GEMRspPPFmtSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPFmtSend(nMsgId, sPpid, nResult, ref pMsg));
        }

        public long GEMReqPPFmt(string sPpid)
        {
            return SendGemMessage("GEMReqPPFmt", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPPFmt(sPpid, ref pMsg));
        }

        /// <summary>
        /// The reply to nMsgId without parameter values, as GEMReqPPFmtSend (GEMRspPPFmt2 sends
        /// the values).
        /// </summary>
        public long GEMRspPPFmt(long nMsgId, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            return SendGemMessage("GEMRspPPFmt", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspPPFmt(nMsgId, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames, null, ref pMsg));
        }

        public long GEMReqPPFmtVerification(string sPpid, long nCount, long[] pnAck, string[] psSeqNumber, string[] psError)
        {
            return SendGemMessage("GEMReqPPFmtVerification", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqPPFmtVerification(sPpid, nCount, pnAck, psSeqNumber, psError, ref pMsg));
        }

        /// <summary>
        /// Enhanced process programs are files referenced by path; the requests match no reply
        /// (the engine answers with events), so their message id is 0.
        /// </summary>
        public long GEMReqEnhancedPPSend(string sPpPath, string sPpid, string sVersion)
        {
            return SendGemMessage("GEMReqEnhancedPPSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqEnhancedPPSend(sPpPath, sPpid, sVersion, 0, ref pMsg));
        }

        public long GEMRspEnhancedPPSend(long nMsgId, string sPpid, long nResult)
        {
            return SendGemMessage("GEMRspEnhancedPPSend", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspEnhancedPPSend(nMsgId, sPpid, nResult, ref pMsg));
        }

        public long GEMReqEnhancedPP(string sPpid)
        {
            return SendGemMessage("GEMReqEnhancedPP", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMReqEnhancedPP(sPpid, 0, ref pMsg));
        }

        public long GEMRspEnhancedPP(long nMsgId, long nResult, string sPpPath, string sPpid, string sVersion)
        {
            return SendGemMessage("GEMRspEnhancedPP", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspEnhancedPP(nMsgId, nResult, sPpPath, sPpid, sVersion, ref pMsg));
        }

        public long GEMRspEnhancedPPList(long nMsgId, long nResult, long nCount, string[] psPpids, long[] pnLengths, string[] psVersions)
        {
            return SendGemMessage("GEMRspEnhancedPPList", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspEnhancedPPList(nMsgId, nResult, nCount, psPpids, pnLengths, psVersions, ref pMsg));
        }

        public long GEMRspEnhancedPPDelete(long nMsgId, long nResult, long nCount, string[] psPpids, long[] pnResults)
        {
            return SendGemMessage("GEMRspEnhancedPPDelete", (ref XSecsMsg pMsg) => new LEncodeManager().MakeGem_GEMRspEnhancedPPDelete(nMsgId, nResult, nCount, psPpids, pnResults, ref pMsg));
        }

        //-------------------------------------------
        // SECS and user messages
        //-------------------------------------------

        /// <summary>
        /// Sends SnFm with system bytes nSysbyte whose body is the value of object nObjectID (an
        /// object without items gives a header-only message). The object is removed once sent.
        /// </summary>
        public long SendSECSMessage(long nObjectID, long nStream, long nFunction, long nSysbyte)
        {
            XValue pValue = null;
            long lRet = SendGemMessage("SendSECSMessage", (ref XSecsMsg pMsg) =>
            {
                long lMake = MakeObjectValue(nObjectID, ref pValue, "SendSECSMessage");
                return lMake != 0 ? (int)lMake : new LEncodeManager().MakeGem_SendSECSMessage(nStream, nFunction, nSysbyte, pValue, ref pMsg);
            });
            if (lRet == 0)
            {
                lRet = DeleteComplexListById(nObjectID);
            }
            return lRet;
        }

        /// <summary>
        /// Sends the user command sCommand with transaction nTransID and the value of object
        /// nObjectID, which must hold an item (-10004 otherwise). The object is removed once sent.
        /// </summary>
        public long SendUserMessage(long nObjectID, string sCommand, long nTransID)
        {
            XValue pValue = null;
            long lRet = SendGemMessage("SendUserMessage", (ref XSecsMsg pMsg) =>
            {
                long lMake = MakeObjectValue(nObjectID, ref pValue, "SendUserMessage");
                return lMake != 0 ? (int)lMake : new LEncodeManager().MakeGem_SendUserMessage(sCommand, nTransID, pValue, ref pMsg);
            });
            if (lRet == 0)
            {
                lRet = DeleteComplexListById(nObjectID);
            }
            return lRet;
        }

        #endregion
    }
}
