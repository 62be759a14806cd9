using System;
using XSecsMsg_C40_02;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("XGem300ProNet.Tests")]

namespace GEM_XGem300Pro
{
    #region function
    /// <summary>
    /// Reads the GEM messages that the engine sends on its own (events, host requests, the SECS
    /// and user messages) and the replies to the requests sent at connect time (GEMGetLicense,
    /// GEMGetParam, GEMGetAttributeV), and raises the matching event on the controller.
    ///
    /// Body layout, the same in LDeCms, LDePj and LDeCj:
    ///  - The header name is the event name without "On" (OnGEMReqPP -> "GEMReqPP").
    ///  - A message id parameter (nMsgId, nMsgID) is the header id and is not in the body; the
    ///    reply that answers it carries the same id back.
    ///  - The body is one list with one item for each other parameter, in the parameter order. An
    ///    event with no such parameter has an empty body.
    ///  - string -> ASCII; state, mode, type, command, flag -> U1 (0 to 255); any other number
    ///    (result, ack, count, id, length, code) -> I4.
    ///  - string[] -> L[n] of ASCII; long[] -> one I4 item with n values; byte[] -> one U1 item
    ///    with n values.
    ///  - A count parameter that sizes the array right after it (nCount, nPJobCount, ...) is not
    ///    sent: it is the length of that array.
    ///  - An object id parameter (SECS and user messages) is made here from the last item of the
    ///    list, which may be any tree of L, ASCII, U1 and I4 items; the id is new for each message
    ///    and the application closes it with CloseObject.
    /// </summary>
    internal class LDecodeManager
    {
        private LXGemProc m_pXGemProc;
        private XGem300ProNet m_pXGemCtrl;

        public LDecodeManager(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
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
            string sName = rcv_msg.GetMsgName4Header();

            switch (sName)
            {
                case "GEMGetLicense": rc = this.RecvGem_GEMGetLicense(rcv_msg); break;
                case "GEMGetParam": rc = this.RecvGem_GEMGetParam(rcv_msg); break;
                case "GEMGetAttributeV": rc = this.RecvGem_GEMGetAttributeV(rcv_msg); break;
                case "XGEMStateEvent": rc = this.RecvGem_XGEMStateEvent(rcv_msg); break;
                case "SECSMessageReceived": rc = this.RecvGem_SECSMessageReceived(rcv_msg); break;
                case "GEMRecvUserMessage": rc = this.RecvGem_GEMRecvUserMessage(rcv_msg); break;
                case "GEMSecondaryMsgReceived": rc = this.RecvGem_GEMSecondaryMsgReceived(rcv_msg); break;
                case "GEMCommStateChanged": rc = this.RecvGem_GEMCommStateChanged(rcv_msg); break;
                case "GEMControlStateChanged": rc = this.RecvGem_GEMControlStateChanged(rcv_msg); break;
                case "GEMReqOffline": rc = this.RecvGem_GEMReqOffline(rcv_msg); break;
                case "GEMReqOnline": rc = this.RecvGem_GEMReqOnline(rcv_msg); break;
                case "GEMReqChangeECV": rc = this.RecvGem_GEMReqChangeECV(rcv_msg); break;
                case "GEMECVChanged": rc = this.RecvGem_GEMECVChanged(rcv_msg); break;
                case "GEMReqGetDateTime": rc = this.RecvGem_GEMReqGetDateTime(rcv_msg); break;
                case "GEMRspGetDateTime": rc = this.RecvGem_GEMRspGetDateTime(rcv_msg); break;
                case "GEMReqDateTime": rc = this.RecvGem_GEMReqDateTime(rcv_msg); break;
                case "GEMErrorEvent": rc = this.RecvGem_GEMErrorEvent(rcv_msg); break;
                case "GEMReqRemoteCommand": rc = this.RecvGem_GEMReqRemoteCommand(rcv_msg); break;
                case "GEMReqPPLoadInquire": rc = this.RecvGem_GEMReqPPLoadInquire(rcv_msg); break;
                case "GEMRspPPLoadInquire": rc = this.RecvGem_GEMRspPPLoadInquire(rcv_msg); break;
                case "GEMReqPPSend": rc = this.RecvGem_GEMReqPPSend(rcv_msg); break;
                case "GEMRspPPSend": rc = this.RecvGem_GEMRspPPSend(rcv_msg); break;
                case "GEMReqPP": rc = this.RecvGem_GEMReqPP(rcv_msg); break;
                case "GEMRspPP": rc = this.RecvGem_GEMRspPP(rcv_msg); break;
                case "GEMReqPPDelete": rc = this.RecvGem_GEMReqPPDelete(rcv_msg); break;
                case "GEMReqPPList": rc = this.RecvGem_GEMReqPPList(rcv_msg); break;
                case "GEMReqPPFmtSend": rc = this.RecvGem_GEMReqPPFmtSend(rcv_msg); break;
                case "GEMReqPPFmtSend2": rc = this.RecvGem_GEMReqPPFmtSend2(rcv_msg); break;
                case "GEMRspPPFmtSend": rc = this.RecvGem_GEMRspPPFmtSend(rcv_msg); break;
                case "GEMReqPPFmt": rc = this.RecvGem_GEMReqPPFmt(rcv_msg); break;
                case "GEMRspPPFmt": rc = this.RecvGem_GEMRspPPFmt(rcv_msg); break;
                case "GEMRspPPFmt2": rc = this.RecvGem_GEMRspPPFmt2(rcv_msg); break;
                case "GEMRspPPFmtVerification": rc = this.RecvGem_GEMRspPPFmtVerification(rcv_msg); break;
                case "GEMTerminalMessage": rc = this.RecvGem_GEMTerminalMessage(rcv_msg); break;
                case "GEMTerminalMultiMessage": rc = this.RecvGem_GEMTerminalMultiMessage(rcv_msg); break;
                case "GEMSpoolStateChanged": rc = this.RecvGem_GEMSpoolStateChanged(rcv_msg); break;
                case "GEMRspAllECInfo": rc = this.RecvGem_GEMRspAllECInfo(rcv_msg); break;
                case "GEMReqPPSendEx": rc = this.RecvGem_GEMReqPPSendEx(rcv_msg); break;
                case "GEMRspPPEx": rc = this.RecvGem_GEMRspPPEx(rcv_msg); break;
                case "GEMReqPPEx": rc = this.RecvGem_GEMReqPPEx(rcv_msg); break;
                case "GEMRspPPSendEx": rc = this.RecvGem_GEMRspPPSendEx(rcv_msg); break;
                case "GEMReportedEvent": rc = this.RecvGem_GEMReportedEvent(rcv_msg); break;
                case "GEMReportedEvent2": rc = this.RecvGem_GEMReportedEvent2(rcv_msg); break;
                case "GEMRspLoopback": rc = this.RecvGem_GEMRspLoopback(rcv_msg); break;
                case "GEMNotifyPerformanceWarning": rc = this.RecvGem_GEMNotifyPerformanceWarning(rcv_msg); break;
                case "GEMReqEnhancedPPSend": rc = this.RecvGem_GEMReqEnhancedPPSend(rcv_msg); break;
                case "GEMRspEnhancedPPSend": rc = this.RecvGem_GEMRspEnhancedPPSend(rcv_msg); break;
                case "GEMReqEnhancedPP": rc = this.RecvGem_GEMReqEnhancedPP(rcv_msg); break;
                case "GEMRspEnhancedPP": rc = this.RecvGem_GEMRspEnhancedPP(rcv_msg); break;
                case "GEMReqEnhancedPPList": rc = this.RecvGem_GEMReqEnhancedPPList(rcv_msg); break;
                case "GEMReqEnhancedPPDelete": rc = this.RecvGem_GEMReqEnhancedPPDelete(rcv_msg); break;
                default:
                    // -10005 tells the caller to offer the message to the next decoder.
                    rc = Global.EHI_INVALID_COMMAND;
                    break;
            }

            return rc;
        }

        //------------------------------------------------------------------
        // Item readers shared by the decoders. Each keeps the first failure in rc and gives an
        // empty value for an item that is missing or of another type.
        //------------------------------------------------------------------

        private static void KeepError(ref int rc, int nRet)
        {
            if (rc == 0 && nRet != 0)
            {
                rc = nRet;
            }
        }

        internal static string ReadAscii(XSecsMsg XSecsMsg, ref int rc)
        {
            string sValue = "";
            int nLength = 0;

            KeepError(ref rc, XSecsMsg.GetAsciiItem(ref sValue, ref nLength));

            return sValue;
        }

        internal static long ReadU1(XSecsMsg XSecsMsg, ref int rc)
        {
            byte[] baValue = new byte[1];
            int nCount = 0;

            KeepError(ref rc, XSecsMsg.GetU1Item(baValue, ref nCount));

            return baValue[0];
        }

        internal static long ReadI4(XSecsMsg XSecsMsg, ref int rc)
        {
            int[] naValue = new int[1];
            int nCount = 0;

            KeepError(ref rc, XSecsMsg.GetI4Item(naValue, ref nCount));

            return naValue[0];
        }

        /// <summary>
        /// L[n] of ASCII items, read into an array of n strings.
        /// </summary>
        internal static string[] ReadAsciiList(XSecsMsg XSecsMsg, ref int rc)
        {
            int nCount = 0;
            int nRet = XSecsMsg.GetListItem(ref nCount);

            KeepError(ref rc, nRet);
            if (nRet != 0)
            {
                nCount = 0;
            }

            string[] psValue = new string[nCount];
            for (int i = 0; i < nCount; i++)
            {
                psValue[i] = ReadAscii(XSecsMsg, ref rc);
            }

            return psValue;
        }

        /// <summary>
        /// One I4 item with n values, widened to long.
        /// </summary>
        internal static long[] ReadI4Array(XSecsMsg XSecsMsg, ref int rc)
        {
            int nCount = Math.Max(0, XSecsMsg.GetCurrItemCount());
            int[] naValue = new int[nCount];
            int nRet = XSecsMsg.GetI4Item(naValue, ref nCount);

            KeepError(ref rc, nRet);
            if (nRet != 0)
            {
                return new long[0];
            }

            return Array.ConvertAll(naValue, n => (long)n);
        }

        /// <summary>
        /// One U1 item with n values, as bytes.
        /// </summary>
        internal static byte[] ReadU1Array(XSecsMsg XSecsMsg, ref int rc)
        {
            int nCount = Math.Max(0, XSecsMsg.GetCurrItemCount());
            byte[] baValue = new byte[nCount];
            int nRet = XSecsMsg.GetU1Item(baValue, ref nCount);

            KeepError(ref rc, nRet);
            if (nRet != 0)
            {
                return new byte[0];
            }

            return baValue;
        }

        /// <summary>
        /// Makes a new object and copies the next item (a list with all its items) into it, so the
        /// application reads it with the Get*Item calls. With no item left the object stays empty.
        /// </summary>
        private long MakeObject4Item(XSecsMsg XSecsMsg, ref long nObjectID)
        {
            long lRet = this.m_pXGemProc.MakeObject(ref nObjectID);

            if (lRet == 0 && XSecsMsg.GetCurrItemType() >= 0)
            {
                lRet = this.CopyItem(XSecsMsg, nObjectID);
            }

            return lRet;
        }

        private long CopyItem(XSecsMsg XSecsMsg, long nObjectID)
        {
            long lRet = 0;
            int rc = 0;
            int nCount = 0;

            switch (XSecsMsg.GetCurrItemType())
            {
                case Global.DATA_FORMAT_LIST:
                    XSecsMsg.GetListItem(ref nCount);
                    lRet = this.m_pXGemProc.SetListItem(nObjectID, nCount);
                    for (int i = 0; i < nCount && lRet == 0; i++)
                    {
                        lRet = this.CopyItem(XSecsMsg, nObjectID);
                    }
                    break;
                case Global.DATA_FORMAT_ASCII:
                    lRet = this.m_pXGemProc.SetStringItem(nObjectID, ReadAscii(XSecsMsg, ref rc));
                    break;
                case Global.DATA_FORMAT_U1:
                    lRet = this.m_pXGemProc.SetUint1Item(nObjectID, ReadU1Array(XSecsMsg, ref rc));
                    break;
                case Global.DATA_FORMAT_I4:
                    lRet = this.m_pXGemProc.SetInt4Item(nObjectID, Array.ConvertAll(ReadI4Array(XSecsMsg, ref rc), n => (int)n));
                    break;
                default:
                    // No reader exists for the other formats, so the copy stops here.
                    lRet = Global.EHI_ITEMTYPE_MISMATCH;
                    break;
            }

            return lRet;
        }

        //------------------------------------------------------------------
        // Replies to the requests sent at connect time.
        //------------------------------------------------------------------

        /// <summary>
        /// The reply carries its result in the header value and nothing else is read; it is only
        /// logged.
        /// </summary>
        public int RecvGem_GEMGetLicense(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            this.m_pXGemProc.WriteStateLog("LDecodeManager", "GEMGetLicense reply = {0}", XSecsMsg.GetValue4Header());

            return rc;
        }

        /// <summary>
        /// L[n] of L[2] {ASCII name, ASCII value}; each pair is kept in the parameter store, where
        /// a name already held gets the new value.
        /// </summary>
        public int RecvGem_GEMGetParam(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int nCount = 0;
            int nPair = 0;

            rc = XSecsMsg.GetListItem(ref nCount); // Msg1[~n]
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                rc = XSecsMsg.GetListItem(ref nPair); // [~2]
                string sName = ReadAscii(XSecsMsg, ref rc);   //PNAME
                string sValue = ReadAscii(XSecsMsg, ref rc);  //PVALUE
                if (rc == 0)
                {
                    this.m_pXGemProc.m_pGEMParamManager.SetParam(sName, sValue);
                }
            }

            return rc;
        }

        /// <summary>
        /// L[n] of L[7] {I4 vid, ASCII name, U1 class type, U1 memory type, U1 SEMI format, I4
        /// size, I4 offset}; the variables are registered in the data manager.
        /// </summary>
        public int RecvGem_GEMGetAttributeV(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int nCount = 0;
            int nAttr = 0;

            rc = XSecsMsg.GetListItem(ref nCount); // Msg1[~n]
            if (rc != 0)
            {
                return rc;
            }

            _tV[] pVs = new _tV[nCount];
            for (int i = 0; i < nCount; i++)
            {
                KeepError(ref rc, XSecsMsg.GetListItem(ref nAttr)); // [~7]
                pVs[i].m_nVid = ReadI4(XSecsMsg, ref rc);
                pVs[i].m_szName = ReadAscii(XSecsMsg, ref rc);
                pVs[i].m_nClassType = (short)ReadU1(XSecsMsg, ref rc);
                pVs[i].m_nMemoryType = (short)ReadU1(XSecsMsg, ref rc);
                pVs[i].m_nType = (short)ReadU1(XSecsMsg, ref rc);
                pVs[i].m_nSize = ReadI4(XSecsMsg, ref rc);
                pVs[i].m_nOffset = ReadI4(XSecsMsg, ref rc);
            }

            if (rc == 0)
            {
                this.m_pXGemProc.m_pDataMan.SetVById(nCount, pVs);
            }

            return rc;
        }

        //------------------------------------------------------------------
        // Engine state, SECS and user messages.
        //------------------------------------------------------------------

        /// <summary>
        /// The engine reports its state (an _eXGemState value); when read whole it becomes the
        /// library's state before the event is raised, so Execute opens the calls that need it.
        /// </summary>
        public int RecvGem_XGEMStateEvent(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long nState = ReadU1(XSecsMsg, ref rc);    //STATE

            if (rc == 0)
            {
                this.m_pXGemProc.SetXGemState((_eXGemState)nState);
            }
            this.m_pXGemCtrl.FireeXGEMStateEvent(nState);

            return rc;
        }

        /// <summary>
        /// L[3 or 4] {I4 stream, I4 function, I4 system bytes, [message body]}, as SendSECSMessage
        /// sends them; the body becomes the object.
        /// </summary>
        public int RecvGem_SECSMessageReceived(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;
            long nObjectID = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            long nStream = ReadI4(XSecsMsg, ref rc);    //S
            long nFunction = ReadI4(XSecsMsg, ref rc);  //F
            long nSysbyte = ReadI4(XSecsMsg, ref rc);   //SYSBYTE

            long lRet = this.MakeObject4Item(XSecsMsg, ref nObjectID);
            if (lRet != 0)
            {
                this.m_pXGemProc.WriteErrorLog((int)lRet, "LDecodeManager", "Fail to make object of SECSMessageReceived = {0}", lRet);
            }

            this.m_pXGemCtrl.FireeSECSMessageReceived(nObjectID, nStream, nFunction, nSysbyte);

            return rc;
        }

        /// <summary>
        /// L[3] {ASCII command, I4 transaction id, data}, as SendUserMessage sends them; the data
        /// becomes the object.
        /// </summary>
        public int RecvGem_GEMRecvUserMessage(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;
            long nObjectID = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sCommand = ReadAscii(XSecsMsg, ref rc);  //COMMAND
            long nTransId = ReadI4(XSecsMsg, ref rc);       //TRANSID

            long lRet = this.MakeObject4Item(XSecsMsg, ref nObjectID);
            if (lRet != 0)
            {
                this.m_pXGemProc.WriteErrorLog((int)lRet, "LDecodeManager", "Fail to make object of GEMRecvUserMessage = {0}", lRet);
            }

            this.m_pXGemCtrl.FireeRecvUserMessage(nObjectID, sCommand, nTransId);

            return rc;
        }

        public int RecvGem_GEMSecondaryMsgReceived(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~6]
            long nS = ReadI4(XSecsMsg, ref rc);
            long nF = ReadI4(XSecsMsg, ref rc);
            long nSysbyte = ReadI4(XSecsMsg, ref rc);
            string sParam1 = ReadAscii(XSecsMsg, ref rc);
            string sParam2 = ReadAscii(XSecsMsg, ref rc);
            string sParam3 = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMSecondaryMsgReceived(nS, nF, nSysbyte, sParam1, sParam2, sParam3);

            return rc;
        }

        //------------------------------------------------------------------
        // GEM states and host requests.
        //------------------------------------------------------------------

        public int RecvGem_GEMCommStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long nState = ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMCommStateChanged(nState);

            return rc;
        }

        public int RecvGem_GEMControlStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long nState = ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMControlStateChanged(nState);

            return rc;
        }

        /// <summary>
        /// L[2] {U1 from state, U1 to state}; the header id is answered by GEMRspOffline.
        /// </summary>
        public int RecvGem_GEMReqOffline(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long nFromState = ReadU1(XSecsMsg, ref rc);
            long nToState = ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqOffline(nMsgId, nFromState, nToState);

            return rc;
        }

        public int RecvGem_GEMReqOnline(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long nFromState = ReadU1(XSecsMsg, ref rc);
            long nToState = ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqOnline(nMsgId, nFromState, nToState);

            return rc;
        }

        /// <summary>
        /// L[2] {I4[n] ECIDs, L[n] ASCII values}; the ids and values go by the same index.
        /// </summary>
        public int RecvGem_GEMReqChangeECV(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long[] pnEcids = ReadI4Array(XSecsMsg, ref rc);
            string[] psValues = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqChangeECV(nMsgId, pnEcids.Length, pnEcids, psValues);

            return rc;
        }

        public int RecvGem_GEMECVChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long[] pnEcids = ReadI4Array(XSecsMsg, ref rc);
            string[] psValues = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMECVChanged(pnEcids.Length, pnEcids, psValues);

            return rc;
        }

        /// <summary>
        /// Only the header id; the body is empty.
        /// </summary>
        public int RecvGem_GEMReqGetDateTime(XSecsMsg XSecsMsg)
        {
            this.m_pXGemCtrl.FireeGEMReqGetDateTime(XSecsMsg.GetMsgId4Header());

            return 0;
        }

        public int RecvGem_GEMRspGetDateTime(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sSystemTime = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspGetDateTime(sSystemTime);

            return rc;
        }

        public int RecvGem_GEMReqDateTime(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sSystemTime = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqDateTime(nMsgId, sSystemTime);

            return rc;
        }

        public int RecvGem_GEMErrorEvent(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sErrorName = ReadAscii(XSecsMsg, ref rc);
            long nErrorCode = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMErrorEvent(sErrorName, nErrorCode);

            return rc;
        }

        /// <summary>
        /// L[3] {ASCII RCMD, L[n] ASCII names, L[n] ASCII values}.
        /// </summary>
        public int RecvGem_GEMReqRemoteCommand(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sRcmd = ReadAscii(XSecsMsg, ref rc);
            string[] psNames = ReadAsciiList(XSecsMsg, ref rc);
            string[] psValues = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqRemoteCommand(nMsgId, sRcmd, psNames.Length, psNames, psValues);

            return rc;
        }

        public int RecvGem_GEMReportedEvent(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long nEventID = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReportedEvent(nEventID);

            return rc;
        }

        public int RecvGem_GEMReportedEvent2(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long nEventID = ReadI4(XSecsMsg, ref rc);
            long nSysbyte = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReportedEvent2(nEventID, nSysbyte);

            return rc;
        }

        public int RecvGem_GEMRspLoopback(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long[] pnAbs = ReadI4Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspLoopback(pnAbs.Length, pnAbs);

            return rc;
        }

        public int RecvGem_GEMNotifyPerformanceWarning(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            long nLevel = ReadU1(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMNotifyPerformanceWarning(nLevel);

            return rc;
        }

        public int RecvGem_GEMTerminalMessage(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long nTid = ReadI4(XSecsMsg, ref rc);
            string sMsg = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMTerminalMessage(nTid, sMsg);

            return rc;
        }

        public int RecvGem_GEMTerminalMultiMessage(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            long nTid = ReadI4(XSecsMsg, ref rc);
            string[] psMsg = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMTerminalMultiMessage(nTid, psMsg.Length, psMsg);

            return rc;
        }

        /// <summary>
        /// L[8] {U1 state, U1 load state, U1 unload state, ASCII full time, I4 max transmit, I4
        /// message count, I4 total count, I4 transmit failures}.
        /// </summary>
        public int RecvGem_GEMSpoolStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~8]
            long nState = ReadU1(XSecsMsg, ref rc);
            long nLoadState = ReadU1(XSecsMsg, ref rc);
            long nUnloadState = ReadU1(XSecsMsg, ref rc);
            string sFullTime = ReadAscii(XSecsMsg, ref rc);
            long nMaxTransmit = ReadI4(XSecsMsg, ref rc);
            long nMsgNum = ReadI4(XSecsMsg, ref rc);
            long nTotalNum = ReadI4(XSecsMsg, ref rc);
            long nTransmitFail = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMSpoolStateChanged(nState, nLoadState, nUnloadState, sFullTime,
                                                       nMaxTransmit, nMsgNum, nTotalNum, nTransmitFail);

            return rc;
        }

        /// <summary>
        /// L[7] {I4[n] ECIDs, then L[n] ASCII each of names, values, defaults, mins, maxs, units}.
        /// </summary>
        public int RecvGem_GEMRspAllECInfo(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~7]
            long[] plVid = ReadI4Array(XSecsMsg, ref rc);
            string[] psName = ReadAsciiList(XSecsMsg, ref rc);
            string[] psValue = ReadAsciiList(XSecsMsg, ref rc);
            string[] psDefault = ReadAsciiList(XSecsMsg, ref rc);
            string[] psMin = ReadAsciiList(XSecsMsg, ref rc);
            string[] psMax = ReadAsciiList(XSecsMsg, ref rc);
            string[] psUnit = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspAllECInfo(plVid.Length, plVid, psName, psValue, psDefault, psMin, psMax, psUnit);

            return rc;
        }

        //------------------------------------------------------------------
        // Process programs.
        //------------------------------------------------------------------

        public int RecvGem_GEMReqPPLoadInquire(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nLength = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPLoadInquire(nMsgId, sPPID, nLength);

            return rc;
        }

        public int RecvGem_GEMRspPPLoadInquire(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPLoadInquire(sPPID, nResult);

            return rc;
        }

        /// <summary>
        /// L[2] {ASCII PPID, U1[n] body}.
        /// </summary>
        public int RecvGem_GEMReqPPSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            byte[] baBody = ReadU1Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPSend(nMsgId, sPPID, baBody);

            return rc;
        }

        public int RecvGem_GEMRspPPSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPSend(sPPID, nResult);

            return rc;
        }

        public int RecvGem_GEMReqPP(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sPPID = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPP(nMsgId, sPPID);

            return rc;
        }

        public int RecvGem_GEMRspPP(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            byte[] baBody = ReadU1Array(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPP(sPPID, baBody);

            return rc;
        }

        public int RecvGem_GEMReqPPDelete(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string[] psPPID = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPDelete(nMsgId, psPPID.Length, psPPID);

            return rc;
        }

        public int RecvGem_GEMReqPPList(XSecsMsg XSecsMsg)
        {
            this.m_pXGemCtrl.FireeGEMReqPPList(XSecsMsg.GetMsgId4Header());

            return 0;
        }

        /// <summary>
        /// L[6] {ASCII PPID, ASCII MDLN, ASCII SOFTREV, L[n] ASCII command codes, I4[n] parameter
        /// count of each code, L[m] ASCII parameters of all codes one after another}.
        /// </summary>
        public int RecvGem_GEMReqPPFmtSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~6]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sMdln = ReadAscii(XSecsMsg, ref rc);
            string sSoftRev = ReadAscii(XSecsMsg, ref rc);
            string[] psCCode = ReadAsciiList(XSecsMsg, ref rc);
            long[] pnParamCount = ReadI4Array(XSecsMsg, ref rc);
            string[] psParam = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPFmtSend(nMsgId, sPPID, sMdln, sSoftRev, psCCode.Length, psCCode, pnParamCount, psParam);

            return rc;
        }

        /// <summary>
        /// The GEMReqPPFmtSend layout with a seventh item, L[m] ASCII values lined up with the
        /// parameters.
        /// </summary>
        public int RecvGem_GEMReqPPFmtSend2(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~7]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sMdln = ReadAscii(XSecsMsg, ref rc);
            string sSoftRev = ReadAscii(XSecsMsg, ref rc);
            string[] psCCode = ReadAsciiList(XSecsMsg, ref rc);
            long[] pnParamCount = ReadI4Array(XSecsMsg, ref rc);
            string[] psParam = ReadAsciiList(XSecsMsg, ref rc);
            string[] psValue = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPFmtSend2(nMsgId, sPPID, sMdln, sSoftRev, psCCode.Length, psCCode, pnParamCount, psParam, psValue);

            return rc;
        }

        public int RecvGem_GEMRspPPFmtSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPFmtSend(sPPID, nResult);

            return rc;
        }

        public int RecvGem_GEMReqPPFmt(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sPPID = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPFmt(nMsgId, sPPID);

            return rc;
        }

        /// <summary>
        /// The GEMReqPPFmtSend layout, without a header id.
        /// </summary>
        public int RecvGem_GEMRspPPFmt(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~6]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sMdln = ReadAscii(XSecsMsg, ref rc);
            string sSoftRev = ReadAscii(XSecsMsg, ref rc);
            string[] psCCode = ReadAsciiList(XSecsMsg, ref rc);
            long[] pnParamCount = ReadI4Array(XSecsMsg, ref rc);
            string[] psParam = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPFmt(sPPID, sMdln, sSoftRev, psCCode.Length, psCCode, pnParamCount, psParam);

            return rc;
        }

        public int RecvGem_GEMRspPPFmt2(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~7]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sMdln = ReadAscii(XSecsMsg, ref rc);
            string sSoftRev = ReadAscii(XSecsMsg, ref rc);
            string[] psCCode = ReadAsciiList(XSecsMsg, ref rc);
            long[] pnParamCount = ReadI4Array(XSecsMsg, ref rc);
            string[] psParam = ReadAsciiList(XSecsMsg, ref rc);
            string[] psValue = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPFmt2(sPPID, sMdln, sSoftRev, psCCode.Length, psCCode, pnParamCount, psParam, psValue);

            return rc;
        }

        public int RecvGem_GEMRspPPFmtVerification(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPFmtVerification(sPPID, nResult);

            return rc;
        }

        public int RecvGem_GEMReqPPSendEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sRecipePath = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPSendEx(nMsgId, sPPID, sRecipePath);

            return rc;
        }

        public int RecvGem_GEMRspPPEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sRecipePath = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPEx(sPPID, sRecipePath);

            return rc;
        }

        public int RecvGem_GEMReqPPEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sRecipePath = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqPPEx(nMsgId, sPPID, sRecipePath);

            return rc;
        }

        public int RecvGem_GEMRspPPSendEx(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            string sRecipePath = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspPPSendEx(sPPID, sRecipePath, nResult);

            return rc;
        }

        /// <summary>
        /// L[4] {ASCII PP path, ASCII PPID, I4 length, ASCII version}.
        /// </summary>
        public int RecvGem_GEMReqEnhancedPPSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]
            string sPpPath = ReadAscii(XSecsMsg, ref rc);
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nLength = ReadI4(XSecsMsg, ref rc);
            string sVersion = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqEnhancedPPSend(nMsgId, sPpPath, sPPID, nLength, sVersion);

            return rc;
        }

        public int RecvGem_GEMRspEnhancedPPSend(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nResult = ReadI4(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspEnhancedPPSend(sPPID, nResult);

            return rc;
        }

        public int RecvGem_GEMReqEnhancedPP(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string sPPID = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqEnhancedPP(nMsgId, sPPID);

            return rc;
        }

        /// <summary>
        /// L[5] {I4 result, ASCII PP path, ASCII PPID, I4 length, ASCII version}.
        /// </summary>
        public int RecvGem_GEMRspEnhancedPP(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~5]
            long nResult = ReadI4(XSecsMsg, ref rc);
            string sPpPath = ReadAscii(XSecsMsg, ref rc);
            string sPPID = ReadAscii(XSecsMsg, ref rc);
            long nLength = ReadI4(XSecsMsg, ref rc);
            string sVersion = ReadAscii(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMRspEnhancedPP(nResult, sPpPath, sPPID, nLength, sVersion);

            return rc;
        }

        public int RecvGem_GEMReqEnhancedPPList(XSecsMsg XSecsMsg)
        {
            this.m_pXGemCtrl.FireeGEMReqEnhancedPPList(XSecsMsg.GetMsgId4Header());

            return 0;
        }

        public int RecvGem_GEMReqEnhancedPPDelete(XSecsMsg XSecsMsg)
        {
            int rc = 0;
            int subsetCount = 0;

            long nMsgId = XSecsMsg.GetMsgId4Header();
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~1]
            string[] psPpIDs = ReadAsciiList(XSecsMsg, ref rc);

            this.m_pXGemCtrl.FireeGEMReqEnhancedPPDelete(nMsgId, psPpIDs.Length, psPpIDs);

            return rc;
        }
    };
    #endregion
}
