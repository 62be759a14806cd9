/*
 * Fills a caller-supplied XSecsMsg with a named SECS-II message that carries a module or equipment
 * state: each method sets the header, then appends a list header followed by its items in a fixed
 * order. Both methods always return 0.
 */
using System;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    class LEnEpt
    {

        public int MakeEpt_EPTSetModuleState(String sModuleName, Int64 nState,
            String sTaskName, Int64 nBlockedReasonCode, String sBlockedReasonDesc, ref XSecsMsg sendmsg)
        {
            int funcRet = 0;
            // Single-byte buffer reused for every U1 item, since each Int64 value is turned into
            // one Byte by Global.Convert_Byte.
            Byte[] baData = new Byte[1];

            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.SECSII);
            sendmsg.SetMsgName4Header("EPTSetModuleState");

            // The count 5 matches the items appended next: module name, state, task name, reason
            // code and description.
            sendmsg.SetListItem(5);
            sendmsg.SetAsciiItem(sModuleName);
            baData[0] = Global.Convert_Byte(nState);
            sendmsg.SetU1Item(baData);
            sendmsg.SetAsciiItem(sTaskName);
            baData[0] = Global.Convert_Byte(nBlockedReasonCode);
            sendmsg.SetU1Item(baData);
            sendmsg.SetAsciiItem(sBlockedReasonDesc);

            return funcRet;
        }


        public int MakeEpt_EPTSetEquipmentState(Int64 nState,
            Int64 nBlockedReasonCode, String sBlockedReasonDesc, ref XSecsMsg sendmsg)
        {
            int funcRet = 0;
            Byte[] baData = new Byte[1];

            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsgType.SECSII);
            sendmsg.SetMsgName4Header("EPTSetEquipmentState");

            // The count 3 matches the items that follow: state, reason code and description, with
            // no module or task name.
            sendmsg.SetListItem(3);
            baData[0] = Global.Convert_Byte(nState);
            sendmsg.SetU1Item(baData);
            baData[0] = Global.Convert_Byte(nBlockedReasonCode);
            sendmsg.SetU1Item(baData);
            sendmsg.SetAsciiItem(sBlockedReasonDesc);

            return funcRet;
        }
    }
}
