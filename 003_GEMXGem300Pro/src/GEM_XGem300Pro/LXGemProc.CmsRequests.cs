/*
 * Each public method turns one carrier-management request or response into a SECS message and
 * hands it to m_pGemConnectMgr, returning a long status where 0 means success. Every method takes
 * the same path: it builds a fresh LEnCms encoder and an empty XSecsMsg, and refuses the call
 * unless GetXGemState reports Execute. It then range-checks any integer arguments it limits, lets
 * the matching MakeCms_ method fill the message by reference, and sends the message only when
 * encoding returned 0. One closing log entry records the outcome: an error entry for any nonzero
 * code, or a state entry otherwise. The methods keep no state of their own between calls, and the
 * shown code needs no call order among them.
 */
using System;

namespace GEM_XGem300Pro
{
    internal partial class LXGemProc
    {
        /// <summary>
        /// Reports carrier presence at sLocID. Only 0 and 1 are accepted for nState. Returns 0 on
        /// success, -10008 when XGem is not in the Execute state, -10007 for an out-of-range state,
        /// or otherwise the encoder result or the value returned by SendMsg.
        /// </summary>
        public long CMSSetCarrierOnOff(string sLocID, long nState)
        {
            // lRet starts at 0, and every branch below overwrites it with a rejection code, the
            // encoder status or the send status, so the value returned always comes from the
            // branch that ran.
            long lRet = 0;
            // A new encoder and message are made on every call. Nothing from an earlier request
            // can carry into this one, and the message stays empty unless the encoder fills it.
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                // The connection check comes before the argument check. A call made outside
                // Execute returns the not-connected code even when nState is also out of range;
                // for example, nState = 5 while disconnected is reported only as not connected.
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierOnOff");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // State(Arg) Is Valid ?
            else if (nState < 0 || nState > 1)
            {
                // Only 0 and 1 pass this test. For example, nState = 2 or nState = -1 ends here,
                // and nothing is encoded or sent.
                WriteErrorLog((int)lRet, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSSetCarrierOnOff");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // The encoder writes into xSecsMsg through the ref argument and returns its own
                // status. SendMsg runs only when that status is 0, so an encoding failure is
                // returned unchanged and no message goes out.
                lRet = cmsEncoder.MakeCms_CMSSetCarrierOnOff(sLocID, nState, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // This final log reads whatever lRet holds. A call rejected above therefore leaves two
            // error entries: the specific one written in its branch and this generic one listing
            // the arguments.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetCarrierOnOff) LocId={0}, State={1}", sLocID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierOnOff) LocId={0}, State={1}", sLocID, nState);

            return lRet;
        }

        /// <summary>
        /// Sends a signal-state change for sLocID after checking both integers: nSignal must lie in
        /// 1..12 and nState in 0..1. Returns 0, the not-connected code, the invalid-argument code,
        /// or the encoder or SendMsg result.
        /// </summary>
        public long CMSSetPIOSignalState(string sLocID, long nSignal, long nState)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetPIOSignalState");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // eSignalState(Arg) Is Valid ?
            else if (nSignal < 1 || nSignal > 12)
            {
                // The signal range is inclusive at both ends: nSignal = 1 and nSignal = 12 pass,
                // while 0 and 13 fail. Signal is tested before state, so nSignal = 13 with nState
                // = 4 logs only the signal error in its branch.
                WriteErrorLog((int)lRet, "LXGemProc", "SignalState({0}) is invalid.(Func:{1}).", nSignal, "CMSSetPIOSignalState");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            // eState(Arg) Is Valid ?
            else if (nState < 0 || nState > 1)
            {
                // Reached only when the signal is already in range. nSignal = 5 with nState = 2
                // fails here, and the invalid-argument code is returned.
                WriteErrorLog((int)lRet, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSSetPIOSignalState");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // Both checked values reach the encoder in the same order as the parameters, after
                // sLocID.
                lRet = cmsEncoder.MakeCms_CMSSetPIOSignalState(sLocID, nSignal, nState, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // The closing entry logs all three arguments, whether the call succeeded or failed.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetPIOSignalState) LocId={0}, Signal={1}, State={2}", sLocID, nSignal, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetPIOSignalState) LocId={0}, Signal={1}, State={2}", sLocID, nSignal, nState);

            return lRet;
        }

        /// <summary>
        /// Checks only the connection state and passes sLocID to the encoder unchanged. Whatever
        /// happens with a null or empty location ID is decided beyond this method.
        /// </summary>
        public long CMSSetReadyToLoad(string sLocID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetReadyToLoad");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // There is no argument to range-check here, so a connected call goes straight to
                // encoding.
                lRet = cmsEncoder.MakeCms_CMSSetReadyToLoad(sLocID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetReadyToLoad) LocId={0}", sLocID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetReadyToLoad) LocId={0}", sLocID);

            return lRet;
        }

        /// <summary>
        /// Tells the host that sLocID is ready to unload. Like the ready-to-load call, it returns
        /// -10008 when not in Execute and otherwise the encoder or SendMsg result.
        /// </summary>
        public long CMSSetReadyToUnload(string sLocID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetReadyToUnload");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // This follows the same encode-then-send path as the ready-to-load call; only the
                // encoder method and the log text differ.
                lRet = cmsEncoder.MakeCms_CMSSetReadyToUnload(sLocID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetReadyToUnload) LocId={0}", sLocID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetReadyToUnload) LocId={0}", sLocID);

            return lRet;
        }

        /// <summary>
        /// Sends a dock state for sLocID; nState is limited to 0 or 1, just as in the carrier
        /// on/off call.
        /// </summary>
        public long CMSSetDockState(string sLocID, long nState)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetDockState");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // State(Arg) Is Valid ?
            else if (nState < 0 || nState > 1)
            {
                // nState = 1 passes and nState = 2 is rejected here, before any encoding happens.
                WriteErrorLog((int)lRet, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSSetDockState");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // The encoder receives the location and the checked state; its status decides
                // whether the message is sent.
                lRet = cmsEncoder.MakeCms_CMSSetDockState(sLocID, nState, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetDockState) LocId={0} State={1}", sLocID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetDockState) LocId={0} State={1}", sLocID, nState);

            return lRet;
        }

        /// <summary>
        /// Reports movement of sCarrierID at sLocID. Neither string is checked in this method; both
        /// go to the encoder unchanged.
        /// </summary>
        public long CMSSetCarrierMovement(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierMovement");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The encoder result controls sending, as in the other methods, so an empty or
                // unusable carrier ID shows up only through that status.
                lRet = cmsEncoder.MakeCms_CMSSetCarrierMovement(sLocID, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetCarrierMovement) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierMovement) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Sends a carrier-accessing state for sCarrierID at sLocID. nState accepts four values, 0
        /// through 3, and the log messages call it Action.
        /// </summary>
        public long CMSSetCarrierAccessing(string sLocID, long nState, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();

            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierAccessing");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // Action(Arg) Is Valid ?
            else if (nState < 0 || nState > 3)
            {
                // The upper bound is 3, not 1 as in the docking calls. For example, nState = 3
                // passes and nState = 4 returns the invalid-argument code.
                WriteErrorLog((int)lRet, "LXGemProc", "Action({0}) is invalid.(Func:{1}).", nState, "CMSSetCarrierAccessing");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // The argument order to the encoder is location, state, carrier, which matches the
                // parameter order.
                lRet = cmsEncoder.MakeCms_CMSSetCarrierAccessing(sLocID, nState, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetCarrierAccessing) LocId={0}, State={1}, CarrierId={2}", sLocID, nState, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierAccessing) LocId={0}, State={1}, CarrierId={2}", sLocID, nState, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Reports a carrier ID read at sLocID together with nResult. nResult is not range-checked
        /// here, so any long value reaches the encoder.
        /// </summary>
        public long CMSSetCarrierID(string sLocID, string sCarrierID, long nResult)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierID");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // Whether this call succeeds depends only on the connection state, the encoder
                // status and the SendMsg status.
                lRet = cmsEncoder.MakeCms_CMSSetCarrierID(sLocID, sCarrierID, nResult, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetCarrierID) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierID) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);

            return lRet;
        }

        /// <summary>
        /// Reports a slot map for sCarrierID at sLocID with a result code. As in the carrier ID
        /// call, nResult and both strings are forwarded without checks.
        /// </summary>
        public long CMSSetSlotMap(string sLocID, string sSlotMap, string sCarrierID, long nResult)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetSlotMap");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // sSlotMap is passed as a single string; its length or format is not examined in
                // this method.
                lRet = cmsEncoder.MakeCms_CMSSetSlotMap(sLocID, sSlotMap, sCarrierID, nResult, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSSetSlotMap) LocId={0}, SlotMap={1}, CarrierId={2}, Result={3}", sLocID, sSlotMap, sCarrierID, nResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetSlotMap) LocId={0}, SlotMap={1}, CarrierId={2}, Result={3}", sLocID, sSlotMap, sCarrierID, nResult);

            return lRet;
        }

        /// <summary>
        /// Requests a bind of sCarrierID at sLocID with sSlotMap. There are no argument checks
        /// beyond the connection state.
        /// </summary>
        public long CMSReqBind(string sLocID, string sCarrierID, string sSlotMap)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqBind");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The encoder receives location, carrier, slot map in parameter order.
                lRet = cmsEncoder.MakeCms_CMSReqBind(sLocID, sCarrierID, sSlotMap, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // The log lists SlotMap before CarrierId, the reverse of the parameter order, so read
            // these entries by their labels and not by position.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqBind) LocId={0}, SlotMap={1}, CarrierId={2}", sLocID, sSlotMap, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqBind) LocId={0}, SlotMap={1}, CarrierId={2}", sLocID, sSlotMap, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Requests cancelling a bind for sCarrierID at sLocID; only the connection state is
        /// checked.
        /// </summary>
        public long CMSReqCancelBind(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqCancelBind");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqCancelBind(sLocID, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqCancelBind) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqCancelBind) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Requests cancelling carrier sCarrierID at sLocID, following the same gate, encode and
        /// send sequence.
        /// </summary>
        public long CMSReqCancelCarrier(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqCancelCarrier");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqCancelCarrier(sLocID, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqCancelCarrier) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqCancelCarrier) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Builds a response, tagged with nMsgId, that carries a result and an error list of
        /// nErrCount codes and texts. None of these values is checked here; whether nErrCount
        /// matches the array lengths is decided by whatever reads them past this point.
        /// </summary>
        public long CMSRspCancelCarrier(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCancelCarrier");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // All seven values, including both arrays, go to the encoder in parameter order.
                lRet = cmsEncoder.MakeCms_CMSRspCancelCarrier(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // Only location, carrier and result are logged; nMsgId and the error list never appear
            // in either log entry.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSRspCancelCarrier) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSRspCancelCarrier) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);

            return lRet;
        }


        /// <summary>
        /// The port-level version of the cancel-carrier response has no carrier ID; the message ID,
        /// result and error list are forwarded unchecked.
        /// </summary>
        public long CMSRspCancelCarrierAtPort(long nMsgId, string sLocID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCancelCarrierAtPort");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSRspCancelCarrierAtPort(nMsgId, sLocID, nResult, nErrCount, pnErrCode, psErrText, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // The log records only the location and the result.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSRspCancelCarrierAtPort) LocId={0}, Result={1}", sLocID, nResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSRspCancelCarrierAtPort) LocId={0}, Result={1}", sLocID, nResult);

            return lRet;
        }

        /// <summary>
        /// Requests bringing carrier sCarrierID in at sLocID; only the connection state is checked.
        /// </summary>
        public long CMSReqCarrierIn(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqCarrierIn");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqCarrierIn(sLocID, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqCarrierIn) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqCarrierIn) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// Requests that a carrier proceed, with a slot map, nCount lot and substrate entries, and
        /// a usage string. nCount is not compared with the array lengths here.
        /// </summary>
        public long CMSReqProceedCarrier(string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqProceedCarrier");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // Both string arrays and sUsage are handed to the encoder without being read in
                // this method.
                lRet = cmsEncoder.MakeCms_CMSReqProceedCarrier(sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // Of the array data, only nCount is logged, labelled Subst count; the lot and
            // substrate IDs themselves are not written.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqProceedCarrier) LocId={0}, CarrierId={1}, Subst count={2}", sLocID, sCarrierID, nCount);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqProceedCarrier) LocId={0}, CarrierId={1}, Subst count={2}", sLocID, sCarrierID, nCount);

            return lRet;
        }

        /// <summary>
        /// Requests a service-status change for sLocID; nState must lie in 0..3.
        /// </summary>
        public long CMSReqChangeServiceStatus(string sLocID, long nState)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqChangeServiceStatus");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            // State(Arg) Is Valid ?
            else if (nState < 0 || nState > 3)
            {
                // Example: nState = 3 is accepted and goes on to encoding, while nState = 4 or
                // nState = -1 stops here with the invalid-argument code.
                WriteErrorLog((int)lRet, "LXGemProc", "State({0}) is invalid.(Func:{1}).", nState, "CMSReqChangeServiceStatus");
                lRet = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqChangeServiceStatus(sLocID, nState, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqChangeServiceStatus) LocId={0}, State={1}", sLocID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqChangeServiceStatus) LocId={0}, State={1}", sLocID, nState);

            return lRet;
        }

        /// <summary>
        /// Requests taking carrier sCarrierID out at sLocID, with only the connection gate before
        /// encoding.
        /// </summary>
        public long CMSReqCarrierOut(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqCarrierOut");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqCarrierOut(sLocID, sCarrierID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqCarrierOut) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqCarrierOut) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRet;
        }

        /// <summary>
        /// The response counterpart of the carrier-out request. Like the cancel-carrier response,
        /// it forwards nMsgId, the result and the error arrays without checks.
        /// </summary>
        public long CMSRspCarrierOut(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCarrierOut");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // Parameter order is kept exactly when the values are passed to the encoder.
                lRet = cmsEncoder.MakeCms_CMSRspCarrierOut(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSRspCarrierOut) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSRspCarrierOut) LocId={0}, CarrierId={1}, Result={2}", sLocID, sCarrierID, nResult);

            return lRet;
        }

        /// <summary>
        /// Requests an access-mode change. nMode comes before sLocID in both the parameter list and
        /// the encoder call, and nMode has no range check here, unlike the state arguments of the
        /// other calls.
        /// </summary>
        public long CMSReqChangeAccess(long nMode, string sLocID)
        {
            long lRet = 0;
            LEnCms cmsEncoder = new LEnCms();
            XSecsMsg_C40_02.XSecsMsg xSecsMsg = new XSecsMsg_C40_02.XSecsMsg();
            // Now connected?????
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqChangeAccess");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRet = cmsEncoder.MakeCms_CMSReqChangeAccess(nMode, sLocID, ref xSecsMsg);
                if (lRet == 0)
                    lRet = m_pGemConnectMgr.SendMsg(xSecsMsg, true);
            }

            // The log writes Mode before LocId, in the same order as the parameters.
            if (lRet != 0)
                WriteErrorLog((int)lRet, "LXGemProc", "failed to call function(CMSReqChangeAccess) Mode={0}, LocId={1}", nMode, sLocID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqChangeAccess) Mode={0}, LocId={1}", nMode, sLocID);

            return lRet;
        }

    }
}
