/*
 * Decodes incoming substrate-tracking messages and raises them as events on the XGem300ProNet
 * control. RecvData reads the message name from the header and hands the message to the one
 * handler registered for that name. Each handler reads the list header, then walks the body items
 * in a fixed order with a shared position cursor. It copies each item into a typed local and ends
 * by calling the matching Fire method with those values. The value returned is the status of the
 * last read call in that handler, or Global.EHI_INVALID_COMMAND when RecvData does not know the
 * name.
 */
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    #region function
    /// <summary>
    /// Keeps no per-message state in fields; every handler builds its own locals, so calls for
    /// different messages do not interact through this object.
    /// </summary>
    internal class LDeSts
    {
        private LXGemProc m_pXGemProc;
        /// <summary>
        /// Target of the decoded values: each handler that raises an event does so through one of
        /// this control's Fire methods.
        /// </summary>
        private XGem300ProNet m_pXGemCtrl;

        /// <summary>
        /// Both references are stored exactly as given with no null check, so a null control only
        /// shows up when a handler reaches its Fire call.
        /// </summary>
        public LDeSts(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
        {
            this.m_pXGemCtrl = pXGemCtrl;
            this.m_pXGemProc = pXGemProc;
        }

        /// <summary>
        /// Matching uses C# string equality, so it is exact and case-sensitive; the return value is
        /// whatever the chosen handler returns.
        /// </summary>
        public int RecvData(XSecsMsg rcv_msg)
        {
            int rc = 0;
            string sName = "";

            sName = rcv_msg.GetMsgName4Header();

            if (sName == "STSSubstLocStateChanged")
            {
                rc = this.RecvSts_STSSubstLocStateChanged(rcv_msg);
            }
            else if (sName == "STSBatchLocStateChanged")
            {
                rc = this.RecvSts_STSBatchLocStateChanged(rcv_msg);
            }
            else if (sName == "STSTransportStateChanged")
            {
                rc = this.RecvSts_STSTransportChanged(rcv_msg);
            }
            else if (sName == "STSProcessingStateChanged")
            {
                rc = this.RecvSts_STSProcessingChanged(rcv_msg);
            }
            else if (sName == "STSReadingStateChanged")
            {
                rc = this.RecvSts_STSReadingChanged(rcv_msg);
            }
            else if (sName == "STSReqCreateSubstrate")
            {
                rc = this.RecvSts_STSReqCreateSubstrate(rcv_msg);
            }
            else if (sName == "STSRspCreateSubstrate")
            {
                rc = this.RecvSts_STSRspCreateSubstrate(rcv_msg);
            }
            else if (sName == "STSReqCancelSubstrate")
            {
                rc = this.RecvSts_STSReqCancelSubstrate(rcv_msg);
            }
            else if (sName == "STSRspCancelSubstrate")
            {
                rc = this.RecvSts_STSRspCancelSubstrate(rcv_msg);
            }
            else if (sName == "STSRspProceedWithSubstrate")
            {
                rc = this.RecvSts_STSRspProceedWithSubstrate(rcv_msg);
            }
            else if (sName == "STSReqUpdateSubstrate")
            {
                rc = this.RecvSts_STSReqUpdateSubstrate(rcv_msg);
            }
            else if (sName == "STSReqDeleteSubstrate")
            {
                rc = this.RecvSts_STSReqDeleteSubstrate(rcv_msg);
            }
            else if (sName == "STSRspDeleteSubstrate")
            {
                rc = this.RecvSts_STSRspDeleteSubstrate(rcv_msg);
            }
            else if (sName == "STSSubstrateCreated")
            {
                rc = this.RecvSts_STSSubstrateCreated(rcv_msg);
            }
            else if (sName == "STSSubstrateDeleted")
            {
                rc = this.RecvSts_STSSubstrateDeleted(rcv_msg);
            }
            else if (sName == "STSConfirmSucceeded")
            {
                rc = this.RecvSts_STSConfirmSucceeded(rcv_msg);
            }
            else if (sName == "STSConfirmFailed")
            {
                rc = this.RecvSts_STSConfirmFailed(rcv_msg);
            }
            else if (sName == "STSConfirmDisplay")
            {
                rc = this.RecvSts_STSConfirmDisplay(rcv_msg);
            }
            else
            {
                // Any name not in the chain, including one that differs only in letter case, ends
                // here and the message body is never read.
                rc = Global.EHI_INVALID_COMMAND;
            }

            return rc;
        }

        /// <summary>
        /// Body layout is a list holding an ASCII location id and one U1 state byte; for example, a
        /// body of L[2] 'LP1' &lt;U1 2&gt; fires the event with ("LP1", 2).
        /// </summary>
        public int RecvSts_STSSubstLocStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            // One-element buffer that GetU1Item fills; only element 0 is read, so the state
            // widened to long always lies between 0 and 255.
            byte[] tempValue = new byte[1];
            string itemValue = "";

            string sLocId = ""; //Item1
            long iLoState = 0; //Item2

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            // Reads the list header; subsetCount receives the item count, but the reads below take
            // a fixed number of items regardless of its value.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            // pos is passed by ref so each read continues where the previous one stopped;
            // reordering these reads would put items into the wrong variables.
            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //LOCID
            sLocId = itemValue;

            rc = XSecsMsg.GetU1Item(tempValue, ref pos);  //ULoState
            iLoState = tempValue[0];

            this.m_pXGemCtrl.FireeSTSSubstLocStateChanged(sLocId, iLoState);

            return rc;
        }

        /// <summary>
        /// Same layout and decoding as the substrate location handler above, but the values go to
        /// the batch location event.
        /// </summary>
        public int RecvSts_STSBatchLocStateChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            byte[] tempValue = new byte[1];
            string itemValue = "";

            string sLocId = ""; //Item1
            long iLoState = 0; //Item2

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //LOCID
            sLocId = itemValue;

            rc = XSecsMsg.GetU1Item(tempValue, ref pos);  //ULoState
            iLoState = tempValue[0];

            this.m_pXGemCtrl.FireeSTSBatchLocStateChanged(sLocId, iLoState);

            return rc;
        }


        /// <summary>
        /// Body is a list of SUBSTID, SUBSTLOCID and a U1 transport state, read in that order.
        /// </summary>
        public int RecvSts_STSTransportChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            byte[] tempValue = new byte[1];
            string itemValue = "";

            string sSubstId = "";       //Item1
            string sSubstLocId = "";    //Item2
            long iTransportState = 0;   //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTID
            sSubstId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTLOCID
            sSubstLocId = itemValue;

            rc = XSecsMsg.GetU1Item(tempValue, ref pos);  //UTSTATE
            iTransportState = tempValue[0];

            // The location id is passed before the substrate id, the reverse of the read order, so
            // edits must follow the Fire method's parameter order, not the message order.
            this.m_pXGemCtrl.FireeSTSTransportChanged(sSubstLocId, sSubstId, iTransportState);

            return rc;
        }

        /// <summary>
        /// Mirrors the transport handler: same three items in the same order, the same swapped
        /// argument order at the Fire call, with the U1 taken as the processing state.
        /// </summary>
        public int RecvSts_STSProcessingChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            byte[] tempValue = new byte[1];
            string itemValue = "";

            string sSubstId = "";       //Item1
            string sSubstLocId = "";    //Item2
            long iProcessState = 0;   //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTID
            sSubstId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTLOCID
            sSubstLocId = itemValue;

            rc = XSecsMsg.GetU1Item(tempValue, ref pos);  //UPSTATE
            iProcessState = tempValue[0];

            this.m_pXGemCtrl.FireeSTSProcessingChanged(sSubstLocId, sSubstId, iProcessState);

            return rc;
        }

        /// <summary>
        /// Same three-item layout again; the U1 byte becomes the reading state and the location id
        /// again precedes the substrate id in the event call.
        /// </summary>
        public int RecvSts_STSReadingChanged(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            byte[] tempValue = new byte[1];
            string itemValue = "";

            string sSubstId = "";       //Item1
            string sSubstLocId = "";    //Item2
            long iReadState = 0;   //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTID
            sSubstId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTLOCID
            sSubstLocId = itemValue;

            rc = XSecsMsg.GetU1Item(tempValue, ref pos);  //URDSTATE
            iReadState = tempValue[0];

            this.m_pXGemCtrl.FireeSTSReadingChanged(sSubstLocId, sSubstId, iReadState);

            return rc;
        }

        /// <summary>
        /// Request messages take their transaction id from the header rather than the body; it is
        /// read first and passed as the event's first argument.
        /// </summary>
        public int RecvSts_STSReqCreateSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = "";

            long iTransactId = 0;   //Header
            string sSender = "";    //Item1
            string sMaterialIdPrefix = "";  //Item2

            iTransactId = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //MATERIALPREFIX
            sMaterialIdPrefix = itemValue;

            this.m_pXGemCtrl.FireeSTSReqCreateSubstrate(iTransactId, sSender, sMaterialIdPrefix);

            return rc;
        }

        /// <summary>
        /// Response layout is SENDER, RECEIVER, then a signed 4-byte response, unlike the one-byte
        /// state items the change handlers read.
        /// </summary>
        public int RecvSts_STSRspCreateSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            // GetI4Item fills an int array; element 0 is widened to long, so a negative response
            // such as -1 reaches the event as -1.
            int[] tempValue = new int[1];
            string itemValue = "";

            string sSender = "";    //Item1
            string sReceiver = "";  //Item2
            long iResponse = 0;  //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //RECIVER
            sReceiver = itemValue;

            rc = XSecsMsg.GetI4Item(tempValue, ref pos); //BINARY
            iResponse = tempValue[0];

            this.m_pXGemCtrl.FireeSTSRspCreateSubstrate(sSender, sReceiver, iResponse);

            return rc;
        }

        /// <summary>
        /// Same shape as the create request: the header id becomes the transaction id, followed by
        /// the ASCII sender and material id from the body.
        /// </summary>
        public int RecvSts_STSReqCancelSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = "";

            long iTransactId = 0;   //Header
            string sSender = "";    //Item1
            string sMaterialId = "";  //Item2

            iTransactId = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //MATERIALID
            sMaterialId = itemValue;

            this.m_pXGemCtrl.FireeSTSReqCancelSubstrate(iTransactId, sSender, sMaterialId);

            return rc;
        }

        /// <summary>
        /// Decodes exactly like the create response, SENDER, RECEIVER and an I4 response, and
        /// passes the values to the cancel response event.
        /// </summary>
        public int RecvSts_STSRspCancelSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            int[] tempValue = new int[1];
            string itemValue = "";

            string sSender = "";    //Item1
            string sReceiver = "";  //Item2
            long iResponse = 0;  //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //RECIVER
            sReceiver = itemValue;

            rc = XSecsMsg.GetI4Item(tempValue, ref pos); //BINARY
            iResponse = tempValue[0];

            this.m_pXGemCtrl.FireeSTSRspCancelSubstrate(sSender, sReceiver, iResponse);

            return rc;
        }

        /// <summary>
        /// Reads four items in the order SENDER, MATERIALID, RECEIVER and an I4 response; here the
        /// material id sits between sender and receiver, unlike the other response layouts.
        /// </summary>
        public int RecvSts_STSRspProceedWithSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = "";
            int[] tempValue = new int[1];

            string sSender = "";    //Item1
            string sMaterialId = "";  //Item2
            string sReceiver = "";  //Item3
            long iResponse = 0;  //Item4

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~4]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //MATERIALID
            sMaterialId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //RECIVER
            sReceiver = itemValue;

            rc = XSecsMsg.GetI4Item(tempValue, ref pos); //BINARY
            iResponse = tempValue[0];


            return rc;
        }

        /// <summary>
        /// Largest request layout: the transaction id from the header, two ASCII items, then three
        /// U1 items for the respective location, processing state and fail code.
        /// </summary>
        public int RecvSts_STSReqUpdateSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;

            string itemValue = ""; //Item1
            // One buffer serves all three U1 reads, so each byte is copied into its long before
            // the next read refills the same array.
            byte[] temp4Item = new byte[1]; //Item3 4 5

            long iTransactId = 0;   //Header

            string sSender = "";    //Item1
            string sReceiver = "";  //Item2
            long iRespectLoc = 0;  //Item3
            long iProcState = 0;    //Item4
            long iFailCode = 0;     //Item5

            iTransactId = XSecsMsg.GetMsgId4Header();

            // The five body items must arrive in this exact order, since every read advances the
            // same pos cursor.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~5]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //RECIVER
            sReceiver = itemValue;

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UTRESPECTIVELOCATION
            iRespectLoc = temp4Item[0];

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UPSTATE
            iProcState = temp4Item[0];

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UFAILCODE
            iFailCode = temp4Item[0];

            this.m_pXGemCtrl.FireeSTSReqUpdateSubstrate(iTransactId, sSender, sReceiver, 
                                                        iRespectLoc, iProcState, iFailCode);
            return rc;
        }

        /// <summary>
        /// The delete request carries the transaction id from the header, then the ASCII sender and
        /// substrate id from the body.
        /// </summary>
        public int RecvSts_STSReqDeleteSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = "";

            long iTransactId = 0;   //Header
            string sSender = "";    //Item1
            string sSubstId = "";  //Item2

            iTransactId = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTID
            sSubstId = itemValue;

            this.m_pXGemCtrl.FireeSTSReqDeleteSubstrate(iTransactId, sSender, sSubstId);

            return rc;
        }

        /// <summary>
        /// Same layout as the other responses; the I4 value is passed on unchanged as the
        /// acknowledge code.
        /// </summary>
        public int RecvSts_STSRspDeleteSubstrate(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            int[] tempValue = new int[1];
            string itemValue = "";

            string sSender = "";    //Item1
            string sReceiver = "";  //Item2
            long iResponse = 0;  //Item3

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //RECIVER
            sReceiver = itemValue;

            rc = XSecsMsg.GetI4Item(tempValue, ref pos); //UACK
            iResponse = tempValue[0];

            this.m_pXGemCtrl.FireeSTSRspDeleteSubstrate(sSender, sReceiver, iResponse);

            return rc;
        }

        /// <summary>
        /// Shares the five-item layout of the update request, but the second ASCII item is a
        /// location id and no header transaction id is passed to the event.
        /// </summary>
        public int RecvSts_STSSubstrateCreated(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;

            string itemValue = ""; //Item1
            // Reused for the three U1 reads below, with each value copied out before the next
            // read.
            byte[] temp4Item = new byte[1]; //Item3 4 5

            string sSender = "";    //Item1
            string sSubstLoc = "";  //Item2
            long iRespectLoc = 0;  //Item3
            long iProcState = 0;    //Item4
            long iFailCode = 0;     //Item5

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~5]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SENDER
            sSender = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SUBSTLOCID
            sSubstLoc = itemValue;

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UTRESPECTIVELOCATION
            iRespectLoc = temp4Item[0];

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UPSTATE
            iProcState = temp4Item[0];

            rc = XSecsMsg.GetU1Item(temp4Item, ref pos); //UFAILCODE
            iFailCode = temp4Item[0];

            this.m_pXGemCtrl.FireeSTSSubstrateCreated(sSender, sSubstLoc, 
                                                        iRespectLoc, iProcState, iFailCode);
            return rc;
        }

        /// <summary>
        /// Expects a bare ASCII item with no list header read first; subsetCount starts at 0 and
        /// serves as the read position for that single item.
        /// </summary>
        public int RecvSts_STSSubstrateDeleted(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            string itemValue = ""; //Item1

            string sSubstId = "";

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref subsetCount); //SUBSTID
            sSubstId = itemValue;

            this.m_pXGemCtrl.FireeSTSSubstrateDeleted(sSubstId);

            return rc;
        }

        /// <summary>
        /// The body holds three ASCII items; the slot map verification status is passed on as text
        /// rather than converted to a number.
        /// </summary>
        public int RecvSts_STSConfirmSucceeded(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = ""; //Item1

            string sLocId = "";
            string sCarrierId = "";
            string sSlotMapStatus = "";

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            // As in the other handlers, the list count is read but the three ASCII reads that
            // follow happen whatever its value.
            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //LOCATIONID
            sLocId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //CARRIERID
            sCarrierId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SLOTMAPVERIFICATIONSTATUS
            sSlotMapStatus = itemValue;

            this.m_pXGemCtrl.FireeSTSConfirmSucceeded(sLocId, sCarrierId, sSlotMapStatus);

            return rc;
        }

        /// <summary>
        /// Two ASCII items, location id then carrier id, with no status item, so the failure event
        /// receives only those two values.
        /// </summary>
        public int RecvSts_STSConfirmFailed(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = ""; //Item1

            string sLocId = "";
            string sCarrierId = "";

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~2]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //LOCATIONID
            sLocId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //CARRIERID
            sCarrierId = itemValue;

            this.m_pXGemCtrl.FireeSTSConfirmFailed(sLocId, sCarrierId);

            return rc;
        }

        /// <summary>
        /// Same three-item layout as the succeeded handler; the third ASCII item is passed to the
        /// display event as sSlotMapDisplay.
        /// </summary>
        public int RecvSts_STSConfirmDisplay(XSecsMsg XSecsMsg)
        {
            int rc = 0;

            int subsetCount = 0;
            int pos = 0;
            string itemValue = ""; //Item1

            string sLocId = "";
            string sCarrierId = "";
            string sSlotMapDisplay = "";

            long MsgId4Header = XSecsMsg.GetMsgId4Header();

            rc = XSecsMsg.GetListItem(ref subsetCount); // Msg1[~3]

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //LOCATIONID
            sLocId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //CARRIERID
            sCarrierId = itemValue;

            rc = XSecsMsg.GetAsciiItem(ref itemValue, ref pos); //SLOTMAPVERIFICATIONSTATUS
            sSlotMapDisplay = itemValue;

            // Argument order matches the read order here: location, carrier, then the slot map
            // text.
            this.m_pXGemCtrl.FireeSTSConfirmDisplay(sLocId, sCarrierId, sSlotMapDisplay);

            return rc;
        }




    };
    #endregion
}
