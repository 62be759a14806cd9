/*
 * Builds outgoing XSecsMsg messages for the GEM interface: each MakeGem_ method writes a header
 * name and, in most methods, a message id and a message type, then appends body items in SECS-II
 * order. A body is written depth-first: SetListItem(n) opens a list that the next n items fill, so
 * every list count must match the number of items written after it. Responses copy the caller's
 * request id into the header, while most notifications and requests write 0 there. The class keeps
 * no fields, so the only state is the message object the caller passes in and fills. In most
 * methods rtn is overwritten by each item call, so the value returned is the status of the last
 * call.
 */
namespace GEM_XGem300Pro
{
    using System;

    using XSecsMsg_C40_02;

    /// <summary>
    /// Has no fields and no constructor logic, so one instance can encode any number of messages,
    /// and calls on different message objects do not affect each other.
    /// </summary>
    internal class LEncodeManager
    {
      //==============================================================

        public int MakeGem_GEMGetLicense(ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgName4Header("GEMGetLicense");

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{A name, A value}. Only the status of the value item reaches the caller,
        /// because each call overwrites rtn.
        /// </summary>
        public int MakeGem_GEMSetParam(string sPName, string sPValue, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgName4Header("GEMSetParam");

            // The list header announces two children, so the two ASCII items that follow must stay
            // in this order: name first, then value.
            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPName);

            rtn = send_msg.SetAsciiItem(sPValue);

            return rtn;
        }

        /// <summary>
        /// Like GEMGetLicense, this writes only the header name, with no body and no id or type.
        /// </summary>
        public int MakeGem_GEMGetParam(ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgName4Header("GEMGetParam");

            return rtn;
        }

        /// <summary>
        /// The single ASCII item is the whole body, not wrapped in a list. Its status is discarded,
        /// so this method returns 0 whatever SetAsciiItem reports.
        /// </summary>
        public int MakeGem_GEMGetParam2(string sPName, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgName4Header("GEMGetParam2");

            send_msg.SetAsciiItem(sPName);

            return rtn;
        }

        /// <summary>
        /// Body is one U1 item that carries the init type. The header id and type are left as
        /// send_msg already has them.
        /// </summary>
        public int MakeGem_GEMEQInitialized(Int64 nInitType, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            // The Set*Item calls take arrays, so a one-element array produces an item with a
            // single value.
            byte[] ba_v = new byte[1];

            send_msg.SetMsgName4Header("GEMEQInitialized");

            // Global.Convert_Byte narrows the Int64 first and the cast then fixes the type at
            // byte. Any range handling belongs to Convert_Byte.
            ba_v[0] = (byte)Global.Convert_Byte(nInitType);
            send_msg.SetU1Item(ba_v);

            return rtn;
        }

        /// <summary>
        /// Same shape as GEMEQInitialized: the header name plus a single U1 that holds nState.
        /// </summary>
        public int MakeGem_GEMSetEstablish(Int64 nState, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            byte[] ba_v = new byte[1];

            send_msg.SetMsgName4Header("GEMSetEstablish");

            ba_v[0] = (byte)Global.Convert_Byte(nState);
            send_msg.SetU1Item(ba_v);

            return rtn;
        }

        /// <summary>
        /// Same one-U1 layout as GEMSetEstablish; only the header name differs.
        /// </summary>
        public int MakeGem_GEMReqControlState(Int64 nState, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            byte[] ba_v = new byte[1];

            send_msg.SetMsgName4Header("GEMReqControlState");

            ba_v[0] = (byte)Global.Convert_Byte(nState);
            send_msg.SetU1Item(ba_v);

            return rtn;
        }

        /// <summary>
        /// Sets the type to REQUEST and writes no body. The header id is not set here.
        /// </summary>
        public int MakeGem_GEMReqGetDateTime(ref XSecsMsg send_msg)
        {
            int rtn = 0;
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqGetDateTime");

            return rtn;
        }

        /// <summary>
        /// Response shape: the request's nMsgId goes back in the header, narrowed by an unchecked
        /// int cast (the low 32 bits), and the body is one ASCII time string.
        /// </summary>
        public int MakeGem_GEMRspGetDateTime(Int64 nMsgId, string sSystemTime, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspGetDateTime");
            send_msg.SetAsciiItem(sSystemTime);

            return rtn;
        }


        /// <summary>
        /// Body is a single I4 that holds the result code, after conversion through
        /// Global.Convert_Int.
        /// </summary>
        public int MakeGem_GEMRspDateTime(Int64 nMsgId, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspDateTime");

            l_v[0] = Global.Convert_Int(nResult);
            send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// Alarm notification with header id 0. Body is L[2]{U4 alarm id, U1 state}, in that order.
        /// </summary>
        public int MakeGem_GEMSetAlarm(Int64 nID, Int64 nState, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            byte[] ba_v = new byte[1];
            uint[] lda_v = new uint[1];

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetAlarm");

            rtn = send_msg.SetListItem(2);
            
            lda_v[0] = (uint)Global.Convert_UInt(nID);
            rtn = send_msg.SetU4Item(lda_v);

            ba_v[0] = (byte)Global.Convert_Byte(nState);
            rtn = send_msg.SetU1Item(ba_v);

            return rtn;
        }

        /// <summary>
        /// Body is L[3]{A command, U2 HCAck, L[n]{U2 result...}}. pnResult must hold at least
        /// nCount entries, or indexing throws IndexOutOfRangeException.
        /// </summary>
        public int MakeGem_GEMRspRemoteCommand(Int64 nMsgId, string sCmd, Int64 nHCAck, Int64 nCount, Int64[] pnResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            UInt16[] ga_v = new UInt16[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspRemoteCommand");

            rtn = send_msg.SetListItem(3);
            rtn = send_msg.SetAsciiItem(sCmd);
            ga_v[0] = (UInt16)Global.Convert_UInt16(nHCAck);
            rtn = send_msg.SetU2Item(ga_v);
            // The count passes through Int16, so it equals nCount only within 0..32767; for
            // example, 40000 would become -25536. nCount must stay in that range for this header
            // to match the number of U2 items the loop writes.
            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                ga_v[0] = (UInt16)Global.Convert_UInt16(pnResult[i_v]);
                rtn = send_msg.SetU2Item(ga_v);
            }

            return rtn;
        }

        /// <summary>
        /// The overload that takes names writes the header name GEMRspRemoteCommandEx. Each of the
        /// n entries is L[2]{A parameter name, U2 ack}, taken from psCpName and pnCpAck at the same
        /// index, so both arrays need nCount entries.
        /// </summary>
        public int MakeGem_GEMRspRemoteCommand(Int64 nMsgId, string sCmd, Int64 nHCAck, Int64 nCount, string[] psCpName, Int64[] pnCpAck, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            string s_v = string.Empty;
            UInt16[] ga_v = new UInt16[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspRemoteCommandEx");

            rtn = send_msg.SetListItem(3);
            rtn = send_msg.SetAsciiItem(sCmd);
            ga_v[0] = (UInt16)Global.Convert_UInt16(nHCAck);
            rtn = send_msg.SetU2Item(ga_v);
            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                // Each pair is its own two-item list, so the name and the ack must be written in
                // this order inside each loop pass.
                rtn = send_msg.SetListItem(2);
                s_v = psCpName[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
                ga_v[0] = (UInt16)Global.Convert_UInt16(pnCpAck[i_v]);
                rtn = send_msg.SetU2Item(ga_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same single-I4 response body as GEMRspDateTime, under a different header name.
        /// </summary>
        public int MakeGem_GEMRspChangeECV(Int64 nMsgId, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspChangeECV");

            l_v[0] = Global.Convert_Int(nResult);
            send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// Notification with header id 0. Body is L[n]{L[2]{U4 ECID, A value}}, built from the
        /// parallel arrays pnEcIds and psEcVals.
        /// </summary>
        public int MakeGem_GEMSetECVChanged(Int64 nCount, Int64[] pnEcIds, string[] psEcVals, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetECVChanged");

            // The same Int16 range rule applies: nCount must be within 0..32767 for the header to
            // match the pairs that follow.
            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                lda_v[0] = (uint)Global.Convert_UInt(pnEcIds[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
                s_v = psEcVals[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        /// <summary>
        /// Uses type DATA with header id 0. Body is L[3]{U1 mode, A PPID, B body}, and the whole
        /// baBody array becomes the binary item.
        /// </summary>
        public int MakeGem_GEMSetPPChanged(Int64 nMode, string sPpid, Int64 nLength, byte[] baBody, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            byte[] ba_v = new byte[1];

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_DATA);
            send_msg.SetMsgName4Header("GEMSetPPChanged");

            rtn = send_msg.SetListItem(3);

            ba_v[0] = (byte)Global.Convert_Byte(nMode);
            rtn = send_msg.SetU1Item(ba_v);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetBinaryItem(baBody);

            return rtn;
        }

        /// <summary>
        /// Body is L[5]{U1 mode, A PPID, A MDLN, A SOFTREV, L[n]{L[2]{A CCODE, L[m]{A name...}}}}.
        /// Parameter names come from one flat array that is shared by all command codes.
        /// </summary>
        public int MakeGem_GEMSetPPFmtChanged(Int64 nMode, string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            Int16 n_v;
            int i_v;
            int j_v;
            int nParamName_count;
            byte[] ba_v = new byte[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_DATA);
            send_msg.SetMsgName4Header("GEMSetPPFmtChanged");

            rtn = send_msg.SetListItem(5);

            ba_v[0] = (byte)Global.Convert_Byte(nMode);
            rtn = send_msg.SetU1Item(ba_v);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sMdln);

            rtn = send_msg.SetAsciiItem(sSoftRev);

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            // nParamName_count runs across every command code and is not reset. For example, with
            // pnParamCount {2,1}, the first code takes names [0] and [1] and the second takes name
            // [2], so psParamNames needs the sum of all counts.
            for (i_v = 0, nParamName_count = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                s_v = psCCode[i_v];
                rtn = send_msg.SetAsciiItem(s_v);

                // The per-code count goes through Int16 and also bounds the inner loop, so header
                // and loop agree for any value the conversion yields.
                n_v = (Int16)Global.Convert_Int16(pnParamCount[i_v]);
                rtn = send_msg.SetListItem((int)n_v);
                for (j_v = 0; j_v < n_v; j_v++)
                {
                    s_v = psParamNames[nParamName_count];
                    rtn = send_msg.SetAsciiItem(s_v);
                    nParamName_count++;
                }
            }

            return rtn;
        }

        /// <summary>
        /// Request with header id 0. Body is L[2]{A PPID, U4 length}. The status of the U4 call is
        /// discarded, so rtn reports the ASCII item.
        /// </summary>
        public int MakeGem_GEMReqPPLoadInquire(string sPpid, Int64 nLength, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            uint[] lda_v = new uint[1];

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPLoadInquire");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            lda_v[0] = (uint)Global.Convert_UInt(nLength);
            send_msg.SetU4Item(lda_v);

            return rtn;
        }

        /// <summary>
        /// Response whose body is L[2]{A PPID, I4 result}, under the request's id.
        /// </summary>
        public int MakeGem_GEMRspPPLoadInquire(Int64 nMsgId, string sPpid, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPLoadInquire");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            l_v[0] = Global.Convert_Int(nResult);
            rtn = send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// Request whose body is L[2]{A PPID, B body}. The recipe bytes go into one binary item.
        /// </summary>
        public int MakeGem_GEMReqPPSend(string sPpid, byte[] baBody, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPSend");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetBinaryItem(baBody);

            return rtn;
        }

        /// <summary>
        /// Same L[2]{A PPID, I4 result} response layout as GEMRspPPLoadInquire.
        /// </summary>
        public int MakeGem_GEMRspPPSend(Int64 nMsgId, string sPpid, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPSend");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            l_v[0] = Global.Convert_Int(nResult);
            rtn = send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// The body is the bare ASCII PPID with no surrounding list.
        /// </summary>
        public int MakeGem_GEMReqPP(string sPpid, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPP");

            rtn = send_msg.SetAsciiItem(sPpid);

            return rtn;
        }

        /// <summary>
        /// Response that carries the recipe back as L[2]{A PPID, B body}.
        /// </summary>
        public int MakeGem_GEMRspPP(Int64 nMsgId, string sPpid, byte[] baBody, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPP");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetBinaryItem(baBody);

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{L[n]{A PPID...}, I4 result}. The inner list is the first child of the outer
        /// one, so the result item must come after the loop.
        /// </summary>
        public int MakeGem_GEMRspPPDelete(Int64 nMsgId, Int64 nCount, string[] psPpids, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];
            string s_v = string.Empty;
            int i_v;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPDelete");

            rtn = send_msg.SetListItem(2);
            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                s_v = psPpids[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            l_v[0] = Global.Convert_Int(nResult);
            rtn = send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// Response body is a flat L[n] of ASCII PPIDs, with no outer list.
        /// </summary>
        public int MakeGem_GEMRspPPList(Int64 nMsgId, Int64 nCount, string[] psPpids, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            string s_v = string.Empty;
            int i_v;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPList");

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                s_v = psPpids[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        /// <summary>
        /// Body is L[4]{A PPID, A MDLN, A SOFTREV, L[n]{L[2]{A CCODE, L[m]{L[2]{A name, A
        /// value}}}}}. Names and values share the running index nParamName_count, as in
        /// GEMSetPPFmtChanged.
        /// </summary>
        public int MakeGem_GEMReqPPFmtSend(string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames, string[] psParamValues, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            Int16 n_v;
            int i_v;
            int j_v;
            int nParamName_count;
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPFmtSend");

            rtn = send_msg.SetListItem(4);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sMdln);

            rtn = send_msg.SetAsciiItem(sSoftRev);

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0, nParamName_count = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                s_v = psCCode[i_v];
                rtn = send_msg.SetAsciiItem(s_v);

                n_v = (Int16)Global.Convert_Int16(pnParamCount[i_v]);
                rtn = send_msg.SetListItem((int)n_v);
                for (j_v = 0; j_v < n_v; j_v++)
                {
                    rtn = send_msg.SetListItem(2);

                    s_v = psParamNames[nParamName_count];
                    rtn = send_msg.SetAsciiItem(s_v);

                    // A null psParamValues is allowed: every parameter is then sent with an empty
                    // value string, which keeps each name/value pair at two items.
                    if (psParamValues == null)
                    {
                        s_v = "";
                    }
                    else
                    {
                        s_v = psParamValues[nParamName_count];
                    }
                    rtn = send_msg.SetAsciiItem(s_v);
                    nParamName_count++;
                }
            }

            return rtn;
        }

        /// <summary>
        /// Same L[2]{A PPID, I4 result} response layout as GEMRspPPSend.
        /// </summary>
        public int MakeGem_GEMRspPPFmtSend(Int64 nMsgId, string sPpid, Int64 nResult, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPFmtSend");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            l_v[0] = Global.Convert_Int(nResult);
            rtn = send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// The bare ASCII PPID is the whole body. Its status is ignored, so the method returns 0.
        /// </summary>
        public int MakeGem_GEMReqPPFmt(string sPpid, ref XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPFmt");

            send_msg.SetAsciiItem(sPpid);

            return rtn;
        }

        /// <summary>
        /// Same nested layout and flat-index rules as GEMReqPPFmtSend, including the empty values
        /// when psParamValues is null, but sent as a RESPONSE carrying the request's id.
        /// </summary>
        public int MakeGem_GEMRspPPFmt(Int64 nMsgId, string sPpid, string sMdln, string sSoftRev, Int64 nCount, string[] psCCode, Int64[] pnParamCount, string[] psParamNames, string[] psParamValues, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            Int16 n_v;
            int i_v;
            int j_v;
            int nParamName_count;
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPFmt");

            rtn = send_msg.SetListItem(4);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sMdln);

            rtn = send_msg.SetAsciiItem(sSoftRev);

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0, nParamName_count = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                s_v = psCCode[i_v];
                rtn = send_msg.SetAsciiItem(s_v);

                n_v = (Int16)Global.Convert_Int16(pnParamCount[i_v]);
                rtn = send_msg.SetListItem((int)n_v);
                for (j_v = 0; j_v < n_v; j_v++)
                {
                    rtn = send_msg.SetListItem(2);

                    s_v = psParamNames[nParamName_count];
                    rtn = send_msg.SetAsciiItem(s_v);

                    if (psParamValues == null)
                    {
                        s_v = "";
                    }
                    else
                    {
                        s_v = psParamValues[nParamName_count];
                    }
                    rtn = send_msg.SetAsciiItem(s_v);
                    nParamName_count++;
                }
            }

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{A PPID, L[n]{L[3]{U1 ack, U4 sequence number, A error text}}}. pnAck,
        /// psSeqNumber and psError are read at the same index, so each needs nCount entries.
        /// </summary>
        public int MakeGem_GEMReqPPFmtVerification(string sPpid, Int64 nCount, Int64[] pnAck, string[] psSeqNumber, string[] psError, ref XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            byte[] ba_v = new byte[1];
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPFmtVerification");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(3);

                ba_v[0] = (byte)Global.Convert_Byte(pnAck[i_v]);
                rtn = send_msg.SetU1Item(ba_v);

                s_v = psSeqNumber[i_v];
                // The sequence number arrives as a string and is converted to a U4 item. Whether
                // text that is not a number is accepted depends on Global.Convert_UInt.
                lda_v[0] = (uint)Global.Convert_UInt(s_v);
                rtn = send_msg.SetU4Item(lda_v);

                s_v = psError[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }


      //==============================================================

        public int MakeGem_GEMSetTerminalMessage(Int64 nTid,
                                                                 string sMsg,
                                                                 ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Request with header id 0. Body is L[2]{U2 terminal id, A message text}.
            int rtn = 0;

            UInt16[] la_v = new UInt16[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMSetTerminalMessage");

            rtn = send_msg.SetListItem(2);

            la_v[0] = (UInt16)Global.Convert_UInt16(nTid);
            rtn = send_msg.SetU2Item(la_v);

            rtn = send_msg.SetAsciiItem(sMsg);

            return rtn;
        }

        public int MakeGem_GEMSetVariable(Int64 nCount,
                                                             Int64[] pnVid,
                                                             string[] psValue,
                                                             bool fLog,
                                                             Int64 nMsgId,
                                                             ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Notification under the caller's nMsgId. Body is L[n]{L[2]{U4 VID, A value}}, built
            // from pnVid and psValue at matching indexes.
            int rtn = 0;
            int i_v;

            uint[] la_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetVariable");

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                la_v[0] = (uint)Global.Convert_UInt(pnVid[i_v]);
                rtn = send_msg.SetU4Item(la_v);

                s_v = psValue[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        public int MakeGem_GEMSetVarName(Int64 nCount,
                                                             string[] psVidName,
                                                             string[] psValue,
                                                             bool fLog,
                                                             Int64 nMsgId,
                                                             ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Same pair layout as GEMSetVariable, but each pair holds the variable's name as ASCII
            // instead of a U4 id.
            int rtn = 0;
            int i_v;
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetVarName");

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                rtn = send_msg.SetListItem(2);

                s_v = psVidName[i_v];
                rtn = send_msg.SetAsciiItem(s_v);

                s_v = psValue[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        public int MakeGem_GEMGetVariable(Int64 nCount,
                                                             Int64[] pnVid,
                                                             string[] psValue,
                                                             bool fLog,
                                                             Int64 nMsgId,
                                                             ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Query whose body is a flat L[n] of U4 VIDs, with no values; only pnVid is read.
            int rtn = 0;
            int i_v;

            uint[] la_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetVariable");

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                la_v[0] = (uint)Global.Convert_UInt(pnVid[i_v]);
                rtn = send_msg.SetU4Item(la_v);
            }

            return rtn;
        }

        public int MakeGem_GEMGetVarName(Int64 nCount,
                                                             string[] psVidName,
                                                             string[] psValue,
                                                             bool fLog,
                                                             Int64 nMsgId,
                                                             ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Query whose body is a flat L[n] of ASCII variable names taken from psVidName.
            int rtn = 0;
            int i_v;
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetVarName");

            rtn = send_msg.SetListItem((int)(Int16)nCount);
            for (i_v = 0; i_v < nCount; i_v++)
            {
                s_v = psVidName[i_v];
                rtn = send_msg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        public int MakeGem_GEMSetProcessingState(Int64 nState,
                                                                     ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Uses type DATA with header id 0. The body is one U1 that holds the state.
            int rtn = 0;

            byte[] ca_v = new byte[1];

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_DATA);
            send_msg.SetMsgName4Header("GEMSetProcessingState");

            ca_v[0] = (byte)Global.Convert_Byte(nState);
            rtn = send_msg.SetU1Item(ca_v);

            return rtn;
        }

        public int MakeGem_GEMSetEvent(Int64 nEventID, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            // Notification with header id 0. The body is one U4 event id.
            int rtn = 0;

            uint[] la_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetEvent");

            la_v[0] = (uint)Global.Convert_UInt(nEventID);
            rtn = send_msg.SetU4Item(la_v);

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{U4 VID, value}. The value is serialized by XValue into SECS-II bytes and
        /// added whole through SetUnknownItem.
        /// </summary>
        public int MakeGem_GEMSetVariables(Int64 nVid, XValue xValue, bool fLog, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            uint[] la_v = new uint[1];
            string s_v = string.Empty;
            int nBytes = 0;
            byte[] pbBuffer = null;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetVariables");

            rtn = send_msg.SetListItem(2);

            la_v[0] = (uint)Global.Convert_UInt(nVid);
            rtn = send_msg.SetU4Item(la_v);

            // GetByteLength sizes the buffer that MakeSECS2Stream fills from offset 0, so the
            // stream call must come after the allocation.
            nBytes = xValue.GetByteLength();
            if (nBytes > 0)
            {
                pbBuffer = new byte[nBytes];
                xValue.MakeSECS2Stream(ref pbBuffer, 0, nBytes);
                rtn = send_msg.SetUnknownItem(pbBuffer);
            }
            else
            {
                // With no bytes, the value item is not written. The L[2] above then holds only the
                // VID, and the method returns Global.EHI_ATTRIBUTE_INVALID in place of an item
                // status.
                rtn = Global.EHI_ATTRIBUTE_INVALID;
            }

            return rtn;
        }


        /// <summary>
        /// The system bytes go both into the header id (unchecked int cast) and into the body as a
        /// U4. The body shape depends on whether xValue carries an item.
        /// </summary>
        public int MakeGem_SendSECSMessage(Int64 nS, Int64 nF, Int64 nSysbyte, XValue xValue, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            UInt16[] la_v = new UInt16[1];
            UInt32[] lda_v = new UInt32[1];
            string s_v = string.Empty;
            int nBytes = 0;
            byte[] pbBuffer = null;

            send_msg.SetMsgId4Header((int)nSysbyte);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("SendSECSMessage");

            // With an item, the body is L[4]{U2 stream, U2 function, U4 system bytes, serialized
            // value}. With XITEM_NONE, the value slot is dropped and the list has three children.
            if (xValue.GetItemType() != XItemType.XITEM_NONE)
            {
                rtn = send_msg.SetListItem(4);

                la_v[0] = (UInt16)Global.Convert_UInt16(nS);
                rtn = send_msg.SetU2Item(la_v);

                la_v[0] = (UInt16)Global.Convert_UInt16(nF);
                rtn = send_msg.SetU2Item(la_v);

                lda_v[0] = (UInt32)Global.Convert_UInt(nSysbyte);
                rtn = send_msg.SetU4Item(lda_v);

                nBytes = xValue.GetByteLength();
                // A buffer is allocated only for a positive length. For zero, pbBuffer stays null
                // when it is passed on to MakeSECS2Stream and SetUnknownItem.
                if (nBytes > 0)
                {
                    pbBuffer = new byte[nBytes];
                }
                xValue.MakeSECS2Stream(ref pbBuffer, 0, nBytes);
                rtn = send_msg.SetUnknownItem(pbBuffer);
            }
            else
            {
                rtn = send_msg.SetListItem(3);

                la_v[0] = (UInt16)Global.Convert_UInt16(nS);
                rtn = send_msg.SetU2Item(la_v);

                la_v[0] = (UInt16)Global.Convert_UInt16(nF);
                rtn = send_msg.SetU2Item(la_v);

                lda_v[0] = (UInt32)Global.Convert_UInt(nSysbyte);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Notification whose body is L[2]{A name, value}. The value is the serialized XValue, or
        /// an empty list.
        /// </summary>
        public int MakeGem_GEMSetSpecificMessage(string sName, XValue xValue, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            int pbytes = 0;
            byte[] pbBuffer = null;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetSpecificMessage");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sName);

            pbytes = xValue.GetByteLength();
            // A negative length puts an empty L[0] in the second slot, so the outer L[2] still
            // gets two children; for example, -1 yields L[2]{A name, L[0]}.
            if (pbytes < 0)
            {
                rtn = send_msg.SetListItem(0);
            }
            else
            {
                if (pbytes > 0)
                {
                    pbBuffer = new byte[pbytes];
                }
                xValue.MakeSECS2Stream(ref pbBuffer, 0, pbytes);
                rtn = send_msg.SetUnknownItem(pbBuffer);
            }

            return rtn;
        }

        /// <summary>
        /// Same body rules as GEMSetSpecificMessage, including the empty-list case for a negative
        /// length, but sent as a QUERY.
        /// </summary>
        public int MakeGem_GEMGetSpecificMessage(string sName, XValue xValue, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            int pbytes = 0;
            byte[] pbBuffer = null;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetSpecificMessage");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sName);

            pbytes = xValue.GetByteLength();
            if (pbytes < 0)
            {
                rtn = send_msg.SetListItem(0);
            }
            else
            {
                if (pbytes > 0)
                {
                    pbBuffer = new byte[pbytes];
                }
                xValue.MakeSECS2Stream(ref pbBuffer, 0, pbytes);
                rtn = send_msg.SetUnknownItem(pbBuffer);
            }

            return rtn;
        }

        /// <summary>
        /// Request with header id 0 and no body.
        /// </summary>
        public int MakeGem_GEMReqAllECInfo(ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqAllECInfo");

            return rtn;
        }

        /// <summary>
        /// Request whose body is L[2]{A PPID, A recipe path}: a path is sent in place of the recipe
        /// bytes.
        /// </summary>
        public int MakeGem_GEMReqPPSendEx(string sPpid, string sRecipePath, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPSendEx");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sRecipePath);

            return rtn;
        }

        /// <summary>
        /// Response under the request's id with the same L[2]{A PPID, A recipe path} body.
        /// </summary>
        public int MakeGem_GEMRspPPEx(Int64 nMsgId, string sPpid, string sRecipePath, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPEx");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sRecipePath);

            return rtn;
        }

        /// <summary>
        /// Response body is L[3]{A PPID, A recipe path, I4 result}.
        /// </summary>
        public int MakeGem_GEMRspPPSendEx(Int64 nMsgId, string sPpid, string sRecipePath, Int64 nResult, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            int[] l_v = new int[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspPPSendEx");

            rtn = send_msg.SetListItem(3);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sRecipePath);

            l_v[0] = Global.Convert_Int(nResult);
            rtn = send_msg.SetI4Item(l_v);

            return rtn;
        }

        /// <summary>
        /// Same body as GEMReqPPSendEx; only the header name differs.
        /// </summary>
        public int MakeGem_GEMReqPPEx(string sPpid, string sRecipePath, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqPPEx");

            rtn = send_msg.SetListItem(2);

            rtn = send_msg.SetAsciiItem(sPpid);

            rtn = send_msg.SetAsciiItem(sRecipePath);

            return rtn;
        }

        /// <summary>
        /// Sets only the header name, leaving id and type as they are. Body is L[2]{U1 class type,
        /// U1 memory type}.
        /// </summary>
        public int MakeGem_GEMGetAttributeV(_eClassType eClassType, _eMemoryType eMemoryType, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            byte[] ba_v = new byte[1];

            send_msg.SetMsgName4Header("GEMGetAttributeV");

            rtn = send_msg.SetListItem(2);

            // Convert.ToByte converts the enum's underlying value and throws OverflowException if
            // that value is outside 0..255.
            ba_v[0] = System.Convert.ToByte(eClassType);
            rtn = send_msg.SetU1Item(ba_v);

            ba_v[0] = System.Convert.ToByte(eMemoryType);
            rtn = send_msg.SetU1Item(ba_v);

            return rtn;
        }

        /// <summary>
        /// Request whose body is one binary item of nCount bytes, not a list. Each Int64 in pnAbs
        /// is narrowed through Global.Convert_Byte.
        /// </summary>
        public int MakeGem_GEMReqLoopback(Int64 nCount, Int64[] pnAbs, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v = 0;
            byte[] ba_v = null;

            string s_v = string.Empty;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqLoopback");

            // For nCount of 0 or less, no array is created: the loop does not run and ba_v reaches
            // SetBinaryItem as null.
            if (nCount > 0)
            {
                ba_v = new byte[nCount];
            }

            for (i_v = 0; i_v < nCount; i_v++)
            {
                ba_v[i_v] = (byte)Global.Convert_Byte(pnAbs[i_v]);
            }

            rtn = send_msg.SetBinaryItem(ba_v);

            return rtn;
        }

        /// <summary>
        /// Notification under the caller's id. Body is L[2]{U1 enable flag, L[n]{U4 CEID...}}. The
        /// flag comes first and applies to every listed id.
        /// </summary>
        public int MakeGem_GEMSetEventEnable(Int64 nCount, Int64[] pnCEIDs, Int64 nEnable, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            byte[] ba_v = new byte[1];
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetEventEnable");

            rtn = send_msg.SetListItem(2);

            ba_v[0] = (byte)Global.Convert_Byte(nEnable);
            rtn = send_msg.SetU1Item(ba_v);

            // The Int16 range rule for nCount applies here as in the other counted lists.
            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnCEIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same layout as GEMSetEventEnable, with alarm ids in place of event ids.
        /// </summary>
        public int MakeGem_GEMSetAlarmEnable(Int64 nCount, Int64[] pnALIDs, Int64 nEnable, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            byte[] ba_v = new byte[1];
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("GEMSetAlarmEnable");

            rtn = send_msg.SetListItem(2);

            ba_v[0] = (byte)Global.Convert_Byte(nEnable);
            rtn = send_msg.SetU1Item(ba_v);

            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnALIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Query whose body is a flat L[n] of U4 CEIDs. No enable flag is sent.
        /// </summary>
        public int MakeGem_GEMGetEventEnable(Int64 nCount, Int64[] pnCEIDs, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetEventEnable");

            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnCEIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same flat U4 list query as GEMGetEventEnable, filled with alarm ids.
        /// </summary>
        public int MakeGem_GEMGetAlarmEnable(Int64 nCount, Int64[] pnALIDs, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetAlarmEnable");


            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnALIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same flat U4 list query, under the name GEMGetAlarmInfo.
        /// </summary>
        public int MakeGem_GEMGetAlarmInfo(Int64 nCount, Int64[] pnALIDs, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetAlarmInfo");

            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnALIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same flat U4 list query, filled with VIDs from pnVIDs.
        /// </summary>
        public int MakeGem_GEMGetSVInfo(Int64 nCount, Int64[] pnVIDs, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetSVInfo");

            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnVIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        /// <summary>
        /// Same flat U4 list query, filled with ECIDs from pnECIDs.
        /// </summary>
        public int MakeGem_GEMGetECVInfo(Int64 nCount, Int64[] pnECIDs, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;
            int i_v;
            uint[] lda_v = new uint[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GEMGetECVInfo");

            rtn = send_msg.SetListItem((int)(Int16)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                lda_v[0] = (uint)Global.Convert_UInt(pnECIDs[i_v]);
                rtn = send_msg.SetU4Item(lda_v);
            }

            return rtn;
        }

        
        /// <summary>
        /// The acknowledge code goes into the header value field through an unchecked int cast, and
        /// no body item is written.
        /// </summary>
        public int MakeGem_GEMRspOffline(Int64 nAck, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspOffline");
            send_msg.SetValue4Header((int)nAck);

            return rtn;
        }

        /// <summary>
        /// Same header-only layout as GEMRspOffline, under the name GEMRspOnline.
        /// </summary>
        public int MakeGem_GEMRspOnline(Int64 nAck, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            send_msg.SetMsgName4Header("GEMRspOnline");
            send_msg.SetValue4Header((int)nAck);

            return rtn;
        }

        /// <summary>
        /// Request under the caller's id. Body is L[2]{A name, U4 scan time}.
        /// </summary>
        public int MakeGem_GEMReqStartPolling(string sName, Int64 nScanTime, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            uint[] lda_v = new uint[1];

            send_msg.SetMsgId4Header((int)nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqStartPolling");

            rtn = send_msg.SetListItem(2);
            rtn = send_msg.SetAsciiItem(sName);

            lda_v[0] = (uint)Global.Convert_UInt(nScanTime);
            rtn = send_msg.SetU4Item(lda_v);

            return rtn;
        }

        /// <summary>
        /// Request with header id 0. Body is a one-child list that holds the ASCII name.
        /// </summary>
        public int MakeGem_GEMReqStopPolling(string sName, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(0);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            send_msg.SetMsgName4Header("GEMReqStopPolling");

            rtn = send_msg.SetListItem(1);
            rtn = send_msg.SetAsciiItem(sName);

            return rtn;
        }

        /// <summary>
        /// The transaction id is written twice: as the header id and as the U4 second child. Body
        /// is L[3]{A command, U4 transaction id, serialized value}.
        /// </summary>
        public int MakeGem_SendUserMessage(string sCommand, Int64 nTransId, XValue pVal, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            uint[] lda_v = new uint[1];

            int nBytes = 0;
            byte[] pbBuffer = null;

            send_msg.SetMsgId4Header((int)nTransId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            send_msg.SetMsgName4Header("SendUserMessage");

            // 2 + 1 = 3 children: command and transaction id, plus the value. With no value bytes,
            // only two are written and the method returns Global.EHI_ATTRIBUTE_INVALID.
            rtn = send_msg.SetListItem(2 + 1);

            rtn = send_msg.SetAsciiItem(sCommand);

            lda_v[0] = (uint)Global.Convert_UInt(nTransId);
            rtn = send_msg.SetU4Item(lda_v);

            nBytes = pVal.GetByteLength();
            if (nBytes > 0)
            {
                pbBuffer = new byte[nBytes];
                pVal.MakeSECS2Stream(ref pbBuffer, 0, nBytes);
                rtn = send_msg.SetUnknownItem(pbBuffer);
            }
            else
            {
                rtn = Global.EHI_ATTRIBUTE_INVALID;
            }

            return rtn;
        }

        /// <summary>
        /// Sent as a QUERY under the header name GetGEMObject. Body is L[2]{A object type, A object
        /// id}. nMsgId is already Int32, so no cast is needed.
        /// </summary>
        public int MakeGem_OpenGEMObject(string sObjType, string sObjID,Int32 nMsgId, ref XSecsMsg_C40_02.XSecsMsg send_msg)
        {
            int rtn = 0;

            send_msg.SetMsgId4Header(nMsgId);
            send_msg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_QUERY);
            send_msg.SetMsgName4Header("GetGEMObject");

            rtn = send_msg.SetListItem(2);
            rtn = send_msg.SetAsciiItem(sObjType);
            rtn = send_msg.SetAsciiItem(sObjID);

            return rtn;
        }

        /// <summary>
        /// The VID is cast straight to uint rather than going through Global.Convert_UInt. The
        /// unchecked cast keeps the low 32 bits, so -1 becomes 4294967295.
        /// </summary>
        public int MakeGem_GEMGetVariables(Int64 nMsgId, Int64 nVid, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;

            uint[] lda_v = new uint[1];

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            pSecsMsg.SetMsgName4Header("GEMGetVariables");

            lda_v[0] = (uint)nVid;
            rtn = pSecsMsg.SetU4Item(lda_v);

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{U4 event id, L[n]{L[2]{U4 VID, A value}}}. No item status is kept, so the
        /// method returns 0. The ids use the same unchecked uint casts as GEMGetVariables.
        /// </summary>
        public int MakeGem_GEMSetEventEx(Int64 nMsgId, Int64 nEventId, Int64 nCnt, Int64[] pnVids, string[] psValues, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;

            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            int i_v;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY);
            pSecsMsg.SetMsgName4Header("GEMSetEventEx");

            pSecsMsg.SetListItem(2);

            lda_v[0] = (uint)nEventId;
            pSecsMsg.SetU4Item(lda_v);

            pSecsMsg.SetListItem((int)(Int16)nCnt);

            for (i_v = 0; i_v < nCnt; i_v++)
            {
                pSecsMsg.SetListItem(2);

                lda_v[0] = (uint)pnVids[i_v];
                pSecsMsg.SetU4Item(lda_v);

                s_v = psValues[i_v];
                pSecsMsg.SetAsciiItem(s_v);
            }

            return rtn;
        }

        /// <summary>
        /// Request whose body is L[4]{A path, A PPID, A version, L[0]}. The four items must keep
        /// this order.
        /// </summary>
        public int MakeGem_GEMReqEnhancedPPSend(string sPpPath, string sPpid, string sVersion, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            string s_v = string.Empty;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            pSecsMsg.SetMsgName4Header("GEMReqEnhancedPPSend");

            pSecsMsg.SetListItem(4);

            s_v = sPpPath;
            pSecsMsg.SetAsciiItem(s_v);

            s_v = sPpid;
            pSecsMsg.SetAsciiItem(s_v);

            s_v = sVersion;
            pSecsMsg.SetAsciiItem(s_v);

            // The fourth child is an empty list, written to complete the L[4] count.
            pSecsMsg.SetListItem(0);

            return rtn;
        }

        /// <summary>
        /// Response body is L[2]{A PPID, I4 result}. The result is narrowed by a plain unchecked
        /// int cast, so only its low 32 bits are sent.
        /// </summary>
        public int MakeGem_GEMRspEnhancedPPSend(Int64 nMsgId, string sPpid, Int64 nResult, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            int[] la_v = new int[1];
            string s_v = string.Empty;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            pSecsMsg.SetMsgName4Header("GEMRspEnhancedPPSend");

            pSecsMsg.SetListItem(2);

            s_v = sPpid;
            pSecsMsg.SetAsciiItem(s_v);

            la_v[0] = (int)nResult;
            pSecsMsg.SetI4Item(la_v);

            return rtn;
        }

        /// <summary>
        /// The body is the bare ASCII PPID; no status is kept, so the method returns 0.
        /// </summary>
        public int MakeGem_GEMReqEnhancedPP(string sPpid, Int64 nMsgId, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            string s_v = string.Empty;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_REQUEST);
            pSecsMsg.SetMsgName4Header("GEMReqEnhancedPP");

            s_v = sPpid;
            pSecsMsg.SetAsciiItem(s_v);

            return rtn;
        }

        /// <summary>
        /// Response body is L[5]{I4 result, A path, A PPID, A version, L[0]}. The result comes
        /// first here, unlike GEMRspEnhancedPPSend.
        /// </summary>
        public int MakeGem_GEMRspEnhancedPP(Int64 nMsgId, Int64 nResult, string sPpPath, string sPpid, string sVersion, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            int[] la_v = new int[1];
            string s_v = string.Empty;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            pSecsMsg.SetMsgName4Header("GEMRspEnhancedPP");

            pSecsMsg.SetListItem(5);

            la_v[0] = (int)nResult;
            pSecsMsg.SetI4Item(la_v);

            s_v = sPpPath;
            pSecsMsg.SetAsciiItem(s_v);

            s_v = sPpid;
            pSecsMsg.SetAsciiItem(s_v);

            s_v = sVersion;
            pSecsMsg.SetAsciiItem(s_v);

            pSecsMsg.SetListItem(0);

            return rtn;
        }

        /// <summary>
        /// Body is L[2]{I4 result, L[n]{L[3]{A PPID, U4 length, A version}}}, built from three
        /// arrays read at the same index.
        /// </summary>
        public int MakeGem_GEMRspEnhancedPPList(Int64 nMsgId, Int64 nResult, Int64 nCount, string[] psPpIDs, Int64[] pnLengths, string[] psVersions, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            int[] la_v = new int[1];
            uint[] lda_v = new uint[1];
            string s_v = string.Empty;

            int i_v;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            pSecsMsg.SetMsgName4Header("GEMRspEnhancedPPList");

            pSecsMsg.SetListItem(2);

            la_v[0] = (int)nResult;
            pSecsMsg.SetI4Item(la_v);

            // Unlike the older list methods, the count is cast straight to int without passing
            // through Int16.
            pSecsMsg.SetListItem((int)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                pSecsMsg.SetListItem(3);

                s_v = psPpIDs[i_v];
                pSecsMsg.SetAsciiItem(s_v);

                lda_v[0] = (uint)pnLengths[i_v];
                pSecsMsg.SetU4Item(lda_v);

                s_v = psVersions[i_v];
                pSecsMsg.SetAsciiItem(s_v);
            }
            return rtn;
        }

        /// <summary>
        /// Body is L[2]{I4 overall result, L[n]{L[2]{A PPID, I4 per-recipe result}}}. la_v carries
        /// both the overall result and each per-recipe result in turn.
        /// </summary>
        public int MakeGem_GEMRspEnhancedPPDelete(Int64 nMsgId, Int64 nResult, Int64 nCount, string[] psPpIDs, Int64[] pnResults, ref XSecsMsg_C40_02.XSecsMsg pSecsMsg)
        {
            int rtn = 0;
            int[] la_v = new int[1];
            string s_v = string.Empty;

            int i_v;

            pSecsMsg.SetMsgId4Header((int)nMsgId);
            pSecsMsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_RESPONSE);
            pSecsMsg.SetMsgName4Header("GEMRspEnhancedPPDelete");

            pSecsMsg.SetListItem(2);

            la_v[0] = (int)nResult;
            pSecsMsg.SetI4Item(la_v);

            pSecsMsg.SetListItem((int)nCount);

            for (i_v = 0; i_v < nCount; i_v++)
            {
                pSecsMsg.SetListItem(2);

                s_v = psPpIDs[i_v];
                pSecsMsg.SetAsciiItem(s_v);

                la_v[0] = (int)pnResults[i_v];
                pSecsMsg.SetI4Item(la_v);
            }
            return rtn;
        }
      //==============================================================
    }
}
