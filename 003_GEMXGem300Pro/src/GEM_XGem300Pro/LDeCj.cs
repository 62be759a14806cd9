/*
 * Turns one control job message from the engine into one call on the matching FireeCJ method of
 * the control. RecvData picks a handler by the header name. Each handler opens the body list,
 * reads its items in body order through the LDecodeManager readers, and hands the values to
 * XGem300ProNet. The two request messages also pass the header message id as the first event
 * argument. rc starts as the list-open result and is passed by reference through every reader
 * before it is returned to the caller of RecvData.
 */
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    #region function
    /// <summary>
    /// Reads the control job messages from the engine and raises the matching CJ event. The body
    /// layout follows the rules written at the top of LDecodeManager:
    ///  - header name = event name without "On"; a message id parameter is the header id;
    ///  - the body is one list of the other parameters in order: ASCII for job and carrier ids
    ///    and the command parameter, U1 for the state, command, start method and process order
    ///    management, I4 for results;
    ///  - carrier and process job ids are L[n] of ASCII, and the count parameter in front of them
    ///    is not sent (it is n).
    /// </summary>
    internal class LDeCj
    {
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// Receiver of every decoded event: each handler below ends by calling exactly one FireeCJ
        /// method on this object.
        /// </summary>
        private XGem300ProNet m_pXGemCtrl;

        public LDeCj(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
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
            // The name comes from the message header, not from the body. The switch compares it
            // exactly and case-sensitively, so "cjrspcommand" falls to the default branch.
            string sName = rcv_msg.GetMsgName4Header();

            switch (sName)
            {
                case "CJRspCommand": rc = this.RecvCj_CJRspCommand(rcv_msg); break;
                case "CJRspCreate": rc = this.RecvCj_CJRspCreate(rcv_msg); break;
                case "CJRspSelect": rc = this.RecvCj_CJRspSelect(rcv_msg); break;
                case "CJRspHOQJob": rc = this.RecvCj_CJRspHOQJob(rcv_msg); break;
                case "CJRspGetAllJobID": rc = this.RecvCj_CJRspGetAllJobID(rcv_msg); break;
                case "CJRspGetJob": rc = this.RecvCj_CJRspGetJob(rcv_msg); break;
                case "CJCreated": rc = this.RecvCj_CJCreated(rcv_msg); break;
                case "CJStateChanged": rc = this.RecvCj_CJStateChanged(rcv_msg); break;
                case "CJManualStartDisplay": rc = this.RecvCj_CJManualStartDisplay(rcv_msg); break;
                case "CJDeleted": rc = this.RecvCj_CJDeleted(rcv_msg); break;
                case "CJGetHOQJob": rc = this.RecvCj_CJGetHOQJob(rcv_msg); break;
                case "CJHOQJobChanged": rc = this.RecvCj_CJHOQJobChanged(rcv_msg); break;
                case "CJReqVerify": rc = this.RecvCj_CJReqVerify(rcv_msg); break;
                case "CJReqCommand": rc = this.RecvCj_CJReqCommand(rcv_msg); break;
                default:
                    // No handler runs for an unknown name, so the body of that message is never
                    // opened or read.
                    rc = Global.EHI_INVALID_COMMAND;
                    break;
            }

            return rc;
        }

        public int RecvCj_CJRspCommand(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // GetListItem opens the single list that holds the whole body, and its code becomes
            // the starting rc. Each reader below takes the next item, so these calls must stay in
            // the order the items were written.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nCommand = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            // The event is raised only after all three reads, with the values exactly as the
            // readers returned them. rc is then handed back as the handler's result.
            this.m_pXGemCtrl.FireeCJRspCommand(sCJobID, nCommand, nResult);

            return rc;
        }

        public int RecvCj_CJRspCreate(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJRspCreate(sCJobID, nResult);

            return rc;
        }

        public int RecvCj_CJRspSelect(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJRspSelect(sCJobID, nResult);

            return rc;
        }

        public int RecvCj_CJRspHOQJob(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJRspHOQJob(sCJobID, nResult);

            return rc;
        }

        public int RecvCj_CJRspGetAllJobID(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            // The job id list is the whole body. Its array length stands in for the count the body
            // leaves out, so a list of three ids fires the event with 3 and the three-element
            // array.
            string[] psCJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJRspGetAllJobID(psCJobID.Length, psCJobID);

            return rc;
        }

        public int RecvCj_CJRspGetJob(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The start method is a U1 item, but it is held as long, the same as every numeric
            // field these handlers pass on.
            long nStartMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // The process job id list sits between the start method and the result, and its length
            // becomes the count argument of the event.
            string[] psPRJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            long nResult = LDecodeManager.ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJRspGetJob(sCJobID, nStartMethod, psPRJobID.Length, psPRJobID, nResult);

            return rc;
        }

        public int RecvCj_CJCreated(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nStartMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // This has the same layout as CJRspGetJob minus the trailing result, so the process
            // job list is the last item read.
            string[] psPRJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJCreated(sCJobID, nStartMethod, psPRJobID.Length, psPRJobID);

            return rc;
        }

        public int RecvCj_CJStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // The job state is a U1 item that follows the job id.
            long nState = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJStateChanged(sCJobID, nState);

            return rc;
        }

        public int RecvCj_CJManualStartDisplay(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJManualStartDisplay(sCJobID);

            return rc;
        }

        public int RecvCj_CJDeleted(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJDeleted(sCJobID);

            return rc;
        }

        public int RecvCj_CJGetHOQJob(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJGetHOQJob(sCJobID);

            return rc;
        }

        public int RecvCj_CJHOQJobChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJHOQJobChanged(sCJobID);

            return rc;
        }

        public int RecvCj_CJReqVerify(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            // The message id is taken from the header before the body is opened, and it goes to
            // the event as the first argument.
            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~5]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            // Two lists follow back to back, carrier ids first and then process job ids. Each
            // array's length becomes its own count argument: two carriers and one job fire the
            // event with 2 and 1.
            string[] psCarrId = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            string[] psPRJobID = LDecodeManager.ReadAsciiList(XSecsMsg, ref rc);
            // Process order management comes before the start method, and both are U1 items.
            // Swapping these two reads would swap the two values given to the event.
            long nProcessOrderMgmt = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            long nStartMethod = LDecodeManager.ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJReqVerify(nMsgId, sCJobID, psCarrId.Length, psCarrId, psPRJobID.Length, psPRJobID, nProcessOrderMgmt, nStartMethod);

            return rc;
        }

        public int RecvCj_CJReqCommand(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            string sCJobID = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            long nCommand = LDecodeManager.ReadU1(XSecsMsg, ref rc);
            // The command parameter name and its value are two separate ASCII items after the U1
            // command. That makes four items in the body list.
            string sCPName = LDecodeManager.ReadAscii(XSecsMsg, ref rc);
            string sCPVal = LDecodeManager.ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeCJReqCommand(nMsgId, sCJobID, nCommand, sCPName, sCPVal);

            return rc;
        }
    };
    #endregion
}
