/*
 * Wraps process-job operations for the XGem connection. Most methods share the carrier methods'
 * pattern: they gate on XGemState_Execute, have a new LEnPj encoder fill an XSecsMsg, and return
 * the SendMsg code. The encoder's return value is not read here, so lRes reflects only the state
 * gate and the send. PJGetAllJobInfo is the one request here that calls WaitingForHostReply: it
 * tags its message with a new data ID and leaves the reply's job list in m_pRecvDataManager under
 * that ID. GetPRJobID, GetPRJobState and GetPRJobAutoStart read entries from m_pRecvDataManager by
 * object ID and index, the object ID being the one PJGetAllJobInfo returns in pnObjID.
 */
using System;
using System.Net.Sockets;

using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        /// <summary>
        /// Sends a command for process job sPJobID. nCommand is not range-checked here and reaches
        /// the encoder as given.
        /// </summary>
        public long PJReqCommand(long nCommand
                                ,string sPJobID
                                )
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy  = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJReqCommand");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The encoder's result is not stored, so lRes is set by SendMsg alone on this
                // path.
                cEnPJLib.MakePj_PJReqCommand(nCommand, sPJobID, ref cSxFy);

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJReqCommand) Command={0}, PJobID={1}", nCommand, sPJobID);
            else
                WriteStateLog("LXGemProc", "call function(PJReqCommand) Command={0}, PJobID={1}", nCommand, sPJobID);

            return lRes;

        }

        /// <summary>
        /// Requests one process job by ID. This method does not call WaitingForHostReply and reads
        /// no reply data.
        /// </summary>
        public long PJReqGetJob(string sPJobID)
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJReqGetJob");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJReqGetJob(sPJobID, ref cSxFy);

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJReqGetJob) PJobID={0}", sPJobID);
            else
                WriteStateLog("LXGemProc", "call function(PJReqGetJob) PJobID={0}", sPJobID);

            return lRes;

        }

        /// <summary>
        /// Takes no arguments and builds a request for the IDs of all jobs. Any reply is not read
        /// here, since WaitingForHostReply is not called.
        /// </summary>
        public long PJReqGetAllJobID()
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJReqGetAllJobID");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJReqGetAllJobID(ref cSxFy);

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJReqGetAllJobID)");
            else
                WriteStateLog("LXGemProc", "call function(PJReqGetAllJobID)");

            return lRes;

        }

        /// <summary>
        /// Creates a process job from material and recipe data. nMtrlCount and nRcpParCount are not
        /// compared with the lengths of their arrays here, and all twelve values go to the encoder
        /// unchanged.
        /// </summary>
        public long PJReqCreate(string sPJobID
                                , long nMtrlFormat
                                , long nAutoStart
                                , long nMtrlOrder
                                , long nMtrlCount
                                , string[] psMtrlID
                                , string[] psSlotInfo
                                , long nRcpMethod
                                , string sRcpID
                                , long nRcpParCount
                                , string[] psRcpParName
                                , string[] psRcpParValue
                                )
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJReqCreate");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJReqCreate(sPJobID
                                            , nMtrlFormat
                                            , nAutoStart
                                            , nMtrlOrder
                                            , nMtrlCount
                                            , psMtrlID
                                            , psSlotInfo
                                            , nRcpMethod
                                            , sRcpID
                                            , nRcpParCount
                                            , psRcpParName
                                            , psRcpParValue
                                            , ref cSxFy
                                            );

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            // The log records only the job ID and the four material-related numbers; material IDs,
            // slot info and recipe data are left out.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJReqCreate) PJobID={0}, MtrlFormat={1}, AutoStart={2}, MtrlOrder={3}, MtrlCount={4}"
                                                        , sPJobID
                                                        , nMtrlFormat
                                                        , nAutoStart
                                                        , nMtrlOrder
                                                        , nMtrlCount
                                                        );
            else
                WriteStateLog("LXGemProc", "call function(PJReqCreate) PJobID={0}, MtrlFormat={1}, AutoStart={2}, MtrlOrder={3}, MtrlCount={4}"
                                            , sPJobID
                                            , nMtrlFormat
                                            , nAutoStart
                                            , nMtrlOrder
                                            , nMtrlCount
                                            );

            return lRes;

        }

        /// <summary>
        /// Answers a verify request matched by nMsgID. The job and error arrays are passed through
        /// with their counts, unchecked.
        /// </summary>
        public long PJRspVerify(long nMsgID
                                , long nPJobCount
                                , string[] psPJobID
                                , long nResult
                                , long nErrCount
                                , long[] pnErrCode
                                , string[] psErrText
                                )
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJRspVerify");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJRspVerify(nMsgID
                                            , nPJobCount
                                            , psPJobID
                                            , nResult
                                            , nErrCount
                                            , pnErrCode
                                            , psErrText
                                            , ref cSxFy
                                            );

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            // Only the job count is logged, not the job IDs, the result or the errors.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJRspVerify) PJobCount={0}", nPJobCount);
            else
                WriteStateLog("LXGemProc", "call function(PJRspVerify) PJobCount={0}", nPJobCount);

            return lRes;

        }

        /// <summary>
        /// Sets a job's state. Unlike the CMS state setters, nState is not range-checked, so any
        /// value reaches the encoder.
        /// </summary>
        public long PJSetState(string sPJobID
                                , long nState
                                )
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJSetState");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJSetState(sPJobID
                                            , nState
                                            , ref cSxFy
                                            );

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJSetState) PJobID={0}, State={1}", sPJobID, nState);
            else
                WriteStateLog("LXGemProc", "call function(PJSetState) PJobID={0}, State={1}", sPJobID, nState);

            return lRes;

        }

        /// <summary>
        /// Reports that setup of the job is complete; the job ID is the only value encoded.
        /// </summary>
        public long PJSettingUpCompt(string sPJobID)
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();
            
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJSettingUpCompt");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                cEnPJLib.MakePj_PJSettingUpCompt(sPJobID
                                                    , ref cSxFy
                                                    );

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(PJSettingUpCompt) PJobID={0}", sPJobID);
            else
                WriteStateLog("LXGemProc", "call function(PJSettingUpCompt) PJobID={0}", sPJobID);

            return lRes;

        }

        /// <summary>
        /// Synchronous query. It takes a new data ID, encodes it into the request, resets the
        /// receive event and sends. It then records the start tick, waits for the host reply and
        /// reads the job count stored for that ID. pnObjID and pnPJobCount are touched only if both
        /// the send and the wait return 0.
        /// </summary>
        public long PJGetAllJobInfo(ref long pnObjID, ref long pnPJobCount)
        {
            long lRes;
            LEnPj cEnPJLib;
            XSecsMsg cSxFy;
            long lDataID;

            lRes = 0;
            cEnPJLib = new LEnPj();

            cSxFy = new XSecsMsg();

            lDataID = 0;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "PJGetAllJobInfo");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The data ID tags this request so its reply can be stored and found under the
                // same key. The same number is later handed back to the caller as the object ID.
                lDataID = QofDataID.GetDataID();

                cEnPJLib.MakePj_PJGetAllJobInfo(lDataID, ref cSxFy);

                // The event is reset before SendMsg, not after it, so a reply that arrives
                // immediately after the send cannot be cleared by the reset.
                m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.PJGetAllJobInfo);

                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);

                if (lRes == 0)
                {
                    // Written to the shared connection manager right after a successful send and
                    // right before the wait, so it marks the moment this request went out.
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    lRes = m_pGemConnectMgr.WaitingForHostReply();
                    if (lRes == 0)
                    {
                        // pnObjID is set before the count is read, so the caller receives the ID
                        // even when RecvPJGetAllJobInfo then returns an error code.
                        pnObjID = lDataID;
                        lRes = m_pRecvDataManager.RecvPJGetAllJobInfo(lDataID, ref pnPJobCount);
                    }
                }

            }

            // When the state gate fails, lDataID is still 0 in this entry because no ID was taken.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "Failed to call function(PJGetAllJobInfo) = {0}, MsgId = {1}", lRes, lDataID);
            else
                WriteStateLog("LXGemProc", "call function(PJGetAllJobInfo)");

            return lRes;

        }

        /// <summary>
        /// Reads one job ID from a stored PJGetAllJobInfo result and sends no message. Example: if
        /// PJGetAllJobInfo returned pnObjID = 5, calls pass nObjID = 5 with an nIndex to pick one
        /// entry.
        /// </summary>
        public long GetPRJobID(long nObjID, long nIndex, ref string psPJobID)
        {
            long lRes;

            lRes = 0;

            // Even this read of data already received requires the Execute state, so it fails once
            // XGem leaves Execute even if the stored result is still held.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetPRJobID");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = m_pRecvDataManager.GetPRJobID(nObjID, nIndex, ref psPJobID);
            }

            // These entries carry neither the object ID nor the index, so a failure log alone does
            // not show which lookup failed.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(GetPRJobID)");
            else
                WriteStateLog("LXGemProc", "call function(GetPRJobID)");

            return lRes;

        }

        /// <summary>
        /// Same lookup as GetPRJobID, but it yields the job state, and no message is sent.
        /// </summary>
        public long GetPRJobState(long nObjID, long nIndex, ref long pnState)
        {
            long lRes;
            LEnPj cEnPJLib;

            lRes = 0;
            cEnPJLib = new LEnPj();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetPRJobState");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = m_pRecvDataManager.GetPRJobState(nObjID, nIndex, ref pnState);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(GetPRJobState)");
            else
                WriteStateLog("LXGemProc", "call function(GetPRJobState)");

            return lRes;

        }

        /// <summary>
        /// Same lookup as GetPRJobState for the job's auto-start value, written to pnAutoStart by
        /// m_pRecvDataManager.
        /// </summary>
        public long GetPRJobAutoStart(long nObjID, long nIndex, ref long pnAutoStart)
        {
            long lRes;
            LEnPj cEnPJLib;

            lRes = 0;
            cEnPJLib = new LEnPj();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetPRJobAutoStart");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = m_pRecvDataManager.GetPRJobAutoStart(nObjID, nIndex, ref pnAutoStart);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(GetPRJobAutoStart)");
            else
                WriteStateLog("LXGemProc", "call function(GetPRJobAutoStart)");

            return lRes;

        }

    }
}
