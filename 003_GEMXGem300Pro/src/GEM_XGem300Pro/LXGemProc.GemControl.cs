/*
 * Forwards GEM control calls from the equipment program to the XGem process and reports each
 * outcome as a long code, zero meaning success. Every public method first requires GetXGemState to
 * be XGemState_Execute and otherwise returns EHI_NOW_NOTCONNECTED_WITH_XGEM without building a
 * message. Most then encode an XSecsMsg and send it through m_pGemConnectMgr. Request-reply calls
 * also reset that call's receive event, stamp m_pGemConnectMgr.m_dwStart, wait for the host reply,
 * and only then read decoded values from m_pRecvDataManager. A timer loop and a named-event setup
 * sit alongside.
 */
using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    internal partial class LXGemProc
    {
        /// <summary>
        /// Sends an enable setting for nCount collection event IDs and blocks until the host reply
        /// arrives or the wait fails. Nothing is read back, so the return code is the only result.
        /// A fresh DataID tags the request and is logged as MsgId on failure; it stays 0 when the
        /// not-connected branch was taken.
        /// </summary>
        public long GEMSetEventEnable(long nCount, long[] pnCEIDs, long nEnable)
        {
            long lReturn = 0;
            // A new encoder and message are made for each call, so no message state carries over
            // between requests.
            LEncodeManager pEncodeManager = new LEncodeManager();
            long lDataID = 0;
            XSecsMsg pMessage = new XSecsMsg();

            // The state check comes first, so no DataID is consumed and no message reaches the
            // connection manager while XGem is not executing.
            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMSetEventEnable");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // Each request takes a new ID from QofDataID, which is passed to the encoder;
                // keeping it in lDataID lets the failure log tie the code to this request.
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMSetEventEnable(nCount, pnCEIDs, nEnable, lDataID, ref pMessage);
                // The receive event for this message kind is reset before sending, not after, so a
                // reply that arrives right after SendMsg is not cleared and the wait does not see
                // a signal left by an earlier call.
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMSetEventEnable);
                // Only a zero result from SendMsg leads to the wait; a nonzero send code is
                // returned as is.
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    // m_dwStart is shared state on the connection manager; stamping it just before
                    // WaitingForHostReply gives the wait a starting tick for this request rather
                    // than one left by an earlier call.
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                }
            }

            // One log line covers every exit path, so not-connected, send and wait failures all
            // report here; e.g. a failed wait for DataID 42 logs the wait code with MsgId = 42.
            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMSetEventEnable = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMSetEventEnable = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Same DataID, reset, send and wait sequence as GEMSetEventEnable, applied to nCount alarm
        /// IDs; the reply carries no data back to the caller.
        /// </summary>
        public long GEMSetAlarmEnable(long nCount, long[] pnALIDs, long nEnable)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            long lDataID = 0;
            XSecsMsg pMessage = new XSecsMsg();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMSetAlarmEnable");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMSetAlarmEnable(nCount, pnALIDs, nEnable, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMSetAlarmEnable);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMSetAlarmEnable = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMSetAlarmEnable = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Asks for the enable state of nCount collection events and fills pnEnable from the
        /// decoded reply. pnEnable is written only after both the send and the wait return 0; on
        /// any failure the caller's array is left as passed, so callers must check the return code
        /// before using it.
        /// </summary>
        public long GEMGetEventEnable(long nCount, long[] pnCEIDs, ref long[] pnEnable)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            long lDataID = 0;
            XSecsMsg pMessage = new XSecsMsg();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetEventEnable");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMGetEventEnable(nCount, pnCEIDs, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMGetEventEnable);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                    // Decoded data is read only after the reply wait succeeds, and the receive
                    // manager's own return code then becomes the method's result.
                    if (lReturn == 0)
                    {
                        lReturn = m_pRecvDataManager.RecvGEMGetEventEnable(nCount, ref pnEnable);
                    }
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMGetEventEnable = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMGetEventEnable = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Alarm counterpart of GEMGetEventEnable: pnEnable is filled from the reply only when
        /// send, wait and decode all return 0.
        /// </summary>
        public long GEMGetAlarmEnable(long nCount, long[] pnALIDs, ref long[] pnEnable)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            XSecsMsg pMessage = new XSecsMsg();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetAlarmEnable");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMGetAlarmEnable(nCount, pnALIDs, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMGetAlarmEnable);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                    if (lReturn == 0)
                    {
                        lReturn = m_pRecvDataManager.RecvGEMGetAlarmEnable(nCount, ref pnEnable);
                    }
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMGetAlarmEnable = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMGetAlarmEnable = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Requests details for nCount alarm IDs and returns them in two out arrays, pnALCDs for
        /// alarm codes and psALTXs for alarm texts. Both are written only by the receive manager
        /// after a successful wait, so on failure both keep the caller's values.
        /// </summary>
        public long GEMGetAlarmInfo(long nCount, long[] pnALIDs, ref long[] pnALCDs, ref string[] psALTXs)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            XSecsMsg pMessage = new XSecsMsg();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetAlarmInfo");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMGetAlarmInfo(nCount, pnALIDs, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMGetAlarmInfo);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                    if (lReturn == 0)
                    {
                        lReturn = m_pRecvDataManager.RecvGEMGetAlarmInfo(nCount, ref pnALCDs, ref psALTXs);
                    }
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMGetAlarmInfo = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMGetAlarmInfo = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Requests range information for nCount status variable IDs. psMins and psMaxs come back
        /// as strings from the receive manager, and both are untouched when the state check, send
        /// or wait fails.
        /// </summary>
        public long GEMGetSVInfo(long nCount, long[] pnVIDs, ref string[] psMins, ref string[] psMaxs)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            XSecsMsg pMessage = new XSecsMsg();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetSVInfo");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMGetSVInfo(nCount, pnVIDs, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMGetSVInfo);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                    if (lReturn == 0)
                    {
                        lReturn = m_pRecvDataManager.RecvGEMGetSVInfo(nCount, ref psMins, ref psMaxs);
                    }
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMGetSVInfo = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMGetSVInfo = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Fetches name, default, minimum, maximum and unit strings for nCount equipment constant
        /// IDs in five out arrays. All five are filled by one RecvGEMGetECVInfo call after a
        /// successful wait; on an earlier failure none are written.
        /// </summary>
        public long GEMGetECVInfo(long nCount, long[] pnECIDs, ref string[] psNames, ref string[] psDefs,
            ref string[] psMins, ref string[] psMaxs, ref string[] psUnits)
        {
            long lReturn = 0;
            LEncodeManager pEncodeManager = new LEncodeManager();
            XSecsMsg pMessage = new XSecsMsg();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMGetECVInfo");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();

                lReturn = pEncodeManager.MakeGem_GEMGetECVInfo(nCount, pnECIDs, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMGetECVInfo);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                    if (lReturn == 0)
                    {
                        lReturn = m_pRecvDataManager.RecvGEMGetECVInfo(nCount, ref psNames, ref psDefs, ref psMins, ref psMaxs, ref psUnits);
                    }
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to get GEMGetECVInfo = {0}, MsgId = {1}", lReturn, lDataID);
            else
                this.WriteStateLog("LXGemProc", "Success to get GEMGetECVInfo = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Answers a host request rather than starting one. nMsgId identifies the request being
        /// answered, so no new DataID is taken and no reply is awaited; the result reflects whether
        /// SendMsg succeeded.
        /// </summary>
        public long GEMRspOffline(long nMsgId, long nAck)
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMRspOffline");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // nAck is passed to the encoder as given; this method does not check its range.
                lReturn = pEncodeManager.MakeGem_GEMRspOffline(nMsgId, nAck, ref pMessage);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to send GEMRspOffline = {0}", lReturn);
            else
                this.WriteStateLog("LXGemProc", "Success to send GEMRspOffline = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Online counterpart of GEMRspOffline: nAck is encoded into the response to message nMsgId
        /// and sent without waiting.
        /// </summary>
        public long GEMRspOnline(long nMsgId, long nAck)
        {
		    long			lReturn = 0;
		    XSecsMsg		pMessage = new XSecsMsg();
		    LEncodeManager	pEncodeManager = new LEncodeManager();

		    if(this.GetXGemState() != _eXGemState.XGemState_Execute)
		    {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMRspOnline");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lReturn = pEncodeManager.MakeGem_GEMRspOnline(nMsgId, nAck, ref pMessage);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

        	if(lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to send GEMRspOnline = {0}", lReturn);
            else
                this.WriteStateLog("LXGemProc", "Success to send GEMRspOnline = {0}", lReturn);

         	return	lReturn;
        }

        /// <summary>
        /// Requests a control-state change through the control-state encoder with the fixed code 3
        /// and sends it without a reply wait. Unlike the request-reply methods, the encode result
        /// is checked here, and a nonzero value skips the send.
        /// </summary>
        public long GEMReqHostOffline()
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMReqHostOffline");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lReturn = pEncodeManager.MakeGem_GEMReqControlState(3, ref pMessage);
                if (lReturn == 0)
                    lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to send GEMReqHostOffline = {0}", lReturn);
            else
                this.WriteStateLog("LXGemProc", "Success to send GEMReqHostOffline = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Asks XGem to start polling under sName with scan time nScanTime and waits for the host
        /// reply. Success means only that the reply came back, since no reply data is read, and the
        /// log lines carry the code but not the DataID.
        /// </summary>
        public long GEMReqStartPolling(string sName, long nScanTime)
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMReqStartPolling");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();
                // lReturn is set only by SendMsg and the wait that follows.
                pEncodeManager.MakeGem_GEMReqStartPolling(sName, nScanTime, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMReqStartPolling);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to send GEMReqStartPolling = {0}", lReturn);
            else
                this.WriteStateLog("LXGemProc", "Success to send GEMReqStartPolling = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Stops the polling registered under sName, using the same DataID, reset, send and wait
        /// order as GEMReqStartPolling.
        /// </summary>
        public long GEMReqStopPolling(string sName)
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();
            long lDataID = 0;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GEMReqStopPolling");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lDataID = QofDataID.GetDataID();
                pEncodeManager.MakeGem_GEMReqStopPolling(sName, lDataID, ref pMessage);
                this.m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.GEMReqStopPolling);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);

                if (lReturn == 0)
                {
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lReturn = m_pGemConnectMgr.WaitingForHostReply();
                }
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Fail to send GEMReqStopPolling = {0}", lReturn);
            else
                this.WriteStateLog("LXGemProc", "Success to send GEMReqStopPolling = {0}", lReturn);

            return lReturn;
        }

        /// <summary>
        /// Sends a formatted process program identified by sPpid, with model name and software
        /// revision, as a one-way message. There is no DataID and no wait, so zero means SendMsg
        /// accepted it, not that the host did. The arrays go unchanged to the encoder, which alone
        /// decides how nCount and pnParamCount index them.
        /// </summary>
        public long GEMReqPPFmtSend2(string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames, string[] psParamValues)
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GEMReqPPFmtSend2");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                pEncodeManager.MakeGem_GEMReqPPFmtSend(sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames, psParamValues, ref pMessage);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            // The log lines record identifiers and the count, not the parameter arrays, and the
            // message text does not include the return code.
            if (lReturn != 0)
                WriteErrorLog((int)lReturn, "LXGemProc", "failed to call function(GEMReqPPFmtSend2)  ppid={0}, mdln={1}, softrev={2}, count={3}", sPpid, sMdln, sSoftRev, nCount);
            else
                WriteStateLog("LXGemProc", "call function(GEMReqPPFmtSend2) ppid={0}, mdln={1}, softrev={2}, count={3}", sPpid, sMdln, sSoftRev, nCount);

            return lReturn;
        }

        /// <summary>
        /// Response form of GEMReqPPFmtSend2, tied to the host's request by nMsgId; the same
        /// one-way send applies and nothing is read back.
        /// </summary>
        public long GEMRspPPFmt2(long nMsgId, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames, string[] psParamValues)
        {
            long lReturn = 0;
            XSecsMsg pMessage = new XSecsMsg();
            LEncodeManager pEncodeManager = new LEncodeManager();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GEMRspPPFmt2");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                pEncodeManager.MakeGem_GEMRspPPFmt(nMsgId, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames, psParamValues, ref pMessage);
                lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "failed to call function(GEMRspPPFmt2) msgid={0}, ppid={1}, mdln={2}, softrev={3}, count={4}", nMsgId, sPpid, sMdln, sSoftRev, nCount);
            else
                this.WriteStateLog("LXGemProc", "call function(GEMRspPPFmt2) msgid={0}, ppid={1}, mdln={2}, softrev={3}, count={4}", nMsgId, sPpid, sMdln, sSoftRev, nCount);

            return lReturn;
        }

        /// <summary>
        /// Reports the SECS-II format and item count of the current item in complex object
        /// nObjectID without talking to the host, though the connection state is still checked
        /// first. The out parameters are set only on success, so after any error code they keep the
        /// caller's values.
        /// </summary>
        public long GetCurrentItemInfo(long nObjectID, ref long pnItemType, ref long pnItemCount)
        {
            long lReturn = 0;
            int nSize = 0;
            _MethodType eFormat = _MethodType.UNKNOWN;
            long lItemType = 0;
            long lItemCount = 0;
            LComplexQueue pList = null;
            LComplex pComplex = null;

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] Now disconnected with XGem.(Func:{0}).", "GetCurrentItemInfo");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // Objects are looked up by ID in m_pComplexList; an unknown ID ends the call with
                // a nonzero code before the queue is touched.
                pList = m_pComplexList.GetObjectById(nObjectID);
                if (pList == null)
                {
                    this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] ObjectID {0} can't founded.(Func:{1}).", nObjectID, "GetCurrentItemInfo");
                    lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                }
                else
                {
                    // An empty queue is rejected with EHI_ITEMS_NOT_FOUND, so a zero-count object
                    // never reaches Peek.
                    nSize = (short)pList.GetCount();
                    if (nSize <= 0)
                    {
                        this.WriteErrorLog((int)lReturn, "LXGemProc", "[Error] ItemArray of ObjectID {0} can't founded.(Func:{1}).", nObjectID, "GetCurrentItemInfo");
                        lReturn = Global.EHI_ITEMS_NOT_FOUND;
                    }
                    else
                    {
                        // A fresh LComplex is passed by ref to Peek for the queue's current item.
                        // Its method type decides the reported format, while the count comes from
                        // GetCurrentCount, not from the GetCount used for the empty check.
                        pComplex = new LComplex();

                        pList.Peek(ref pComplex);
                        eFormat = pComplex.GetMethodType();
                        lItemCount = pList.GetCurrentCount();

                        // Each method type maps to the matching eSECS2_FORMAT value, e.g. I4
                        // becomes SF_INT4 and STRING becomes SF_ASCII. UNKNOWN and any unlisted
                        // type both report -1, which callers must treat as no known format.
                        switch (eFormat)
                        {
                            case _MethodType.UNKNOWN: lItemType = -1; break;
                            case _MethodType.LIST: lItemType = (long)eSECS2_FORMAT.SF_LIST; break;
                            case _MethodType.BOOL: lItemType = (long)eSECS2_FORMAT.SF_BOOLEAN; break;
                            case _MethodType.BINARY: lItemType = (long)eSECS2_FORMAT.SF_BINARY; break;
                            case _MethodType.I1: lItemType = (long)eSECS2_FORMAT.SF_INT1; break;
                            case _MethodType.I2: lItemType = (long)eSECS2_FORMAT.SF_INT2; break;
                            case _MethodType.I4: lItemType = (long)eSECS2_FORMAT.SF_INT4; break;
                            case _MethodType.I8: lItemType = (long)eSECS2_FORMAT.SF_INT8; break;
                            case _MethodType.U1: lItemType = (long)eSECS2_FORMAT.SF_UINT1; break;
                            case _MethodType.U2: lItemType = (long)eSECS2_FORMAT.SF_UINT2; break;
                            case _MethodType.U4: lItemType = (long)eSECS2_FORMAT.SF_UINT4; break;
                            case _MethodType.U8: lItemType = (long)eSECS2_FORMAT.SF_UINT8; break;
                            case _MethodType.F4: lItemType = (long)eSECS2_FORMAT.SF_FLOAT; break;
                            case _MethodType.F8: lItemType = (long)eSECS2_FORMAT.SF_DOUBLE; break;
                            case _MethodType.STRING: lItemType = (long)eSECS2_FORMAT.SF_ASCII; break;
                            default: lItemType = -1; break;
                        }
                        pnItemType = lItemType;
                        pnItemCount = lItemCount;
                    }
                }
            }

            // The summary line goes to the debug log; only the early not-connected, unknown-ID and
            // empty-queue branches also write error-log entries.
            if (lReturn != 0)
                this.WriteDebugLog("XCGemProc", "Failed to call function(GetCurrentItemInfo) objId = {0}, itemtype = {1}, itemcount = {2}", nObjectID, lItemType, lItemCount);
            else
                this.WriteDebugLog("XCGemProc", "Call function(GetCurrentItemInfo) objid = {0}, itemtype = {1}, itemcount = {2}", nObjectID, lItemType, lItemCount);

            return lReturn;
        }

        /// <summary>
        /// Opens or creates three named Win32 events derived from szCfgPath and stores them in
        /// m_hEventProcessStarted, m_hEventSucceeded and m_hEventFailed. Because the names depend
        /// only on the path, any process deriving them the same way gets the same events. Returns
        /// false as soon as one handle cannot be obtained, after closing the handles this call
        /// obtained before it.
        /// </summary>
        unsafe bool CreateProcessCheckEvent(string szCfgPath)
        {
            string sCheckProcessStarted = "";
            string sCheckSucceeded = "";

            // Backslashes are reserved in kernel object names, so the path's separators become
            // forward slashes before the prefixes are added.
            sCheckProcessStarted = szCfgPath.Replace("\\", "/");
            sCheckSucceeded = sCheckProcessStarted;

            // Example: C:\cfg\x.cfg gives PS_C:/CFG/X.CFG. Names are uppercased where they are
            // used, so paths differing only in case map to the same events.
            sCheckProcessStarted = string.Format("PS_{0}", sCheckProcessStarted);
            // OpenEvent is tried first so an event already created under this name is reused; only
            // if that fails is a new one created, manual-reset and initially unsignaled.
            m_hEventProcessStarted = Win32.OpenEvent(Win32.EVENT_ALL_ACCESS, true, sCheckProcessStarted.ToUpper());
            if (m_hEventProcessStarted == IntPtr.Zero)
            {
                m_hEventProcessStarted = Win32.CreateEvent(IntPtr.Zero, true, false, sCheckProcessStarted.ToUpper());
                if (m_hEventProcessStarted == IntPtr.Zero)
                    return false;
            }

            // The same example gives SUCCESS_C:/CFG/X.CFG.
            sCheckSucceeded = string.Format("SUCCESS_{0}", sCheckSucceeded);
            m_hEventSucceeded = Win32.OpenEvent(Win32.EVENT_ALL_ACCESS, true, sCheckSucceeded.ToUpper());
            if (m_hEventSucceeded == IntPtr.Zero)
            {
                m_hEventSucceeded = Win32.CreateEvent(IntPtr.Zero, true, false, sCheckSucceeded.ToUpper());
                if (m_hEventSucceeded == IntPtr.Zero)
                {
                    // The started-event handle obtained above is closed before returning false.
                    Win32.CloseHandle(m_hEventProcessStarted);
                    return false;
                }
            }

            // The failure name is built from sCheckSucceeded, which already holds the SUCCESS_
            // name, so the example becomes FAIL_SUCCESS_C:/CFG/X.CFG. Any process expecting this
            // event must derive the name the same way.
            sCheckSucceeded = string.Format("FAIL_{0}", sCheckSucceeded);
            m_hEventFailed = Win32.OpenEvent(Win32.EVENT_ALL_ACCESS, true, sCheckSucceeded.ToUpper());
            if (m_hEventFailed == IntPtr.Zero)
            {
                m_hEventFailed = Win32.CreateEvent(IntPtr.Zero, true, false, sCheckSucceeded.ToUpper());
                if (m_hEventFailed == IntPtr.Zero)
                {
                    Win32.CloseHandle(m_hEventProcessStarted);
                    Win32.CloseHandle(m_hEventSucceeded);
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Background loop that drives timeouts about once a second until m_stopRequestRunEx
        /// becomes true. WaitOne(1000) returns after one second or as soon as m_waitEventRunEx is
        /// signaled, so m_nTickCount counts wake-ups, not exact seconds. Signaling the event after
        /// setting the stop flag ends the loop without waiting out the full second.
        /// </summary>
        void RunEx()
        {
            while(m_stopRequestRunEx == false)
            {
                m_waitEventRunEx.WaitOne(1000);
                m_nTickCount++;

                // Both managers are null-checked on every pass, so the loop can run before they
                // exist. The complex list receives the tick count, while the message manager
                // checks its timeouts without it.
                if (m_pComplexList != null)
                {
                    m_pComplexList.DoCheckTimeout(m_nTickCount);
                }

                if(m_pMessageManager != null)
                {
                    m_pMessageManager.DoCheckTimeout();
                }
            }
            return;
        }

        /// <summary>
        /// Reports that carrier sCarrierID is at location sLocID through the carrier management
        /// encoder. It is a one-way send with no DataID or wait, and a nonzero encode result skips
        /// the send.
        /// </summary>
        public long CMSSetCarrierLocationInfo(string sLocID, string sCarrierID)
        {
            long lReturn = 0;
            LEnCms pEncodeManager = new LEnCms();
            XSecsMsg pMessage = new XSecsMsg();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierLocationInfo");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lReturn = pEncodeManager.MakeCms_CMSSetCarrierLocationInfo(sLocID, sCarrierID, ref pMessage);
                if (lReturn == 0)
                    lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "failed to call function(CMSSetCarrierLocationInfo) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                this.WriteStateLog("LXGemProc", "call function(CMSSetCarrierLocationInfo) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lReturn;
        }

        /// <summary>
        /// Reports the presence sensor state at sLocID. Only 0 and 1 pass validation; e.g. nState 2
        /// or -1 returns EHI_ARGUMENT_VALUE_INVALID and nothing is encoded or sent. The
        /// not-connected check runs first, so a disconnected call with a bad state reports not
        /// connected instead.
        /// </summary>
        public long CMSSetPresenceSensor(string sLocID, long nState)
        {
            long lReturn = 0;
            LEnCms pEncodeManager = new LEnCms();
            XSecsMsg pMessage = new XSecsMsg();

            if (this.GetXGemState() != _eXGemState.XGemState_Execute)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetPresenceSensor");
                lReturn = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nState < 0 || nState > 1)
            {
                this.WriteErrorLog((int)lReturn, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSSetPresenceSensor");
                lReturn = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lReturn = pEncodeManager.MakeCms_CMSSetPresenceSensor(sLocID, nState, ref pMessage);
                if (lReturn == 0)
                    lReturn = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (lReturn != 0)
                this.WriteErrorLog((int)lReturn, "LXGemProc", "failed to call function(CMSSetPresenceSensor) LocId={0}, State={1}", sLocID, nState);
            else
                this.WriteStateLog("LXGemProc", "call function(CMSSetPresenceSensor) LocId={0}, State={1}", sLocID, nState);

            return lReturn;
        }
    }
}
