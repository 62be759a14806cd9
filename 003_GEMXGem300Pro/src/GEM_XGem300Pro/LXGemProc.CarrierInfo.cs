/*
 * Carries the carrier management calls between the equipment side and the host over the XGem
 * connection, and returns a long code where 0 means success. Most methods encode one message with
 * LEnCms and send it through m_pGemConnectMgr without waiting for an answer. These are either
 * replies that carry the host's message id or reports. CMSGetAllCarrierInfo is the exception: it
 * sends a request, waits for the host reply, and leaves the parsed result in m_pRecvDataManager
 * under a fresh message id. The GetCarrier* accessors read that stored result by message id and
 * index. Every method first requires the Execute XGem state and ends with one summary log entry.
 */
#pragma warning disable 1591			// disable warning "Missing XML comment for publicly visible type or member"
using System;

namespace GEM_XGem300Pro
{
    internal partial class LXGemProc
    {
        /// <summary>
        /// Replies to a host access mode change request. nMsgId echoes the request being answered.
        /// nErrCount is logged as the location count, and psLocID, pnErrCode and psErrText are
        /// passed through to the encoder unchanged. The connection is not checked for a reply; the
        /// encoder or send result is returned.
        /// </summary>
        public long CMSRspChangeAccess(long nMsgId, long nMode, long nResult, long nErrCount, string[] psLocID, long[] pnErrCode, string[] psErrText)
        {
            // nChkErr is the single result code carried through the steps: it starts at 0, each
            // later step runs only while it is still 0, and it is returned unchanged, so the
            // caller sees the first non-zero code.
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            // Connection gate: unless the XGem state is Execute, nothing is encoded or sent and
            // the call returns EHI_NOW_NOTCONNECTED_WITH_XGEM.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                // On this path two error entries are written: this one naming the function, and
                // the general failure entry below once nChkErr holds the code.
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspChangeAccess");
                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The encoder fills pMessage through ref, and SendMsg runs only if encoding
                // returned 0, so a failed encode sends nothing and its code goes back to the
                // caller.
                nChkErr = pEnCms.MakeCms_CMSRspChangeAccess(nMsgId, nMode, nResult, nErrCount, psLocID, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }
            // Exactly one summary entry is written per call: the error log with the code for any
            // non-zero result, otherwise the state log.
            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspChangeAccess) Mode={0}, LocId count={1}", nMode, nErrCount);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspChangeAccess) Mode={0}, LocId count={1}", nMode, nErrCount);
            }
            return nChkErr;
        }

        /// <summary>
        /// Replies to a host service status change for one location, with nMsgId identifying the
        /// request being answered. Unlike the access mode reply, it checks the state value before
        /// encoding.
        /// </summary>
        public long CMSRspChangeServiceStatus(long nMsgId, string sLocID, long nState, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspChangeServiceStatus");
                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else if (nState < 0 || nState > 3)
            {
                // Only states 0 through 3 inclusive get past this branch. For example, nState = 4
                // or -1 returns EHI_ARGUMENT_VALUE_INVALID and nothing is encoded. The connection
                // check runs first, so a disconnected call returns the disconnected code even when
                // the state is also bad.
                WriteErrorLog((int)nChkErr, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSRspChangeServiceStatus");
                nChkErr = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // The location id, result, error count and error arrays go to the encoder
                // unchecked, and nErrCount is passed as given rather than taken from the array
                // lengths.
                nChkErr = pEnCms.MakeCms_CMSRspChangeServiceStatus(nMsgId, sLocID, nState, nResult, nErrCount, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspChangeServiceStatus) LocID={0}, State={1}, Result={2}", sLocID, nState, nResult);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspChangeServiceStatus) LocID={0}, State={1}, Result={2}", sLocID, nState, nResult);
            }
            return nChkErr;
        }

        /// <summary>
        /// Request–reply entry point for the accessors below: it asks the host for all carrier
        /// info, blocks until the reply is handled, then returns the message id and the stored
        /// carrier count. pnMsgId is written once the wait succeeds, even if the count read after
        /// it fails. pnCount is written only through the receive data manager. When disconnected,
        /// both outputs keep the caller's values.
        /// </summary>
        public long CMSGetAllCarrierInfo(ref long pnMsgId, ref long pnCount)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();
            // nMsgId stays 0 when disconnected, so the failure entry then shows MsgId = 0.
            long nMsgId = 0;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSGetAllCarrierInfo");
                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // A fresh DataID from QofDataID is used twice: as the id placed in the outgoing
                // message and as the key the receive data manager uses for the reply.
                nMsgId = QofDataID.GetDataID();											// DataID
                nChkErr = pEnCms.MakeCms_CMSGetAllCarrierInfo(nMsgId, ref pMessage);	// Encode CMS Message.
                // The receive event for this message name is reset before SendMsg, so a reply that
                // arrives after the send cannot be wiped by the reset. The reset is not guarded by
                // nChkErr, so it also runs when encoding failed.
                m_pGemConnectMgr.ResetRecvEvent(_eRecvMessageName.CMSGetAllCarrierInfo);	// reset receive event
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
                if (nChkErr == 0)
                {
                    // After a successful send and just before WaitingForHostReply, the shared
                    // m_dwStart field on the connection manager is set to Environment.TickCount,
                    // the milliseconds since system start.
                    m_pGemConnectMgr.m_dwStart = Environment.TickCount;
                    nChkErr = m_pGemConnectMgr.WaitingForHostReply();
                    if (nChkErr == 0)
                    {
                        // The id reaches the caller only after the wait returns 0. The stored
                        // reply for that id is then read for its carrier count, and that read's
                        // code becomes the result.
                        pnMsgId = nMsgId;
                        nChkErr = m_pRecvDataManager.RecvCMSGetAllCarrierInfo(nMsgId, ref pnCount);
                    }
                }
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Failed to call function(CMSGetAllCarrierInfo) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSGetAllCarrierInfo) ");
            }
            return nChkErr;
        }

        /// <summary>
        /// Reads the carrier id at nIndex from the reply that CMSGetAllCarrierInfo stored under
        /// nMsgId, and sends nothing to the host. Neither argument is checked here, so a bad id or
        /// index is reported through the receive data manager's return code. The Execute state is
        /// still required, even though only stored data is read.
        /// </summary>
        public long GetCarrierID(long nMsgId, long nIndex, ref string psCarrierID)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierID");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // psCarrierID is written only through this call, so on the disconnected path it
                // keeps the caller's value.
                nChkErr = m_pRecvDataManager.GetCarrierID(nMsgId, nIndex, ref psCarrierID);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierID) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                // The success entry also logs nChkErr, which is always 0 on this branch.
                WriteStateLog("LXGemProc", "call function(GetCarrierID) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same lookup as GetCarrierID, returning the location id of the carrier at nIndex in the
        /// stored reply.
        /// </summary>
        public long GetCarrierLocID(long nMsgId, long nIndex, ref string psLocID)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierLocID");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // nMsgId and nIndex are passed through unchanged; psLocID is untouched when
                // disconnected.
                nChkErr = m_pRecvDataManager.GetCarrierLocID(nMsgId, nIndex, ref psLocID);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierLocID) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierLocID) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same lookup pattern, returning the carrier id status as a number through pnState. No 0
        /// to 3 range is applied to incoming values here, unlike the check CMSSetCarrierInfo makes
        /// on outgoing ones.
        /// </summary>
        public long GetCarrierIDStatus(long nMsgId, long nIndex, ref long pnState)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierIDStatus");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierIDStatus(nMsgId, nIndex, ref pnState);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierIDStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierIDStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same lookup pattern for the slot map status of the carrier at nIndex, returned through
        /// pnState with no range check in this method.
        /// </summary>
        public long GetCarrierSlotMapStatus(long nMsgId, long nIndex, ref long pnState)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierSlotMapStatus");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierSlotMapStatus(nMsgId, nIndex, ref pnState);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierSlotMapStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierSlotMapStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same lookup pattern for the accessing status of the carrier at nIndex, returned through
        /// pnState.
        /// </summary>
        public long GetCarrierAccessingStatus(long nMsgId, long nIndex, ref long pnState)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierAccessingStatus");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierAccessingStatus(nMsgId, nIndex, ref pnState);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierAccessingStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierAccessingStatus) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Returns the slot map as one string, the same form CMSSetCarrierInfo takes as sSlotMap
        /// when sending.
        /// </summary>
        public long GetCarrierSlotMap(long nMsgId, long nIndex, ref string psSlotMap)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierSlotMap");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierSlotMap(nMsgId, nIndex, ref psSlotMap);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierSlotMap) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierSlotMap) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same lookup pattern, returning the usage string of the carrier at nIndex.
        /// </summary>
        public long GetCarrierUsage(long nMsgId, long nIndex, ref string psUsage)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierUsage");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierUsage(nMsgId, nIndex, ref psUsage);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierUsage) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierUsage) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Returns a per-carrier count for the same message id and index that GetCarrierContentsMap
        /// takes, along with its own nCount argument.
        /// </summary>
        public long GetCarrierContentsMapCount(long nMsgId, long nIndex, ref long pnCount)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierContentsMapCount");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                nChkErr = m_pRecvDataManager.GetCarrierContentsMapCount(nMsgId, nIndex, ref pnCount);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(GetCarrierContentsMapCount) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(GetCarrierContentsMapCount) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Fills two parallel ref arrays, lot ids and substrate ids, for the carrier at nIndex.
        /// nCount is passed through unchecked. Because the arrays go to the receive data manager by
        /// ref, the caller's array references may be replaced.
        /// </summary>
        public long GetCarrierContentsMap(long nMsgId, long nIndex, long nCount, ref string[] psLotID, ref string[] psSubstrateID)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierContentsMap");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The summary entries below name CMSDelCarrierInfo rather than this method, so
                // look for that name when tracing this call in the log.
                nChkErr = m_pRecvDataManager.GetCarrierContentsMap(nMsgId, nIndex, nCount, ref psLotID, ref psSubstrateID);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSDelCarrierInfo) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSDelCarrierInfo) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Takes only a message id and no index, so it acts on the whole stored reply for that id.
        /// Like the accessors, it needs the Execute state and sends nothing to the host.
        /// </summary>
        public long GetCarrierClose(long nMsgId)
        {
            long nChkErr = 0;
            LEncodeManager pEncode = new LEncodeManager();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "GetCarrierClose");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The summary entries below also use the CMSDelCarrierInfo name for this call.
                nChkErr = m_pRecvDataManager.GetCarrierClose(nMsgId);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSDelCarrierInfo) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSDelCarrierInfo) = {0}, MsgId = {1}", nChkErr, nMsgId);
            }
            return nChkErr;
        }

        /// <summary>
        /// Tells the host to drop the record for one carrier id.
        /// </summary>
        public long CMSDelCarrierInfo(string sCarrierID)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSDelCarrierInfo");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // sCarrierID is not checked here. A null or empty id reaches the encoder as given,
                // and the encoder's result decides whether anything is sent.
                nChkErr = pEnCms.MakeCms_CMSDelCarrierInfo(sCarrierID, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }
            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSDelCarrierInfo) CarrierId={0}", sCarrierID);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSDelCarrierInfo) CarrierId={0}", sCarrierID);
            }
            return nChkErr;
        }

        /// <summary>
        /// Takes no arguments: after the connection check it encodes a single delete-all message
        /// and sends it without waiting for a reply.
        /// </summary>
        public long CMSDelAllCarrierInfo()
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSDelAllCarrierInfo");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // When encoding fails, SendMsg is skipped and the encoder's code is returned.
                nChkErr = pEnCms.MakeCms_CMSDelAllCarrierInfo(ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSDelAllCarrierInfo) ");
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSDelAllCarrierInfo) ");
            }
            return nChkErr;
        }

        /// <summary>
        /// Sends one carrier's full record: ids, three status codes, slot map, contents and usage.
        /// Only the three status codes are validated. The strings, the contents count and the lot
        /// and substrate arrays go to the encoder unchecked, and nContentsMapCount is not compared
        /// with the array lengths.
        /// </summary>
        public long CMSSetCarrierInfo(string sCarrierID, string sLocID, long nIdStatus, long nSlotMapStatus, long nAccessingStatus, string sSlotMap, long nContentsMapCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierInfo");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else if (nIdStatus < 0 || nIdStatus > 3)
            {
                // Each of the three status codes must be within 0 through 3 inclusive, and any
                // failure returns EHI_ARGUMENT_VALUE_INVALID without encoding.
                WriteErrorLog((int)nChkErr, "LXGemProc", "CarrierIdStatus({0}) is invalid.(Func:{1}).", nIdStatus, "CMSSetCarrierInfo");
                nChkErr = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if (nSlotMapStatus < 0 || nSlotMapStatus > 3)
            {
                // The checks run in order: id status, slot map status, accessing status. Only the
                // first bad value is logged. For example, IdStatus 2, SlotMapStatus 5 and
                // AccessingStatus 9 logs only the slot map error, and the accessing status is
                // never examined.
                WriteErrorLog((int)nChkErr, "LXGemProc", "SlotMapStatus({0}) is invalid.(Func:{1}).", nSlotMapStatus, "CMSSetCarrierInfo");
                nChkErr = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if (nAccessingStatus < 0 || nAccessingStatus > 3)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "CarrierAccessingStatus({0}) is invalid.(Func:{1}).", nAccessingStatus, "CMSSetCarrierInfo");
                nChkErr = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // Reached only when connected and all three statuses passed; the remaining fields
                // go to the encoder exactly as given.
                nChkErr = pEnCms.MakeCms_CMSSetCarrierInfo(sCarrierID, sLocID, nIdStatus, nSlotMapStatus, nAccessingStatus, sSlotMap, nContentsMapCount, psLotID, psSubstrateID, sUsage, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                // The summary entry lists the scalar fields but not the lot and substrate arrays
                // or the usage string.
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSSetCarrierInfo) CarrierId={0}, LocId={1}, IdStatus={2}, SlotMapStatus={3}, AccessingStatus={4}, SlotMap={5}, Contents count={6}"
                    , sCarrierID, sLocID, nIdStatus, nSlotMapStatus, nAccessingStatus, sSlotMap, nContentsMapCount);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierInfo) CarrierId={0}, LocId={1}, IdStatus={2}, SlotMapStatus={3}, AccessingStatus={4}, SlotMap={5}, Contents count={6}"
                    , sCarrierID, sLocID, nIdStatus, nSlotMapStatus, nAccessingStatus, sSlotMap, nContentsMapCount);
            }
            return nChkErr;
        }

        /// <summary>
        /// Reply that carries nMsgId back with the tag data read for the carrier at sLocID. It is
        /// sent without waiting, and it applies no range check to nResult.
        /// </summary>
        public long CMSRspCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sData, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCarrierTagReadData");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else
            {
                // nResult and the error count, codes and texts are encoded as given, and nErrCount
                // is not compared with the array lengths.
                nChkErr = pEnCms.MakeCms_CMSRspCarrierTagReadData(nMsgId, sLocID, sCarrierID, sData, nResult, nErrCount, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }
            if (nChkErr != 0)
            {
                // Both summary entries include sData in full, alongside the location, carrier and
                // result.
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspCarrierTagReadData) LocId={0}, CarrierId={1}, Data={2}, Result={3}", sLocID, sCarrierID, sData, nResult);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspCarrierTagReadData) LocId={0}, CarrierId={1}, Data={2}, Result={3}", sLocID, sCarrierID, sData, nResult);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same reply shape as the tag read reply, minus the data payload: message id, location,
        /// carrier, result and error triplet, sent without waiting.
        /// </summary>
        public long CMSRspCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCarrierTagWriteData");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else
            {
                // All arguments reach the encoder unchecked; only the connection state can stop
                // the call before encoding.
                nChkErr = pEnCms.MakeCms_CMSRspCarrierTagWriteData(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspCarrierTagWriteData) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspCarrierTagWriteData) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same reply shape as the tag write reply, answering a carrier release request identified
        /// by nMsgId.
        /// </summary>
        public long CMSRspCarrierRelease(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCarrierRelease");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else
            {
                // The error count and arrays are passed as given; if the encoder rejects them,
                // nothing is sent and its code is returned.
                nChkErr = pEnCms.MakeCms_CMSRspCarrierRelease(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspCarrierRelease) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspCarrierRelease) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            return nChkErr;
        }

        /// <summary>
        /// Reports a buffer capacity change for one part id and part type with three capacity
        /// values. It carries no message id, so it is a report rather than a reply, and it does not
        /// wait for an answer.
        /// </summary>
        public long CMSSetBufferCapacityChanged(string sPartID, string sPartType, long nAPPCapacity, long nPCapacity, long nUnPCapacity)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetBufferCapacityChanged");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else
            {
                // The three capacities are neither range-checked nor compared with each other
                // before encoding.
                nChkErr = pEnCms.MakeCms_CMSSetBufferCapacityChanged(sPartID, sPartType, nAPPCapacity, nPCapacity, nUnPCapacity, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSSetBufferCapacityChanged) PartId={0}, PartType={1}, APPCapacity={2}, PCapacity={3}, UnPCapacity={4}",
                 sPartID, sPartType, nAPPCapacity, nPCapacity, nUnPCapacity);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSSetBufferCapacityChanged) PartId={0}, PartType={1}, APPCapacity={2}, PCapacity={3}, UnPCapacity={4}",
                 sPartID, sPartType, nAPPCapacity, nPCapacity, nUnPCapacity);
            }
            return nChkErr;
        }

        /// <summary>
        /// Same reply shape as the release reply, answering a carrier-in request identified by
        /// nMsgId with a result and optional error details.
        /// </summary>
        public long CMSRspCarrierIn(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long nChkErr = 0;
            LEnCms pEnCms = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg pMessage = new XSecsMsg_C40_02.XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCarrierIn");

                nChkErr = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;

            }
            else
            {
                // Encoded and sent only while connected, and returned straight after SendMsg with
                // no wait for a host reply.
                nChkErr = pEnCms.MakeCms_CMSRspCarrierIn(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText, ref pMessage);
                if (nChkErr == 0)
                    nChkErr = m_pGemConnectMgr.SendMsg(pMessage, true);
            }

            if (nChkErr != 0)
            {
                WriteErrorLog((int)nChkErr, "LXGemProc", "failed to call function(CMSRspCarrierIn) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            else
            {
                WriteStateLog("LXGemProc", "call function(CMSRspCarrierIn) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            }
            return nChkErr;
        }
    }
}
#pragma warning restore 1591
