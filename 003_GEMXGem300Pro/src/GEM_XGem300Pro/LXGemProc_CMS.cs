/*
 * Turns carrier-management requests from the equipment side into SECS messages and hands them to
 * the XGem connection. Each public method stands alone. It creates its own LEnCms encoder and an
 * empty XSecsMsg, and it refuses to act unless GetXGemState reports XGemState_Execute. It then
 * range-checks any numeric state arguments, lets the encoder fill the message through its ref
 * parameter, and passes the filled message to m_pGemConnectMgr.SendMsg. The only state shared
 * between calls is what lives on LXGemProc itself, namely the connection manager and the logging
 * helpers, so the code here imposes no call order between these methods.
 */
using System;
using System.Net.Sockets;

using XSecsMsg_C40_02;


namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        /// <summary>
        /// Asks for a carrier to be re-created at the given location. Returns 0 on success, -10008
        /// when XGem is not in the Execute state, or otherwise the encoder or SendMsg result. Every
        /// method in this file follows the same order: check the state, build the message, send
        /// it, then log once.
        /// </summary>
        public long CMSReqCarrierReCreate(string sLocID, string sCarrierID)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            // Each call builds its own encoder and message, so no content from an earlier request
            // carries over into this one.
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            // The state gate comes before any encoding, so nothing is built or sent while XGem is
            // not executing. On that path the caller gets EHI_NOW_NOTCONNECTED_WITH_XGEM and the
            // encoder is never called.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                // lRes is still 0 when this entry is written, so the code attached to this message
                // is 0 and not the value that is returned. The final log below records the
                // returned code.
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSReqCarrierReCreate");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                // The encoder fills cSxFy through the ref argument and returns its own status. A
                // nonzero status skips the send and becomes this method's return value unchanged.
                lRes = cEnCRLib.MakeCms_CMSReqCarrierReCreate(sLocID, sCarrierID, ref cSxFy);

                // SendMsg is reached only with a message the encoder accepted. A failed encode and
                // a failed send therefore both surface through the same lRes, and the caller
                // cannot tell them apart except by the code value.
                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            // Exactly one summary entry is written per call, chosen by the final lRes. Any nonzero
            // code goes to the error log, whether it came from the not-connected path, the encoder
            // or the send. The state log is written only when SendMsg returned 0.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSReqCarrierReCreate) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSReqCarrierReCreate) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            // A result of 0 means the message was encoded and SendMsg returned 0; the value
            // reflects only those two steps.
            return lRes;
        }

        /// <summary>
        /// Same flow as CMSReqCarrierReCreate, but with a single material ID. No argument is
        /// checked here, so an empty or null ID goes straight to the encoder, which alone decides
        /// whether it is usable.
        /// </summary>
        public long CMSSetMaterialArrived(string sMaterialID)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetMaterialArrived");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetMaterialArrived(sMaterialID, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetMaterialArrived) MaterialId={0}", sMaterialID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetMaterialArrived) MaterialId={0}", sMaterialID);

            return lRes;
        }

        /// <summary>
        /// Sends a carrier ID status. nState is checked after the state gate, so a disconnected
        /// XGem is reported ahead of a bad argument.
        /// </summary>
        public long CMSSetCarrierIDStatus(string sCarrierID, long nState)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierIDStatus");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nState < 0 || nState > 3)
            {
                // Example: nState = 4 or nState = -1 lands here and returns
                // EHI_ARGUMENT_VALUE_INVALID without calling the encoder, while 0, 1, 2 and 3 pass
                // through. sCarrierID itself is not checked.
                WriteErrorLog((int)lRes, "LXGemProc", "CarrierIdStatus({0}) is invalid.(Func:{1}).", nState, "CMSSetCarrierIDStatus");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetCarrierIDStatus(sCarrierID, nState, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetCarrierIDStatus) CarrierId={0}, State={1}", sCarrierID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierIDStatus) CarrierId={0}, State={1}", sCarrierID, nState);

            return lRes;
        }

        /// <summary>
        /// Same gate and the same inclusive 0 to 3 range as CMSSetCarrierIDStatus, but the status
        /// is encoded as the carrier's slot map status.
        /// </summary>
        public long CMSSetSlotMapStatus(string sCarrierID, long nState)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetSlotMapStatus");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nState < 0 || nState > 3)
            {
                // Example: nState = 5 is refused here before any message exists, and the log names
                // SlotMapStatus with the rejected value.
                WriteErrorLog((int)lRes, "LXGemProc", "SlotMapStatus({0}) is invalid.(Func:{1}).", nState, "CMSSetSlotMapStatus");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetSlotMapStatus(sCarrierID, nState, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetSlotMapStatus) CarrierId={0}, State={1}", sCarrierID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetSlotMapStatus) CarrierId={0}, State={1}", sCarrierID, nState);

            return lRes;
        }

        /// <summary>
        /// Sends load-port information for sLocID in one message. The four numeric arguments are
        /// checked one after another in parameter order, and the first one out of range stops the
        /// call.
        /// </summary>
        public long CMSSetLPInfo(string sLocID
                                ,long nTransferState
                                ,long nAccessMode
                                ,long nReservationState
                                ,long nAssociationState
                                ,string sCarrierID
                                )
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetLPInfo");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nTransferState < 0 || nTransferState > 3)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "TransferState({0}) is invalid.(Func:{1}).", nTransferState, "CMSSetLPInfo");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if (nAccessMode < 0 || nAccessMode > 1)
            {
                // Example: nTransferState = 2 passes its 0 to 3 check, then nAccessMode = 2 fails
                // the 0 to 1 check here. The reservation and association states are never
                // examined, and the error log names only AccessMode.
                WriteErrorLog((int)lRes, "LXGemProc", "AccessMode({0}) is invalid.(Func:{1}).", nAccessMode, "CMSSetLPInfo");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if (nReservationState < 0 || nReservationState > 1)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "ReservationState({0}) is invalid.(Func:{1}).", nReservationState, "CMSSetLPInfo");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if (nAssociationState < 0 || nAssociationState > 1)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "AssociationState({0}) is invalid.(Func:{1}).", nAssociationState, "CMSSetLPInfo");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                // All six values reach the encoder as given; sLocID and sCarrierID are not checked
                // before encoding.
                lRes = cEnCRLib.MakeCms_CMSSetLPInfo(sLocID
                                            ,nTransferState
                                            ,nAccessMode
                                            ,nReservationState
                                            ,nAssociationState
                                            ,sCarrierID
                                            ,ref cSxFy
                                            );

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            // Both branches log every argument, so a failed or successful call can be matched with
            // its exact inputs.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetLPInfo) LocId={0}, State={1}, AccessMode={2}, ReserveState={3}, AssociateState={4}, CarrierId={5}"
                    ,sLocID
                    ,nTransferState
                    ,nAccessMode
                    ,nReservationState
                    ,nAssociationState
                    ,sCarrierID
                    );
            else
                WriteStateLog("LXGemProc", "call function(CMSSetLPInfo) LocId={0}, State={1}, AccessMode={2}, ReserveState={3}, AssociateState={4}, CarrierId={5}"
                    ,sLocID
                    ,nTransferState
                    ,nAccessMode
                    ,nReservationState
                    ,nAssociationState
                    ,sCarrierID
                    );

            return lRes;
        }

        /// <summary>
        /// Sends the substrate count of a carrier. Only negative counts are refused; there is no
        /// upper bound in this method.
        /// </summary>
        public long CMSSetSubstrateCount(string sCarrierID, long nSubstCount)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetSubstrateCount");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nSubstCount < 0)
            {
                // Example: nSubstCount = -1 is refused here, while 0 is accepted and encoded like
                // any other count.
                WriteErrorLog((int)lRes, "LXGemProc", "SubstrateCount({0}) is invalid.(Func:{1}).", nSubstCount, "CMSSetSubstrateCount");
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetSubstrateCount(sCarrierID, nSubstCount, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetSubstrateCount) CarrierId={0}, SubstrateCount={1}", sCarrierID, nSubstCount);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetSubstrateCount) CarrierId={0}, SubstrateCount={1}", sCarrierID, nSubstCount);

            return lRes;

        }

        /// <summary>
        /// sUsage is a free string passed straight to the encoder; only the XGem state is checked.
        /// </summary>
        public long CMSSetUsage(string sCarrierID, string sUsage)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetUsage");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetUsage(sCarrierID, sUsage, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetUsage) CarrierId={0}, Usage={1}", sCarrierID, sUsage);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetUsage) CarrierId={0}, Usage={1}", sCarrierID, sUsage);

            return lRes;

        }

        /// <summary>
        /// Same shape as CMSReqCarrierReCreate: the location and carrier IDs go to the encoder
        /// unchecked.
        /// </summary>
        public long CMSSetCarrierOutStart(string sLocID, string sCarrierID)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetCarrierOutStart");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetCarrierOutStart(sLocID, sCarrierID, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetCarrierOutStart) LocId={0}, CarrierId={1}", sLocID, sCarrierID);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetCarrierOutStart) LocId={0}, CarrierId={1}", sLocID, sCarrierID);

            return lRes;

        }

        /// <summary>
        /// Sends a transfer-ready state for a location. Unlike the range checks in the other
        /// setters, this one accepts only two exact values.
        /// </summary>
        public long CMSSetTransferReady(string sLocID, long nState)
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSSetTransferReady");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if (nState != 2 && nState != 3)
            {
                // Example: nState = 1 or 4 lands here, and only 2 or 3 pass. Per the log text,
                // those two values stand for ReadyToLoad and ReadyToUnload. This entry puts the
                // function name before the state value, the reverse of the other argument errors.
                WriteErrorLog((int)lRes, "LXGemProc", "State only is valid to ReadyToLoad or ReadyToUnload.(Func:{0}). Current state:{1}", "CMSSetTransferReady", nState);
                lRes = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSSetTransferReady(sLocID, nState, ref cSxFy);

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSSetTransferReady) LocID={0}, State={1}", sLocID, nState);
            else
                WriteStateLog("LXGemProc", "call function(CMSSetTransferReady) LocID={0}, State={1}", sLocID, nState);

            return lRes;
        }

        /// <summary>
        /// Answers a cancel-carrier-out request identified by lMsgId. nErrCount, pnErrCode and
        /// psErrText go to the encoder as given, and this method does not compare the count with
        /// the array lengths or check the arrays for null.
        /// </summary>
        public long CMSRspCancelCarrierOut(long lMsgId
                                            ,string sCarrierID
                                            ,long lResult
                                            ,long nErrCount
                                            ,long[] pnErrCode
                                            ,string[] psErrText
                                            )
        {
            long lRes;
            LEnCms cEnCRLib;
            XSecsMsg cSxFy;

            lRes = 0;
            cEnCRLib = new LEnCms();

            cSxFy = new XSecsMsg();

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRes, "LXGemProc", "Now disconnected with XGem.(Func:{0}).", "CMSRspCancelCarrierOut");
                lRes = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else
            {
                lRes = cEnCRLib.MakeCms_CMSRspCancelCarrierOut(lMsgId
                                                        ,sCarrierID
                                                        ,lResult
                                                        ,nErrCount
                                                        ,pnErrCode
                                                        ,psErrText
                                                        ,ref cSxFy
                                                        );

                if (lRes == 0)
                    lRes = m_pGemConnectMgr.SendMsg(cSxFy, true);
            }

            // Only the carrier ID and the result are logged; the error codes and texts are not.
            if (lRes != 0)
                WriteErrorLog((int)lRes, "LXGemProc", "failed to call function(CMSRspCancelCarrierOut) CarrierId={0}, Result={1}", sCarrierID, lResult);
            else
                WriteStateLog("LXGemProc", "call function(CMSRspCancelCarrierOut) CarrierId={0}, Result={1}", sCarrierID, lResult);

            return lRes;

        }

    }
}
