/*
 * Turns one carrier management message from the engine into one call on the matching FireeCMS
 * method of the control. RecvData picks a handler by the exact header name. Each handler opens the
 * body list, reads its items in body order through the LDecodeManager readers, and hands the
 * values to XGem300ProNet. Every handler whose name starts with CMSReq also passes the header
 * message id as the first event argument. rc starts as the list-open result and is passed by
 * reference through each reader before it is returned. The field order differs from message to
 * message, so each handler's reads match only its own message.
 */
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    #region function
    /// <summary>
    /// Reads the carrier management messages from the engine and raises the matching CMS event.
    /// The body layout follows the rules written at the top of LDecodeManager:
    ///  - header name = event name without "On"; a message id parameter is the header id;
    ///  - the body is one list of the other parameters in order: ASCII for ids, slot maps and
    ///    usage, U1 for states, modes, types, verify types, fail reasons and services, I4 for
    ///    results, lengths and the substrate count;
    ///  - lot and substrate ids and the port list are L[n] of ASCII, and the count parameter in
    ///    front of them is not sent (it is n);
    ///  - CMSCancelAllCarrierOut has an empty body.
    /// </summary>
    internal class LDeCms
    {
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// Receiver of every decoded event: each handler below ends by calling exactly one FireeCMS
        /// method on this object.
        /// </summary>
        private XGem300ProNet m_pXGemCtrl;

        public LDeCms(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
        {
            this.m_pXGemCtrl = pXGemCtrl;
            this.m_pXGemProc = pXGemProc;
        }

        /// <summary>
        /// Dispatches on the header message name, matched exactly. Any name not listed returns
        /// -10005 and no event is raised; otherwise the result is the handler's.
        /// </summary>
        public int RecvData(XSecsMsg rcv_msg)
        {
            int rc = 0;
            // The name comes from the header and is compared exactly and case-sensitively.
            // "CMSRspBind" reaches its handler, but any other spelling or casing reaches the
            // default branch.
            string sName = rcv_msg.GetMsgName4Header();

            switch (sName)
            {
                case "CMSTransferStateChanged": rc = this.RecvCms_CMSTransferStateChanged(rcv_msg); break;
                case "CMSCarrierDeleted": rc = this.RecvCms_CMSCarrierDeleted(rcv_msg); break;
                case "CMSCarrierInStart": rc = this.RecvCms_CMSCarrierInStart(rcv_msg); break;
                case "CMSReservationStateChanged": rc = this.RecvCms_CMSReservationStateChanged(rcv_msg); break;
                case "CMSAssociationStateChanged": rc = this.RecvCms_CMSAssociationStateChanged(rcv_msg); break;
                case "CMSAccessModeStateChanged": rc = this.RecvCms_CMSAccessModeStateChanged(rcv_msg); break;
                case "CMSCarrierIDStatusChanged": rc = this.RecvCms_CMSCarrierIDStatusChanged(rcv_msg); break;
                case "CMSSlotMapStatusChanged": rc = this.RecvCms_CMSSlotMapStatusChanged(rcv_msg); break;
                case "CMSCarrierAccessStatusChanged": rc = this.RecvCms_CMSCarrierAccessStatusChanged(rcv_msg); break;
                case "CMSSlotMapVerifyDisplay": rc = this.RecvCms_CMSSlotMapVerifyDisplay(rcv_msg); break;
                case "CMSCarrierIDVerifyDisplay": rc = this.RecvCms_CMSCarrierIDVerifyDisplay(rcv_msg); break;
                case "CMSCarrierVerifySucceeded": rc = this.RecvCms_CMSCarrierVerifySucceeded(rcv_msg); break;
                case "CMSCarrierVerifyFailed": rc = this.RecvCms_CMSCarrierVerifyFailed(rcv_msg); break;
                case "CMSServiceReceived": rc = this.RecvCms_CMSServiceReceived(rcv_msg); break;
                case "CMSCarrierReCreated": rc = this.RecvCms_CMSCarrierReCreated(rcv_msg); break;
                case "CMSSubstrateCountChanged": rc = this.RecvCms_CMSSubstrateCountChanged(rcv_msg); break;
                case "CMSUsageChanged": rc = this.RecvCms_CMSUsageChanged(rcv_msg); break;
                case "CMSCancelAllCarrierOut": rc = this.RecvCms_CMSCancelAllCarrierOut(rcv_msg); break;
                case "CMSRspBind": rc = this.RecvCms_CMSRspBind(rcv_msg); break;
                case "CMSRspCancelBind": rc = this.RecvCms_CMSRspCancelBind(rcv_msg); break;
                case "CMSRspCancelCarrier": rc = this.RecvCms_CMSRspCancelCarrier(rcv_msg); break;
                case "CMSRspCarrierIn": rc = this.RecvCms_CMSRspCarrierIn(rcv_msg); break;
                case "CMSRspCarrierOut": rc = this.RecvCms_CMSRspCarrierOut(rcv_msg); break;
                case "CMSRspCarrierReCreate": rc = this.RecvCms_CMSRspCarrierReCreate(rcv_msg); break;
                case "CMSRspProceedCarrier": rc = this.RecvCms_CMSRspProceedCarrier(rcv_msg); break;
                case "CMSRspChangeServiceStatus": rc = this.RecvCms_CMSRspChangeServiceStatus(rcv_msg); break;
                case "CMSRspChangeAccess": rc = this.RecvCms_CMSRspChangeAccess(rcv_msg); break;
                case "CMSReqCarrierIn": rc = this.RecvCms_CMSReqCarrierIn(rcv_msg); break;
                case "CMSReqCarrierOut": rc = this.RecvCms_CMSReqCarrierOut(rcv_msg); break;
                case "CMSReqCarrierRelease": rc = this.RecvCms_CMSReqCarrierRelease(rcv_msg); break;
                case "CMSReqCancelCarrier": rc = this.RecvCms_CMSReqCancelCarrier(rcv_msg); break;
                case "CMSReqCancelCarrierAtPort": rc = this.RecvCms_CMSReqCancelCarrierAtPort(rcv_msg); break;
                case "CMSReqCancelCarrierOut": rc = this.RecvCms_CMSReqCancelCarrierOut(rcv_msg); break;
                case "CMSReqChangeAccess": rc = this.RecvCms_CMSReqChangeAccess(rcv_msg); break;
                case "CMSReqChangeServiceStatus": rc = this.RecvCms_CMSReqChangeServiceStatus(rcv_msg); break;
                case "CMSReqCarrierTagReadData": rc = this.RecvCms_CMSReqCarrierTagReadData(rcv_msg); break;
                case "CMSReqCarrierTagWriteData": rc = this.RecvCms_CMSReqCarrierTagWriteData(rcv_msg); break;
                default:
                    // No handler runs for an unknown name, so the body of that message is never
                    // opened or read.
                    rc = Global.EHI_INVALID_COMMAND;
                    break;
            }

            return rc;
        }

        public int RecvCms_CMSTransferStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // GetListItem opens the single list that holds the whole body, and its code becomes
            // the starting rc. Each reader below takes the next item, so the calls must stay in
            // the order the items were written.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The state is a U1 item widened to long for the event. The reservation, association
            // and access mode changes below use this same two-item shape: location, then state.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSTransferStateChanged(sLocID, nState);

            return rc;
        }

        public int RecvCms_CMSCarrierDeleted(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // The carrier id is the whole body; no location is sent with a deletion.
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierDeleted(sCarrierID);

            return rc;
        }

        public int RecvCms_CMSCarrierInStart(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            // The location comes first and the carrier id second. Both are ASCII, so swapping
            // these two reads would pass the location as the carrier id.
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierInStart(sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReservationStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Same location-then-state shape as the transfer state change, with a different event
            // at the end.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReservationStateChanged(sLocID, nState);

            return rc;
        }

        public int RecvCms_CMSAssociationStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Same location-then-state shape as the transfer state change, with a different event
            // at the end.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSAssociationStateChanged(sLocID, nState);

            return rc;
        }

        public int RecvCms_CMSAccessModeStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Same location-then-state shape as the transfer state change, with a different event
            // at the end.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSAccessModeStateChanged(sLocID, nState);

            return rc;
        }

        public int RecvCms_CMSCarrierIDStatusChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // In the three status-changed messages here, the U1 state sits between the location
            // and the carrier id. In CMSCarrierInStart, by contrast, the two ids are adjacent.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierIDStatusChanged(sLocID, nState, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSSlotMapStatusChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The state comes before the carrier id, exactly as in the carrier id status change,
            // so the two handlers read the same three items.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSSlotMapStatusChanged(sLocID, nState, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSCarrierAccessStatusChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The same location, state, carrier id order as the two status changes above.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierAccessStatusChanged(sLocID, nState, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSSlotMapVerifyDisplay(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~6]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The verify type is a U1 item that follows the two ids, so it is the third item of
            // six.
            long nType = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // Two ASCII maps follow in a row, sSlotMap before sRealMap. Only their order tells
            // them apart, so swapping these reads would swap the maps given to the event.
            string sSlotMap = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sRealMap = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The result is the last item and is read as I4, not U1.
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSSlotMapVerifyDisplay(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult);

            return rc;
        }

        public int RecvCms_CMSCarrierIDVerifyDisplay(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nType = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // This has the same opening as the slot map display (location, carrier, type), but the
            // result follows the type directly with no maps.
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult);

            return rc;
        }

        public int RecvCms_CMSCarrierVerifySucceeded(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~7]
            // Unlike the display messages, here the verify type leads the body, ahead of the
            // location and carrier ids.
            long nVerifyType = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sSlotMap = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The lot list comes before the substrate list. The event takes a single count, which
            // is the lot list's length: two lot ids fire the event with 2, and the substrate array
            // is passed as read.
            string[] psLotID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSubstrateID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // Usage is an ASCII item that comes after both lists, so it is read last.
            string sUsage = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, psLotID.Length, psLotID, psSubstrateID, sUsage);

            return rc;
        }

        public int RecvCms_CMSCarrierVerifyFailed(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            long nVerifyType = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The fail reason is a U1 item that comes last, after the two ids.
            long nFailReason = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason);

            return rc;
        }

        public int RecvCms_CMSServiceReceived(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~7]
            // The service code is a U1 item that leads the body. The remaining six items match
            // CMSCarrierVerifySucceeded field for field, including a single count taken from the
            // lot list.
            long nService = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sSlotMap = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psLotID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSubstrateID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string sUsage = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, psLotID.Length, psLotID, psSubstrateID, sUsage);

            return rc;
        }

        public int RecvCms_CMSCarrierReCreated(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSCarrierReCreated(sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSSubstrateCountChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The substrate count is read as I4, not U1, so counts above 255 fit.
            long nSubstCount = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSSubstrateCountChanged(sCarrierID, nSubstCount);

            return rc;
        }

        public int RecvCms_CMSUsageChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Usage is carried as an ASCII item, not as a number.
            string sUsage = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSUsageChanged(sCarrierID, sUsage);

            return rc;
        }

        public int RecvCms_CMSCancelAllCarrierOut(XSecsMsg XSecsMsg)
        {
            // This body is never opened, so there is no list to read and no reader to report a
            // code. The handler returns 0 directly.
            this.m_pXGemCtrl.FireeCMSCancelAllCarrierOut();

            return 0;
        }

        public int RecvCms_CMSRspBind(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The location, carrier id and I4 result shape is shared by this handler and the five
            // that follow it, through CMSRspCarrierReCreate.
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspBind(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspCancelBind(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspCancelBind(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspCancelCarrier(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspCancelCarrier(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspCarrierIn(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspCarrierIn(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspCarrierOut(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspCarrierOut(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspCarrierReCreate(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspCarrierReCreate(sLocID, sCarrierID, nResult);

            return rc;
        }

        public int RecvCms_CMSRspProceedCarrier(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~6]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // This has the layout of CMSCarrierVerifySucceeded without the verify type and slot
            // map, plus a trailing result. The lot list's length again serves as the one count
            // argument.
            string[] psLotID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSubstrateID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string sUsage = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The result comes last, after usage, so it is the sixth item read.
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspProceedCarrier(sLocID, sCarrierID, psLotID.Length, psLotID, psSubstrateID, sUsage, nResult);

            return rc;
        }

        public int RecvCms_CMSRspChangeServiceStatus(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The new service state comes between the location and the result.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspChangeServiceStatus(sLocID, nState, nResult);

            return rc;
        }

        public int RecvCms_CMSRspChangeAccess(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            // The mode comes before the location here, the reverse of the other location-first
            // responses. Reading the location first would fail to match this body.
            long nMode = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSRspChangeAccess(nMode, sLocID, nResult);

            return rc;
        }

        public int RecvCms_CMSReqCarrierIn(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // The message id is taken from the header before the body is opened, and it goes to
            // the event as its first argument.
            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCarrierIn(nMsgId, sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReqCarrierOut(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCarrierOut(nMsgId, sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReqCarrierRelease(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCarrierRelease(nMsgId, sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReqCancelCarrier(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCancelCarrier(nMsgId, sLocID, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReqCancelCarrierAtPort(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            // Only the location is sent here; unlike the other cancel requests, there is no
            // carrier id.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCancelCarrierAtPort(nMsgId, sLocID);

            return rc;
        }

        public int RecvCms_CMSReqCancelCarrierOut(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // Only the carrier id is sent here, with no location.
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCancelCarrierOut(nMsgId, sCarrierID);

            return rc;
        }

        public int RecvCms_CMSReqChangeAccess(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            // The mode leads, followed by the port list. The list's array length becomes the count
            // argument, so three ports fire the event with 3 and the array.
            long nMode = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string[] psLocID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqChangeAccess(nMsgId, nMode, psLocID.Length, psLocID);

            return rc;
        }

        public int RecvCms_CMSReqChangeServiceStatus(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqChangeServiceStatus(nMsgId, sLocID, nState);

            return rc;
        }

        public int RecvCms_CMSReqCarrierTagReadData(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The data segment name is ASCII, followed by the requested length as I4.
            string sDataSeg = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nLength = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength);

            return rc;
        }

        public int RecvCms_CMSReqCarrierTagWriteData(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~5]
            string sLocID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCarrierID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The first four items match the read request; the data to write follows the length as
            // a fifth ASCII item.
            string sDataSeg = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nLength = LDecodeManager.ReadI4(XSecsMsg, ref rc);
            string sData = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData);

            return rc;
        }

    };
    #endregion
}
