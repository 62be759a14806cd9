/*
 * Reads typed values from queued item objects, sends recipe, loopback and attribute requests
 * through m_pGemConnectMgr, writes variable values to per-VID files, and sets up the named mutex
 * that guards those files. Every getter and sender except SendGetAttributeV first requires
 * GetXGemState to report XGemState_Execute. Each of them ends in a tail that logs failure with
 * WriteErrorLog or success with WriteStateLog and then returns the code, where 0 means success.
 * The getters look up a queue in m_pComplexList by object ID and check the item's method type
 * before copying its value out. GEMSetVariableEx builds an XValue from such a queue, checks its
 * type against the stored variable definition, encodes it and hands the bytes to SetVtoFile, which
 * needs CreateMutex4XGemApp to have set m_hMutexApp first.
 */
using System;
using System.Linq;
using System.Text;

namespace GEM_XGem300Pro
{
    internal partial class LXGemProc
    {
        /// <summary>
        /// Copies the signed byte array of the item found under nObjectID into pnValue and returns
        /// 0, or an EHI_ code. The checks run in a fixed order (state, lookup, item count, method
        /// type), so the first check that fails decides the code. On every failure path pnValue is
        /// left exactly as the caller passed it.
        /// </summary>
        public long GetInt1Item(long nObjectID, ref sbyte[] pnValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            sbyte[] pData;

            // When the state is not Execute the lookup in m_pComplexList is never tried, and the
            // method goes straight to the shared tail.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetI1");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

           
            // GetObjectById yields the queue of items stored under this object ID. A null result
            // means there is no queue for the ID, and that ends the call.
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI1");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            // A queue that exists but reports zero items fails with EHI_ITEMS_NOT_FOUND. This is a
            // separate code from the one used when the lookup itself fails.
            nCount = pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI1");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }


            // Type 을 검사한다.
            pTempItem = new LComplex();
            // Pop receives the fresh LComplex by reference and fills it from the queue. Nothing in
            // this method puts the item back, including when the type check below rejects it.
            pTempList.Pop(ref pTempItem);
            // Only an item of method type I1 is accepted. An item of another integer width, such
            // as I2, returns EHI_ITEMTYPE_MISMATCH and is not converted.
            if (pTempItem.GetMethodType() != _MethodType.I1)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetI1");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetI1ArrayValue();
            // A null or zero-length array skips the copy while lRet stays 0. The call then reports
            // success with pnValue unchanged, so the return code alone does not show whether a
            // value arrived.
            if (pData != null && pData.Length > 0)
            {
                // Clone gives the caller a separate array of the same length, so writing into
                // pnValue does not change the values held by the item.
                pnValue = (sbyte[])pData.Clone();
            }


        // Each failure above has already logged its specific message before jumping here, so a
        // failed call writes two error lines: the specific one and this summary with the final
        // code.
        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetI1 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetI1 = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Runs the same state, lookup, count and type sequence as GetInt1Item, but for 16-bit
        /// items. The item must have method type I2, and its array is cloned into pnValue.
        /// </summary>
        public long GetInt2Item(long nObjectID, ref short[] pnValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            short[] pData;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetI2");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // A missing queue for nObjectID stops the call here with pnValue untouched.
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI2");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            nCount = pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI2");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }


            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // The match must be exact. For example, an item stored as I4 under this ID is rejected
            // with EHI_ITEMTYPE_MISMATCH, even if its values would fit in a short.
            if (pTempItem.GetMethodType() != _MethodType.I2)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetI2");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetI2ArrayValue();
            // A null or empty array still leaves lRet at 0, so success is logged while pnValue
            // keeps the caller's value.
            if (pData != null && pData.Length > 0)
            {
                // The cloned short array belongs to the caller alone. Later changes to it do not
                // reach the item.
                pnValue = (short[])pData.Clone();
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetI2 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetI2 = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Returns the 32-bit integer array of the item under nObjectID through pnValue. It follows
        /// the same check order as the other getters and accepts only method type I4.
        /// </summary>
        public long GetInt4Item(long nObjectID, ref int[] pnValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            int[] pData;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetI4");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI4");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // Zero or a negative count from the queue gives EHI_ITEMS_NOT_FOUND before any item is
            // popped.
            nCount = pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI4");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }

            
            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // An I2 or I8 item under this ID fails here instead of being widened or narrowed to
            // int.
            if (pTempItem.GetMethodType() != _MethodType.I4)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetI4");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetI4ArrayValue();
            // The copy happens only for a non-empty array. Otherwise the success code comes back
            // with pnValue unchanged.
            if (pData != null && pData.Length > 0)
            {
                pnValue = (int[])pData.Clone();
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetI4 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetI4 = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Returns the 64-bit integer array of the item under nObjectID through pnValue, accepting
        /// only method type I8.
        /// </summary>
        public long GetInt8Item(long nObjectID, ref long[] pnValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            long[] pData;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetI8");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI8");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            nCount = pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetI8");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }

            
            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // Any method type other than I8 ends the call with EHI_ITEMTYPE_MISMATCH after the
            // item has been popped.
            if(pTempItem.GetMethodType() != _MethodType.I8)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetI8");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetI8ArrayValue();
            // Null or empty data leaves pnValue as passed in, while lRet stays 0.
            if (pData != null && pData.Length > 0)
            {
                // Clone copies the long values into a new array of the same length for the caller.
                pnValue = (long[])pData.Clone();
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetI8 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetI8 = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Returns the single-precision float array of the item under nObjectID through prValue,
        /// accepting only method type F4.
        /// </summary>
        public long GetFloat4Item(long nObjectID, ref float[] prValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            float[] pData;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetF4");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetF4");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // An empty queue is reported as EHI_ITEMS_NOT_FOUND and prValue is not touched.
            nCount = pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetF4");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }

            
            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // An F8 item is rejected here rather than converted to float, so a caller must pick
            // the getter that matches the stored width.
            if (pTempItem.GetMethodType() != _MethodType.F4)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetF4");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetF4ArrayValue();
            // A null or empty float array gives success with prValue unchanged.
            if (pData != null && pData.Length > 0)
            {
                prValue = (float[])pData.Clone();
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetF4 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetF4 = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Returns the double-precision array of the item under nObjectID through prValue,
        /// accepting only method type F8.
        /// </summary>
        public long GetFloat8Item(long nObjectID, ref double[] prValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;
            double[] pData;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetF8");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetF8");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            nCount = (short)pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetF8");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }


            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // Only F8 passes. An F4 item is not widened to double, so it returns
            // EHI_ITEMTYPE_MISMATCH.
            if (pTempItem.GetMethodType() != _MethodType.F8)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetF8");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }

            pData = pTempItem.GetF8ArrayValue();
            // The same empty-data rule as the other getters applies: no copy, prValue unchanged,
            // and still success.
            if (pData != null && pData.Length > 0)
            {
                prValue = (double[])pData.Clone();
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetF8 = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetF8 = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Returns the string of the item under nObjectID through psValue, accepting only method
        /// type STRING. It also keeps that string in m_bstrValue.
        /// </summary>
        public long GetStringItem(long nObjectID, ref string psValue)
        {
            long lRet = 0;
            int nCount = 0;
            LComplexQueue pTempList = null;
            LComplex pTempItem = null;

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GetAscii");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            pTempList = m_pComplexList.GetObjectById(nObjectID);
            if (pTempList == null)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetAscii");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            nCount = (short)pTempList.GetCount();
            if (nCount <= 0)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).",
                              nObjectID,
                              "GetAscii");
                lRet = Global.EHI_ITEMS_NOT_FOUND;
                goto __errorreturn__;
            }

            
            // Type 을 검사한다.
            pTempItem = new LComplex();
            pTempList.Pop(ref pTempItem);
            // The value is read only on the else branch below. A mismatch jumps to the tail
            // without touching psValue or m_bstrValue.
            if (pTempItem.GetMethodType() != _MethodType.STRING)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).",
                              nObjectID,
                              "GetAscii");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }
            else
            {
                // m_bstrValue is cleared and then set to the new string, so after a successful
                // call the field holds the last string this method returned.
                if (m_bstrValue != null)
                {
                    m_bstrValue = null;
                }

                // Unlike the array getters, the result is assigned with no null or empty check and
                // no copy. Because strings are immutable, the shared reference cannot be changed
                // through psValue.
                psValue = pTempItem.GetStringValue();
                m_bstrValue = psValue;
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to get GetAscii = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to get GetAscii = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Encodes a message from the recipe ID and path with LEncodeManager and sends it through
        /// m_pGemConnectMgr. Each call builds its own encoder and message object, so calls share
        /// only the connection manager.
        /// </summary>
        public long GEMReqPPSendEx(string sPpid, string sRecipePath)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();


            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMReqPPSendEx");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // A nonzero code from the encoder is returned as it is, and no message is sent.
            lRet = pEncoder.MakeGem_GEMReqPPSendEx(sPpid,
                                                   sRecipePath,
                                                   ref pMsg);
            if (lRet == 0)
            {
                // SendMsg's result becomes the return value, so a send failure is reported with
                // the sender's own code.
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMReqPPSendEx = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMReqPPSendEx = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Follows the same encode-then-send flow as GEMReqPPSendEx, with nMsgId passed to the
        /// encoder alongside the recipe ID and path.
        /// </summary>
        public long GEMRspPPEx(long nMsgId, string sPpid, string sRecipePath)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();

            

            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMRspPPEx");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // The message is built in pMsg by reference. It is sent only when this returns 0.
            lRet = pEncoder.MakeGem_GEMRspPPEx(nMsgId,
                                               sPpid,
                                               sRecipePath,
                                               ref pMsg);
            if (lRet == 0)
            {
                // The second argument to SendMsg is true, as in the other state-checked senders in
                // this file.
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMRspPPEx = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMRspPPEx = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Like GEMRspPPEx, but also passes nResult to the encoder. The state check, the send and
        /// the logging tail are otherwise the same.
        /// </summary>
        public long GEMRspPPSendEx(long nMsgId, string sPpid, string sRecipePath, long nResult)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();



            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMRspPPEx");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

           
            // nMsgId, sPpid, sRecipePath and nResult go to the encoder unchanged. Any check on
            // their values happens inside MakeGem_GEMRspPPSendEx.
            lRet = pEncoder.MakeGem_GEMRspPPSendEx(nMsgId,
                                                   sPpid,
                                                   sRecipePath,
                                                   nResult,
                                                   ref pMsg);
            if (lRet == 0)
            {
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMRspPPEx = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMRspPPEx = {0}", lRet);
            }

            return lRet;
        }

        /// <summary>
        /// Encodes the recipe ID and path with MakeGem_GEMReqPPEx and sends the result when
        /// encoding returns 0.
        /// </summary>
        public long GEMReqPPEx(string sPpid, string sRecipePath)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();


            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMRspPPEx");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // An encoder failure skips the send, and its code is logged and returned.
            lRet = pEncoder.MakeGem_GEMReqPPEx(sPpid, sRecipePath, ref pMsg);
            if (lRet == 0)
            {
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMRspPPEx = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMRspPPEx = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Encodes a request for the given class and memory type and sends it. Unlike the other
        /// senders, there is no XGem state check, so this runs in any state.
        /// </summary>
        public long SendGetAttributeV(_eClassType eClassType,
                                      _eMemoryType eMemoryType)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();

            
            // The encoder fills pMsg by reference. Only a 0 result leads to the send below.
            lRet = pEncoder.MakeGem_GEMGetAttributeV(eClassType,
                                                     eMemoryType,
                                                     ref pMsg);
            if (lRet == 0)
            {
                // This is the only send in the file that passes false as SendMsg's second
                // argument.
                lRet = m_pGemConnectMgr.SendMsg(pMsg, false);
            }

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send SendGetAttributeV = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send SendGetAttributeV = {0}", lRet);
            }

            return lRet;
        }
        /// <summary>
        /// Takes the items queued under nObjectID, turns them into an XValue, checks the type
        /// against the definition of nVid, and writes the encoded bytes to that VID's file. It then
        /// deletes the queue. Any failure along the way returns early with an EHI_ code.
        /// </summary>
        public long GEMSetVariableEx(long nObjectID, long nVid)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();

            int nBufferSize = 0;
            int nTotalBufferSize = 0;
            byte[] pTempBuffer = null;

            _tV pTempTV = new _tV();
            XValue pRootData;


            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMSetVariableEx");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            
            // GetV4File fills pTempTV with the definition of nVid. Any nonzero code from it is
            // replaced by EHI_NOT_FILE_MEMORY, so the caller sees one code for every failure of
            // this lookup.
            lRet = m_pDataMan.GetV4File(nVid,
                                        ref pTempTV);
            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] VID is not variable for file memory in variables.(Func:{0}).", "GEMSetVariableEx");
                lRet = Global.EHI_NOT_FILE_MEMORY;
                goto __errorreturn__;
            }
            

            pRootData = new XValue();
            // MakeXValue builds the value tree from the items stored under nObjectID. Its own code
            // is likewise replaced, here by EHI_INVALID_XVALUE.
            lRet = MakeXValue(ref pRootData,
                              nObjectID);
            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] Invalid XValue.(Func:{0}).", "GEMSetVariableEx");
                lRet = Global.EHI_INVALID_XVALUE;
                goto __errorreturn__;
            }

            // The XValue item type is mapped through XValue2SemiType and must equal the stored
            // m_nType. For example, item type 3 maps to 9, so it matches only a variable whose
            // m_nType is 9. Item types the switch does not list map to -1.
            if (pTempTV.m_nType != XValue2SemiType((short)pRootData.GetItemType()))
            {
                WriteErrorLog((int)lRet, "LXGemProc", "[Error] variable type is different.(Func:{0}).", "GEMSetVariableEx");
                lRet = Global.EHI_ITEMTYPE_MISMATCH;
                goto __errorreturn__;
            }


            nBufferSize = 0;
            // GetBodyLength returns the total encoded size and also fills nBufferSize by
            // reference. A total of zero or less fails with EHI_INVALID_SECS2_MSG, and nothing is
            // written.
            nTotalBufferSize = pRootData.GetBodyLength(ref nBufferSize);
            if (nTotalBufferSize <= 0)
            {
                lRet = Global.EHI_INVALID_SECS2_MSG;
                goto __errorreturn__;
            }


            pTempBuffer = null;
            if (nTotalBufferSize > 0)
            {
                // The buffer is sized to exactly the total length, and MakeSECS2Stream writes the
                // encoded value into it starting at offset 0.
                pTempBuffer = new byte[nTotalBufferSize];
                pRootData.MakeSECS2Stream(ref pTempBuffer,
                                       0,
                                       nTotalBufferSize);
            }

            // SetVtoFile's int code becomes lRet. A nonzero code there means an exception occurred
            // during the file write.
            lRet = SetVtoFile(nVid,
                              pTempBuffer,
                              nTotalBufferSize);
            if (lRet == 0)
            {
                // The queue for nObjectID is deleted only after the file write succeeds. On any
                // earlier failure the items remain stored under that ID.
                lRet = DeleteComplexListById(nObjectID);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMSetVariableEx = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMSetVariableEx = {0}", lRet);
            }

            if (pTempBuffer != null)
            {
                pTempBuffer = null;
            }

            return lRet;
        }
        public long GetItemLength(long nObjectID)
        {
            return 100;
        }


        /// <summary>
        /// Appends pszLog as one line to configinfo.log. This relative path is resolved against the
        /// process's current directory. The file is created if absent, and it is opened and closed
        /// on every call.
        /// </summary>
        public void WriteConfigLog(string pszLog)
        {
            string szCPath;

            szCPath = "configinfo.log";
            using (System.IO.FileStream pFileStream =
                    new System.IO.FileStream(szCPath, System.IO.FileMode.Append))
            {
                using (System.IO.StreamWriter pFileWriter =
                        new System.IO.StreamWriter(pFileStream, Encoding.Default))
                {
                    // FileMode.Append already puts the stream at the end, so this seek leaves the
                    // position where it was.
                    pFileWriter.BaseStream.Seek(0, System.IO.SeekOrigin.End);
                    pFileWriter.WriteLine(pszLog);
                }
            }
        }
        /// <summary>
        /// Overwrites the file named after the VID, zero-padded to six digits, in the folder
        /// m_szVarPath. For example, VID 1234 becomes the file 001234 there. Because the file is
        /// opened with Create, any earlier contents are replaced.
        /// </summary>
        public int SetVtoFile(long nVid, byte[] pbMsg, int nBuffSize)
        {
            int nRet = 0;


            // The format pads with zeros to at least six digits. A VID with more digits, such as
            // 1234567, keeps all of them in the file name.
            string szDLogFile = System.IO.Path.Combine(m_szVarPath, string.Format("{0:000000}", nVid));

            // WaitOne blocks until m_hMutexApp is free, so writes by any thread or process that
            // holds the same named mutex do not overlap. m_hMutexApp must already be set when this
            // runs.
            m_hMutexApp.WaitOne();
            try
            {
                using (System.IO.FileStream pFileStream =
                    new System.IO.FileStream(szDLogFile, System.IO.FileMode.Create))
                using (System.IO.StreamWriter pFileWriter =
                    new System.IO.StreamWriter(pFileStream, new UTF8Encoding(false)))
                {
                    // The stream was just truncated by FileMode.Create, so seeking to the end
                    // stays at position 0.
                    pFileWriter.BaseStream.Seek(0, System.IO.SeekOrigin.End);
                    // Raw bytes go straight to the base stream, and the writer's encoding has no
                    // byte-order mark to add, so the file holds the value's bytes alone.
                    pFileWriter.BaseStream.Write(pbMsg, 0, nBuffSize);
                    // The writer and stream are flushed and closed before the using blocks end.
                    // Disposing them again at the end of the blocks adds no further work.
                    pFileWriter.Flush();
                    pFileWriter.Close();
                }
            }
            catch (System.Exception exc)
            {
                // GetHRForException converts the caught exception into its HRESULT. That value is
                // nonzero for a failure, so callers can test the result against 0.
                nRet = System.Runtime.InteropServices.Marshal.GetHRForException(exc);
            }
            finally
            {
                // The release runs after success and failure alike, so a failed write does not
                // leave this thread holding the mutex.
                m_hMutexApp.ReleaseMutex();
            }


            // Returns 0 on success. Exceptions raised during the write are caught and their
            // error code is returned.
            return nRet;
        }
        /// <summary>
        /// Opens the named mutex derived from pszCfg, or creates it if none exists, and stores it
        /// in m_hMutexApp for SetVtoFile. Returns 0, or EHI_CREATE_MUTEX when opening is refused or
        /// creation finds the name already taken.
        /// </summary>
        public int CreateMutex4XGemApp(string pszCfg)
        {
            int nRet = 0;
            bool bFlag = false;
            bool bCreateFlag = false;
            // For example, a pszCfg of cfg\x.ini becomes the mutex name cfg/x.ini_XGem after the
            // two steps below.
            string szMutexNm = pszCfg;

            // mutex는 backslash를 허용하지 않는다. forward로 바꿔준다.
            szMutexNm = szMutexNm.Replace('\\', '/');
            szMutexNm += "_XGem"; // 다른 process 에서는 mutex 명을 더이상 못쓸 수 있으니 그냥 추가.

            try
            {
                // OpenExisting throws when no mutex has this name, so absence is detected through
                // the first catch rather than through a null result.
                m_hMutexApp = System.Threading.Mutex.OpenExisting(szMutexNm);
            }
            catch (System.Threading.WaitHandleCannotBeOpenedException)
            {
                // Only this case leads on to creating the mutex below.
                bFlag = true;
            }
            catch (System.UnauthorizedAccessException)
            {
                // An access failure keeps bFlag false, so creation is not tried and m_hMutexApp
                // keeps whatever value it had before.
                nRet = Global.EHI_CREATE_MUTEX;
                WriteErrorLog(nRet,
                              "LXGemProc",
                              "failed to open mutex(return({0}):{1})",
                              nRet,
                              szMutexNm);
            }


            if (bFlag)
            {
                // Passing true makes the calling thread the owner at once. bCreateFlag comes back
                // false when a mutex with this name already existed by the time of this call. That
                // case is reported as EHI_CREATE_MUTEX, although m_hMutexApp then refers to the
                // existing mutex.
                m_hMutexApp = new System.Threading.Mutex(true, szMutexNm, out bCreateFlag);
                if (!bCreateFlag)
                {
                    nRet = Global.EHI_CREATE_MUTEX;
                    WriteErrorLog(nRet,
                                  "LXGemProc",
                                  "failed to create mutex(return({0}):{1})",
                                  nRet,
                                  szMutexNm);
                }
            }

            return nRet;
        }


        /// <summary>
        /// Maps an XValue item type code to the form stored in a variable's m_nType, which
        /// GEMSetVariableEx compares against. Codes 0 to 6 and 8 to 12 have entries, and any other
        /// code, 7 included, returns -1.
        /// </summary>
        public int XValue2SemiType(short nXType)
        {
            int nSemiType = -1;
            switch (nXType)
            {
                // The case labels are not in numeric order, so read each label rather than its
                // position. For example, input 3 gives 9, input 0 gives 0 and input 1 gives 16.
                case 3:
			        nSemiType = 9;
                break;
            
                case 0:
			        nSemiType = 0;
                break;
            
                case 2:
			        nSemiType = 8;
                break;
            
                case 1:
			        nSemiType = 16;
                break;
            
                case 4:
			        nSemiType = 25;
                break;
            
                case 5:
			        nSemiType = 26;
                break;
            
                case 6:
			        nSemiType = 28;
                break;
            
                case 8:
			        nSemiType = 36;
                break;
            
                case 9:
			        nSemiType = 32;
                break;
            
                case 10:
			        nSemiType = 41;
                break;
            
                case 11:
			        nSemiType = 42;
                break;
            
                case 12:
			        nSemiType = 44;
                break;
            
            }

            return nSemiType;
        }


        /// <summary>
        /// Encodes nCount and pnAbs into a request and sends it the same way as the recipe senders.
        /// Nothing here checks nCount against the length of pnAbs; both reach the encoder as given.
        /// </summary>
        public long GEMReqLoopback(long nCount, long[] pnAbs)
        {
            long lRet = 0;

            LEncodeManager pEncoder = new LEncodeManager();
            XSecsMsg_C40_02.XSecsMsg pMsg = new XSecsMsg_C40_02.XSecsMsg();


            // The state check comes first, so a call outside the Execute state builds no message
            // even though the encoder and pMsg were already created.
            if (GetXGemState() != _eXGemState.XGemState_Execute)
            {
                WriteErrorLog((int)lRet,
                              "LXGemProc",
                              "[Error] Now disconnected with XGem.(Func:{0}).",
                              "GEMReqLoopback");
                lRet = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
                goto __errorreturn__;
            }

            // A nonzero code from MakeGem_GEMReqLoopback skips the send and is returned as is.
            lRet = pEncoder.MakeGem_GEMReqLoopback(nCount, pnAbs, ref pMsg);
            if (lRet == 0)
            {
                // As in the recipe senders, the send result is what the caller receives and what
                // the tail logs.
                lRet = m_pGemConnectMgr.SendMsg(pMsg, true);
            }


        __errorreturn__:

            if (lRet != 0)
            {
                WriteErrorLog((int)lRet, "LXGemProc", "Fail to send GEMReqLoopback = {0}", lRet);
            }
            else
            {
                WriteStateLog("LXGemProc", "Success to send GEMReqLoopback = {0}", lRet);
            }

            return lRet;
        }

    }
}
