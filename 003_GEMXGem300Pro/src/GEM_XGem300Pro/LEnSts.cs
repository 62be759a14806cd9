namespace GEM_XGem300Pro
{
    /// <summary>
    /// Builds the substrate-tracking messages sent to the host engine, in the manner of LEnCms:
    /// every method fills the header (id, type, name) first and then appends body items
    /// depth-first, in exactly the order shown in the layout comment above each body.
    /// </summary>
    internal class LEnSts
    {

        /// <summary>
        /// Primary report with id 0; the substrate is now at the substrate location.
        /// </summary>
        public int MakeSts_STSSetSubstLocationInfo(string sSubstLocID, string sSubstrateID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSSetSubstLocationInfo");

            // "L",2
            //    <A	SubstLocID>
            //    <A	SubstrateID>

            nRtnValue = sendmsg.SetListItem(2);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            return nRtnValue;
        }

        /// <summary>
        /// Same layout as STSSetSubstLocationInfo, for a batch location.
        /// </summary>
        public int MakeSts_STSSetBatchLocationInfo(string sBatchLocID, string sSubstrateID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSSetBatchLocationInfo");

            // "L",2
            //    <A	BatchLocID>
            //    <A	SubstrateID>

            nRtnValue = sendmsg.SetListItem(2);
            nRtnValue = sendmsg.SetAsciiItem(sBatchLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            return nRtnValue;
        }

        /// <summary>
        /// One state for one substrate. sMsgName selects the state machine: STSSetTransport or
        /// STSSetProcessing. The state travels as a single U1 byte.
        /// </summary>
        public int MakeSts_STSSetState(string sMsgName, string sSubstLocID, string sSubstrateID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            byte[] pbyDataPtr = new byte[1];

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header(sMsgName);

            // "L",3
            //    <A	SubstLocID>
            //    <A	SubstrateID>
            //    <U1	State>

            nRtnValue = sendmsg.SetListItem(3);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            pbyDataPtr[0] = Global.Convert_Byte(nState);
            nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

            return nRtnValue;
        }

        /// <summary>
        /// One state for nCount substrates. sMsgName selects the state machine:
        /// STSSetBatchTransport or STSSetBatchProcessing. psSubstLocID and psSubstrateID need at
        /// least nCount paired elements.
        /// </summary>
        public int MakeSts_STSSetBatchState(string sMsgName, long nCount, string[] psSubstLocID, string[] psSubstrateID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;
            int i;

            byte[] pbyDataPtr = new byte[1];

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header(sMsgName);

            // "L",2
            //    "L",n
            //        "L",2
            //           <A	SubstLocID>
            //           <A	SubstrateID>
            //    <U1	State>

            nRtnValue = sendmsg.SetListItem(2);
            nRtnValue = sendmsg.SetListItem((short)(nCount));

            for (i = 0; i < nCount; i++)
            {
                nRtnValue = sendmsg.SetListItem(2);
                nRtnValue = sendmsg.SetAsciiItem(psSubstLocID[i]);
                nRtnValue = sendmsg.SetAsciiItem(psSubstrateID[i]);
            }

            pbyDataPtr[0] = Global.Convert_Byte(nState);
            nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

            return nRtnValue;
        }

        /// <summary>
        /// Header only, with no body.
        /// </summary>
        public int MakeSts_STSDelAllSubstrateInfo(ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSDelAllSubstrateInfo");

            return nRtnValue;
        }

        /// <summary>
        /// The body is a single ASCII substrate id with no list wrapper. sMsgName is
        /// STSDelSubstrateInfo or STSSetMaterialArrived.
        /// </summary>
        public int MakeSts_STSSubstrateID(string sMsgName, string sSubstrateID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header(sMsgName);

            // <A	SubstrateID>

            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            return nRtnValue;
        }

        /// <summary>
        /// One full substrate record. The same entry layout is expected for each substrate in the
        /// reply to STSGetAllSubstrateInfo.
        /// </summary>
        public int MakeSts_STSSetSubstrateInfo(string sSubstLocID, string sSubstrateID, long nTransportState, long nProcessingState, long nReadingState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            byte[] pbyDataPtr = new byte[1];

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSSetSubstrateInfo");

            // "L",5
            //    <A	SubstLocID>
            //    <A	SubstrateID>
            //    <U1	TransportState>
            //    <U1	ProcessingState>
            //    <U1	ReadingState>

            nRtnValue = sendmsg.SetListItem(5);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            pbyDataPtr[0] = Global.Convert_Byte(nTransportState);
            nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

            pbyDataPtr[0] = Global.Convert_Byte(nProcessingState);
            nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

            pbyDataPtr[0] = Global.Convert_Byte(nReadingState);
            nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

            return nRtnValue;
        }

        /// <summary>
        /// A request about one substrate. sMsgName is STSReqCreateSubstrate, STSReqCancelSubstrate
        /// or STSReqDeleteSubstrate; the host answers with the matching STSRsp message.
        /// </summary>
        public int MakeSts_STSReqSubstrate(string sMsgName, string sSubstLocID, string sSubstrateID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header(sMsgName);

            // "L",2
            //    <A	SubstLocID>
            //    <A	SubstrateID>

            nRtnValue = sendmsg.SetListItem(2);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            return nRtnValue;
        }

        /// <summary>
        /// Sent under the name STSReqProceedWithSubstrate, whose answer is the
        /// STSRspProceedWithSubstrate message that LDeSts reads.
        /// </summary>
        public int MakeSts_STSReqProceedSubstrate(string sSubstLocID, string sSubstrateID, string sReadSubstID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSReqProceedWithSubstrate");

            // "L",3
            //    <A	SubstLocID>
            //    <A	SubstrateID>
            //    <A	ReadSubstID>

            nRtnValue = sendmsg.SetListItem(3);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);
            nRtnValue = sendmsg.SetAsciiItem(sReadSubstID);

            return nRtnValue;
        }

        /// <summary>
        /// Result of reading a substrate ID, in the layout of CMSSetCarrierID: the result is sent
        /// as U2 (0 read success, 1 read failed).
        /// </summary>
        public int MakeSts_STSSetSubstrateID(string sSubstLocID, string sSubstrateID, string sReadSubstrateID, long nResult, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            ushort[] pwDataPtr = new ushort[1];

            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("STSSetSubstrateID");

            // "L",4
            //    <A	SubstLocID>
            //    <A	SubstrateID>
            //    <A	ReadSubstrateID>
            //    <U2	Result>

            nRtnValue = sendmsg.SetListItem(4);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);
            nRtnValue = sendmsg.SetAsciiItem(sReadSubstrateID);

            pwDataPtr[0] = Global.Convert_UInt16(nResult);
            nRtnValue = sendmsg.SetU2Item(pwDataPtr);

            return nRtnValue;
        }

        /// <summary>
        /// Reply to a host substrate request, in the layout of CMSRspCancelCarrier. sMsgName is
        /// STSRspCreateSubstrate, STSRspCancelSubstrate, STSRspDeleteSubstrate or
        /// STSRspUpdateSubstrate. The reply echoes nMsgId from the request. The pnErrCode and
        /// psErrText arrays must each hold at least nErrCount entries.
        /// </summary>
        public int MakeSts_STSRspSubstrate(string sMsgName, long nMsgId, string sSubstLocID, string sSubstrateID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;
            int i;

            ushort[] pwDataPtr = new ushort[1];
            int[] piDataPtr = new int[1];

            //==========================================================================
            sendmsg.SetMsgId4Header(((int)nMsgId));
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
            sendmsg.SetMsgName4Header(sMsgName);

            // "L",4
            //    <A	SubstLocID>
            //    <A	SubstrateID>
            //    <I4	Result>
            //    "L",n
            //        "L",2
            //           <U2	ErrorCode>
            //           <A	ErrorText>

            nRtnValue = sendmsg.SetListItem(4);
            nRtnValue = sendmsg.SetAsciiItem(sSubstLocID);
            nRtnValue = sendmsg.SetAsciiItem(sSubstrateID);

            piDataPtr[0] = Global.Convert_Int(nResult);
            nRtnValue = sendmsg.SetI4Item(piDataPtr);

            nRtnValue = sendmsg.SetListItem((short)(nErrCount));

            for (i = 0; i < nErrCount; i++)
            {
                nRtnValue = sendmsg.SetListItem(2);

                pwDataPtr[0] = Global.Convert_UInt16(pnErrCode[i]);
                nRtnValue = sendmsg.SetU2Item(pwDataPtr);

                nRtnValue = sendmsg.SetAsciiItem(psErrText[i]);
            }

            return nRtnValue;
        }

        /// <summary>
        /// The header carries the caller's id with the tertiary type, and no body items are added.
        /// The reply comes back under the same name and id.
        /// </summary>
        public int MakeSts_STSGetAllSubstrateInfo(long nMsgId, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            int nRtnValue = 0;

            //==========================================================================
            sendmsg.SetMsgId4Header(((int)nMsgId));
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erTertiaryMsg);
            sendmsg.SetMsgName4Header("STSGetAllSubstrateInfo");

            return nRtnValue;
        }
    }
}
