/*
 * Turns the engine's process job messages into events on the controller. RecvData picks a handler
 * by header name. Each handler reads the body list item by item, in a fixed order, through the
 * shared LDecodeManager readers, then passes the values to the matching Fire method. The readers
 * keep the first read failure in rc and give "", 0 or an empty array for an item that fails, so
 * the event is still raised with those values and rc is returned afterwards. Request messages also
 * take their id from the header, which is not part of the body.
 */
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    #region function
    /// <summary>
    /// Reads the process job messages from the engine and raises the matching PJ event. The body
    /// layout follows the rules written at the top of LDecodeManager:
    ///  - header name = event name without "On"; a message id parameter is the header id;
    ///  - the body is one list of the other parameters in order: ASCII for job, material and
    ///    recipe ids, U1 for the state, command, material format, auto start, material order,
    ///    recipe method and process start, I4 for results;
    ///  - string arrays are L[n] of ASCII, and the count parameter in front of them is not sent
    ///    (it is n);
    ///  - long arrays (the per-job values of PJReqVerify, the recipe values of the Ex events) are
    ///    one I4 item with n values;
    ///  - in PJReqVerify the materials and recipe parameters of all jobs follow one another in
    ///    their lists, pnMtrlCount and pnRcpParCount telling how many belong to each job;
    ///  - the Ex events are separate messages ("PJCreatedEx", ...) whose recipe values are I4.
    /// </summary>
    internal class LDePj
    {
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// The controller whose Fire methods raise the decoded events; each handler ends with one
        /// call on it.
        /// </summary>
        private XGem300ProNet m_pXGemCtrl;

        public LDePj(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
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
            // Stays 0 only when a handler is found and every item of its body reads without error.
            int rc = 0;
            string sName = rcv_msg.GetMsgName4Header();

            switch (sName)
            {
                // Each case returns the handler's rc. A nonzero rc means some body item failed,
                // even though the event was already raised with fallback values.
                case "PJRspCommand": rc = this.RecvPj_PJRspCommand(rcv_msg); break;
                case "PJRspCreate": rc = this.RecvPj_PJRspCreate(rcv_msg); break;
                case "PJRspGetAllJobID": rc = this.RecvPj_PJRspGetAllJobID(rcv_msg); break;
                case "PJRspGetJob": rc = this.RecvPj_PJRspGetJob(rcv_msg); break;
                case "PJRspGetJobEx": rc = this.RecvPj_PJRspGetJobEx(rcv_msg); break;
                case "PJCreated": rc = this.RecvPj_PJCreated(rcv_msg); break;
                case "PJCreatedEx": rc = this.RecvPj_PJCreatedEx(rcv_msg); break;
                case "PJStateChanged": rc = this.RecvPj_PJStateChanged(rcv_msg); break;
                case "PJManualStartDisplay": rc = this.RecvPj_PJManualStartDisplay(rcv_msg); break;
                case "PJSettingUpStart": rc = this.RecvPj_PJSettingUpStart(rcv_msg); break;
                case "PJDeleted": rc = this.RecvPj_PJDeleted(rcv_msg); break;
                case "PJReqVerify": rc = this.RecvPj_PJReqVerify(rcv_msg); break;
                case "PJReqVerifyEx": rc = this.RecvPj_PJReqVerifyEx(rcv_msg); break;
                case "PJReqCommand": rc = this.RecvPj_PJReqCommand(rcv_msg); break;
                case "PJReqSetRecipeVariable": rc = this.RecvPj_PJReqSetRecipeVariable(rcv_msg); break;
                case "PJReqSetRecipeVariableEx": rc = this.RecvPj_PJReqSetRecipeVariableEx(rcv_msg); break;
                case "PJReqSetStartMethod": rc = this.RecvPj_PJReqSetStartMethod(rcv_msg); break;
                case "PJReqSetMtrlOrder": rc = this.RecvPj_PJReqSetMtrlOrder(rcv_msg); break;
                default:
                    rc = Global.EHI_INVALID_COMMAND;
                    break;
            }

            return rc;
        }

        public int RecvPj_PJRspCommand(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // rc is assigned straight from this call, so a failure here is the one kept: KeepError
            // records a later failure only while rc is still 0. The list count itself is not
            // compared with the three expected items; a short body shows up as a failing read
            // further on.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            // Each reader takes the next item in the body, so the order of these calls must match
            // the sender's order. Swapping two reads takes each value from the wrong item or fails
            // on a type mismatch.
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // U1 is read into one byte and widened, so nCommand is always in 0 to 255.
            long nCommand = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // If this read fails, nResult is 0, which the event cannot tell apart from a real
            // result of 0; only the returned rc shows the difference.
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            // Raised even when rc is not 0, with the fallback value in place of every item that
            // failed.
            this.m_pXGemCtrl.FireePJRspCommand(sPJobID, nCommand, nResult);

            return rc;
        }

        public int RecvPj_PJRspCreate(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJRspCreate(sPJobID, nResult);

            return rc;
        }

        public int RecvPj_PJRspGetAllJobID(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // When the list read fails, the result is an empty array rather than null, so Length
            // below gives 0 instead of throwing.
            string[] psPJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            // No count is in the body; the count argument is the array length, so L[3] of ASCII
            // gives 3.
            this.m_pXGemCtrl.FireePJRspGetAllJobID(psPJobID.Length, psPJobID);

            return rc;
        }

        public int RecvPj_PJRspGetJob(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~10]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Material format, auto start and material order are single U1 values here, unlike
            // PJReqVerify, where each is one I4 item with a value per job.
            long nMtrlFormat = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nAutoStart = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nMtrlOrder = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // Slot info has no count of its own. The event gets only psMtrlID.Length, so slot
            // entries are matched to material ids by index.
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long nRcpMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sRcpID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // Recipe values are matched to names by index: the count passed is
            // psRcpParName.Length, so name i goes with value i.
            string[] psRcpParValue = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, psMtrlID.Length, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, psRcpParName.Length, psRcpParName, psRcpParValue);

            return rc;
        }

        public int RecvPj_PJRspGetJobEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~10]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nMtrlFormat = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nAutoStart = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nMtrlOrder = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long nRcpMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sRcpID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // The only difference from PJRspGetJob is here. The recipe values come as one I4 item
            // with n values, widened to long; if that item is not I4, the array is empty while the
            // names may still be filled.
            long[] pnRcpParValue = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJRspGetJobEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, psMtrlID.Length, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, psRcpParName.Length, psRcpParName, pnRcpParValue);

            return rc;
        }

        public int RecvPj_PJCreated(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // Same ten-item layout and read order as PJRspGetJob, so a layout change has to be
            // made in both handlers.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~10]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nMtrlFormat = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nAutoStart = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nMtrlOrder = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long nRcpMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sRcpID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psRcpParValue = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, psMtrlID.Length, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, psRcpParName.Length, psRcpParName, psRcpParValue);

            return rc;
        }

        public int RecvPj_PJCreatedEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // Same layout as PJRspGetJobEx, with recipe values as one I4 item instead of an ASCII
            // list.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~10]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nMtrlFormat = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nAutoStart = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nMtrlOrder = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long nRcpMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            string sRcpID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnRcpParValue = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJCreatedEx(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, psMtrlID.Length, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, psRcpParName.Length, psRcpParName, pnRcpParValue);

            return rc;
        }

        public int RecvPj_PJStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The state comes as U1, so it is in 0 to 255; if the read fails, the event sees state
            // 0.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJStateChanged(sPJobID, nState);

            return rc;
        }

        public int RecvPj_PJManualStartDisplay(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // PJManualStartDisplay, PJSettingUpStart and PJDeleted each carry only the job id in a
            // one-item list.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJManualStartDisplay(sPJobID);

            return rc;
        }

        public int RecvPj_PJSettingUpStart(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJSettingUpStart(sPJobID);

            return rc;
        }

        public int RecvPj_PJDeleted(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // If the id cannot be read, PJDeleted is still raised with an empty job id, and the
            // failure reaches the caller only through rc.
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJDeleted(sPJobID);

            return rc;
        }

        public int RecvPj_PJReqVerify(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // The id comes from the header before the body is read and is handed to the event, so
            // the answer can name this request.
            long nMsgID = XSecsMsg.GetMsgId4Header();
            // Twelve items, each either one value per job or a list flattened across jobs. No job
            // count is sent; psPJobID.Length stands for it.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~12]
            string[] psPJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnMtrlFormat = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            long[] pnAutoStart = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            long[] pnMtrlOrder = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            // pnMtrlCount[i] says how many of the flattened psMtrlID and psSlotInfo entries belong
            // to job i. For example, two jobs with counts {2, 1} mean psMtrlID[0] and psMtrlID[1]
            // are job 0's and psMtrlID[2] is job 1's. The counts are passed on as read, without
            // being compared with the list length.
            long[] pnMtrlCount = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnRcpMethod = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psRcpID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // pnRcpParCount splits psRcpParName and psRcpParValue the same way: counts {0, 2} give
            // job 0 no parameters and job 1 the first two names with their values.
            long[] pnRcpParCount = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psRcpParValue = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            // The per-job arrays are expected to have one entry for each job id; their lengths are
            // not compared with psPJobID.Length before the event is raised.
            this.m_pXGemCtrl.FireePJReqVerify(nMsgID, psPJobID.Length, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue);

            return rc;
        }

        public int RecvPj_PJReqVerifyEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // Read exactly like PJReqVerify except for the last item.
            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~12]
            string[] psPJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnMtrlFormat = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            long[] pnAutoStart = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            long[] pnMtrlOrder = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            long[] pnMtrlCount = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psMtrlID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psSlotInfo = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnRcpMethod = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psRcpID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long[] pnRcpParCount = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // All jobs' recipe values arrive in one I4 item, in the same flattened order as
            // psRcpParName and split by pnRcpParCount.
            long[] pnRcpParValue = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJReqVerifyEx(nMsgID, psPJobID.Length, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, pnRcpParValue);

            return rc;
        }

        public int RecvPj_PJReqCommand(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // The header id lets the application's answer be matched to this command request.
            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // A single U1, so the command code is in 0 to 255; it applies to the one job id read
            // before it.
            long nCommand = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJReqCommand(nMsgID, sPJobID, nCommand);

            return rc;
        }

        public int RecvPj_PJReqSetRecipeVariable(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // Names and values come as two parallel ASCII lists; the count handed on is the number
            // of names.
            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psRcpParValue = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            // If the value list is shorter than the name list, the event still gets the name
            // count, so the application must not index values past their own length.
            this.m_pXGemCtrl.FireePJReqSetRecipeVariable(nMsgID, sPJobID, psRcpParName.Length, psRcpParName, psRcpParValue);

            return rc;
        }

        public int RecvPj_PJReqSetRecipeVariableEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sPJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string[] psRcpParName = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // The values come as one I4 item rather than an ASCII list; this is the only
            // difference from PJReqSetRecipeVariable.
            long[] pnRcpParValue = LDecodeManager.ReadI4Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJReqSetRecipeVariableEx(nMsgID, sPJobID, psRcpParName.Length, psRcpParName, pnRcpParValue);

            return rc;
        }

        public int RecvPj_PJReqSetStartMethod(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            // Unlike PJReqCommand, the job ids come as a list, so one request sets a single start
            // method for several jobs.
            string[] psPJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // One U1 for all the listed jobs, in 0 to 255.
            long nProcessStart = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireePJReqSetStartMethod(nMsgID, psPJobID.Length, psPJobID, nProcessStart);

            return rc;
        }

        public int RecvPj_PJReqSetMtrlOrder(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgID = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // The only body item. No job id is read, so this message's material order is not tied
            // to any job.
            long nMtrlOrder = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            // The request id and order are handed on together, so the answer can name this
            // request.
            this.m_pXGemCtrl.FireePJReqSetMtrlOrder(nMsgID, nMtrlOrder);

            return rc;
        }
    };
    #endregion
}
