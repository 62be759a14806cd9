/*
 * Builds process-job messages and keeps a small name/value parameter store. LEnPj fills a
 * caller-supplied XSecsMsg: it sets the header id, type and name, then appends SECS items in the
 * order the message layout needs. Requests and sends use header id 0, while responses take the
 * caller's nMsgId. Each builder returns only the code from its last Set call, because earlier
 * codes are overwritten. LGEMParamManager keeps _tItem entries in one list, and only its public
 * methods take the lock.
 */
using System;
using System.Collections.Generic;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Each method writes into the passed message and keeps no state of its own, so one instance
    /// can be shared. The message should be empty when passed in, because items are appended in
    /// call order.
    /// </summary>
    class LEnPj
    {

        /// <summary>
        /// Header only, with no body items, so the returned 0 is never changed.
        /// </summary>
        public Int32 MakePj_PJReqGetSpace(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("PJReqGetSpace");
            return result;
        }


        /// <summary>
        /// Body: list header, job id, then the command as U2. The long command is narrowed through
        /// Convert_UInt16.
        /// </summary>
        public Int32 MakePj_PJReqCommand(long nCommand, string sPjID, ref XSecsMsg sendmsg)
        {
            // Holds the return of whichever Set call ran last, and that value is what the method
            // returns.
            Int32 result = 0;
            UInt16[] buff = new UInt16[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("PJReqCommand");

            result = sendmsg.SetListItem((int)GEM_PJREQCOMMAND.E_REQCOMMAND);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nCommand);
            result = sendmsg.SetU2Item(buff);
            return result;
        }


        /// <summary>
        /// The body is a single ASCII job id with no enclosing list, unlike the command request.
        /// </summary>
        public Int32 MakePj_PJReqGetJob(string sPjID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("PJReqGetJob");

            result = sendmsg.SetAsciiItem(sPjID);
            return result;
        }

        /// <summary>
        /// Header only, so the result stays 0.
        /// </summary>
        public Int32 MakePj_PJReqGetAllJobID(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("PJReqGetAllJobID");

            return result;
        }

        /// <summary>
        /// Body order: outer list, job id, three U2 values (format, auto-start, order), a list of
        /// material entries, then a recipe list. The recipe list holds the method, the recipe id
        /// and a list of name/value pairs. psMaterialID needs at least nMaterialCount entries, and
        /// psRcpParNM and psRcpParVal need at least nRcpParCount.
        /// </summary>
        public Int32 MakePj_PJReqCreate(string sPjID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMaterialCount, string[] psMaterialID, string[] psSlotInfo, long nRcpMethod,
    string sRcpID, long nRcpParCount, string[] psRcpParNM, string[] psRcpParVal, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("PJReqCreate");

            result = sendmsg.SetListItem((int)GEM_PJREQCREATE.E_REQCREATE);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nMtrlFormat);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nAutoStart);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nMtrlOrder);
            result = sendmsg.SetU2Item(buff);
            // The material list's length is the count cast to short, and the loop must then add
            // exactly that many entries.
            result = sendmsg.SetListItem((short)nMaterialCount);
            i = 0;
            string str;
            for (; i < nMaterialCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJREQCREATE.E_REQCREATE_MTRLOBJ);
                str = psMaterialID[i];
                result = sendmsg.SetAsciiItem(str);
                // psSlotInfo is read only for the slot-info format. For other formats an empty
                // ASCII item keeps each entry at two items, so psSlotInfo may be null then.
                if (nMtrlFormat == (long)GEM_PJMTRLFORMAT.E_PJ_MTRLFORMAT_SLOTINFO)
                {
                    str = psSlotInfo[i];
                    result = sendmsg.SetAsciiItem(str);
                }
                else
                {
                    str = "";
                    result = sendmsg.SetAsciiItem(str);
                }
            }

            // The recipe list starts right after the last material entry, so the material loop
            // must finish first.
            result = sendmsg.SetListItem((int)GEM_PJREQCREATE.E_REQCREATE_RCPOBJ);
            buff[0] = Global.Convert_UInt16(nRcpMethod);
            result = sendmsg.SetU2Item(buff);
            result = sendmsg.SetAsciiItem(sRcpID);
            // Each parameter becomes a two-item list of ASCII name and ASCII value. With a count
            // of 0, an empty list is written and the arrays are not read.
            result = sendmsg.SetListItem((short)nRcpParCount);
            i = 0;
            for (; i < nRcpParCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJREQCREATE.E_REQCREATE_RCPVAR);
                str = psRcpParNM[i];
                result = sendmsg.SetAsciiItem(str);
                str = psRcpParVal[i];
                result = sendmsg.SetAsciiItem(str);
            }
            return result;
        }


        /// <summary>
        /// Response body: outer list, a list of nCount job ids, the result as I4, then nErrCount
        /// error entries, each a U2 code followed by ASCII text.
        /// </summary>
        public Int32 MakePj_PJRspVerify(long nMsgId, long nCount, string[] psPjID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            Int32[] pchanger = new Int32[1];
            // The header id comes from nMsgId cast to Int32, and the type is RSP rather than REQ.
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RSP);
            sendmsg.SetMsgName4Header("PJRspVerify");

            result = sendmsg.SetListItem((int)GEM_PJRSPVERIFY.E_RSPVERIFY);
            result = sendmsg.SetListItem((short)nCount);
            i = 0;
            string str;
            for (; i < nCount; i++)
            {
                str = psPjID[i];
                result = sendmsg.SetAsciiItem(str);
            }
            // The result is sent as signed I4, while the error codes below are sent as U2.
            pchanger[0] = Global.Convert_Int(nResult);
            result = sendmsg.SetI4Item(pchanger);
            // pnErrCode and psErrText are read in parallel at the same index, so both need at
            // least nErrCount elements.
            result = sendmsg.SetListItem((short)nErrCount);
            i = 0;
            for (; i < nErrCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJRSPVERIFY.E_RSPVERIFY_ERROBJ);
                buff[0] = Global.Convert_UInt16(pnErrCode[i]);
                result = sendmsg.SetU2Item(buff);
                str = psErrText[i];
                result = sendmsg.SetAsciiItem(str);
            }
            return result;
        }


        /// <summary>
        /// Sent as SND with id 0. Body: list, job id, then the state as U2.
        /// </summary>
        public Int32 MakePj_PJSetState(string sPjID, long nState, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            UInt16[] buff = new UInt16[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJSetState");

            result = sendmsg.SetListItem((int)GEM_PJSETSTATE.E_SETSTATE);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nState);
            result = sendmsg.SetU2Item(buff);
            return result;
        }

        /// <summary>
        /// SND message whose body is only the ASCII job id.
        /// </summary>
        public Int32 MakePj_PJSettingUpCompt(string sPjID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJSettingUpCompt");
            result = sendmsg.SetAsciiItem(sPjID);
            return result;
        }

        /// <summary>
        /// Uses type RES rather than RSP, with the caller's id and no body.
        /// </summary>
        public Int32 MakePj_PJGetAllJobInfo(long nMsgId, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RES);
            sendmsg.SetMsgName4Header("PJGetAllJobInfo");

            return result;
        }


        /// <summary>
        /// SND message carrying only the job id.
        /// </summary>
        public Int32 MakePj_PJDelJobInfo(string sPjID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJDelJobInfo");
            result = sendmsg.SetAsciiItem(sPjID);
            return result;
        }


        /// <summary>
        /// Header only, with no job id.
        /// </summary>
        public Int32 MakePj_PJDelAllJobInfo(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJDelAllJobInfo");
            return result;
        }


        /// <summary>
        /// The same item layout as MakePj_PJReqCreate, but sent as SND under the name PJSetJobInfo,
        /// with list sizes taken from GEM_PJSETJOBINFO. It follows the same slot-info rule.
        /// </summary>
        public Int32 MakePj_PJSetJobInfo(string sPjID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMaterialCount, string[] psMaterialID, string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParNM,
            string[] psRcpParVal, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJSetJobInfo");

            result = sendmsg.SetListItem((int)GEM_PJSETJOBINFO.E_SETJOBINFO);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nMtrlFormat);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nAutoStart);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nMtrlOrder);
            result = sendmsg.SetU2Item(buff);

            result = sendmsg.SetListItem((short)nMaterialCount);
            i = 0;
            string str;
            for (; i < nMaterialCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJSETJOBINFO.E_SETJOBINFO_MTRLOBJ);
                str = psMaterialID[i];
                result = sendmsg.SetAsciiItem(str);
                if (nMtrlFormat == (long)GEM_PJMTRLFORMAT.E_PJ_MTRLFORMAT_SLOTINFO)
                {
                    str = psSlotInfo[i];
                    result = sendmsg.SetAsciiItem(str);
                }
                else
                {
                    str = "";
                    result = sendmsg.SetAsciiItem(str);
                }
            }

            result = sendmsg.SetListItem((int)GEM_PJSETJOBINFO.E_SETJOBINFO_RCPOBJ);
            buff[0] = Global.Convert_UInt16(nRcpMethod);
            result = sendmsg.SetU2Item(buff);
            result = sendmsg.SetAsciiItem(sRcpID);
            result = sendmsg.SetListItem((short)nRcpParCount);
            i = 0;
            for (; i < nRcpParCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJSETJOBINFO.E_SETJOBINFO_RCPVAR);
                str = psRcpParNM[i];
                result = sendmsg.SetAsciiItem(str);
                str = psRcpParVal[i];
                result = sendmsg.SetAsciiItem(str);
            }

            return result;
        }

        /// <summary>
        /// SND message carrying only the job id.
        /// </summary>
        public Int32 MakePj_PJSettingUpStart(string sPjID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJSettingUpStart");
            result = sendmsg.SetAsciiItem(sPjID);
            return result;
        }


        /// <summary>
        /// Body: list, job id, the command echoed as U2, the result as I4, then the error list.
        /// </summary>
        public Int32 MakePj_PJRspCommand(long nMsgId, long nCommand, string sPjID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            Int32[] pchanger = new Int32[1];
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RSP);
            sendmsg.SetMsgName4Header("PJRspCommand");
            result = sendmsg.SetListItem((int)GEM_PJRSPCOMMAND.E_RSPCOMMAND);

            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nCommand);
            result = sendmsg.SetU2Item(buff);

            pchanger[0] = Global.Convert_Int(nResult);
            result = sendmsg.SetI4Item(pchanger);

            result = sendmsg.SetListItem((short)nErrCount);
            i = 0;
            for (; i < nErrCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJRSPCOMMAND.E_RSPCOMMAND_ERROBJ);
                buff[0] = Global.Convert_UInt16(pnErrCode[i]);
                result = sendmsg.SetU2Item(buff);
                string str = psErrText[i];
                result = sendmsg.SetAsciiItem(str);
            }
            return result;
        }

        /// <summary>
        /// Like MakePj_PJRspCommand without the command item: job id, I4 result, then error
        /// entries.
        /// </summary>
        public Int32 MakePj_PJRspSetRcpVariable(long nMsgId, string sPjID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            Int32[] pchanger = new Int32[1];
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RSP);
            sendmsg.SetMsgName4Header("PJRspSetRcpVariable");

            result = sendmsg.SetListItem((int)GEM_PJRSPSETRCPVARIABLE.E_RSPSETRCPVARIABLE);
            result = sendmsg.SetAsciiItem(sPjID);
            pchanger[0] = Global.Convert_Int(nResult);
            result = sendmsg.SetI4Item(pchanger);
            result = sendmsg.SetListItem((short)nErrCount);
            i = 0;
            for (; i < nErrCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJRSPSETRCPVARIABLE.E_RSPSETRCPVARIABLE_ERROBJ);
                buff[0] = Global.Convert_UInt16(pnErrCode[i]);
                result = sendmsg.SetU2Item(buff);
                string str = psErrText[i];
                result = sendmsg.SetAsciiItem(str);
            }
            return result;
        }

        /// <summary>
        /// Same layout as MakePj_PJRspVerify (job id list, I4 result, error list) under a different
        /// name and list constants.
        /// </summary>
        public Int32 MakePj_PJRspSetStartMethod(long nMsgId, long nCount, string[] psPjID, long nResult, long nErrCount,
                long[] pnErrCode, string[] psErrText, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            Int32[] pchanger = new Int32[1];
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RSP);
            sendmsg.SetMsgName4Header("PJRspSetStartMethod");

            result = sendmsg.SetListItem((int)GEM_PJRSPSETSTARTMETHOD.E_RSPSETSTARTMETHOD);
            result = sendmsg.SetListItem((short)nCount);
            i = 0;
            string str;
            for (; i < nCount; i++)
            {
                str = psPjID[i];
                result = sendmsg.SetAsciiItem(str);
            }
            pchanger[0] = Global.Convert_Int(nResult);
            result = sendmsg.SetI4Item(pchanger);
            result = sendmsg.SetListItem((short)nErrCount);
            i = 0;
            for (; i < nErrCount; i++)
            {
                result = sendmsg.SetListItem((int)GEM_PJRSPSETSTARTMETHOD.E_RSPSETSTARTMETHOD_ERROBJ);
                buff[0] = Global.Convert_UInt16(pnErrCode[i]);
                result = sendmsg.SetU2Item(buff);
                str = psErrText[i];
                result = sendmsg.SetAsciiItem(str);
            }
            return result;
        }

        /// <summary>
        /// Body is only the I4 result, with no enclosing list.
        /// </summary>
        public Int32 MakePj_PJRspSetMtrlOrder(long nMsgId, long nResult, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32[] pchanger = new Int32[1];
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RSP);
            sendmsg.SetMsgName4Header("PJRspSetMtrlOrder");
            pchanger[0] = Global.Convert_Int(nResult);
            result = sendmsg.SetI4Item(pchanger);
            return result;
        }


        /// <summary>
        /// Recipe parameter values come as XValue objects, each written as a raw SECS-II item. This
        /// lets a value carry any item type instead of ASCII only.
        /// </summary>
        public Int32 MakePj_PJReqCreateEx(string sPjID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMaterialCount, string[] psMaterialID,
            string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParNM, XValue[] pxRcpParVal, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            long siz = 0;
            byte[] pBuf = null;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            // The header name is the same as in MakePj_PJReqCreate, so the receiver cannot tell
            // the two variants apart by name.
            sendmsg.SetMsgName4Header("PJReqCreate");

            result = sendmsg.SetListItem((Int32)GEM_PJREQCREATE.E_REQCREATE);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nMtrlFormat);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nAutoStart);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nMtrlOrder);
            result = sendmsg.SetU2Item(buff);

            result = sendmsg.SetListItem((short)nMaterialCount);
            i = 0;
            string sTmp;
            for (; i < nMaterialCount; i++)
            {
                result = sendmsg.SetListItem((Int32)GEM_PJREQCREATE.E_REQCREATE_MTRLOBJ);
                sTmp = psMaterialID[i];
                result = sendmsg.SetAsciiItem(sTmp);
                // Unlike MakePj_PJReqCreate, slot info is written for every material whatever
                // nMtrlFormat is, so psSlotInfo must hold nMaterialCount entries.
                sTmp = psSlotInfo[i];
                result = sendmsg.SetAsciiItem(sTmp);
            }
            result = sendmsg.SetListItem((Int32)GEM_PJREQCREATE.E_REQCREATE_RCPOBJ);
            buff[0] = Global.Convert_UInt16(nRcpMethod);
            result = sendmsg.SetU2Item(buff);
            result = sendmsg.SetAsciiItem(sRcpID);

            result = sendmsg.SetListItem((short)nRcpParCount);
            i = 0;
            for (; i < nRcpParCount; i++)
            {
                result = sendmsg.SetListItem((Int32)GEM_PJREQCREATE.E_REQCREATE_RCPVAR);
                sTmp = psRcpParNM[i];
                result = sendmsg.SetAsciiItem(sTmp);

                // The XValue's encoded length sizes a fresh buffer, and MakeSECS2Stream fills it
                // from offset 0 up to that length.
                siz = (pxRcpParVal[i]).GetByteLength();
                if (siz > 0)
                {
                    pBuf = new byte[siz];
                }
                (pxRcpParVal[i]).MakeSECS2Stream(ref pBuf, 0,
                    (Int32)siz);
                // The encoded bytes are appended as-is, as the second item of the parameter's
                // name/value list.
                result = sendmsg.SetUnknownItem(pBuf);

            }

            return result;
        }

        /// <summary>
        /// SND counterpart of MakePj_PJReqCreateEx: the same layout and XValue encoding, but named
        /// PJSetJobInfo with list sizes from GEM_PJSETJOBINFO.
        /// </summary>
        public Int32 MakePj_PJSetJobInfoEx(string sPjID, long nMtrlFormat, long nAutoStart, long nMtrlOrder, long nMaterialCount, string[] psMaterialID,
            string[] psSlotInfo, long nRcpMethod, string sRcpID, long nRcpParCount, string[] psRcpParNM, XValue[] pxRcpParVal, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            UInt16[] buff = new UInt16[1];
            long siz = 0;
            byte[] pBuf = null;

            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("PJSetJobInfo");

            result = sendmsg.SetListItem((Int32)GEM_PJSETJOBINFO.E_SETJOBINFO);
            result = sendmsg.SetAsciiItem(sPjID);
            buff[0] = Global.Convert_UInt16(nMtrlFormat);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nAutoStart);
            result = sendmsg.SetU2Item(buff);
            buff[0] = Global.Convert_UInt16(nMtrlOrder);
            result = sendmsg.SetU2Item(buff);

            result = sendmsg.SetListItem((short)nMaterialCount);
            i = 0;
            string sTmp;
            for (; i < nMaterialCount; i++)
            {
                result = sendmsg.SetListItem((Int32)GEM_PJSETJOBINFO.E_SETJOBINFO_MTRLOBJ);
                sTmp = psMaterialID[i];
                result = sendmsg.SetAsciiItem(sTmp);
                sTmp = psSlotInfo[i];
                result = sendmsg.SetAsciiItem(sTmp);
            }

            result = sendmsg.SetListItem((Int32)GEM_PJSETJOBINFO.E_SETJOBINFO_RCPOBJ);
            buff[0] = Global.Convert_UInt16(nRcpMethod);
            result = sendmsg.SetU2Item(buff);
            result = sendmsg.SetAsciiItem(sRcpID);

            result = sendmsg.SetListItem((short)nRcpParCount);
            i = 0;
            for (; i < nRcpParCount; i++)
            {
                result = sendmsg.SetListItem((Int32)GEM_PJSETJOBINFO.E_SETJOBINFO_RCPVAR);
                sTmp = psRcpParNM[i];
                result = sendmsg.SetAsciiItem(sTmp);

                siz = (pxRcpParVal[i]).GetByteLength();
                if (siz > 0)
                {
                    pBuf = new byte[siz];
                }
                (pxRcpParVal[i]).MakeSECS2Stream(ref pBuf, 0,
                    (Int32)siz);
                result = sendmsg.SetUnknownItem(pBuf);
            }

            return result;
        }
    }
    /// <summary>
    /// One name/value pair held by LGEMParamManager.
    /// </summary>
    class _tItem
    {
        public string sNames;
        public string sValue;
    }
    /// <summary>
    /// Names are matched with string equality, and the first match in insertion order wins.
    /// </summary>
    class LGEMParamManager
    {
        /// <summary>
        /// Read and written without its own lock, so it is guarded only by the lock taken in
        /// SetParam and GetParam.
        /// </summary>
        List<_tItem> m_pLstParams = new List<_tItem>();

        private void AddItem(_tItem pSender)
        {
            if (pSender == null)
            {
                return;
            }

            m_pLstParams.Add(pSender);
        }


        /// <summary>
        /// Linear scan that reports whether any entry has exactly this name.
        /// </summary>
        private bool ChkItem(string sParamName)
        {
            bool bResult = false;

            foreach (_tItem it in m_pLstParams)
            {
                if (it.sNames == sParamName)
                {
                    bResult = true;
                    break;
                }
            }

            return bResult;
        }


        /// <summary>
        /// Returns the first entry whose name equals sParamName, or null when there is none.
        /// </summary>
        private _tItem GetItem(string sParamName)
        {
            _tItem pTmp = null;

            foreach (_tItem it in m_pLstParams)
            {
                if (it.sNames == sParamName)
                {
                    pTmp = it;
                    break;
                }
            }

            return pTmp;
        }


        /// <summary>
        /// Updates the value in place when the name exists, so SetParam never adds a second entry
        /// for the same name. For example, setting A=1 and then A=2 leaves one entry with value 2.
        /// </summary>
        public void SetParam(string sParamName, string sParamValue)
        {
            lock (this)
            {
                _tItem pItem = GetItem(sParamName);
                if (pItem != null)
                {
                    pItem.sNames = sParamName;
                    pItem.sValue = sParamValue;
                }
                else
                {
                    pItem = new _tItem();
                    pItem.sNames = sParamName;
                    pItem.sValue = sParamValue;

                    this.AddItem(pItem);
                }
            }

        }

        /// <summary>
        /// On a hit, returns 0 and writes the value. On a miss, sParamValue is left untouched.
        /// </summary>
        public Int16 GetParam(string sParamName, ref string sParamValue)
        {
            Int16 nResult = 0;

            lock (this)
            {
                _tItem pItem = GetItem(sParamName);
                if (pItem != null)
                {
                    sParamValue = pItem.sValue;
                }
                else
                {
                    // The caller must check this code, since sParamValue still holds whatever it
                    // held before the call.
                    nResult = Global.EHI_INVALID_PARAMETER;
                }

            }

            return nResult;
        }

    }
}
