using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Builds control job messages in the manner of LEnPj: each method writes the header (message
    /// id, type, name) and then the body items in a fixed order, which the receiver reads by
    /// position. Every item call overwrites result, so only the status of the last item is
    /// returned.
    /// </summary>
    class LEnCj
    {

        /// <summary>
        /// Body: L,4 &lt;A CJobID&gt; &lt;U1 Command&gt; &lt;A CPName&gt; &lt;A CPVal&gt;. The command is
        /// narrowed through Convert_Byte.
        /// </summary>
        public Int32 MakeCj_CJReqCommand(string sCJobID, long nCommand, string sCPName, string sCPVal, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            byte[] buff = new byte[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqCommand");

            result = sendmsg.SetListItem(4);
            result = sendmsg.SetAsciiItem(sCJobID);
            buff[0] = Global.Convert_Byte(nCommand);
            result = sendmsg.SetU1Item(buff);
            result = sendmsg.SetAsciiItem(sCPName);
            result = sendmsg.SetAsciiItem(sCPVal);
            return result;
        }

        public Int32 MakeCj_CJReqGetJob(string sCJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqGetJob");

            // <A CJobID>
            result = sendmsg.SetAsciiItem(sCJobID);
            return result;
        }

        public Int32 MakeCj_CJReqGetAllJobID(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqGetAllJobID");

            return result;
        }

        /// <summary>
        /// Body: L,3 &lt;A CJobID&gt; &lt;U1 StartMethod&gt; L,n &lt;A PRJobID&gt;. psPRJobID needs at least
        /// nCountPRJob elements; the count is cast to short.
        /// </summary>
        public Int32 MakeCj_CJReqCreate(string sCJobID, long nStartMethod, long nCountPRJob, string[] psPRJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            byte[] buff = new byte[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqCreate");

            result = sendmsg.SetListItem(3);
            result = sendmsg.SetAsciiItem(sCJobID);
            buff[0] = Global.Convert_Byte(nStartMethod);
            result = sendmsg.SetU1Item(buff);

            result = sendmsg.SetListItem((short)nCountPRJob);
            for (; i < nCountPRJob; i++)
            {
                result = sendmsg.SetAsciiItem(psPRJobID[i]);
            }
            return result;
        }

        public Int32 MakeCj_CJReqSelect(string sCJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqSelect");

            // <A CJobID>
            result = sendmsg.SetAsciiItem(sCJobID);
            return result;
        }

        public Int32 MakeCj_CJReqHOQJob(string sCJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJReqHOQJob");
            // <A CJobID>
            result = sendmsg.SetAsciiItem(sCJobID);
            return result;
        }

        /// <summary>
        /// Sent as a notification. The same entry layout is expected for each control job in the
        /// reply to CJGetAllJobInfo. psPRJobID needs at least nCountPRJob elements.
        /// </summary>
        public Int32 MakeCj_CJSetJobInfo(string sCJobID, long nState, long nStartMethod, long nCountPRJob, string[] psPRJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            Int32 i = 0;
            byte[] buff = new byte[1];
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("CJSetJobInfo");

            // L,4 <A CJobID> <U1 State> <U1 StartMethod> L,n <A PRJobID>
            result = sendmsg.SetListItem(4);
            result = sendmsg.SetAsciiItem(sCJobID);
            buff[0] = Global.Convert_Byte(nState);
            result = sendmsg.SetU1Item(buff);
            buff[0] = Global.Convert_Byte(nStartMethod);
            result = sendmsg.SetU1Item(buff);

            result = sendmsg.SetListItem((short)nCountPRJob);
            for (; i < nCountPRJob; i++)
            {
                result = sendmsg.SetAsciiItem(psPRJobID[i]);
            }

            return result;
        }

        public Int32 MakeCj_CJDelJobInfo(string sCJobID, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("CJDelJobInfo");
            result = sendmsg.SetAsciiItem(sCJobID);
            return result;
        }

        public Int32 MakeCj_CJDelAllJobInfo(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_SND);
            sendmsg.SetMsgName4Header("CJDelAllJobInfo");
            return result;
        }

        /// <summary>
        /// Carries no body. The answer is a CJGetHOQJob message holding the head-of-queue job ID.
        /// </summary>
        public Int32 MakeCj_CJGetHOQJob(ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_REQ);
            sendmsg.SetMsgName4Header("CJGetHOQJob");
            return result;
        }

        /// <summary>
        /// Uses the RES type with the caller's id, like PJGetAllJobInfo, and carries no body.
        /// </summary>
        public Int32 MakeCj_CJGetAllJobInfo(long nMsgId, ref XSecsMsg sendmsg)
        {
            Int32 result = 0;
            sendmsg.SetMsgId4Header((Int32)nMsgId);
            sendmsg.SetMsgType4Header(XSecsMsgType.E_MSGTYPE_RES);
            sendmsg.SetMsgName4Header("CJGetAllJobInfo");
            return result;
        }
    }
}
