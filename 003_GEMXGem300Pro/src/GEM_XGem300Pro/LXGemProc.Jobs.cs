/*
 * Wraps process-job and control-job operations of the XGem link behind one pattern. Every public
 * method first requires GetXGemState() to report XGemState_Execute; otherwise it returns
 * EpError_Disconnected without doing any work. Query methods then delegate to m_pRecvDataManager,
 * which fills the caller's ref arguments for an object ID and index. Command and reply methods
 * build an XSecsMsg through LEnPj or LEnCj and hand it to m_pGemConnectMgr.SendMsg. The Ex
 * variants first convert each Int64 recipe value with MakeXValue and send nothing if any
 * conversion fails; every method then logs by result and returns the code unchanged.
 */
using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    internal partial class LXGemProc
    {
        #region S2F16

        /// <summary>
        /// Reads the material order of the entry at nIndex under object nObjID into pnMtrlOrder
        /// through m_pRecvDataManager. The declared return type long is the same type as Int64, so
        /// callers get the same code set as the sibling getters. Only the data manager call writes
        /// pnMtrlOrder, so on the disconnected path it keeps whatever value the caller passed in.
        /// </summary>
        public long GetPRJobMtrlOrder(Int64 nObjID, Int64 nIndex, ref Int64 pnMtrlOrder)
        {
            // Starts at EpError_OK; the int-cast enum widens to Int64, so later comparisons
            // against (int) casts of the same enum match exactly.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            // Any state other than XGemState_Execute skips the data manager entirely, so nothing
            // is read and no ref argument is touched.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                // The {0} placeholder in the format text is filled with the function label passed
                // as the last argument.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJRspSetMtrlOrder");
                // This code also reaches the result check below, so a disconnected call writes two
                // error entries: this one and the generic failure entry.
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Any non-OK code from the data manager passes through unchanged and takes the
                // error-log branch below.
                lRet = m_pRecvDataManager.GetPRJobMtrlOrder(nObjID, nIndex, ref pnMtrlOrder);
            }

            // Both the disconnected path and the data manager path end here, so every call closes
            // with exactly one result entry, error or state.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJRspSetMtrlOrder)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJRspSetMtrlOrder)");
            }

            // Callers must check this code before using pnMtrlOrder, because a failed call may
            // leave it unset.
            return lRet;
        }

        /// <summary>
        /// Same flow as the material-order getter, but fills pnMtrlFormat. On disconnect the ref
        /// argument is returned as passed.
        /// </summary>
        public Int64 GetPRJobMtrlFormat(Int64 nObjID, Int64 nIndex, ref Int64 pnMtrlFormat)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobMtrlFormat");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Only a successful return here makes pnMtrlFormat meaningful; the code from the
                // data manager is returned unchanged.
                lRet = m_pRecvDataManager.GetPRJobMtrlFormat(nObjID, nIndex, ref pnMtrlFormat);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobMtrlFormat)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobMtrlFormat)");
            }

            return lRet;
        }

        /// <summary>
        /// Fills pnCount for the entry at nIndex of nObjID. The value it yields has the same form
        /// as the nCount argument that GetPRJobCarrier takes, but this method itself does nothing
        /// more than fetch it.
        /// </summary>
        public Int64 GetPRJobCarrierCount(Int64 nObjID, Int64 nIndex, ref Int64 pnCount)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobCarrierCount");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Whatever count the data manager reports is handed back unchanged; this layer
                // does not check it against zero or any limit.
                lRet = m_pRecvDataManager.GetPRJobCarrierCount(nObjID, nIndex, ref pnCount);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobCarrierCount)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobCarrierCount)");
            }

            return lRet;
        }

        /// <summary>
        /// Fills psCarrierID and psSlotInfo for up to nCount entries through m_pRecvDataManager.
        /// Both arrays are passed by ref, so the data manager may replace the caller's array
        /// references rather than write into them. nCount is forwarded as given; this method does
        /// not compare it with either array's length or with GetPRJobCarrierCount.
        /// </summary>
        public Int64 GetPRJobCarrier(Int64 nObjID, Int64 nIndex, Int64 nCount
            , ref string[] psCarrierID, ref string[] psSlotInfo)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobCarrier");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Both arrays are handed over in one call, so the carrier IDs and slot entries
                // come from the same lookup and stay paired by position.
                lRet = m_pRecvDataManager.GetPRJobCarrier(nObjID, nIndex, nCount, ref psCarrierID, ref psSlotInfo);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobCarrier)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobCarrier)");
            }

            return lRet;
        }

        /// <summary>
        /// Fills psRcpID with the recipe ID of the entry at nIndex of nObjID. The string is passed
        /// by ref, so on disconnect the caller's string reference is left as it was.
        /// </summary>
        public Int64 GetPRJobRcpID(Int64 nObjID, Int64 nIndex, ref string psRcpID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobRcpID");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // The recipe ID is only valid when this call returns EpError_OK.
                lRet = m_pRecvDataManager.GetPRJobRcpID(nObjID, nIndex, ref psRcpID);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobRcpID)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobRcpID)");
            }

            return lRet;
        }

        /// <summary>
        /// Fills pnCount with the number of recipe parameters for the entry. It follows the same
        /// gate, delegate and log steps as the other getters, with no check on the returned value.
        /// </summary>
        public Int64 GetPRJobRcpParamCount(Int64 nObjID, Int64 nIndex, ref Int64 pnCount)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobRcpParamCount");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // The code from the data manager becomes the method result as is.
                lRet = m_pRecvDataManager.GetPRJobRcpParamCount(nObjID, nIndex, ref pnCount);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobRcpParamCount)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobRcpParamCount)");
            }

            return lRet;
        }

        /// <summary>
        /// Fills parallel arrays of recipe parameter names and string values for up to nCount
        /// entries. The names and values are paired by index. GetPRJobRcpParamEx is the variant
        /// that returns the values as Int64 instead of strings.
        /// </summary>
        public Int64 GetPRJobRcpParam(Int64 nObjID, Int64 nIndex, Int64 nCount
            , ref string[] psRcpParName, ref string[] psRcpParValue)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobRcpParam");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Names and values are returned from one lookup, so index k of psRcpParName
                // belongs with index k of psRcpParValue.
                lRet = m_pRecvDataManager.GetPRJobRcpParam(nObjID, nIndex, nCount, ref psRcpParName, ref psRcpParValue);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobRcpParam)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobRcpParam)");
            }

            return lRet;
        }

        /// <summary>
        /// Passes nObjID to the data manager's GetPRJobClose and reports its result. Unlike the
        /// other getters, it takes no index and fills no ref argument, and it writes nObjID into
        /// both log lines.
        /// </summary>
        public Int64 GetPRJobClose(Int64 nObjID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobClose");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // The object ID is forwarded unchanged; any failure code from the data manager is
                // returned to the caller after logging.
                lRet = m_pRecvDataManager.GetPRJobClose(nObjID);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobClose) ObjID={0}", nObjID);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobClose) ObjID={0}", nObjID);
            }

            return lRet;
        }

        #endregion


        #region S16F1 Process Job Management

        /// <summary>
        /// Builds a message with MakePj_PJDelJobInfo for sPJobID and sends it through the
        /// connection manager. The returned code is the send result. It says whether the message
        /// went out, not what the peer did with it.
        /// </summary>
        public Int64 PJDelJobInfo(string sPJobID)
        {
            // Stays EpError_OK only if the state gate passes and SendMsg reports success.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            // Created empty before the gate so the maker can fill it by ref; on the disconnected
            // path it is discarded unsent.
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // With the link not executing, no message is built and SendMsg is never called.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJDelJobInfo");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJDelJobInfo(sPJobID, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // The job ID is written into both the error entry and the state entry, so the log
            // shows which job the send concerned.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJDelJobInfo) PJobID={0}", sPJobID);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJDelJobInfo) PJobID={0}", sPJobID);
            }
            #endregion

            // Returns either EpError_Disconnected or the code SendMsg produced.
            return lRet;
        }

        /// <summary>
        /// Same build-and-send flow as PJDelJobInfo, but the maker takes no job ID. It therefore
        /// sends one message not tied to any single job, and the log entries carry no identifiers.
        /// </summary>
        public Int64 PJDelAllJobInfo()
        {
            // Only the gate and SendMsg can change this code; MakePj_PJDelAllJobInfo returns
            // nothing that is checked.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // Disconnected calls return before any message is made.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJDelAllJobInfo");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJDelAllJobInfo(ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // Logs without arguments because this message carries no per-job fields.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJDelAllJobInfo)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJDelAllJobInfo)");
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a job-setting message from the job ID, material fields, slot info and string
        /// recipe parameters, then sends it. All arrays go to MakePj_PJSetJobInfo as given.
        /// nMtrlCount and nRcpParCount are not checked here against psMtrlID, psSlotInfo,
        /// psRcpParName or psRcpParVal. PJSetJobInfoEx is the variant whose recipe values are
        /// Int64.
        /// </summary>
        public Int64 PJSetJobInfo(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart
            , Int64 nMtrlOrder, Int64 nMtrlCount
            , string[] psMtrlID
            , string[] psSlotInfo
            , Int64 nRcpMethod
            , string sRcpID
            , Int64 nRcpParCount
            , string[] psRcpParName
            , string[] psRcpParVal)
        {
            // Becomes the SendMsg result when connected, or EpError_Disconnected otherwise.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();


            #region Check Connection.
            // Gate before any message work, so a disconnected call neither builds nor sends.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJSetJobInfo");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJSetJobInfo(sPJobID,
                        nMtrlFormat,
                        nAutoStart,
                        nMtrlOrder,
                        nMtrlCount,
                        psMtrlID,
                        psSlotInfo,
                        nRcpMethod,
                        sRcpID,
                        nRcpParCount,
                        psRcpParName,
                        psRcpParVal,
                        ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // Only the scalar fields are logged; the material, slot and recipe arrays are never
            // written to the log.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJSetJobInfo) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJSetJobInfo) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a message with MakePj_PJSettingUpStart for sPJobID and sends it. The result is
        /// the send code, logged together with the job ID.
        /// </summary>
        public Int64 PJSettingUpStart(string sPJobID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // The same state gate as every other method here; a failed gate returns
            // EpError_Disconnected.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJSettingUpStart");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJSettingUpStart(sPJobID, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // Error and state entries both carry the job ID for tracing.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJSettingUpStart) PJobID={0}", sPJobID);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJSettingUpStart) PJobID={0}", sPJobID);

            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a reply through MakePj_PJRspCommand and sends it. The reply carries the caller's
        /// nMsgID, the command code, job ID, result and a list of error codes with texts.
        /// nErrCount, pnErrCode and psErrText are forwarded as given; no length check is made here.
        /// For example, nErrCount 2 with pnErrCode {5, 7} and psErrText {"a", "b"} reaches the
        /// maker exactly as passed.
        /// </summary>
        public Int64 PJRspCommand(Int64 nMsgID, Int64 nCommand, string sPJobID, Int64 nResult
            , Int64 nErrCount, Int64[] pnErrCode, string[] psErrText)
        {
            // Reports only whether the reply was sent; nResult, the value carried inside the
            // reply, is separate from this code.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // A reply attempted while disconnected is not queued; it is dropped, and the caller
            // receives EpError_Disconnected.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJRspCommand");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJRspCommand(nMsgID,
                        nCommand,
                        sPJobID,
                        nResult,
                        nErrCount,
                        pnErrCode,
                        psErrText,
                        ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // The log records command, job ID and nResult, but not nMsgID or the error list.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJRspCommand) Command={0}, PJobID={1}, Result={2}",
                    nCommand, sPJobID, nResult);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJRspCommand) Command={0}, PJobID={1}, Result={2}",
                    nCommand, sPJobID, nResult);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a reply through MakePj_PJRspSetRcpVariable with the caller's nMsgID, the job ID,
        /// a result and the error list, and sends it. The error arrays are forwarded unchecked, as
        /// in PJRspCommand.
        /// </summary>
        public Int64 PJRspSetRcpVariable(Int64 nMsgID, string sPJobID, Int64 nResult
            , Int64 nErrCount, Int64[] pnErrCode, string[] psErrText)
        {
            // Send status only; nResult travels inside the message and is also echoed to the log.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // Disconnected calls return before the maker runs.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJRspSetRcpVariable");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJRspSetRcpVariable(nMsgID,
                        sPJobID,
                        nResult,
                        nErrCount,
                        pnErrCode,
                        psErrText,
                        ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            // Both log lines include the job ID and nResult for tracing.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJRspSetRcpVariable) PJobID={0}, Result={1}", sPJobID, nResult);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJRspSetRcpVariable) PJobID={0}, Result={1}"
                    , sPJobID, nResult);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a reply through MakePj_PJRspSetStartMethod that covers nPJobCount job IDs from
        /// psPJobID, and sends it. The count and the array are forwarded as given. The log records
        /// the count and nResult but not the individual job IDs.
        /// </summary>
        public Int64 PJRspSetStartMethod(Int64 nMsgID, Int64 nPJobCount, string[] psPJobID, Int64 nResult
            , Int64 nErrCount, Int64[] pnErrCode, string[] psErrText)
        {
            // Ends as the SendMsg code or EpError_Disconnected.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // No message is made or sent unless the link is executing.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJRspSetStartMethod");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJRspSetStartMethod(nMsgID,
                        nPJobCount,
                        psPJobID,
                        nResult,
                        nErrCount,
                        pnErrCode,
                        psErrText,
                        ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJRspSetStartMethod) PJobCount={0}, Result={1}", nPJobCount, nResult);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJRspSetStartMethod) PJobCount={0}, Result={1}"
                    , nPJobCount, nResult);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds the smallest reply in this group, nMsgID and nResult only, through
        /// MakePj_PJRspSetMtrlOrder, and sends it. The log records nResult.
        /// </summary>
        public Int64 PJRspSetMtrlOrder(Int64 nMsgID, Int64 nResult)
        {
            // Send status, distinct from the nResult value carried in the reply.
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // A disconnected link means the reply is never built.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJRspSetMtrlOrder");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnPj.MakePj_PJRspSetMtrlOrder(nMsgID, nResult, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJRspSetMtrlOrder) Result={0}", nResult);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJRspSetMtrlOrder) Result={0}", nResult);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a job-creation request whose recipe parameter values are given as Int64. It
        /// converts them to XValue, passes everything to MakePj_PJReqCreateEx, and sends the
        /// message. It is the only creation path here that can fail before sending with
        /// EpError_Invalid_Param, when a value cannot be converted.
        /// </summary>
        public Int64 PJReqCreateEx(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart
            , Int64 nMtrlOrder, Int64 nMtrlCount
            , string[] psMtrlID
            , string[] psSlotInfo
            , Int64 nRcpMethod
            , string sRcpID
            , Int64 nRcpParCount
            , string[] psRcpParName
            , Int64[] pnRcpParValue)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();

            // Stays null on the disconnected path; it is allocated only after the state gate
            // passes.
            XValue[] pxRcpParVal = null;
            int i;

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJReqCreateEx");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Sized from nRcpParCount, not from pnRcpParValue.Length, so the count must not
                // exceed that array's length. Allocating with a negative count throws instead of
                // returning a code.
                pxRcpParVal = new XValue[nRcpParCount];
                // Converts one value per parameter. With nRcpParCount 0 the loop body never runs,
                // and the message is built with an empty value array.
                for (i = 0; i < nRcpParCount; i++)
                {
                    // Passing the array slot by ref lets MakeXValue store the converted value
                    // directly at index i. For example, pnRcpParValue {10, 20, 30} with count 3
                    // fills slots 0, 1 and 2 in order.
                    lRet = MakeXValue(ref pxRcpParVal[i], pnRcpParValue[i]);

                    // Stops at the first conversion that does not return OK; later slots stay
                    // unconverted.
                    if (lRet != (int)EProcError.EpError_OK)
                    {
                        WriteErrorLog((int)lRet, "LXGemProc",
                            "Invalid XValue.(Func:{0}).",
                            "PJReqCreateEx");
                        // Replaces whatever MakeXValue returned with one code for the caller. The
                        // original code survives only in the log entry written just above.
                        lRet = (int)EProcError.EpError_Invalid_Param;
                        // Leaves the loop at the failing index. If slot 1 of three fails, slot 2
                        // is never tried and lRet is EpError_Invalid_Param.
                        break;
                    }
                }

                // Message building and sending run only when every conversion succeeded, so a
                // partly converted value array is never sent.
                if (lRet == (int)EProcError.EpError_OK)
                {
                    // Make Message
                    EnPj.MakePj_PJReqCreateEx(sPJobID,
                            nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount,
                            psMtrlID, psSlotInfo,
                            nRcpMethod, sRcpID,
                            nRcpParCount,
                            psRcpParName,
                            pxRcpParVal,
                            ref xMsg);

                    // Send Message
                    lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
                }
            }


            #region Write Log
            // A conversion failure also lands here, so that case writes the Invalid XValue entry
            // and then this generic failure entry.
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJReqCreateEx) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJReqCreateEx) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Same flow as GetPRJobRcpParam, except the values come back as Int64 through
        /// pnRcpParValue. The names and values are paired by index, with up to nCount entries.
        /// </summary>
        public Int64 GetPRJobRcpParamEx(Int64 nObjID, Int64 nIndex, Int64 nCount
            , ref string[] psRcpParName, ref Int64[] pnRcpParValue)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "GetPRJobRcpParamEx");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Both ref arrays come from one data manager call, so positions match; its code is
                // returned unchanged.
                lRet = m_pRecvDataManager.GetPRJobRcpParamEx(nObjID, nIndex, nCount, ref psRcpParName, ref pnRcpParValue);
            }

            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(GetPRJobRcpParamEx)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(GetPRJobRcpParamEx)");
            }

            return lRet;
        }

        /// <summary>
        /// Sets job information with Int64 recipe parameter values. It converts them to XValue
        /// exactly as PJReqCreateEx does, then builds the message with MakePj_PJSetJobInfoEx and
        /// sends it. A conversion failure returns EpError_Invalid_Param with nothing sent.
        /// </summary>
        public Int64 PJSetJobInfoEx(string sPJobID, Int64 nMtrlFormat, Int64 nAutoStart
            , Int64 nMtrlOrder, Int64 nMtrlCount
            , string[] psMtrlID
            , string[] psSlotInfo
            , Int64 nRcpMethod
            , string sRcpID
            , Int64 nRcpParCount
            , string[] psRcpParName
            , Int64[] pnRcpParVal)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnPj EnPj = new LEnPj();
            XSecsMsg xMsg = new XSecsMsg();


            // Allocated only after the state gate; it remains null when the link is not executing.
            XValue[] pxRcpParVal = null;
            int i;

            #region Check Connection.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "PJSetJobInfoEx");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Sized by nRcpParCount, so pnRcpParVal must hold at least that many entries or
                // the indexing below throws.
                pxRcpParVal = new XValue[nRcpParCount];
                for (i = 0; i < nRcpParCount; i++)
                {
                    // Fills slot i in place through the ref argument; each slot depends only on
                    // the value at the same index.
                    lRet = MakeXValue(ref pxRcpParVal[i], pnRcpParVal[i]);

                    if (lRet != (int)EProcError.EpError_OK)
                    {
                        WriteErrorLog((int)lRet, "LXGemProc",
                            "Invalid XValue.(Func:{0}).",
                            "PJReqCreateEx");
                        // Any conversion failure is reported to the caller as
                        // EpError_Invalid_Param, whatever MakeXValue returned.
                        lRet = (int)EProcError.EpError_Invalid_Param;
                        break;
                    }
                }

                // The message is built and sent only after all nRcpParCount values convert.
                if (lRet == (int)EProcError.EpError_OK)
                {
                    // Make Message
                    EnPj.MakePj_PJSetJobInfoEx(sPJobID,
                            nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount,
                            psMtrlID, psSlotInfo,
                            nRcpMethod, sRcpID,
                            nRcpParCount, psRcpParName,
                            pxRcpParVal,
                            ref xMsg);

                    // Send Message
                    lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
                }
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(PJSetJobInfoEx) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(PJSetJobInfoEx) PJobID={0}, MtrlFormat={1}, AutoStart={2},"
                    + " MtrlOrder={3}, MtrlCount={4}", sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount);
            }
            #endregion

            return lRet;
        }

        #endregion


        #region S16F11 Process Job Control

        /// <summary>
        /// Builds a control-job message from the job ID, a command code and one parameter name and
        /// value, through LEnCj.MakeCj_CJReqCommand, and sends it. All four inputs are written into
        /// both log lines.
        /// </summary>
        public Int64 CJReqCommand(string sCJobID, Int64 nCommand, string sCPName, string sCPVal)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            // The control-job methods use LEnCj for message building; the process-job methods
            // above use LEnPj.
            LEnCj EnCj = new LEnCj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // The same gate as the process-job methods: not executing means no message and
            // EpError_Disconnected.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "CJReqCommand");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnCj.MakeCj_CJReqCommand(sCJobID, nCommand, sCPName, sCPVal, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(CJReqCommand) CJobID={0}, Command={1}, CPName={2}, CPVal={3}",
                    sCJobID, nCommand, sCPName, sCPVal);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(CJReqCommand) CJobID={0}, Command={1}, CPName={2}, CPVal={3}",
                    sCJobID, nCommand, sCPName, sCPVal);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a message with MakeCj_CJReqGetJob for sCJobID and sends it. The return code
        /// reflects only the send; any data the peer returns does not come back through this
        /// method.
        /// </summary>
        public Int64 CJReqGetJob(string sCJobID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnCj EnCj = new LEnCj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // No request is built while the link is not executing.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "CJReqGetJob");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnCj.MakeCj_CJReqGetJob(sCJobID, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(CJReqGetJob) CJobID={0}", sCJobID);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(CJReqGetJob) CJobID={0}", sCJobID);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a message with MakeCj_CJReqGetAllJobID, which takes no job ID, and sends it. As
        /// with CJReqGetJob, the method returns only the send code, and its log entries carry no
        /// identifiers.
        /// </summary>
        public Int64 CJReqGetAllJobID()
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnCj EnCj = new LEnCj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // Disconnected calls return before the maker runs.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "CJReqGetAllJobID");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnCj.MakeCj_CJReqGetAllJobID(ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(CJReqGetAllJobID)");
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(CJReqGetAllJobID)");
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a control-job creation message from the job ID, start method and nCountPRJob
        /// process-job IDs, and sends it. nCountPRJob and psPRJobID are forwarded as given, with no
        /// length check here. The log records the count, not the individual process-job IDs.
        /// </summary>
        public Int64 CJReqCreate(string sCJobID, Int64 nStartMethod
            , Int64 nCountPRJob, string[] psPRJobID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnCj EnCj = new LEnCj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // The link must be executing before any message is built.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "CJReqCreate");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnCj.MakeCj_CJReqCreate(sCJobID, nStartMethod, nCountPRJob, psPRJobID, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(CJReqCreate) CJobID={0}, StartMethod={1}, CountPRJob={2}",
                    sCJobID, nStartMethod, nCountPRJob);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(CJReqCreate) CJobID={0}, StartMethod={1}, CountPRJob={2}",
                    sCJobID, nStartMethod, nCountPRJob);
            }
            #endregion

            return lRet;
        }

        /// <summary>
        /// Builds a message with MakeCj_CJReqSelect for sCJobID and sends it. It returns the send
        /// code and logs the job ID either way.
        /// </summary>
        public Int64 CJReqSelect(string sCJobID)
        {
            Int64 lRet = (int)EProcError.EpError_OK;
            LEnCj EnCj = new LEnCj();
            XSecsMsg xMsg = new XSecsMsg();

            #region Check Connection.
            // Not executing means no message and EpError_Disconnected.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc",
                    "Now disconnected with XGem.(Func:{0}).",
                    "CJReqSelect");
                lRet = (Int64)EProcError.EpError_Disconnected;
            }
            #endregion

            else
            {
                // Make Message
                EnCj.MakeCj_CJReqSelect(sCJobID, ref xMsg);

                // Send Message
                lRet = m_pGemConnectMgr.SendMsg(xMsg, true);
            }


            #region Write Log
            if (lRet != (int)EProcError.EpError_OK)
            {
                // Write Error log.
                WriteErrorLog((int)lRet, "LXGemProc",
                    "failed to call function(CJReqSelect) CJobID={0}", sCJobID);
            }
            else
            {
                // Write State log.
                WriteStateLog("LXGemProc", "call function(CJReqSelect) CJobID={0}", sCJobID);
            }
            #endregion

            // Returns EpError_Disconnected, or the code SendMsg produced for the select message.
            return lRet;
        }

        #endregion
    }
}
