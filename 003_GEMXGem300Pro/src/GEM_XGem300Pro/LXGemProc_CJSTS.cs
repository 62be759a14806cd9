/*
 * Wraps control job, GEM object and substrate tracking operations as public calls that each return
 * a result code, where 0 means success. Each call checks the XGem state with CheckCjStsState, has
 * an encoder (LEnCj, LEnSts or LEncodeManager) fill an XSecsMsg, sends it through
 * m_pGemConnectMgr, and writes its summary log through LogCjSts. Most calls only send.
 * CJGetAllJobInfo, STSGetAllSubstrateInfo and OpenGEMObject take a fresh ID from QofDataID, wait
 * through QueryCjSts for the matching reply, and hand that ID back as an object key. The reader
 * methods then pass the key to m_pRecvDataManager. Callers are expected to run the query first,
 * then the readers, then the matching close call.
 */
using System;

using XSecsMsg_C40_02;


namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        /// <summary>
        /// The control job, GEM object and substrate calls below follow the order of
        /// LXGemProc_CMS.cs: check the state, build the message, send it, then log once. The state
        /// check and the summary log are shared through CheckCjStsState and LogCjSts.
        /// </summary>
        private long CheckCjStsState(string sFunc)
        {
            // Any state other than XGemState_Execute fails the check, not only a disconnected one.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog(0, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", sFunc);
                // This code is returned before any encoder runs. The public methods then pass it
                // straight to LogCjSts, so it is logged like any other failure.
                return Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // Every public method goes on to build or read data only while its result is still 0.
            return 0;
        }

        /// <summary>
        /// One summary log per call. Every nonzero result, including the early -10008, goes to the
        /// error log. lRes is returned unchanged.
        /// </summary>
        private long LogCjSts(long lRes, string sFunc, string sArgs)
        {
            // WriteErrorLog receives the result code itself as its first argument. The state log
            // takes no code.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function({0}) {1}", sFunc, sArgs);
            else
                WriteStateLog("LXGemProc", "call function({0}) {1}", sFunc, sArgs);

            // Because lRes is passed back, every public method can end with a single return
            // LogCjSts(...) call.
            return lRes;
        }

        /// <summary>
        /// Sends a query built with nMsgId in its header and blocks until the reply of the same
        /// name arrives or the wait fails, as CMSGetAllCarrierInfo does. The receive event is reset
        /// before sending, so a quick reply cannot be lost.
        /// </summary>
        private long QueryCjSts(XSecsMsg cSxFy, _eRecvMessageName eRecvName)
        {
            long lRes;

            // Resetting first also clears a signal left over from an earlier reply of the same
            // name, so the wait cannot end on that stale reply.
            m_pGemConnectMgr.ResetRecvEvent(eRecvName);
            // If SendMsg returns nonzero, its code is returned at once and no wait takes place.
            lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            if (lRes == 0)
            {
                // m_dwStart is a field on the shared connect manager, not an argument to the wait,
                // so it is stamped with the current tick count right before each wait.
                m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                lRes = m_pGemConnectMgr.WaitingForHostReply();
            }
            // Only a status comes back from here. The reply's content is read later through
            // m_pRecvDataManager, using the ID the caller put in the message.
            return lRes;
        }

        #region CJ: Control Job

        /// <summary>
        /// Only sends the request and returns the send result. No reply is awaited here.
        /// </summary>
        public long CJReqHOQJob(string sCJobID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("CJReqHOQJob");

            if (lRes == 0)
            {
                // A new encoder is created for each call. It fills cSxFy through the ref argument,
                // and the message goes out only when the state check passed.
                new LEnCj().MakeCj_CJReqHOQJob(sCJobID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "CJReqHOQJob", string.Format("CJobID={0}", sCJobID));
        }

        /// <summary>
        /// psPRJobID is expected to hold nCountPRJob IDs. The ID list itself is not logged, only
        /// its count.
        /// </summary>
        public long CJSetJobInfo(string sCJobID, long nState, long nStartMethod, long nCountPRJob, string[] psPRJobID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("CJSetJobInfo");

            if (lRes == 0)
            {
                // The ID array and its count are passed to the encoder separately, so this method
                // does not check whether they agree.
                new LEnCj().MakeCj_CJSetJobInfo(sCJobID, nState, nStartMethod, nCountPRJob, psPRJobID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            // nState and nStartMethod are logged as raw numbers. For example, CJobID=J1 with state
            // 2 logs "CJobID=J1, State=2, StartMethod=..., CountPRJob=...".
            return LogCjSts(lRes, "CJSetJobInfo", string.Format("CJobID={0}, State={1}, StartMethod={2}, CountPRJob={3}", sCJobID, nState, nStartMethod, nCountPRJob));
        }

        public long CJDelJobInfo(string sCJobID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("CJDelJobInfo");

            if (lRes == 0)
            {
                new LEnCj().MakeCj_CJDelJobInfo(sCJobID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "CJDelJobInfo", string.Format("CJobID={0}", sCJobID));
        }

        /// <summary>
        /// Takes no arguments, so its summary log ends with an empty argument text.
        /// </summary>
        public long CJDelAllJobInfo()
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("CJDelAllJobInfo");

            if (lRes == 0)
            {
                new LEnCj().MakeCj_CJDelAllJobInfo(ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "CJDelAllJobInfo", "");
        }

        /// <summary>
        /// The head-of-queue job comes back later as a CJGetHOQJob message, which raises
        /// OnCJGetHOQJob.
        /// </summary>
        public long CJGetHOQJob()
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("CJGetHOQJob");

            if (lRes == 0)
            {
                // Returns as soon as the send finishes. The job data itself is not read in this
                // method.
                new LEnCj().MakeCj_CJGetHOQJob(ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "CJGetHOQJob", "");
        }

        /// <summary>
        /// Asks for every control job record and blocks until the reply arrives or the wait fails.
        /// On success pnObjID is the key that the GetCtrlJob* readers take, and pnCJobCount bounds
        /// their nIndex. On failure the caller's values are left as they were.
        /// </summary>
        public long CJGetAllJobInfo(ref long pnObjID, ref long pnCJobCount)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            // lDataID starts at 0. If the state check fails before an ID is taken, the log shows
            // MsgId=0.
            long lDataID = 0;
            long lRes = CheckCjStsState("CJGetAllJobInfo");

            if (lRes == 0)
            {
                // A fresh ID is taken for each query. It goes into the request header and later
                // serves as the key for the stored reply.
                lDataID = QofDataID.GetDataID();
                new LEnCj().MakeCj_CJGetAllJobInfo(lDataID, ref cSxFy);
                // The wait is for a reply named CJGetAllJobInfo. A send or wait failure skips both
                // the key and the count steps.
                lRes = QueryCjSts(cSxFy, _eRecvMessageName.CJGetAllJobInfo);
                if (lRes == 0)
                {
                    // pnObjID is written as soon as the reply has arrived, before
                    // RecvCJGetAllJobInfo reads the record count into pnCJobCount.
                    pnObjID = lDataID;
                    // The count comes from the reply stored under lDataID. A nonzero result from
                    // this step becomes the method's result.
                    lRes = m_pRecvDataManager.RecvCJGetAllJobInfo(lDataID, ref pnCJobCount);
                }
            }
            // The MsgId logged here is the same number the readers later log as ObjID, which lets
            // the log lines be matched.
            return LogCjSts(lRes, "CJGetAllJobInfo", string.Format("MsgId={0}", lDataID));
        }

        /// <summary>
        /// Reads one field of one record from a CJGetAllJobInfo reply. No message is sent. nObjID
        /// must be the pnObjID that call returned; the lookup and its errors come from
        /// m_pRecvDataManager. The same holds for the other GetCtrlJob readers.
        /// </summary>
        public long GetCtrlJobID(long nObjID, long nIndex, ref string psCJobID)
        {
            // The readers ask for XGemState_Execute even though they send nothing. After the state
            // changes, stored replies cannot be read or closed through these methods.
            long lRes = CheckCjStsState("GetCtrlJobID");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobID(nObjID, nIndex, ref psCJobID);

            return LogCjSts(lRes, "GetCtrlJobID", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        /// <summary>
        /// Same pattern as GetCtrlJobID, but the state of record nIndex is written into pnState.
        /// </summary>
        public long GetCtrlJobState(long nObjID, long nIndex, ref long pnState)
        {
            long lRes = CheckCjStsState("GetCtrlJobState");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobState(nObjID, nIndex, ref pnState);

            return LogCjSts(lRes, "GetCtrlJobState", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        /// <summary>
        /// Writes the start method of record nIndex into pnStartMethod, following the same key and
        /// index rules.
        /// </summary>
        public long GetCtrlJobStartMethod(long nObjID, long nIndex, ref long pnStartMethod)
        {
            long lRes = CheckCjStsState("GetCtrlJobStartMethod");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobStartMethod(nObjID, nIndex, ref pnStartMethod);

            return LogCjSts(lRes, "GetCtrlJobStartMethod", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        /// <summary>
        /// The count returned here is the nCount that GetCtrlJobPRJobIDs expects for the same
        /// nIndex.
        /// </summary>
        public long GetCtrlJobPRJobCount(long nObjID, long nIndex, ref long pnCount)
        {
            long lRes = CheckCjStsState("GetCtrlJobPRJobCount");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobPRJobCount(nObjID, nIndex, ref pnCount);

            return LogCjSts(lRes, "GetCtrlJobPRJobCount", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        public long GetCtrlJobPRJobIDs(long nObjID, long nIndex, long nCount, ref string[] psPRJobIDs)
        {
            long lRes = CheckCjStsState("GetCtrlJobPRJobIDs");

            // psPRJobIDs is filled by the receive manager from the stored record. nCount is passed
            // through unchanged.
            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobPRJobIDs(nObjID, nIndex, nCount, ref psPRJobIDs);

            return LogCjSts(lRes, "GetCtrlJobPRJobIDs", string.Format("ObjID={0}, Index={1}, Count={2}", nObjID, nIndex, nCount));
        }

        /// <summary>
        /// Releases the stored reply for nObjID once the caller has finished with its records.
        /// </summary>
        public long GetCtrlJobClose(long nObjID)
        {
            long lRes = CheckCjStsState("GetCtrlJobClose");

            // After this call succeeds, nObjID is no longer meant to be passed to the GetCtrlJob
            // readers.
            if (lRes == 0)
                lRes = m_pRecvDataManager.GetCtrlJobClose(nObjID);

            return LogCjSts(lRes, "GetCtrlJobClose", string.Format("ObjID={0}", nObjID));
        }

        #endregion

        #region GEM object attributes

        /// <summary>
        /// Asks for one GEM object by type and ID with a GetGEMObject query and blocks until the
        /// reply arrives or the wait fails. On success pnObjID is the key that GetAttrData and
        /// CloseGEMObject take.
        /// </summary>
        public long OpenGEMObject(ref long pnObjID, string sObjType, string sObjID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            // As in CJGetAllJobInfo, the log shows MsgId=0 when the state check fails.
            long lDataID = 0;
            long lRes = CheckCjStsState("OpenGEMObject");

            if (lRes == 0)
            {
                lDataID = QofDataID.GetDataID();
                // This encoder takes the ID as Int32, so the long from QofDataID is cast. The
                // uncast long is what becomes pnObjID.
                new LEncodeManager().MakeGem_OpenGEMObject(sObjType, sObjID, (Int32)lDataID, ref cSxFy);
                // The wait is for a reply named GetGEMObject, not one named after this method.
                lRes = QueryCjSts(cSxFy, _eRecvMessageName.GetGEMObject);
                if (lRes == 0)
                    pnObjID = lDataID;
            }
            return LogCjSts(lRes, "OpenGEMObject", string.Format("ObjType={0}, ObjID={1}, MsgId={2}", sObjType, sObjID, lDataID));
        }

        /// <summary>
        /// Reads no message: m_pRecvDataManager copies the value of the attribute sAttrName from
        /// the GetGEMObject reply stored for nGEMObjID into a new object, in wire order, so the
        /// item readers take its items one after another. pnObjectID is written only on success.
        /// </summary>
        public long GetAttrData(ref long pnObjectID, long nGEMObjID, string sAttrName)
        {
            long lRes = CheckCjStsState("GetAttrData");

            // The manager takes the new object's ID as its last argument, while this method takes
            // it first.
            if (lRes == 0)
                lRes = m_pRecvDataManager.GetAttrData(nGEMObjID, sAttrName, ref pnObjectID);

            return LogCjSts(lRes, "GetAttrData", string.Format("GEMObjID={0}, AttrName={1}", nGEMObjID, sAttrName));
        }

        /// <summary>
        /// Releases the stored GetGEMObject reply for nGEMObjID.
        /// </summary>
        public long CloseGEMObject(long nGEMObjID)
        {
            long lRes = CheckCjStsState("CloseGEMObject");

            if (lRes == 0)
                lRes = m_pRecvDataManager.CloseGEMObject(nGEMObjID);

            return LogCjSts(lRes, "CloseGEMObject", string.Format("GEMObjID={0}", nGEMObjID));
        }

        #endregion

        #region STS: Substrate Tracking

        public long STSSetSubstLocationInfo(string sSubstLocID, string sSubstrateID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetSubstLocationInfo");

            if (lRes == 0)
            {
                // Like every STS setter below, only the send result is returned and no reply is
                // awaited.
                new LEnSts().MakeSts_STSSetSubstLocationInfo(sSubstLocID, sSubstrateID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetSubstLocationInfo", string.Format("SubstLocId={0}, SubstrateId={1}", sSubstLocID, sSubstrateID));
        }

        public long STSSetBatchLocationInfo(string sBatchLocID, string sSubstrateID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetBatchLocationInfo");

            if (lRes == 0)
            {
                // Same message shape as STSSetSubstLocationInfo, but for a batch location ID.
                new LEnSts().MakeSts_STSSetBatchLocationInfo(sBatchLocID, sSubstrateID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetBatchLocationInfo", string.Format("BatchLocId={0}, SubstrateId={1}", sBatchLocID, sSubstrateID));
        }

        public long STSSetTransport(string sSubstLocID, string sSubstrateID, long nTransportState)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetTransport");

            if (lRes == 0)
            {
                // STSSetTransport and STSSetProcessing share MakeSts_STSSetState. The first
                // argument names the message, and so chooses which state the number is sent as.
                new LEnSts().MakeSts_STSSetState("STSSetTransport", sSubstLocID, sSubstrateID, nTransportState, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetTransport", string.Format("SubstLocId={0}, SubstrateId={1}, State={2}", sSubstLocID, sSubstrateID, nTransportState));
        }

        public long STSSetBatchTransport(long nCount, string[] psSubstLocID, string[] psSubstrateID, long nTransportState)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetBatchTransport");

            if (lRes == 0)
            {
                // nCount is passed together with the two arrays. The encoder receives both arrays,
                // and pairing the entries by index is left to it.
                new LEnSts().MakeSts_STSSetBatchState("STSSetBatchTransport", nCount, psSubstLocID, psSubstrateID, nTransportState, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            // Only the count and the state are logged. The location and substrate ID arrays are
            // left out of the log.
            return LogCjSts(lRes, "STSSetBatchTransport", string.Format("Count={0}, State={1}", nCount, nTransportState));
        }

        public long STSSetProcessing(string sSubstLocID, string sSubstrateID, long nProcessingState)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetProcessing");

            if (lRes == 0)
            {
                // Same path as STSSetTransport, with the processing state in place of the
                // transport state.
                new LEnSts().MakeSts_STSSetState("STSSetProcessing", sSubstLocID, sSubstrateID, nProcessingState, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetProcessing", string.Format("SubstLocId={0}, SubstrateId={1}, State={2}", sSubstLocID, sSubstrateID, nProcessingState));
        }

        public long STSSetBatchProcessing(long nCount, string[] psSubstLocID, string[] psSubstrateID, long nProcessingState)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetBatchProcessing");

            if (lRes == 0)
            {
                // Batch counterpart of STSSetProcessing, sharing MakeSts_STSSetBatchState with
                // STSSetBatchTransport.
                new LEnSts().MakeSts_STSSetBatchState("STSSetBatchProcessing", nCount, psSubstLocID, psSubstrateID, nProcessingState, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetBatchProcessing", string.Format("Count={0}, State={1}", nCount, nProcessingState));
        }

        public long STSDelAllSubstrateInfo()
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSDelAllSubstrateInfo");

            if (lRes == 0)
            {
                // Takes no arguments, so its summary log ends with an empty argument text.
                new LEnSts().MakeSts_STSDelAllSubstrateInfo(ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSDelAllSubstrateInfo", "");
        }

        public long STSDelSubstrateInfo(string sSubstrateID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSDelSubstrateInfo");

            if (lRes == 0)
            {
                // STSDelSubstrateInfo and STSSetMaterialArrived share MakeSts_STSSubstrateID. The
                // name string decides which message is built from the single substrate ID.
                new LEnSts().MakeSts_STSSubstrateID("STSDelSubstrateInfo", sSubstrateID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSDelSubstrateInfo", string.Format("SubstrateId={0}", sSubstrateID));
        }

        public long STSSetSubstrateInfo(string sSubstLocID, string sSubstrateID, long nTransportState, long nProcessingState, long nReadingState)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetSubstrateInfo");

            if (lRes == 0)
            {
                // All three states are sent in one message. Their numbers are passed through
                // without checks.
                new LEnSts().MakeSts_STSSetSubstrateInfo(sSubstLocID, sSubstrateID, nTransportState, nProcessingState, nReadingState, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetSubstrateInfo", string.Format("SubstLocId={0}, SubstrateId={1}, TransportState={2}, ProcessingState={3}, ReadingState={4}",
                sSubstLocID, sSubstrateID, nTransportState, nProcessingState, nReadingState));
        }

        public long STSSetMaterialArrived(string sSubstrateID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetMaterialArrived");

            if (lRes == 0)
            {
                // Same encoder as STSDelSubstrateInfo. The name string makes it a material-arrived
                // message instead.
                new LEnSts().MakeSts_STSSubstrateID("STSSetMaterialArrived", sSubstrateID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetMaterialArrived", string.Format("SubstrateId={0}", sSubstrateID));
        }

        public long STSReqCreateSubstrate(string sSubstLocID, string sSubstrateID)
        {
            // Passes only the message name, so this wrapper's checks, send and log are those of
            // STSReqSubstrate.
            return STSReqSubstrate("STSReqCreateSubstrate", sSubstLocID, sSubstrateID);
        }

        public long STSReqCancelSubstrate(string sSubstLocID, string sSubstrateID)
        {
            return STSReqSubstrate("STSReqCancelSubstrate", sSubstLocID, sSubstrateID);
        }

        public long STSReqDeleteSubstrate(string sSubstLocID, string sSubstrateID)
        {
            return STSReqSubstrate("STSReqDeleteSubstrate", sSubstLocID, sSubstrateID);
        }

        /// <summary>
        /// Shared body of the three substrate requests; sFunc is also the message name.
        /// </summary>
        private long STSReqSubstrate(string sFunc, string sSubstLocID, string sSubstrateID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState(sFunc);

            if (lRes == 0)
            {
                // Because the log name and the message name are the same string, a wrapper cannot
                // log one name while sending another.
                new LEnSts().MakeSts_STSReqSubstrate(sFunc, sSubstLocID, sSubstrateID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, sFunc, string.Format("SubstLocId={0}, SubstrateId={1}", sSubstLocID, sSubstrateID));
        }

        public long STSReqProceedSubstrate(string sSubstLocID, string sSubstrateID, string sReadSubstID)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSReqProceedSubstrate");

            if (lRes == 0)
            {
                // sReadSubstID is sent alongside the expected substrate ID. It is logged as
                // ReadSubstId.
                new LEnSts().MakeSts_STSReqProceedSubstrate(sSubstLocID, sSubstrateID, sReadSubstID, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSReqProceedSubstrate", string.Format("SubstLocId={0}, SubstrateId={1}, ReadSubstId={2}", sSubstLocID, sSubstrateID, sReadSubstID));
        }

        public long STSSetSubstrateID(string sSubstLocID, string sSubstrateID, string sReadSubstrateID, long nResult)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState("STSSetSubstrateID");

            if (lRes == 0)
            {
                // nResult is sent and logged as a raw number.
                new LEnSts().MakeSts_STSSetSubstrateID(sSubstLocID, sSubstrateID, sReadSubstrateID, nResult, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, "STSSetSubstrateID", string.Format("SubstLocId={0}, SubstrateId={1}, ReadSubstrateId={2}, Result={3}", sSubstLocID, sSubstrateID, sReadSubstrateID, nResult));
        }

        public long STSRspCreateSubstrate(long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            // Like the other three Rsp wrappers, this one only supplies the message name.
            return STSRspSubstrate("STSRspCreateSubstrate", nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
        }

        public long STSRspCancelSubstrate(long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            return STSRspSubstrate("STSRspCancelSubstrate", nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
        }

        public long STSRspDeleteSubstrate(long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            return STSRspSubstrate("STSRspDeleteSubstrate", nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
        }

        public long STSRspUpdateSubstrate(long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            return STSRspSubstrate("STSRspUpdateSubstrate", nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
        }

        /// <summary>
        /// Shared body of the four replies to host substrate requests; sFunc is also the message
        /// name, and nMsgId is echoed so the host can pair the reply with its request.
        /// </summary>
        private long STSRspSubstrate(string sFunc, long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            long lRes = CheckCjStsState(sFunc);

            if (lRes == 0)
            {
                // The error arrays go to the encoder as given, with nErrCount as their count. The
                // error texts and codes are left out of the log, which shows only ErrCount.
                new LEnSts().MakeSts_STSRspSubstrate(sFunc, nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText, ref cSxFy);
                lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }
            return LogCjSts(lRes, sFunc, string.Format("MsgId={0}, SubstLocId={1}, SubstrateId={2}, Result={3}, ErrCount={4}", nMsgId, sSubstLocID, sSubstrateID, nResult, nErrCount));
        }

        /// <summary>
        /// Asks for every substrate record and blocks until the reply arrives or the wait fails.
        /// On success pnObjID is the key that the GetSubstrate* readers take, and pnCount bounds
        /// their nIndex. On failure the caller's values are left as they were.
        /// </summary>
        public long STSGetAllSubstrateInfo(ref long pnObjID, ref long pnCount)
        {
            XSecsMsg cSxFy = new XSecsMsg();
            // Stays 0 in the log when the state check fails.
            long lDataID = 0;
            long lRes = CheckCjStsState("STSGetAllSubstrateInfo");

            if (lRes == 0)
            {
                // The same ID is put in the request and later used as the key for the stored
                // reply.
                lDataID = QofDataID.GetDataID();
                new LEnSts().MakeSts_STSGetAllSubstrateInfo(lDataID, ref cSxFy);
                // The wait is for a reply named STSGetAllSubstrateInfo. Any failure skips both
                // outputs.
                lRes = QueryCjSts(cSxFy, _eRecvMessageName.STSGetAllSubstrateInfo);
                if (lRes == 0)
                {
                    // The key is written before RecvSTSGetAllSubstrateInfo runs, so it is set even
                    // if the count step then fails.
                    pnObjID = lDataID;
                    // pnCount bounds nIndex for GetSubstrateID, GetSubstrateLocID and
                    // GetSubstrateState on this key.
                    lRes = m_pRecvDataManager.RecvSTSGetAllSubstrateInfo(lDataID, ref pnCount);
                }
            }
            return LogCjSts(lRes, "STSGetAllSubstrateInfo", string.Format("MsgId={0}", lDataID));
        }

        /// <summary>
        /// Reads one field of one record from a STSGetAllSubstrateInfo reply, like GetCtrlJobID.
        /// </summary>
        public long GetSubstrateID(long nObjID, long nIndex, ref string psSubstrateID)
        {
            long lRes = CheckCjStsState("GetSubstrateID");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetSubstrateID(nObjID, nIndex, ref psSubstrateID);

            return LogCjSts(lRes, "GetSubstrateID", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        public long GetSubstrateLocID(long nObjID, long nIndex, ref string psSubstLocID)
        {
            // Reads the location ID of record nIndex from the same stored reply as GetSubstrateID.
            long lRes = CheckCjStsState("GetSubstrateLocID");

            if (lRes == 0)
                lRes = m_pRecvDataManager.GetSubstrateLocID(nObjID, nIndex, ref psSubstLocID);

            return LogCjSts(lRes, "GetSubstrateLocID", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        public long GetSubstrateState(long nObjID, long nIndex, ref long pnTransportState, ref long pnProcessingState, ref long pnReadingState)
        {
            long lRes = CheckCjStsState("GetSubstrateState");

            // All three states come back in one call. None of them are written when the state
            // check fails.
            if (lRes == 0)
                lRes = m_pRecvDataManager.GetSubstrateState(nObjID, nIndex, ref pnTransportState, ref pnProcessingState, ref pnReadingState);

            return LogCjSts(lRes, "GetSubstrateState", string.Format("ObjID={0}, Index={1}", nObjID, nIndex));
        }

        public long GetSubstrateClose(long nObjID)
        {
            long lRes = CheckCjStsState("GetSubstrateClose");

            // Ends the sequence that STSGetAllSubstrateInfo started for this key.
            if (lRes == 0)
                lRes = m_pRecvDataManager.GetSubstrateClose(nObjID);

            return LogCjSts(lRes, "GetSubstrateClose", string.Format("ObjID={0}", nObjID));
        }

        #endregion
    }
}
