/*
 * Builds outgoing carrier-management messages. Each method stamps a header (message id, message
 * type and message name) onto a caller-supplied XSecsMsg, then appends body items in the nesting
 * order that the message's layout comment shows. Primary and request builders use message id 0.
 * The response builders and CMSGetAllCarrierInfo take the id from the caller, so a reply carries
 * the id of what it answers. Long inputs are narrowed through Global.Convert_Byte, Convert_UInt16
 * or Convert_Int into one-element arrays, which are then added as U1, U2 or I4 items. A builder
 * that adds items returns the status of its last item call; the two header-only builders return 0.
 */
namespace GEM_XGem300Pro
{
    /// <summary>
    /// The class has no fields. Each method works only on the sendmsg passed by reference and on
    /// its own local buffers, so one instance can build any of these messages in any order.
    /// </summary>
    internal class LEnCms
    {

        /// <summary>
        /// Builds a primary message whose body is a two-item list: location ID, then carrier ID,
        /// both ASCII. The 2 given to SetListItem must equal the number of items appended after it,
        /// because the list is filled by the calls that follow in sequence.
        /// </summary>
        public int MakeCms_CMSSetCarrierLocationInfo(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
        {
            // Each item call assigns to this variable and replaces the earlier value. The caller
            // therefore sees only the status of the final call, here the carrier ID item, and not
            // a failure from an earlier one.
            int nRtnValue = 0;


            //==========================================================================
            sendmsg.SetMsgId4Header(0);
            // The id set just above is 0, as in every other primary and request builder here; only
            // the response builders and CMSGetAllCarrierInfo take an id from the caller.
            sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
            sendmsg.SetMsgName4Header("CMSSetCarrierLocationInfo");

            // "L",2
            //    <A	LocID>
            //    <A	CarrierID>

            nRtnValue = sendmsg.SetListItem(2);
            // Items fill the list in call order. Swapping these two calls would put the carrier ID
            // in the location slot without any error at this level.
            nRtnValue = sendmsg.SetAsciiItem(sLocID);		
            nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

            return nRtnValue;

        }


		/// <summary>
		/// Builds a primary message with a two-item list: the ASCII location ID, followed by one U1
		/// item built from nState.
		/// </summary>
		public int MakeCms_CMSSetPresenceSensor(string sLocID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			// SetU1Item takes an array, so the single state byte is wrapped in this one-element
			// buffer.
			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetPresenceSensor");
			
			// "L",2
			//    <A	LocID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			// Global.Convert_Byte narrows the long state to the byte that the U1 item carries.
			// Whatever that conversion does with values outside 0–255 decides what is sent.
			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a body with the same shape as the presence-sensor builder (ASCII location ID,
		/// then one U1 state) under a different message name. Only the name tells the two apart on
		/// the wire.
		/// </summary>
		public int MakeCms_CMSSetCarrierOnOff(string sLocID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierOnOff");
			
			// "L",2
			//    <A	LocID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a three-item list: location ID, then two U1 items, the signal followed by the
		/// state. Both bytes pass through the same one-element buffer.
		/// </summary>
		public int MakeCms_CMSSetPIOSignalState(string sLocID, long nSignal, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetPIOSignalState");
			
			// "L",3
			//    <A	LocID>			in spec it is <U4	InUnitId>
			//	  <U1	Data>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nSignal);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			// The buffer is overwritten only after the signal item has been added. Moving this
			// assignment above the signal's SetU1Item call would send the state value twice.
			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// The body is a single ASCII item and is not wrapped in a list, so no SetListItem call
		/// comes before it.
		/// </summary>
		public int MakeCms_CMSSetReadyToLoad(string sLocID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetReadyToLoad");
			
			// <A	LocID>
                                                             //in spec it is <U4	InUnitId>
			nRtnValue = sendmsg.SetAsciiItem(sLocID);
			
			return			nRtnValue;			
		}


		/// <summary>
		/// Builds the same single-ASCII body as the ready-to-load builder, without a list, under
		/// the unload message name.
		/// </summary>
		public int MakeCms_CMSSetReadyToUnload(string sLocID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{

			int		nRtnValue = 0;
		
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetReadyToUnload");
			
			// <A	LocID>
                                                             //in spec it is <U4	InUnitId>
			nRtnValue = sendmsg.SetAsciiItem(sLocID);
			
			return			nRtnValue;
	
		}


		/// <summary>
		/// Builds a two-item list: ASCII location ID, then the dock state narrowed to one U1 byte.
		/// </summary>
		public int MakeCms_CMSSetDockState(string sLocID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{

			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetDockState");
			
			// "L",2
			//    <A	LocID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a two-item ASCII list: location ID first, then carrier ID.
		/// </summary>
		public int MakeCms_CMSSetCarrierMovement(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
		
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierMovement");
			
			// "L",2
			//    <A	LocID>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a three-item list in the order location ID, U1 accessing state, carrier ID. The
		/// parameter order matches the wire order, so callers pass nState before sCarrierID.
		/// </summary>
		public int MakeCms_CMSSetCarrierAccessing(string sLocID, long nState, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
		
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierAccessing");
			
			// "L",3
			//    <A	LocID>
			//	  <U1	Data>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a three-item list: location ID, carrier ID and a U2 result. nResult passes
		/// through Global.Convert_UInt16 into a one-element ushort buffer.
		/// </summary>
		public int MakeCms_CMSSetCarrierID(string sLocID, string sCarrierID, long nResult, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int			nRtnValue = 0;

			ushort[]	pwDataPtr = new ushort[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierID");
			
			// "L",3
			//    <A	LocID>
			//	  <A	Data>
			//	  <U2	Data>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			pwDataPtr[0] = Global.Convert_UInt16(nResult);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a four-item list: location ID, slot map string, carrier ID and the U2 result. The
		/// slot map comes before the carrier ID here, unlike the bind request, where the carrier ID
		/// comes first.
		/// </summary>
		public int MakeCms_CMSSetSlotMap(string sLocID, string sSlotMap, string sCarrierID, long nResult, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int			nRtnValue = 0;

			ushort[]	pwDataPtr = new ushort[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetSlotMap");
			
			// "L",4
			//    <A	LocID>
			//	  <A	Data>
			//	  <A	Data>
			//	  <U2	Data>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sSlotMap);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			pwDataPtr[0] = Global.Convert_UInt16(nResult);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);
			
			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a bind request: a three-item ASCII list of location ID, carrier ID and slot map.
		/// </summary>
		public int MakeCms_CMSReqBind(string sLocID, string sCarrierID, string sSlotMap, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
		
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			// The message type is request rather than primary, as in the other CMSReq builders.
			// The id above is still 0.
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqBind");

			// "L",3
			//    <A	LocID>
			//	  <A 	carrierID>
			//	  <A	SlotMap>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			nRtnValue = sendmsg.SetAsciiItem(sSlotMap);
			

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a request whose body is a two-item ASCII list: location ID, then carrier ID.
		/// </summary>
		public int MakeCms_CMSReqCancelBind(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
		
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqCancelBind");
			
			// "L",2
			//    <A	LocID>
			//	  <A 	carrierID>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a body with the same two-item ASCII layout as the cancel-bind request, under the
		/// cancel-carrier request name.
		/// </summary>
		public int MakeCms_CMSReqCancelCarrier(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqCancelCarrier");

			// "L",2
			//    <A	LocID>
			//	  <A 	carrierID>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds the secondary reply to a cancel-carrier request: location ID, carrier ID, an I4
		/// result, and then a list of error entries. Each error entry is a two-item list holding a
		/// U2 code and an ASCII text.
		/// </summary>
		public int MakeCms_CMSRspCancelCarrier(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;

			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			// The secondary type and the caller's nMsgId set just above tie this reply to its
			// request. In an unchecked context the int cast keeps only the low 32 bits of nMsgId.
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCancelCarrier");

			// "L",4
			//    <A	LocID>
			//	  <A	CarrierID>
			//	  <I4	Result>
			//	  "L",n
			//		  "L",2
			//			 <U2	ErrorCode>
			//			 <A		ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			// The result goes out as I4 through Global.Convert_Int, so negative results can be
			// carried. The error codes below go out as U2.
			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			// The error list's declared count is nErrCount cast to short. The loop below has to
			// append exactly that many entries. With nErrCount 0, an empty list is written and
			// neither array is read.
			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			// pnErrCode and psErrText must each hold at least nErrCount elements, or indexing
			// throws IndexOutOfRangeException. For example, nErrCount 2 produces L4 {A, A, I4, L2
			// {L2 {U2, A}, L2 {U2, A}}}.
			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue	= sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds the same reply shape as the cancel-carrier response, minus the carrier ID. The
		/// outer list therefore declares 3 items: location ID, I4 result and the error list.
		/// </summary>
		public int MakeCms_CMSRspCancelCarrierAtPort(long nMsgId, string sLocID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;

			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCancelCarrierAtPort");

			// "L",3
			//    <A	LocID>
			//	  <I4	Result>
			//	  "L",n
			//		  "L",2
			//			 <U2	ErrorCode>
			//			 <A		ErrorText>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue= sendmsg.SetAsciiItem(sLocID);		

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			// This count works as in the other error lists. Each entry adds a two-item list, and
			// the code and text at index i are paired by position.
			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue	= sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a request whose body is a two-item ASCII list: location ID, then carrier ID.
		/// </summary>
		public int MakeCms_CMSReqCarrierIn(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
	
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqCarrierIn");
			
			// "L",2
			//    <A	LocID>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a five-item request: location ID, carrier ID, slot map, usage, and a contents
		/// list of lot and substrate ID pairs. sUsage is the last string parameter but is written
		/// fourth, before the contents list.
		/// </summary>
		public int MakeCms_CMSReqProceedCarrier(string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID, string[] psSubstrateID, string sUsage, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
			int		i;
			i = 0;
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqProceedCarrier");
			
			// "L",5
			//    <A	LocID>
			//	  <A	Data>
			//	  <A	Data>
			//	  <A	Data>
			//    "L",n
			//		"L",2
			//		   <A	LotID>
			//		   <A	SubstrateID>

			nRtnValue = sendmsg.SetListItem(5);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			nRtnValue = sendmsg.SetAsciiItem(sSlotMap);
			nRtnValue = sendmsg.SetAsciiItem(sUsage);

			// The contents list declares nCount entries, cast to short. With nCount 0 it is empty,
			// and psLotID and psSubstrateID are not touched.
			nRtnValue = sendmsg.SetListItem((short)(nCount));
				
			// The lot and substrate arrays are paired by index, and both need at least nCount
			// elements. For nCount 2 the loop writes L2 {A lot0, A sub0} and then L2 {A lot1, A
			// sub1}.
			for (i = 0; i < nCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				string sVar = psLotID[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);

				sVar = psSubstrateID[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);
			}
			
			return			nRtnValue;
			
		}


		/// <summary>
		/// Builds a request with a two-item list: ASCII location ID, then the requested service
		/// state as one U1 byte.
		/// </summary>
		public int MakeCms_CMSReqChangeServiceStatus(string sLocID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
      
			byte[]  pbyDataPtr = new byte[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqChangeServiceStatus");
			
			// "L",2
			//    <A	LocID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a request whose body is a two-item ASCII list: location ID, then carrier ID.
		/// </summary>
		public int MakeCms_CMSReqCarrierOut(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqCarrierOut");
			
			// "L",2
			//    <A	LocID>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds the secondary reply to a carrier-out request: location ID, carrier ID, I4 result
		/// and the error list. The id comes from the caller.
		/// </summary>
		public int MakeCms_CMSRspCarrierOut(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;

			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCarrierOut");
			
			// "L",4
			//    <A	LocID>
			//	  <A	Data>
			//	  <I4	Result>
			//	  "L",n
			//		  "L",2
			//			 <U2	ErrorCode>
			//			 <A		ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			// The loop writes one L2 {U2 code, A text} per error. Both arrays need at least
			// nErrCount elements.
			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue	= sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
		}
		
		
		/// <summary>
		/// Builds a request with a two-item list. Unlike most builders here, the U1 mode comes
		/// first and the ASCII location ID second.
		/// </summary>
		public int MakeCms_CMSReqChangeAccess(long nMode, string sLocID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
		
			byte[]	pbyDataPtr = new byte[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqChangeAccess");
			
			// "L",2
			//    <U1	Mode>
			//    <A	LocID>

			nRtnValue = sendmsg.SetListItem(2);

			pbyDataPtr[0] = Global.Convert_Byte(nMode);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			nRtnValue = sendmsg.SetAsciiItem(sLocID);

			return			nRtnValue;
			
		}
		

		/// <summary>
		/// Builds the secondary reply to an access-mode change: U1 mode, I4 result, then one
		/// three-item entry per location. Each entry holds the location ID, a U2 code and an ASCII
		/// text. Here nErrCount counts the locations listed, not only failures.
		/// </summary>
		public int MakeCms_CMSRspChangeAccess(long nMsgId, long nMode, long nResult, long nErrCount, string[] psLocID, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			byte[]			pbyDataPtr = new byte[1];
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			long			nCheckErrCode;

			string			sVar;

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);			
			sendmsg.SetMsgName4Header("CMSRspChangeAccess");
			
			// "L",3
			//    <U1	Mode>
			//	  <I4	Result>
			//    "L",n
			//		"L",3
			//			<A	LocID>
			//			<U2	Data>
			//			<A	Data>

			nRtnValue = sendmsg.SetListItem(3);

			pbyDataPtr[0] = Global.Convert_Byte(nMode);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
		
			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			// The per-location list declares nErrCount entries. psLocID is read for each one,
			// whatever the result.
			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(3);

				sVar = psLocID[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);
	  
				// When nResult is 0, each entry gets code 0 and an empty text, and pnErrCode and
				// psErrText are not read. Those arrays may then be shorter than nErrCount. For
				// example, nResult 0 with two locations writes {LocID, 0, ""} twice.
				if(nResult == 0)
					nCheckErrCode = 0;
				else
					nCheckErrCode = pnErrCode[i];
	  
				pwDataPtr[0] = Global.Convert_UInt16(nCheckErrCode);
				nRtnValue = sendmsg.SetU2Item(pwDataPtr);

				if(nResult == 0)
					sVar = "";
				else
					sVar = psErrText[i];

				nRtnValue = sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
		}


		/// <summary>
		/// Builds the secondary reply to a service-status request: location ID, the U1 state, the
		/// I4 result and the error list of U2 code and ASCII text pairs.
		/// </summary>
		public int MakeCms_CMSRspChangeServiceStatus(long nMsgId, string sLocID, long nState, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			byte[]			pbyDataPtr = new byte[1];
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspChangeServiceStatus");
			
			// "L",4
			//    <A	LocID>
			//	  <U1	Data>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
		
			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			// The error list declares nErrCount entries. The loop must add that many, reading both
			// arrays at each index from 0 to nErrCount − 1.
			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0] = Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue = sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;

		}

		/// <summary>
		/// Sets only the header (caller's id, tertiary type and name) and adds no body items.
		/// nRtnValue is never reassigned, so this method returns 0.
		/// </summary>
		public int MakeCms_CMSGetAllCarrierInfo(long nMsgId, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erTertiaryMsg);
			sendmsg.SetMsgName4Header("CMSGetAllCarrierInfo");
			
			return			nRtnValue; 

		}

		/// <summary>
		/// The body is a single ASCII carrier ID with no enclosing list.
		/// </summary>
		public int MakeCms_CMSDelCarrierInfo(string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
	
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSDelCarrierInfo");
			
			// <A	CarrierID>

			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
	
			return			nRtnValue;
	
		}


		/// <summary>
		/// Sets only the header, with id 0 and primary type, and adds no body. The method returns
		/// the initial 0.
		/// </summary>
		public int MakeCms_CMSDelAllCarrierInfo(ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSDelAllCarrierInfo");
		
			return			nRtnValue;

		}


		/// <summary>
		/// Builds a primary message with an eight-item list: carrier ID, location ID, three U1
		/// statuses, slot map, usage and a contents list of lot and substrate pairs. sUsage is
		/// passed near the end of the parameters but is written just after the slot map.
		/// </summary>
		public int MakeCms_CMSSetCarrierInfo(string sCarrierID, string sLocID, long nIdStatus, long nSlotMapStatus, long nAccessingStatus, string sSlotMap,
															long nContentsMapCount, string[] psLotID, string[] psSubstrateID, string sUsage, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
			int		i;

			byte[]	pbyDataPtr = new byte[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierInfo");
			
			// "L",8
			//    <A	CarrierID>
			//	  <A	LocID>
			//	  <U1	Data>
			//	  <U1	Data>
			//	  <U1	Data>
			//	  <A	Data>								
			//	  <A	Data>
			//	  "L",n
			//		  "L",2
			//			 <A	LotID>
			//			 <A	SubstrateID>

			nRtnValue = sendmsg.SetListItem(8);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);

			// The ID, slot-map and accessing statuses share one byte buffer. Each is written into
			// it right before its own SetU1Item call, in that order.
			pbyDataPtr[0] = Global.Convert_Byte(nIdStatus);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			pbyDataPtr[0] = Global.Convert_Byte(nSlotMapStatus);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			pbyDataPtr[0] = Global.Convert_Byte(nAccessingStatus);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			nRtnValue = sendmsg.SetAsciiItem(sSlotMap);
			nRtnValue = sendmsg.SetAsciiItem(sUsage); 

			// The contents list declares nContentsMapCount entries. psLotID and psSubstrateID each
			// need at least that many elements, paired by index.
			nRtnValue = sendmsg.SetListItem((short)(nContentsMapCount));

			for (i = 0; i < nContentsMapCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				string sVar = psLotID[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);

				sVar = psSubstrateID[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);
			}
			
			return			nRtnValue;

		}	  
	  
	  
		/// <summary>
		/// Builds the secondary reply for a tag read: location ID, carrier ID and the read data as
		/// ASCII, then the I4 result and the error list, five items in all.
		/// </summary>
		public int MakeCms_CMSRspCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sData, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCarrierTagReadData");
			
			// "L",5
			//    <A	LocID>
			//	  <A	CarrierID>
			//	  <A	Data>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(5);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
			nRtnValue = sendmsg.SetAsciiItem(sData);

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			// The loop writes one L2 {U2, A} per error. With nErrCount 0 only the empty list
			// header is sent after the result.
			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds the secondary reply for a tag write. It has the read reply's layout without the
		/// data string, so the outer list declares 4 items.
		/// </summary>
		public int MakeCms_CMSRspCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCarrierTagWriteData");
			
			// "L",4
			//    <A	LocID>
			//	  <A	CarrierID>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}


		/// <summary>
		/// Builds the secondary reply for a carrier release: location ID, carrier ID, I4 result and
		/// the error list of code and text pairs.
		/// </summary>
		public int MakeCms_CMSRspCarrierRelease(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCarrierRelease");
			
			// "L",4
			//    <A	LocID>
			//	  <A	CarrierID>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
		}

		/// <summary>
		/// Builds a primary message with a five-item list: part ID, part type, then three U2
		/// capacities. Each capacity passes through Global.Convert_UInt16 into the same ushort
		/// buffer, in the order nAPPCapacity, nPCapacity, nUnPCapacity.
		/// </summary>
		public int MakeCms_CMSSetBufferCapacityChanged(string sPartID, string sPartType, long nAPPCapacity, long nPCapacity, long nUnPCapacity, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{

			int				nRtnValue = 0;

			ushort[]		pwDataPtr = new ushort[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetBufferCapacityChanged");
			
			// "L",5
			//    <A		PartID>
			//	  <A		PartType>
			//	  <U2	Data>
			//	  <U2	Data>
			//	  <U2	Data>

			nRtnValue = sendmsg.SetListItem(5);
			nRtnValue = sendmsg.SetAsciiItem(sPartID);		
			nRtnValue = sendmsg.SetAsciiItem(sPartType);

			pwDataPtr[0] = Global.Convert_UInt16(nAPPCapacity);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);

			pwDataPtr[0] = Global.Convert_UInt16(nPCapacity);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);

			pwDataPtr[0] = Global.Convert_UInt16(nUnPCapacity);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds the secondary reply to a carrier-in request: location ID, carrier ID, I4 result
		/// and the error list.
		/// </summary>
		public int MakeCms_CMSRspCarrierIn(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)nMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCarrierIn");
			
			// "L",4
			//    <A	LocID>
			//	  <A	Data>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(4);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			piDataPtr[0] = Global.Convert_Int(nResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0]= Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue	= sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue	= sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}

		/// <summary>
		/// Builds a request whose body is a two-item ASCII list: location ID, then carrier ID.
		/// </summary>
		public int MakeCms_CMSReqCarrierReCreate(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erRequestMsg);
			sendmsg.SetMsgName4Header("CMSReqCarrierReCreate");
			
			// "L",2
			//    <A	LocID>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}

		/// <summary>
		/// The body is one ASCII material ID without a list. The "A" in the layout comment is the
		/// item type, not a list header.
		/// </summary>
		public int MakeCms_CMSSetMaterialArrived(string sMaterialID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetMaterialArrived");
			
			// "A"
			//    <A	MaterialID>

			nRtnValue = sendmsg.SetAsciiItem(sMaterialID);

			return nRtnValue;
	
		}


		/// <summary>
		/// Builds a two-item list keyed by carrier ID rather than location: the ASCII carrier ID,
		/// then the status as one U1 byte.
		/// </summary>
		public int MakeCms_CMSSetCarrierIDStatus(string sCarrierID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierIDStatus");
			
			// "L",2
			//    <A	CarrierID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			return nRtnValue;
	
		}

		/// <summary>
		/// Builds the same carrier-ID-plus-U1 layout as the ID-status builder, under the
		/// slot-map-status name.
		/// </summary>
		public int MakeCms_CMSSetSlotMapStatus(string sCarrierID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;
	
			byte[]  pbyDataPtr = new byte[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetSlotMapStatus");
			
			// "L",2
			//    <A	CarrierID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
			
			return nRtnValue;
	
		}

		/// <summary>
		/// Builds a six-item list: location ID, four U1 states (transfer, access mode, reservation,
		/// association, in that order) and then the carrier ID. All four bytes reuse one buffer
		/// that is refilled before each call.
		/// </summary>
		public int MakeCms_CMSSetLPInfo(string sLocID, long nTransferState, long nAccessMode, long nReservationState, long nAssociationState, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{

			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetLPInfo");
			
			// "L",6
			//    <A	LocID>
			//	  <U1	Data>
			//	  <U1	Data>
			//	  <U1	Data>
			//	  <U1	Data>
			//	  <A	CarrierID>

			nRtnValue = sendmsg.SetListItem(6);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);

			pbyDataPtr[0] = Global.Convert_Byte(nTransferState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			pbyDataPtr[0] = Global.Convert_Byte(nAccessMode);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			pbyDataPtr[0] = Global.Convert_Byte(nReservationState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			pbyDataPtr[0] = Global.Convert_Byte(nAssociationState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);

			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);
				
			return nRtnValue;

		}

		/// <summary>
		/// Builds a two-item list: ASCII carrier ID, then the substrate count as U2 through
		/// Global.Convert_UInt16.
		/// </summary>
		public int MakeCms_CMSSetSubstrateCount(string sCarrierID, long nSubstCount, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			ushort[]	pwDataPtr = new ushort[1];


			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetSubstrateCount");
			
			// "L",2
			//    <A	CarrierID>
			//	  <U2	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);		

			pwDataPtr[0] = Global.Convert_UInt16(nSubstCount);
			nRtnValue = sendmsg.SetU2Item(pwDataPtr);
			
			return nRtnValue;
	
		}

		/// <summary>
		/// Builds a two-item ASCII list: carrier ID, then the usage string.
		/// </summary>
		public int MakeCms_CMSSetUsage(string sCarrierID, string sUsage, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetUsage");
			
			// "L",2
			//    <A	CarrierID>
			//	  <A	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);		
			nRtnValue = sendmsg.SetAsciiItem(sUsage);		

			return nRtnValue;
	
		}

		/// <summary>
		/// Builds a primary message with the same two-item ASCII layout as the carrier-out request:
		/// location ID, then carrier ID.
		/// </summary>
		public int MakeCms_CMSSetCarrierOutStart(string sLocID, string sCarrierID, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetCarrierOutStart");
			
			// "L",2
			//    <A	LocID>
			//	  <A 	carrierID>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);

			return			nRtnValue;
			
		}


		/// <summary>
		/// Builds a two-item list: ASCII location ID, then the transfer-ready state as one U1 byte.
		/// </summary>
		public int MakeCms_CMSSetTransferReady(string sLocID, long nState, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int		nRtnValue = 0;

			byte[]  pbyDataPtr = new byte[1];
			
			//==========================================================================
			sendmsg.SetMsgId4Header(0);
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erPrimaryMsg);
			sendmsg.SetMsgName4Header("CMSSetTransferReady");
			
			// "L",2
			//    <A	LocID>
			//	  <U1	Data>

			nRtnValue = sendmsg.SetListItem(2);
			nRtnValue = sendmsg.SetAsciiItem(sLocID);		

			pbyDataPtr[0] = Global.Convert_Byte(nState);
			nRtnValue = sendmsg.SetU1Item(pbyDataPtr);
						
			return nRtnValue;
			
		}


		/// <summary>
		/// The message id comes from lMsgId and the message type is set to secondary. The body has
		/// three children with no LocID: CarrierID, I4 result, and the error list.
		/// </summary>
		public int MakeCms_CMSRspCancelCarrierOut(long lMsgId, string sCarrierID, long lResult, long nErrCount, long[] pnErrCode, string[] psErrText, ref XSecsMsg_C40_02.XSecsMsg sendmsg)
		{
			int				nRtnValue = 0;
			int				i;
      
			ushort[]		pwDataPtr = new ushort[1];
			int				[]piDataPtr = new int[1];

			//==========================================================================
			sendmsg.SetMsgId4Header(((int)lMsgId));
			sendmsg.SetMsgType4Header(XSecsMsg_C40_02.XSecsMsgType.erSecondaryMsg);
			sendmsg.SetMsgName4Header("CMSRspCancelCarrierOut");
			
			// "L",3
			//	  <A	CarrierID>
			//	  <I4	Result>
			//    "L",n
			//		"L",2
			//			<U2	ErrorCode>
			//			<A	ErrorText>

			nRtnValue = sendmsg.SetListItem(3);
			nRtnValue = sendmsg.SetAsciiItem(sCarrierID);		

			piDataPtr[0] = Global.Convert_Int(lResult);
			nRtnValue = sendmsg.SetI4Item(piDataPtr);

			// The error list declares nErrCount entries, cast to short. Both pnErrCode and
			// psErrText must hold at least that many elements. With nErrCount 0 the reply ends
			// with an empty list.
			nRtnValue = sendmsg.SetListItem((short)(nErrCount));

			for (i = 0; i < nErrCount; i++)
			{
				nRtnValue = sendmsg.SetListItem(2);

				pwDataPtr[0] = Global.Convert_UInt16(pnErrCode[i]);
				nRtnValue = sendmsg.SetU2Item(pwDataPtr);

				string sVar = psErrText[i];
				nRtnValue = sendmsg.SetAsciiItem(sVar);
			}

			return			nRtnValue;
			
		}

  	}
}
