/*
 * Holds replies to data queries until a waiting reader claims them, decodes each reply body by
 * position into strings, numbers, per-row records or new objects, and serves those records by
 * index until they are closed. SetParamById runs on the receive thread and files each reply under
 * its header id, remembering the newest id per message name. The Recv methods then take the reply
 * out with TakeReply and walk its items in order with ReadList and the LDecodeManager readers,
 * keeping the first error in rc. Record replies become lists stored per message id, which the Get
 * accessors read and the Close methods drop. Each stored reply can be taken only once, and every
 * access to the shared maps happens while this instance is locked.
 */
using System;
using System.Collections.Generic;
using System.Text;
using XSecsMsg_C40_02;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Keeps the data replies that LXGemConnectMgr hands over (SetParamById, for the names in
    /// CheckReplyData, only when the header value is 0) until the waiting call reads them, and
    /// the records read from them until the application closes them.
    ///
    /// A reply carries the name and the header id of its query. Bodies (A = ASCII, U1 = one U1
    /// value, I4 = one I4 value, I4[n] = one I4 item with n values, "L[n] of A" = a list of n
    /// ASCII items, &lt;value&gt; = one item, any tree of L / A / U1 / I4):
    ///  - GEMGetVariable          L[1] { L[n] of A values }, in the order of the VIDs asked
    ///  - GEMGetVarName           L[1] { L[n] of A values }, in the order of the names asked
    ///  - GEMGetVariables         L[1] { &lt;value&gt; }; L[0] gives an empty object
    ///  - GEMGetSpecificMessage   L[1] { &lt;value&gt; }; L[0] gives an empty object
    ///  - GEMGetParam2            L[1] { A value }
    ///  - GEMGetEventEnable       L[1] { I4[n] enable flags }, in the order of the CEIDs asked
    ///  - GEMGetAlarmEnable       L[1] { I4[n] enable flags }, in the order of the ALIDs asked
    ///  - GEMGetAlarmInfo         L[2] { I4[n] ALCDs, L[n] of A ALTXs }
    ///  - GEMGetSVInfo            L[2] { L[n] of A mins, L[n] of A maxs }
    ///  - GEMGetECVInfo           L[5] { L[n] of A names, defaults, mins, maxs, units }
    ///  - CMSGetAllCarrierInfo    L[n] { L[8] { A CarrierID, A LocID, U1 IDStatus, U1 SlotMapStatus,
    ///                            U1 AccessingStatus, A SlotMap, A Usage,
    ///                            L[m] { L[2] { A LotID, A SubstrateID } } } }   (= CMSSetCarrierInfo body)
    ///  - PJGetAllJobInfo         L[n] { L[7] { A PJobID, U1 State, U1 MtrlFormat, U1 AutoStart,
    ///                            U1 MtrlOrder, L[m] { L[2] { A MtrlID (carrier), A SlotInfo } },
    ///                            L[3] { U1 RcpMethod, A RcpID,
    ///                                   L[k] { L[2] { A RcpParName, &lt;value&gt; } } } } }
    ///                            (= PJSetJobInfo body with State after the ID, U1 for U2)
    ///  - CJGetAllJobInfo         L[n] { L[4] { A CJobID, U1 State, U1 StartMethod, L[m] of A PRJobID } }
    ///  - STSGetAllSubstrateInfo  L[n] { L[5] { A SubstLocID, A SubstrateID, U1 TransportState,
    ///                            U1 ProcessingState, U1 ReadingState } }
    ///  - GetGEMObject            L[n] { L[2] { A AttrName, &lt;value&gt; } }
    /// A body of another shape gives -10023. Lookups answer -10018 for an unknown message id,
    /// -10019 for an index out of range, -10017 for a count beyond the record's entries and -10037
    /// for an unknown attribute.
    /// </summary>
    internal class LRecvDataManager
    {
        /// <summary>
        /// Used by MakeObject4Value to create objects and to reach the queue of each new object
        /// through m_pComplexList.
        /// </summary>
        private LXGemProc m_pXGemProc;

        /// <summary>
        /// Replies by header id, and the id of the latest reply of each name (for the readers that
        /// are not given the id).
        /// </summary>
        private Dictionary<long, XSecsMsg> m_mpReplies = new Dictionary<long, XSecsMsg>();
        /// <summary>
        /// Entries here are not removed when a reply is taken. A later lookup by name can therefore
        /// give an id whose reply is already gone, and TakeReply reports that case as
        /// EHI_INVALID_MSGID.
        /// </summary>
        private Dictionary<string, long> m_mpLastReplyIds = new Dictionary<string, long>();

        /// <summary>
        /// Parsed records per reply. The key is the nMsgId value the caller gave to the Recv (or
        /// Load) method, not the resolved header id. A list stays until the matching Close call, or
        /// until a new parse under the same key replaces it.
        /// </summary>
        private Dictionary<long, List<LCarrier>> m_mpCarriers = new Dictionary<long, List<LCarrier>>();
        private Dictionary<long, List<LPj>> m_mpPRJobs = new Dictionary<long, List<LPj>>();
        private Dictionary<long, List<LCj>> m_mpCtrlJobs = new Dictionary<long, List<LCj>>();
        private Dictionary<long, List<LSubstrate>> m_mpSubstrates = new Dictionary<long, List<LSubstrate>>();
        private Dictionary<long, List<LAttribute>> m_mpAttributes = new Dictionary<long, List<LAttribute>>();

        public LRecvDataManager(LXGemProc pXGemProc)
        {
            m_pXGemProc = pXGemProc;
        }

        /// <summary>
        /// Runs on the receive thread before the waiting call is woken; a reply with the same id
        /// replaces the earlier one.
        /// </summary>
        public void SetParamById(XSecsMsg rcv_msg, string sMsgName)
        {
            // The reply's own header id becomes its key, so the waiting caller finds it by the id
            // of its query.
            long nMsgId = rcv_msg.GetMsgId4Header();

            // Both maps change under one lock, so TakeReply never sees a name that points at an id
            // whose reply is not stored yet.
            lock (this)
            {
                m_mpReplies[nMsgId] = rcv_msg;
                // Only the newest id is remembered per name. An earlier reply of the same name
                // stays reachable, but only by its own id.
                m_mpLastReplyIds[sMsgName] = nMsgId;
            }
        }

        //------------------------------------------------------------------
        // Helpers
        //------------------------------------------------------------------

        /// <summary>
        /// Removes and gives the reply sMsgName with id nMsgId (a negative nMsgId: the latest reply
        /// of that name); -10018 when there is none.
        /// </summary>
        private long TakeReply(string sMsgName, long nMsgId, ref XSecsMsg pMsg)
        {
            XSecsMsg pReply;

            lock (this)
            {
                // A negative id is replaced by the latest id of that name. For example, after
                // replies 5 and 8 both named GEMGetParam2, -1 resolves to 8, and reply 5 can then
                // be had only by passing 5.
                if (nMsgId < 0 && !m_mpLastReplyIds.TryGetValue(sMsgName, out nMsgId))
                {
                    return Global.EHI_INVALID_MSGID;
                }
                // The name must match as well. A reply stored under this id with another name is
                // left in place and reported as EHI_INVALID_MSGID.
                if (!m_mpReplies.TryGetValue(nMsgId, out pReply) || pReply.GetMsgName4Header() != sMsgName)
                {
                    return Global.EHI_INVALID_MSGID;
                }
                // Removal makes each reply readable once. If decoding fails after this point, the
                // reply is lost to later calls.
                m_mpReplies.Remove(nMsgId);
            }
            // pMsg is written only on success, after the lock is released.
            pMsg = pReply;
            return 0;
        }

        /// <summary>
        /// Reads a list header and gives its count (0 when the item is no list, which sets rc).
        /// </summary>
        private static int ReadList(XSecsMsg pMsg, ref int rc)
        {
            int nCount = 0;
            int nRet = pMsg.GetListItem(ref nCount);

            if (nRet != 0)
            {
                // Only the first error is kept in rc, so the code a caller finally sees comes from
                // the earliest failure in the walk.
                if (rc == 0) rc = nRet;
                // A zero count makes the caller's loop over this list run no times once a failure
                // has happened.
                nCount = 0;
            }
            return nCount;
        }

        /// <summary>
        /// Reads one item with all its members into an XValue; a format other than L, A, U1, I4
        /// sets rc.
        /// </summary>
        private static XValue ReadXValue(XSecsMsg pMsg, ref int rc)
        {
            XValue pValue = new XValue();

            // The format of the next item is checked before reading, and the reader chosen below
            // consumes that item.
            switch (pMsg.GetCurrItemType())
            {
                case Global.DATA_FORMAT_LIST:
                    int nCount = ReadList(pMsg, ref rc);
                    pValue.SetList();
                    // Members are read depth-first in message order. The loop stops at the first
                    // error, which can leave the list with fewer children than announced.
                    for (int i = 0; i < nCount && rc == 0; i++)
                    {
                        pValue.AddChild(ReadXValue(pMsg, ref rc));
                    }
                    break;
                case Global.DATA_FORMAT_ASCII:
                    pValue.SetValue(XItemType.XITEM_ASCII, LDecodeManager.ReadAscii(pMsg, ref rc));
                    break;
                case Global.DATA_FORMAT_U1:
                    pValue.SetValue(XItemType.XITEM_U1, LDecodeManager.ReadU1Array(pMsg, ref rc));
                    break;
                case Global.DATA_FORMAT_I4:
                    // ReadI4Array gives longs, so they are narrowed back to int for the I4 value.
                    pValue.SetValue(XItemType.XITEM_I4, Array.ConvertAll(LDecodeManager.ReadI4Array(pMsg, ref rc), n => (int)n));
                    break;
                default:
                    // An unsupported format leaves pValue empty and reads nothing. Only rc tells
                    // the caller to stop.
                    if (rc == 0) rc = Global.EHI_INVALID_RECVDATA;
                    break;
            }
            return pValue;
        }

        /// <summary>
        /// The items of pValue in queue order (a list, then its members), read back from its
        /// SECS-II encoding; no items for an empty value.
        /// </summary>
        private static int GetItems(XValue pValue, List<LComplex> lstItems)
        {
            // The length covers the whole SECS-II encoding of pValue, item headers included, and
            // sizes the buffer that MakeSECS2Stream fills.
            int nLength = pValue.GetByteLength();
            int nPos = 0;
            byte[] pbData = new byte[nLength];

            // An empty value has no encoding. It yields zero items and success, so callers make an
            // empty object or give empty text.
            if (nLength == 0)
            {
                return 0;
            }
            // Encoding the tree and parsing it back turns it into the flat list, parent before
            // members, that an object queue holds.
            pValue.MakeSECS2Stream(ref pbData, 0, nLength);
            return ParseItem(pbData, ref nPos, lstItems);
        }

        private static int ParseItem(byte[] pbData, ref int nPos, List<LComplex> lstItems)
        {
            LComplex pItem = new LComplex();
            int nFormat;
            int nLength = 0;
            int nLengthBytes;

            // Running past the end means a list announced more members than the bytes hold.
            if (nPos >= pbData.Length)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            // In a SECS-II item header, the upper six bits are the format code and the low two
            // bits count the length bytes that follow. For example, 0x41 gives nFormat 0x10 with
            // one length byte, and a following byte 0x05 gives nLength 5.
            nFormat = pbData[nPos] >> 2;
            nLengthBytes = pbData[nPos++] & 0x03;
            for (int i = 0; i < nLengthBytes && nPos < pbData.Length; i++)
            {
                // Length bytes come most significant first: the bytes 0x01 0x02 give 258. The loop
                // also stops at the array end, and the checks below catch the short data.
                nLength = (nLength << 8) | pbData[nPos++];
            }
            // The item is added before its members, so a list always comes before its children in
            // lstItems.
            lstItems.Add(pItem);

            if (nFormat == Global.DATA_FORMAT_LIST)
            {
                // For a list, nLength is a member count, not a byte count. Each member is parsed
                // recursively from the current position, and the first failing member ends the
                // walk.
                pItem.SetListCount(nLength);
                pItem.SetMethodType(_MethodType.LIST);
                for (int i = 0; i < nLength; i++)
                {
                    int nRet = ParseItem(pbData, ref nPos, lstItems);
                    if (nRet != 0) return nRet;
                }
                return 0;
            }
            // For the other formats nLength is a byte count, and the data must fit in what remains
            // of the buffer.
            if (nPos + nLength > pbData.Length)
            {
                return Global.EHI_INVALID_RECVDATA;
            }

            switch (nFormat)
            {
                case Global.DATA_FORMAT_ASCII:
                    // The bytes become text through Encoding.Default.
                    pItem.SetStringValue(Encoding.Default.GetString(pbData, nPos, nLength));
                    pItem.SetMethodType(_MethodType.STRING);
                    break;
                case Global.DATA_FORMAT_U1:
                    byte[] pbValue = new byte[nLength];
                    Array.Copy(pbData, nPos, pbValue, 0, nLength);
                    pItem.SetU1ArrayValue(pbValue);
                    pItem.SetArrayCount(nLength);
                    pItem.SetMethodType(_MethodType.U1);
                    break;
                case Global.DATA_FORMAT_I4:
                    // Each I4 takes four bytes, so a 12-byte item gives 3 values. A remainder
                    // under four bytes is dropped by the division but still skipped by the
                    // position update.
                    int[] plValue = new int[nLength / 4];
                    new XSecsTransform().SecsByteToI4(pbData, nPos, ref plValue, plValue.Length);
                    pItem.SetI4ArrayValue(plValue);
                    pItem.SetArrayCount(plValue.Length);
                    pItem.SetMethodType(_MethodType.I4);
                    break;
                default:
                    return Global.EHI_INVALID_RECVDATA;
            }
            // The position moves past the data only after a successful decode.
            nPos += nLength;
            return 0;
        }

        /// <summary>
        /// Makes a new object holding the items of pValue; pnObjectID is written on success.
        /// </summary>
        private long MakeObject4Value(XValue pValue, ref long pnObjectID)
        {
            long nObjectID = 0;
            List<LComplex> lstItems = new List<LComplex>();
            // The value is parsed before any object exists, so malformed data never creates an
            // object.
            long lRet = GetItems(pValue, lstItems);

            if (lRet == 0)
            {
                lRet = m_pXGemProc.MakeObject(ref nObjectID);
            }
            if (lRet == 0)
            {
                // Items go into the new object's queue in parse order, each tagged with the
                // object's id.
                LComplexQueue pcConQueue = m_pXGemProc.m_pComplexList.GetObjectById(nObjectID);
                foreach (LComplex pItem in lstItems)
                {
                    pItem.SetObjectId(nObjectID);
                    pcConQueue.Push(pItem);
                }
                // pnObjectID is left unchanged on any failure.
                pnObjectID = nObjectID;
            }
            return lRet;
        }

        /// <summary>
        /// The text of a single value: the string of an ASCII item, the first number of a U1 or
        /// I4 item, "" for a list or an empty value.
        /// </summary>
        private static string GetValueText(XValue pValue)
        {
            List<LComplex> lstItems = new List<LComplex>();

            // A parse failure and an empty value both read as empty text.
            if (GetItems(pValue, lstItems) != 0 || lstItems.Count == 0)
            {
                return "";
            }
            // Only the first item counts. For a list that item is the list itself, so a list falls
            // to the default and gives empty text.
            switch (lstItems[0].GetMethodType())
            {
                case _MethodType.STRING: return lstItems[0].GetStringValue();
                // A U1 or I4 item with no data array gives empty text instead of a number.
                case _MethodType.U1: return lstItems[0].GetU1ArrayValue() == null ? "" : lstItems[0].GetU1Value().ToString();
                case _MethodType.I4: return lstItems[0].GetI4ArrayValue() == null ? "" : lstItems[0].GetI4Value().ToString();
                default: return "";
            }
        }

        /// <summary>
        /// The first nCount values of pSrc into pDest, made anew when it is null or too short.
        /// </summary>
        private static void CopyValues<T>(T[] pSrc, long nCount, ref T[] pDest)
        {
            // An array that is long enough is reused, and only its first nCount entries are
            // overwritten. For example, a 5-element pDest with nCount 2 keeps its entries 2 to 4.
            if (pDest == null || pDest.Length < nCount)
            {
                pDest = new T[nCount];
            }
            // pSrc must hold at least nCount values. Every caller checks this upper bound before
            // copying.
            Array.Copy(pSrc, pDest, nCount);
        }

        private void StoreRecords<T>(Dictionary<long, List<T>> mpRecords, long nMsgId, List<T> lstRecords)
        {
            lock (this)
            {
                // A second parse under the same id replaces the earlier records.
                mpRecords[nMsgId] = lstRecords;
            }
        }

        private long GetRecord<T>(Dictionary<long, List<T>> mpRecords, long nMsgId, long nIndex, ref T pRecord)
        {
            List<T> lstRecords;

            lock (this)
            {
                if (!mpRecords.TryGetValue(nMsgId, out lstRecords))
                {
                    return Global.EHI_INVALID_MSGID;
                }
                // nIndex is a position in the reply, from 0 to the count the Recv method returned
                // minus one.
                if (nIndex < 0 || nIndex >= lstRecords.Count)
                {
                    return Global.EHI_ARGUMENT_OUT_OF_RANGE;
                }
                // The record is read by the getter after the lock is released.
                pRecord = lstRecords[(int)nIndex];
            }
            return 0;
        }

        private long CloseRecords<T>(Dictionary<long, List<T>> mpRecords, long nMsgId)
        {
            lock (this)
            {
                // Closing an id that has no records gives EHI_INVALID_MSGID.
                return mpRecords.Remove(nMsgId) ? 0 : Global.EHI_INVALID_MSGID;
            }
        }

        //------------------------------------------------------------------
        // GEM replies read right after the wait
        //------------------------------------------------------------------

        public long RecvGEMGetParam2(ref string psValue)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            // -1 takes the latest GEMGetParam2 reply. If a newer reply of this name has already
            // arrived, that one is read instead of the older one.
            long lRet = TakeReply("GEMGetParam2", -1, ref pMsg);

            if (lRet == 0)
            {
                // Skips the outer L[1] header without checking its count.
                ReadList(pMsg, ref rc);
                string sValue = LDecodeManager.ReadAscii(pMsg, ref rc);
                // psValue is written only when decoding fully succeeds. The reply was already
                // removed, so a retry finds nothing.
                if (rc != 0) return Global.EHI_INVALID_RECVDATA;
                psValue = sValue;
            }
            return lRet;
        }

        public long RecvGEMGetVariable(long nMsgId, long nCount, ref string[] psValue)
        {
            // nMsgId chooses the reply, and a negative value takes the latest reply of this name.
            return RecvStrings("GEMGetVariable", nMsgId, nCount, ref psValue);
        }

        public long RecvGEMGetVarName(long nMsgId, long nCount, ref string[] psValue)
        {
            return RecvStrings("GEMGetVarName", nMsgId, nCount, ref psValue);
        }

        private long RecvStrings(string sMsgName, long nMsgId, long nCount, ref string[] psValue)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            long lRet = TakeReply(sMsgName, nMsgId, ref pMsg);

            if (lRet == 0)
            {
                // The outer L[1] is passed over, and ReadAsciiList then reads the inner list
                // header and its strings.
                ReadList(pMsg, ref rc);
                string[] psValues = LDecodeManager.ReadAsciiList(pMsg, ref rc);
                // The reply may hold more strings than nCount, but not fewer. For example, with
                // nCount 2 and three strings, the first two are copied; with one string the call
                // fails.
                if (rc != 0 || psValues.Length < nCount) return Global.EHI_INVALID_RECVDATA;
                CopyValues(psValues, nCount, ref psValue);
            }
            return lRet;
        }

        public long RecvGEMGetVariables(long nMsgId, ref long pnObjectID)
        {
            return RecvObject("GEMGetVariables", nMsgId, ref pnObjectID);
        }

        public long RecvGEMGetSpecificMessage(long nMsgId, ref long pnRObjectID)
        {
            return RecvObject("GEMGetSpecificMessage", nMsgId, ref pnRObjectID);
        }

        private long RecvObject(string sMsgName, long nMsgId, ref long pnObjectID)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            XValue pValue = new XValue();
            long lRet = TakeReply(sMsgName, nMsgId, ref pMsg);

            if (lRet == 0)
            {
                // An empty outer list leaves pValue empty, which MakeObject4Value turns into an
                // object with no items.
                if (ReadList(pMsg, ref rc) > 0)
                {
                    pValue = ReadXValue(pMsg, ref rc);
                }
                // A decode error returns EHI_INVALID_RECVDATA before any object is made.
                lRet = (rc != 0) ? Global.EHI_INVALID_RECVDATA : MakeObject4Value(pValue, ref pnObjectID);
            }
            return lRet;
        }

        public long RecvGEMGetEventEnable(long nCount, ref long[] pnEnable)
        {
            return RecvValues("GEMGetEventEnable", nCount, ref pnEnable);
        }

        public long RecvGEMGetAlarmEnable(long nCount, ref long[] pnEnable)
        {
            return RecvValues("GEMGetAlarmEnable", nCount, ref pnEnable);
        }

        private long RecvValues(string sMsgName, long nCount, ref long[] pnValue)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            // These replies are always found by name, through the latest id, because the callers
            // give no id.
            long lRet = TakeReply(sMsgName, -1, ref pMsg);

            if (lRet == 0)
            {
                ReadList(pMsg, ref rc);
                long[] pnValues = LDecodeManager.ReadI4Array(pMsg, ref rc);
                // Fewer flags than nCount is an error, and any extra flags are ignored.
                if (rc != 0 || pnValues.Length < nCount) return Global.EHI_INVALID_RECVDATA;
                CopyValues(pnValues, nCount, ref pnValue);
            }
            return lRet;
        }

        public long RecvGEMGetAlarmInfo(long nCount, ref long[] pnALCDs, ref string[] psALTXs)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            long lRet = TakeReply("GEMGetAlarmInfo", -1, ref pMsg);

            if (lRet == 0)
            {
                ReadList(pMsg, ref rc);
                long[] pnCodes = LDecodeManager.ReadI4Array(pMsg, ref rc);
                string[] psTexts = LDecodeManager.ReadAsciiList(pMsg, ref rc);
                // The code array and the text list must both reach nCount. They are taken as
                // parallel: entry i of each belongs to the i-th alarm asked.
                if (rc != 0 || pnCodes.Length < nCount || psTexts.Length < nCount) return Global.EHI_INVALID_RECVDATA;
                CopyValues(pnCodes, nCount, ref pnALCDs);
                CopyValues(psTexts, nCount, ref psALTXs);
            }
            return lRet;
        }

        public long RecvGEMGetSVInfo(long nCount, ref string[] psMins, ref string[] psMaxs)
        {
            string[][] ppsValues = null;
            // Two string lists come back: index 0 holds the minimums and index 1 the maximums.
            long lRet = RecvStringLists("GEMGetSVInfo", 2, nCount, ref ppsValues);

            if (lRet == 0)
            {
                CopyValues(ppsValues[0], nCount, ref psMins);
                CopyValues(ppsValues[1], nCount, ref psMaxs);
            }
            return lRet;
        }

        public long RecvGEMGetECVInfo(long nCount, ref string[] psNames, ref string[] psDefs, ref string[] psMins, ref string[] psMaxs, ref string[] psUnits)
        {
            string[][] ppsValues = null;
            // Five lists come back, in the order names, defaults, minimums, maximums, units.
            long lRet = RecvStringLists("GEMGetECVInfo", 5, nCount, ref ppsValues);

            if (lRet == 0)
            {
                CopyValues(ppsValues[0], nCount, ref psNames);
                CopyValues(ppsValues[1], nCount, ref psDefs);
                CopyValues(ppsValues[2], nCount, ref psMins);
                CopyValues(ppsValues[3], nCount, ref psMaxs);
                CopyValues(ppsValues[4], nCount, ref psUnits);
            }
            return lRet;
        }

        /// <summary>
        /// L[nLists] { L[n] of A ... }: each list must hold at least nCount strings.
        /// </summary>
        private long RecvStringLists(string sMsgName, int nLists, long nCount, ref string[][] ppsValues)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            long lRet = TakeReply(sMsgName, -1, ref pMsg);

            if (lRet == 0)
            {
                ReadList(pMsg, ref rc);
                // ppsValues is filled even when a list is short, but callers read it only when the
                // result is 0.
                ppsValues = new string[nLists][];
                for (int i = 0; i < nLists; i++)
                {
                    ppsValues[i] = LDecodeManager.ReadAsciiList(pMsg, ref rc);
                    // Reading goes on after a short list, so every one of the nLists lists is
                    // attempted. Any failure ends as EHI_INVALID_RECVDATA.
                    if (ppsValues[i].Length < nCount) rc = Global.EHI_INVALID_RECVDATA;
                }
                if (rc != 0) lRet = Global.EHI_INVALID_RECVDATA;
            }
            return lRet;
        }

        //------------------------------------------------------------------
        // CMS: carrier records of CMSGetAllCarrierInfo
        //------------------------------------------------------------------

        public long RecvCMSGetAllCarrierInfo(long nMsgId, ref long pnCount)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            List<LCarrier> lstRecords = new List<LCarrier>();
            // Records are stored under nMsgId exactly as passed. With a negative id, the Get and
            // Close calls must pass that same negative value.
            long lRet = TakeReply("CMSGetAllCarrierInfo", nMsgId, ref pMsg);

            if (lRet != 0)
            {
                return lRet;
            }
            // The outer count is the number of carriers. The loop stops at the first error.
            int nCount = ReadList(pMsg, ref rc);
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                LCarrier pRecord = new LCarrier();
                // Skips the record's L[8] header without checking its count; the fields that
                // follow are read purely by position.
                ReadList(pMsg, ref rc);
                pRecord.m_nMsgId = nMsgId;
                // m_nOrder keeps the carrier's position in the reply, which is also its index for
                // the Get calls.
                pRecord.m_nOrder = i;
                pRecord.m_sCarrierId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_sLocId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_nIdStatus = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nSlotMapStatus = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nAccessingStatus = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_sSlotMap = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_sUsage = LDecodeManager.ReadAscii(pMsg, ref rc);
                // Lot and substrate ids are added together for each entry, so the two lists always
                // keep the same length.
                int nContents = ReadList(pMsg, ref rc);
                for (int j = 0; j < nContents && rc == 0; j++)
                {
                    ReadList(pMsg, ref rc);
                    pRecord.m_vtLotID.Add(LDecodeManager.ReadAscii(pMsg, ref rc));
                    pRecord.m_vtSubstrateID.Add(LDecodeManager.ReadAscii(pMsg, ref rc));
                }
                lstRecords.Add(pRecord);
            }
            // On an error nothing is stored and pnCount is not written, although the reply is
            // already consumed.
            if (rc != 0)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            StoreRecords(m_mpCarriers, nMsgId, lstRecords);
            // The count is the index range for GetCarrierID and the other carrier getters.
            pnCount = lstRecords.Count;
            return 0;
        }

        /// <summary>
        /// Each carrier getter looks up record nIndex of reply nMsgId and writes its output only
        /// when the lookup succeeds.
        /// </summary>
        public long GetCarrierID(long nMsgId, long nIndex, ref string psCarrierID)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psCarrierID = pRecord.m_sCarrierId;
            return lRet;
        }

        public long GetCarrierLocID(long nMsgId, long nIndex, ref string psLocID)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psLocID = pRecord.m_sLocId;
            return lRet;
        }

        /// <summary>
        /// The status values were read from U1 items and are handed out widened to long.
        /// </summary>
        public long GetCarrierIDStatus(long nMsgId, long nIndex, ref long pnState)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnState = pRecord.m_nIdStatus;
            return lRet;
        }

        public long GetCarrierSlotMapStatus(long nMsgId, long nIndex, ref long pnState)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnState = pRecord.m_nSlotMapStatus;
            return lRet;
        }

        public long GetCarrierAccessingStatus(long nMsgId, long nIndex, ref long pnState)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnState = pRecord.m_nAccessingStatus;
            return lRet;
        }

        public long GetCarrierSlotMap(long nMsgId, long nIndex, ref string psSlotMap)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psSlotMap = pRecord.m_sSlotMap;
            return lRet;
        }

        public long GetCarrierUsage(long nMsgId, long nIndex, ref string psUsage)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psUsage = pRecord.m_sUsage;
            return lRet;
        }

        public long GetCarrierContentsMapCount(long nMsgId, long nIndex, ref long pnCount)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            // The contents count is the length of the lot list, which equals the substrate list by
            // construction.
            if (lRet == 0) pnCount = pRecord.m_vtLotID.Count;
            return lRet;
        }

        public long GetCarrierContentsMap(long nMsgId, long nIndex, long nCount, ref string[] psLotID, ref string[] psSubstrateID)
        {
            LCarrier pRecord = null;
            long lRet = GetRecord(m_mpCarriers, nMsgId, nIndex, ref pRecord);
            // nCount may be from 0 up to the record's content count. With 3 contents, 4 gives
            // EHI_INVALID_ITEMCOUNT, and 0 copies nothing.
            if (lRet == 0 && (nCount < 0 || nCount > pRecord.m_vtLotID.Count))
            {
                lRet = Global.EHI_INVALID_ITEMCOUNT;
            }
            if (lRet == 0)
            {
                CopyValues(pRecord.m_vtLotID.ToArray(), nCount, ref psLotID);
                CopyValues(pRecord.m_vtSubstrateID.ToArray(), nCount, ref psSubstrateID);
            }
            return lRet;
        }

        public long GetCarrierClose(long nMsgId)
        {
            // Records stay available to GetRecord until this call drops them.
            return CloseRecords(m_mpCarriers, nMsgId);
        }

        //------------------------------------------------------------------
        // PJ: process job records of PJGetAllJobInfo
        //------------------------------------------------------------------

        public long RecvPJGetAllJobInfo(long nMsgId, ref long pnPJobCount)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            List<LPj> lstRecords = new List<LPj>();
            // Same walk as RecvCMSGetAllCarrierInfo, over the deeper job layout.
            long lRet = TakeReply("PJGetAllJobInfo", nMsgId, ref pMsg);

            if (lRet != 0)
            {
                return lRet;
            }
            int nCount = ReadList(pMsg, ref rc);
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                LPj pRecord = new LPj();
                // Skips the job's L[7] header.
                ReadList(pMsg, ref rc);
                pRecord.m_nMsgId = nMsgId;
                pRecord.m_nOrder = i;
                pRecord.m_sPJobId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_nState = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nMtrlFormat = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nAutoStart = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nMtrlOrder = LDecodeManager.ReadU1(pMsg, ref rc);
                // The material count is the list's own count, and it later bounds GetPRJobCarrier.
                pRecord.m_nMtrlCount = ReadList(pMsg, ref rc);
                for (int j = 0; j < pRecord.m_nMtrlCount && rc == 0; j++)
                {
                    ReadList(pMsg, ref rc);
                    pRecord.m_vtMtrlID.Add(LDecodeManager.ReadAscii(pMsg, ref rc));
                    pRecord.m_vtSlotInfo.Add(LDecodeManager.ReadAscii(pMsg, ref rc));
                }
                // Skips the L[3] recipe header.
                ReadList(pMsg, ref rc);
                pRecord.m_nRcpMethod = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_sRcpID = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_nRcpParCount = ReadList(pMsg, ref rc);
                for (int j = 0; j < pRecord.m_nRcpParCount && rc == 0; j++)
                {
                    ReadList(pMsg, ref rc);
                    pRecord.m_vtRcpParName.Add(LDecodeManager.ReadAscii(pMsg, ref rc));
                    // Each parameter value may be any L/A/U1/I4 tree, and it is kept whole as an
                    // XValue.
                    pRecord.m_vtRcpParValue.Add(ReadXValue(pMsg, ref rc));
                }
                lstRecords.Add(pRecord);
            }
            if (rc != 0)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            StoreRecords(m_mpPRJobs, nMsgId, lstRecords);
            pnPJobCount = lstRecords.Count;
            return 0;
        }

        /// <summary>
        /// nObjID is the key that was given to RecvPJGetAllJobInfo as nMsgId.
        /// </summary>
        public long GetPRJobID(long nObjID, long nIndex, ref string psPJobID)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) psPJobID = pRecord.m_sPJobId;
            return lRet;
        }

        public long GetPRJobState(long nObjID, long nIndex, ref long pnState)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnState = pRecord.m_nState;
            return lRet;
        }

        public long GetPRJobAutoStart(long nObjID, long nIndex, ref long pnAutoStart)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnAutoStart = pRecord.m_nAutoStart;
            return lRet;
        }

        public long GetPRJobMtrlOrder(long nObjID, long nIndex, ref long pnMtrlOrder)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnMtrlOrder = pRecord.m_nMtrlOrder;
            return lRet;
        }

        public long GetPRJobMtrlFormat(long nObjID, long nIndex, ref long pnMtrlFormat)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnMtrlFormat = pRecord.m_nMtrlFormat;
            return lRet;
        }

        public long GetPRJobCarrierCount(long nObjID, long nIndex, ref long pnCount)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnCount = pRecord.m_nMtrlCount;
            return lRet;
        }

        public long GetPRJobCarrier(long nObjID, long nIndex, long nCount, ref string[] psCarrierID, ref string[] psSlotInfo)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            // nCount must lie between 0 and the job's material count, or the call gives
            // EHI_INVALID_ITEMCOUNT.
            if (lRet == 0 && (nCount < 0 || nCount > pRecord.m_nMtrlCount))
            {
                lRet = Global.EHI_INVALID_ITEMCOUNT;
            }
            if (lRet == 0)
            {
                CopyValues(pRecord.m_vtMtrlID.ToArray(), nCount, ref psCarrierID);
                CopyValues(pRecord.m_vtSlotInfo.ToArray(), nCount, ref psSlotInfo);
            }
            return lRet;
        }

        public long GetPRJobRcpID(long nObjID, long nIndex, ref string psRcpID)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) psRcpID = pRecord.m_sRcpID;
            return lRet;
        }

        public long GetPRJobRcpParamCount(long nObjID, long nIndex, ref long pnCount)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0) pnCount = pRecord.m_nRcpParCount;
            return lRet;
        }

        /// <summary>
        /// The values as text (see GetValueText).
        /// </summary>
        public long GetPRJobRcpParam(long nObjID, long nIndex, long nCount, ref string[] psRcpParName, ref string[] psRcpParValue)
        {
            LPj pRecord = null;
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0 && (nCount < 0 || nCount > pRecord.m_nRcpParCount))
            {
                lRet = Global.EHI_INVALID_ITEMCOUNT;
            }
            if (lRet == 0)
            {
                CopyValues(pRecord.m_vtRcpParName.ToArray(), nCount, ref psRcpParName);
                // Every value is turned into text before the first nCount are copied. A list value
                // gives empty text.
                CopyValues(pRecord.m_vtRcpParValue.ConvertAll(GetValueText).ToArray(), nCount, ref psRcpParValue);
            }
            return lRet;
        }

        /// <summary>
        /// Each value is put into a new object, whose id is given in pnRcpParValue, as the Ex
        /// senders take the values (PJReqCreateEx, PJSetJobInfoEx).
        /// </summary>
        public long GetPRJobRcpParamEx(long nObjID, long nIndex, long nCount, ref string[] psRcpParName, ref long[] pnRcpParValue)
        {
            LPj pRecord = null;
            // Math.Max lets a negative nCount reach the range check instead of failing when the
            // array is allocated.
            long[] pnObjectIDs = new long[Math.Max(0, nCount)];
            long lRet = GetRecord(m_mpPRJobs, nObjID, nIndex, ref pRecord);
            if (lRet == 0 && (nCount < 0 || nCount > pRecord.m_nRcpParCount))
            {
                lRet = Global.EHI_INVALID_ITEMCOUNT;
            }
            // One object is made per value, in order. The first failure stops the loop, and
            // nothing is copied out.
            for (int i = 0; lRet == 0 && i < nCount; i++)
            {
                lRet = MakeObject4Value(pRecord.m_vtRcpParValue[i], ref pnObjectIDs[i]);
            }
            if (lRet == 0)
            {
                CopyValues(pRecord.m_vtRcpParName.ToArray(), nCount, ref psRcpParName);
                CopyValues(pnObjectIDs, nCount, ref pnRcpParValue);
            }
            return lRet;
        }

        public long GetPRJobClose(long nObjID)
        {
            return CloseRecords(m_mpPRJobs, nObjID);
        }

        //------------------------------------------------------------------
        // CJ: control job records of CJGetAllJobInfo
        //------------------------------------------------------------------

        public long RecvCJGetAllJobInfo(long nMsgId, ref long pnCount)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            List<LCj> lstRecords = new List<LCj>();
            long lRet = TakeReply("CJGetAllJobInfo", nMsgId, ref pMsg);

            if (lRet != 0)
            {
                return lRet;
            }
            int nCount = ReadList(pMsg, ref rc);
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                LCj pRecord = new LCj();
                ReadList(pMsg, ref rc);
                pRecord.m_nMsgId = nMsgId;
                pRecord.m_nOrder = i;
                pRecord.m_sCJobId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_nState = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nStartMethod = LDecodeManager.ReadU1(pMsg, ref rc);
                // ReadAsciiList reads the L[m] header and its strings in one step.
                pRecord.m_vtPRJobID.AddRange(LDecodeManager.ReadAsciiList(pMsg, ref rc));
                // The count comes from the ids actually read, which keeps it equal to the list
                // length.
                pRecord.m_nCountPRJob = pRecord.m_vtPRJobID.Count;
                lstRecords.Add(pRecord);
            }
            if (rc != 0)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            StoreRecords(m_mpCtrlJobs, nMsgId, lstRecords);
            pnCount = lstRecords.Count;
            return 0;
        }

        public long GetCtrlJobID(long nMsgId, long nIndex, ref string psCJobID)
        {
            LCj pRecord = null;
            long lRet = GetRecord(m_mpCtrlJobs, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psCJobID = pRecord.m_sCJobId;
            return lRet;
        }

        public long GetCtrlJobState(long nMsgId, long nIndex, ref long pnState)
        {
            LCj pRecord = null;
            long lRet = GetRecord(m_mpCtrlJobs, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnState = pRecord.m_nState;
            return lRet;
        }

        public long GetCtrlJobStartMethod(long nMsgId, long nIndex, ref long pnStartMethod)
        {
            LCj pRecord = null;
            long lRet = GetRecord(m_mpCtrlJobs, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnStartMethod = pRecord.m_nStartMethod;
            return lRet;
        }

        public long GetCtrlJobPRJobCount(long nMsgId, long nIndex, ref long pnCount)
        {
            LCj pRecord = null;
            long lRet = GetRecord(m_mpCtrlJobs, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) pnCount = pRecord.m_nCountPRJob;
            return lRet;
        }

        public long GetCtrlJobPRJobIDs(long nMsgId, long nIndex, long nCount, ref string[] psPRJobIDs)
        {
            LCj pRecord = null;
            long lRet = GetRecord(m_mpCtrlJobs, nMsgId, nIndex, ref pRecord);
            // nCount must lie between 0 and the job's process job count, or the call gives
            // EHI_INVALID_ITEMCOUNT.
            if (lRet == 0 && (nCount < 0 || nCount > pRecord.m_nCountPRJob))
            {
                lRet = Global.EHI_INVALID_ITEMCOUNT;
            }
            if (lRet == 0)
            {
                CopyValues(pRecord.m_vtPRJobID.ToArray(), nCount, ref psPRJobIDs);
            }
            return lRet;
        }

        public long GetCtrlJobClose(long nMsgId)
        {
            return CloseRecords(m_mpCtrlJobs, nMsgId);
        }

        //------------------------------------------------------------------
        // STS: substrate records of STSGetAllSubstrateInfo
        //------------------------------------------------------------------

        public long RecvSTSGetAllSubstrateInfo(long nMsgId, ref long pnCount)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            List<LSubstrate> lstRecords = new List<LSubstrate>();
            // Same walk as the other record replies, with flat five-field records.
            long lRet = TakeReply("STSGetAllSubstrateInfo", nMsgId, ref pMsg);

            if (lRet != 0)
            {
                return lRet;
            }
            int nCount = ReadList(pMsg, ref rc);
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                LSubstrate pRecord = new LSubstrate();
                // Skips the record's L[5] header.
                ReadList(pMsg, ref rc);
                pRecord.m_nMsgId = nMsgId;
                pRecord.m_nOrder = i;
                pRecord.m_sSubstLocId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_sSubstId = LDecodeManager.ReadAscii(pMsg, ref rc);
                pRecord.m_nTransportState = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nProcessingState = LDecodeManager.ReadU1(pMsg, ref rc);
                pRecord.m_nReadingState = LDecodeManager.ReadU1(pMsg, ref rc);
                lstRecords.Add(pRecord);
            }
            if (rc != 0)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            StoreRecords(m_mpSubstrates, nMsgId, lstRecords);
            pnCount = lstRecords.Count;
            return 0;
        }

        public long GetSubstrateID(long nMsgId, long nIndex, ref string psSubstrateID)
        {
            LSubstrate pRecord = null;
            long lRet = GetRecord(m_mpSubstrates, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psSubstrateID = pRecord.m_sSubstId;
            return lRet;
        }

        public long GetSubstrateLocID(long nMsgId, long nIndex, ref string psSubstLocID)
        {
            LSubstrate pRecord = null;
            long lRet = GetRecord(m_mpSubstrates, nMsgId, nIndex, ref pRecord);
            if (lRet == 0) psSubstLocID = pRecord.m_sSubstLocId;
            return lRet;
        }

        /// <summary>
        /// All three states come from the same record.
        /// </summary>
        public long GetSubstrateState(long nMsgId, long nIndex, ref long pnTransportState, ref long pnProcessingState, ref long pnReadingState)
        {
            LSubstrate pRecord = null;
            long lRet = GetRecord(m_mpSubstrates, nMsgId, nIndex, ref pRecord);
            if (lRet == 0)
            {
                pnTransportState = pRecord.m_nTransportState;
                pnProcessingState = pRecord.m_nProcessingState;
                pnReadingState = pRecord.m_nReadingState;
            }
            return lRet;
        }

        public long GetSubstrateClose(long nMsgId)
        {
            return CloseRecords(m_mpSubstrates, nMsgId);
        }

        //------------------------------------------------------------------
        // GEM objects: the attributes of a GetGEMObject reply
        //------------------------------------------------------------------

        /// <summary>
        /// Reads the GetGEMObject reply nMsgId into its attributes the first time it is asked for.
        /// </summary>
        private long LoadGEMObject(long nMsgId, ref List<LAttribute> lstAttributes)
        {
            XSecsMsg pMsg = null;
            int rc = 0;
            long lRet;

            lock (this)
            {
                // A cached result answers directly, because after the first load the reply is no
                // longer in m_mpReplies.
                if (m_mpAttributes.TryGetValue(nMsgId, out lstAttributes))
                {
                    return 0;
                }
            }
            // TakeReply takes the lock on its own, after the check above has released it.
            if ((lRet = TakeReply("GetGEMObject", nMsgId, ref pMsg)) != 0)
            {
                return lRet;
            }
            lstAttributes = new List<LAttribute>();
            int nCount = ReadList(pMsg, ref rc);
            for (int i = 0; i < nCount && rc == 0; i++)
            {
                LAttribute pAttribute = new LAttribute();
                ReadList(pMsg, ref rc);
                // Each attribute keeps the id it came from and is marked as loaded.
                pAttribute.m_lMsgID = nMsgId;
                pAttribute.m_szAttrName = LDecodeManager.ReadAscii(pMsg, ref rc);
                pAttribute.m_pData = ReadXValue(pMsg, ref rc);
                pAttribute.m_fLoaded = true;
                lstAttributes.Add(pAttribute);
            }
            // On an error nothing is cached and the reply is gone, so a later call gives
            // EHI_INVALID_MSGID.
            if (rc != 0)
            {
                return Global.EHI_INVALID_RECVDATA;
            }
            // Cached under nMsgId as given, for later GetAttrData calls.
            StoreRecords(m_mpAttributes, nMsgId, lstAttributes);
            return 0;
        }

        /// <summary>
        /// Puts the value of attribute sAttrName into a new object given in pnObjectID.
        /// </summary>
        public long GetAttrData(long nMsgId, string sAttrName, ref long pnObjectID)
        {
            List<LAttribute> lstAttributes = null;
            long lRet = LoadGEMObject(nMsgId, ref lstAttributes);

            if (lRet == 0)
            {
                // Names are matched exactly, case included. If a name repeats, the first match
                // wins.
                LAttribute pAttribute = lstAttributes.Find(it => it.m_szAttrName == sAttrName);
                // Every call makes a fresh object, even when the same attribute is asked for
                // twice.
                lRet = (pAttribute == null) ? Global.EHI_INVALID_ATTRIBUTE_NAME : MakeObject4Value(pAttribute.m_pData, ref pnObjectID);
            }
            return lRet;
        }

        /// <summary>
        /// Forgets the GetGEMObject reply nMsgId, read or not.
        /// </summary>
        public long CloseGEMObject(long nMsgId)
        {
            XSecsMsg pMsg = null;
            // Taking the reply discards one that was never loaded. A negative nMsgId here takes
            // the latest GetGEMObject reply.
            bool bUnread = TakeReply("GetGEMObject", nMsgId, ref pMsg) == 0;

            // Succeeds if either an unread reply or cached attributes were dropped.
            // EHI_INVALID_MSGID comes back only when neither existed.
            return (CloseRecords(m_mpAttributes, nMsgId) == 0 || bUnread) ? 0 : Global.EHI_INVALID_MSGID;
        }
    }

    /// <summary>
    /// One carrier record of a CMSGetAllCarrierInfo reply; the lot and substrate lists are
    /// parallel, one entry per content of the carrier.
    /// </summary>
    internal class LCarrier
    {
        /// <summary>
        /// The nMsgId given to RecvCMSGetAllCarrierInfo, which is also the key of the stored list.
        /// </summary>
        public Int64 m_nMsgId;
        /// <summary>
        /// Position in the reply, equal to the record's index in the stored list.
        /// </summary>
        public Int64 m_nOrder;
        public string m_sCarrierId = "";
        public string m_sLocId = "";
        /// <summary>
        /// This status and the next two are read from U1 items and held widened to Int64.
        /// </summary>
        public Int64 m_nIdStatus;
        public Int64 m_nSlotMapStatus;
        public Int64 m_nAccessingStatus;
        public string m_sSlotMap = "";
        public string m_sUsage = "";
        /// <summary>
        /// Entry i of this list and entry i of m_vtSubstrateID form one content entry.
        /// </summary>
        public List<string> m_vtLotID = new List<string>();
        public List<string> m_vtSubstrateID = new List<string>();
    }
}
