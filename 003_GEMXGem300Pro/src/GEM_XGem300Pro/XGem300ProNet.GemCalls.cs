/*
 * Validates caller arguments and forwards each call to the same-named method of m_pXGemProc,
 * returning that Int64 result unchanged. Each method follows the same steps. It calls AccessData
 * and ReleaseData with one matching tag string. It sets retVal to Global.EHI_NOT_INITIALIZED when
 * m_pXGemProc is null. It sets retVal to Global.EHI_INVALID_PARAMETER at the first failed argument
 * check, and then m_pXGemProc is not called. m_pXGemProc is the only state these methods share and
 * must be assigned before any call can get through. The item setters, list calls, SendSECSMessage
 * and CloseObject all address their work by an nObjectID, and this file only requires that ID to
 * be zero or more.
 */
using System;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        /// <summary>
        /// Checks run in a fixed order and the first failure decides the result: m_pXGemProc, then
        /// sPpid null or zero-length, then nCount below zero, then the three parallel arrays only
        /// when nCount is positive. With nCount 0 the arrays are not inspected at all and reach
        /// m_pXGemProc exactly as given, null included.
        /// </summary>
        public Int64 GEMReqPPFmtVerification(string sPpid, Int64 nCount, Int64[] pnAck, string[] psSeqNumber, string[] psError)
        {
            // Starting at 0 matters: when no check below assigns an error, the retVal >= 0 gate
            // further down lets the call through.
            Int64 retVal = 0;
            // The same tag string goes to ReleaseData at the end, and every branch falls through
            // to that call instead of returning early, so the two calls stay paired.
            AccessData("XGem.GEMReqPPFmtVerification");
            // Tested before any argument, so an uninitialized object reports EHI_NOT_INITIALIZED
            // even when the arguments are also bad. For example, a null sPpid with a null
            // m_pXGemProc yields EHI_NOT_INITIALIZED, not EHI_INVALID_PARAMETER.
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The array checks apply only to a positive count. pnAck, psSeqNumber and psError
                // describe the same nCount entries in parallel, so each one is checked the same
                // way.
                if (nCount > 0)
                {
                    if (pnAck == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psSeqNumber == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psError == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (pnAck.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psSeqNumber.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psError.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnAck) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psSeqNumber) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psError) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                }
                // The nested checks assign retVal instead of returning, so this gate is what stops
                // a rejected call from being forwarded. It blocks the call only when the code
                // assigned above is below zero.
                if (retVal >= 0)
                {
                    // Whatever m_pXGemProc returns becomes this method's result, with no mapping
                    // of its codes.
                    retVal = m_pXGemProc.GEMReqPPFmtVerification(sPpid, nCount, pnAck, psSeqNumber, psError);
                }
            }
            ReleaseData("XGem.GEMReqPPFmtVerification");
            return retVal;
        }
        /// <summary>
        /// Unlike the request calls, this one rejects a null sPpid but lets a zero-length sPpid
        /// through. baBody is checked only for null, so an empty body array is forwarded. nMsgId is
        /// passed on unchecked.
        /// </summary>
        public Int64 GEMRspPP(Int64 nMsgId, string sPpid, byte[] baBody)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspPP");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (baBody == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The body array object is handed straight to m_pXGemProc without being copied
                // here.
                retVal = m_pXGemProc.GEMRspPP(nMsgId, sPpid, baBody);
            }

            ReleaseData("XGem.GEMRspPP");
            return retVal;
        }
        /// <summary>
        /// Requires a non-null, non-empty sPpid and a non-null baBody. A zero-length baBody still
        /// reaches m_pXGemProc, because only null is tested.
        /// </summary>
        public Int64 GEMReqPPSend(string sPpid, byte[] baBody)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqPPSend");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (baBody == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqPPSend(sPpid, baBody);
            }
            ReleaseData("XGem.GEMReqPPSend");
            return retVal;
        }

        /// <summary>
        /// Only sPpid is validated, first for null and then for zero length, and both give
        /// EHI_INVALID_PARAMETER.
        /// </summary>
        public Int64 GEMReqPP(string sPpid)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqPP");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqPP(sPpid);
            }
            ReleaseData("XGem.GEMReqPP");
            return retVal;
        }
        /// <summary>
        /// nTid must be zero or more. sMsg must be non-null but may be empty, so a zero-length
        /// message is forwarded unchanged.
        /// </summary>
        public Int64 GEMSetTerminalMessage(Int64 nTid, string sMsg)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetTerminalMessage");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nTid < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMsg == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMSetTerminalMessage(nTid, sMsg);
            }
            ReleaseData("XGem.GEMSetTerminalMessage");
            return retVal;
        }
        /// <summary>
        /// Only the initialization check applies here. nMsgId and nResult reach m_pXGemProc with
        /// any value, negative ones included.
        /// </summary>
        public Int64 GEMRspDateTime(Int64 nMsgId, Int64 nResult)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspDateTime");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspDateTime(nMsgId, nResult);
            }
            ReleaseData("XGem.GEMRspDateTime");
            return retVal;
        }
        /// <summary>
        /// sSystemTime must be non-null and non-empty. Its text is not parsed or format-checked
        /// here, so any non-empty string is forwarded as given.
        /// </summary>
        public Int64 GEMRspGetDateTime(Int64 nMsgId, string sSystemTime)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspGetDateTime");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sSystemTime == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sSystemTime, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspGetDateTime(nMsgId, sSystemTime);
            }
            ReleaseData("XGem.GEMRspGetDateTime");
            return retVal;
        }
        /// <summary>
        /// Uses the same check chain as GEMReqPPFmtVerification, applied to the parallel pnVid and
        /// psValue arrays, with RangeCheck over pnVid as the final step. With nCount 0 none of
        /// these checks run and both arrays are forwarded as given.
        /// </summary>
        public Int64 GEMSetVariable(Int64 nCount, Int64[] pnVid, string[] psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetVariable");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // A positive count requires both arrays to be non-null and to hold at least nCount
                // entries. For example, nCount 2 with pnVid of length 2 and psValue of length 1 is
                // rejected at the psValue length test.
                if (nCount > 0)
                {
                    if (pnVid == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (pnVid.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnVid) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psValue) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (RangeCheck(pnVid) < 0)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                }
                // The call is reached both when nCount is 0 and when every check above left retVal
                // at 0.
                if (retVal >= 0)
                {
                    retVal = m_pXGemProc.GEMSetVariable(nCount, pnVid, psValue);
                }
            }
            ReleaseData("XGem.GEMSetVariable");
            return retVal;
        }

        /// <summary>
        /// Follows GEMSetVariable with string names in place of numeric IDs, so it has no
        /// IsNullLong step and no RangeCheck step. Both string arrays must hold at least nCount
        /// entries and pass IsNullString.
        /// </summary>
        public Int64 GEMSetVarName(Int64 nCount, string[] psVidName, string[] psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetVarName");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // Name and value arrays are validated the same way, names first; a shortfall or a
                // reported null in either rejects the call.
                if (nCount > 0)
                {
                    if (psVidName == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psVidName.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psVidName) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psValue) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                }
                if (retVal >= 0)
                {
                    retVal = m_pXGemProc.GEMSetVarName(nCount, psVidName, psValue);
                }
            }
            ReleaseData("XGem.GEMSetVarName");
            return retVal;
        }

        /// <summary>
        /// pnVID and psValue are passed by ref and handed on by ref to m_pXGemProc, so the caller
        /// sees whatever arrays m_pXGemProc leaves in those variables after the call.
        /// </summary>
        public Int64 GEMGetVariable(Int64 nCount, ref Int64[] pnVID, ref string[] psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMGetVariable");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                if (nCount > 0)
                {
                    if (pnVID == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (pnVID.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnVID) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                }
                if (retVal >= 0)
                {
                    // Because of ref, m_pXGemProc may replace the array references themselves, not
                    // only fill in their elements.
                    retVal = m_pXGemProc.GEMGetVariable(nCount, ref pnVID, ref psValue);
                }
            }
            ReleaseData("XGem.GEMGetVariable");
            return retVal;
        }

        /// <summary>
        /// pnObjectID goes by ref and its incoming value is not checked; whatever m_pXGemProc
        /// stores there is what the caller receives. nVid is not range-checked here either.
        /// </summary>
        public Int64 GEMGetVariables(ref Int64 pnObjectID, Int64 nVid)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMGetVariables");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMGetVariables(ref pnObjectID, nVid);
            }
            ReleaseData("XGem.GEMGetVariables");
            return retVal;
        }
        /// <summary>
        /// Only the initialization check applies. nEventID, nCount and both arrays are forwarded
        /// without the count and length checks that GEMSetVariable performs, so a negative nCount
        /// or null arrays reach m_pXGemProc as given.
        /// </summary>
        public Int64 GEMSetEventEx(Int64 nEventID, Int64 nCount, Int64[] pnVID, string[] psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetEventEx");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMSetEventEx(nEventID, nCount, pnVID, psValue);
            }
            ReleaseData("XGem.GEMSetEventEx");
            return retVal;
        }

        /// <summary>
        /// Name-keyed counterpart of GEMGetVariable. psVIDName entries must pass IsNullString,
        /// while psValue is checked only for null and length before both arrays go by ref to
        /// m_pXGemProc.
        /// </summary>
        public Int64 GEMGetVarName(Int64 nCount, ref string[] psVIDName, ref string[] psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMGetVarName");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                if (nCount > 0)
                {
                    if (psVIDName == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue == null)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psVIDName.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (psValue.Length < nCount)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psVIDName) == Global.EHI_INVALID_PARAMETER)
                    {
                        retVal = Global.EHI_INVALID_PARAMETER;
                    }
                }
                if (retVal >= 0)
                {
                    retVal = m_pXGemProc.GEMGetVarName(nCount, ref psVIDName, ref psValue);
                }
            }
            ReleaseData("XGem.GEMGetVarName");
            return retVal;
        }

        /// <summary>
        /// nObjectID and nItemCount must both be zero or more. An nItemCount of 0 is accepted and
        /// forwarded, so an empty list can be requested.
        /// </summary>
        public Int64 SetListItem(Int64 nObjectID, Int64 nItemCount)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetListItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (nItemCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetListItem(nObjectID, nItemCount);
            }
            ReleaseData("XGem.SetListItem");
            return retVal;

        }
        /// <summary>
        /// Both nObjectID and nVid must be zero or more, and 0 passes for each.
        /// </summary>
        public Int64 GEMSetVariables(Int64 nObjectID, Int64 nVid)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetVariables");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (nVid < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMSetVariables(nObjectID, nVid);
            }
            ReleaseData("XGem.GEMSetVariables");
            return retVal;
        }

        /// <summary>
        /// nObjectID, nStream and nFunction are rejected when negative, while nSysbyte is forwarded
        /// with any value. No upper bound is applied to the stream or function numbers here, so for
        /// example nStream 300 passes this check.
        /// </summary>
        public Int64 SendSECSMessage(Int64 nObjectID, Int64 nStream, Int64 nFunction, Int64 nSysbyte)
        {
            Int64 retVal = 0;
            AccessData("XGem.SendSECSMessage");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (nStream < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (nFunction < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SendSECSMessage(nObjectID, nStream, nFunction, nSysbyte);
            }
            ReleaseData("XGem.SendSECSMessage");
            return retVal;
        }

        /// <summary>
        /// The tag XGem.GetList differs from the method name but is used for both AccessData and
        /// ReleaseData, so the pair stays matched. pnItemCount is a ref value checked before the
        /// call, so it must hold zero or more on entry even though m_pXGemProc can overwrite it.
        /// </summary>
        public Int64 GetListItem(Int64 nObjectID, ref Int64 pnItemCount)
        {
            Int64 retVal = 0;
            AccessData("XGem.GetList");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnItemCount < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GetListItem(nObjectID, ref pnItemCount);
            }
            ReleaseData("XGem.GetList");
            return retVal;
        }

        /// <summary>
        /// sPpid must be non-null and non-empty. nMsgId and nResult are forwarded without checks.
        /// </summary>
        public Int64 GEMRspPPSend(Int64 nMsgId, string sPpid, Int64 nResult)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspPPSend");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspPPSend(nMsgId, sPpid, nResult);
            }
            ReleaseData("XGem.GEMRspPPSend");
            return retVal;
        }

        /// <summary>
        /// Takes no arguments, so the only failure decided here is a null m_pXGemProc; any other
        /// result comes from m_pXGemProc.
        /// </summary>
        public Int64 GEMReqGetDateTime()
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqGetDateTime");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqGetDateTime();
            }
            ReleaseData("XGem.GEMReqGetDateTime");
            return retVal;
        }

        /// <summary>
        /// nEventID must be zero or more, and 0 is accepted.
        /// </summary>
        public Int64 GEMSetEvent(Int64 nEventID)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetEvent");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nEventID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMSetEvent(nEventID);
            }
            ReleaseData("XGem.GEMSetEvent");
            return retVal;
        }
        /// <summary>
        /// nObjectID must be zero or more, and sMsgName must be non-null and non-empty.
        /// </summary>
        public Int64 GEMSetSpecificMessage(Int64 nObjectID, string sMsgName)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMSetSpecificMessage");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMsgName == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sMsgName, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMSetSpecificMessage(nObjectID, sMsgName);
            }
            ReleaseData("XGem.GEMSetSpecificMessage");
            return retVal;
        }

        /// <summary>
        /// pnRObjectID is passed by ref but is also range-checked on entry, so a caller must set it
        /// to zero or more before calling. The checks run in this order: m_pXGemProc, nSObjectID,
        /// pnRObjectID, then sMsgName null and empty.
        /// </summary>
        public Int64 GEMGetSpecificMessage(Int64 nSObjectID, ref Int64 pnRObjectID, string sMsgName)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMGetSpecificMessage");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nSObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnRObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMsgName == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sMsgName, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMGetSpecificMessage(nSObjectID, ref pnRObjectID, sMsgName);
            }
            ReleaseData("XGem.GEMGetSpecificMessage");
            return retVal;
        }

        /// <summary>
        /// psValue goes by ref and is not checked, so it may hold null on entry. Only an nObjectID
        /// below zero is rejected.
        /// </summary>
        public Int64 GetAllStringItem(Int64 nObjectID, ref string psValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.GetAllStringItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GetAllStringItem(nObjectID, ref psValue);
            }
            ReleaseData("XGem.GetAllStringItem");
            return retVal;
        }

        /// <summary>
        /// sValue must be non-null but may be empty, unlike sMsgName or sPpid in the other calls.
        /// </summary>
        public Int64 SetAllStringItem(Int64 nObjectID, string sValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetAllStringItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (sValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetAllStringItem(nObjectID, sValue);
            }
            ReleaseData("XGem.SetAllStringItem");
            return retVal;
        }

        /// <summary>
        /// Any nObjectID of zero or more is forwarded. No record of open IDs is kept in this code,
        /// so how a repeated or unknown ID is handled depends on m_pXGemProc alone.
        /// </summary>
        public Int64 CloseObject(Int64 nObjectID)
        {
            Int64 retVal = 0;
            AccessData("XGem.CloseObject");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.CloseObject(nObjectID);
            }
            ReleaseData("XGem.CloseObject");
            return retVal;
        }

        /// <summary>
        /// Takes no arguments; the result is either EHI_NOT_INITIALIZED or whatever m_pXGemProc
        /// returns.
        /// </summary>
        public Int64 GEMReqAllECInfo()
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqAllECInfo");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqAllECInfo();
            }
            ReleaseData("XGem.GEMReqAllECInfo");
            return retVal;
        }

        /// <summary>
        /// Only sPpid is validated. sPpPath and sVersion are forwarded even when null or empty.
        /// </summary>
        public Int64 GEMReqEnhancedPPSend(string sPpPath, string sPpid, string sVersion)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqEnhancedPPSend");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqEnhancedPPSend(sPpPath, sPpid, sVersion);
            }
            ReleaseData("XGem.GEMReqEnhancedPPSend");
            return retVal;
        }

        /// <summary>
        /// Same rules as GEMRspPPSend: sPpid must be non-empty, while nMsgId and nResult are not
        /// checked.
        /// </summary>
        public Int64 GEMRspEnhancedPPSend(Int64 nMsgId, string sPpid, Int64 nResult)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspEnhancedPPSend");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspEnhancedPPSend(nMsgId, sPpid, nResult);
            }
            ReleaseData("XGem.GEMRspEnhancedPPSend");
            return retVal;
        }

        /// <summary>
        /// Like GEMReqPP, this requires a non-null, non-empty sPpid and applies no other check.
        /// </summary>
        public Int64 GEMReqEnhancedPP(string sPpid)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMReqEnhancedPP");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMReqEnhancedPP(sPpid);
            }
            ReleaseData("XGem.GEMReqEnhancedPP");
            return retVal;
        }
        /// <summary>
        /// sPpid must be non-null and non-empty. sPpPath and sVersion are passed on unchecked, and
        /// nResult is forwarded whatever its value.
        /// </summary>
        public Int64 GEMRspEnhancedPP(Int64 nMsgId, Int64 nResult, string sPpPath, string sPpid, string sVersion)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspEnhancedPP");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (string.Compare(sPpid, "") == 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspEnhancedPP(nMsgId, nResult, sPpPath, sPpid, sVersion);
            }
            ReleaseData("XGem.GEMRspEnhancedPP");
            return retVal;
        }
        /// <summary>
        /// No argument checks are made. nCount and the parallel arrays psPpids, pnLengths and
        /// psVersions are forwarded without the length comparisons used by GEMSetVariable, so
        /// keeping the arrays consistent with nCount is left to the caller.
        /// </summary>
        public Int64 GEMRspEnhancedPPList(Int64 nMsgId, Int64 nResult, Int64 nCount, string[] psPpids, Int64[] pnLengths, string[] psVersions)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspEnhancedPPList");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspEnhancedPPList(nMsgId, nResult, nCount, psPpids, pnLengths, psVersions);
            }
            ReleaseData("XGem.GEMRspEnhancedPPList");
            return retVal;
        }

        /// <summary>
        /// Like the list response, only the initialization check applies. nCount, psPpids and
        /// pnResults reach m_pXGemProc without any null or length check.
        /// </summary>
        public Int64 GEMRspEnhancedPPDelete(Int64 nMsgId, Int64 nResult, Int64 nCount, string[] psPpids, Int64[] pnResults)
        {
            Int64 retVal = 0;
            AccessData("XGem.GEMRspEnhancedPPDelete");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                retVal = m_pXGemProc.GEMRspEnhancedPPDelete(nMsgId, nResult, nCount, psPpids, pnResults);
            }
            ReleaseData("XGem.GEMRspEnhancedPPDelete");
            return retVal;
        }

        /// <summary>
        /// The array form rejects only a null array, so an empty array is forwarded. The scalar
        /// overload below wraps its byte in a one-element array and calls the same m_pXGemProc
        /// method. As a result, SetBinaryItem(id, 7) and SetBinaryItem(id, new byte[] { 7 }) reach
        /// m_pXGemProc identically.
        /// </summary>
        public Int64 SetBinaryItem(Int64 nObjectID, byte[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetBinaryItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetBinaryItem(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetBinaryItem");
            return retVal;
        }

        /// <summary>
        /// The scalar form has no null check because a byte value cannot be null; only the object
        /// ID is validated.
        /// </summary>
        public Int64 SetBinaryItem(Int64 nObjectID, byte nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetBinaryItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // A fresh one-element array is built on each call, so on this path m_pXGemProc
                // never receives an array the caller still holds.
                retVal = m_pXGemProc.SetBinaryItem(nObjectID, new byte[1] { nValue });
            }
            ReleaseData("XGem.SetBinaryItem");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected; an empty bool array passes. The scalar overload below
        /// routes through the same m_pXGemProc method.
        /// </summary>
        public Int64 SetBoolItem(Int64 nObjectID, bool[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetBoolItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetBoolItem(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetBoolItem");
            return retVal;
        }

        public Int64 SetBoolItem(Int64 nObjectID, bool nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetBoolItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The single flag is wrapped as a one-element bool array to match the array
                // overload of m_pXGemProc.
                retVal = m_pXGemProc.SetBoolItem(nObjectID, new bool[1] { nValue });
            }
            ReleaseData("XGem.SetBoolItem");
            return retVal;
        }

        /// <summary>
        /// Takes byte data like SetBinaryItem but forwards it to SetUint1Item of m_pXGemProc, so
        /// the two differ only in which m_pXGemProc method receives the bytes.
        /// </summary>
        public Int64 SetUint1Item(Int64 nObjectID, byte[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint1Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetUint1Item(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetUint1Item");
            return retVal;
        }

        public Int64 SetUint1Item(Int64 nObjectID, byte nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint1Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // Wrapping the scalar makes this call identical to the array overload with a
                // one-element array.
                retVal = m_pXGemProc.SetUint1Item(nObjectID, new byte[1] { nValue });
            }
            ReleaseData("XGem.SetUint1Item");
            return retVal;
        }

        /// <summary>
        /// A null array is rejected and an empty one is forwarded; the values themselves are not
        /// checked.
        /// </summary>
        public Int64 SetUint2Item(Int64 nObjectID, UInt16[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint2Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetUint2Item(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetUint2Item");
            return retVal;
        }

        public Int64 SetUint2Item(Int64 nObjectID, UInt16 nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint2Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // ushort is the C# alias of UInt16, so the wrapped array has the same type that
                // the array overload passes.
                retVal = m_pXGemProc.SetUint2Item(nObjectID, new ushort[1] { nValue });
            }
            ReleaseData("XGem.SetUint2Item");
            return retVal;
        }

        /// <summary>
        /// Like the other array setters, this rejects only a null array; the UInt32 values need no
        /// range check because their type already bounds them.
        /// </summary>
        public Int64 SetUint4Item(Int64 nObjectID, UInt32[] prValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (prValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetUint4Item(nObjectID, prValue);
            }
            ReleaseData("XGem.SetUint4Item");
            return retVal;
        }

        public Int64 SetUint4Item(Int64 nObjectID, UInt32 rValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // uint is the alias of UInt32, so this single value reaches m_pXGemProc the same
                // way as a one-element array would.
                retVal = m_pXGemProc.SetUint4Item(nObjectID, new uint[1] { rValue });
            }
            ReleaseData("XGem.SetUint4Item");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected; an empty UInt64 array passes through.
        /// </summary>
        public Int64 SetUint8Item(Int64 nObjectID, UInt64[] prValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (prValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetUint8Item(nObjectID, prValue);
            }
            ReleaseData("XGem.SetUint8Item");
            return retVal;
        }

        public Int64 SetUint8Item(Int64 nObjectID, UInt64 rValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetUint8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // ulong aliases UInt64, so the wrapped array matches the array overload's type.
                retVal = m_pXGemProc.SetUint8Item(nObjectID, new ulong[1] { rValue });
            }
            ReleaseData("XGem.SetUint8Item");
            return retVal;
        }

        /// <summary>
        /// Signed one-byte values are passed as sbyte; only a null array is rejected, and negative
        /// elements are allowed.
        /// </summary>
        public Int64 SetInt1Item(Int64 nObjectID, sbyte[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt1Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetInt1Item(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetInt1Item");
            return retVal;
        }

        public Int64 SetInt1Item(Int64 nObjectID, sbyte nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt1Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The scalar sbyte is wrapped in a one-element array, matching the array path.
                retVal = m_pXGemProc.SetInt1Item(nObjectID, new sbyte[1] { nValue });
            }
            ReleaseData("XGem.SetInt1Item");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected; the Int16 values are forwarded whatever their sign.
        /// </summary>
        public Int64 SetInt2Item(Int64 nObjectID, Int16[] pnValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt2Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pnValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetInt2Item(nObjectID, pnValue);
            }
            ReleaseData("XGem.SetInt2Item");
            return retVal;
        }

        public Int64 SetInt2Item(Int64 nObjectID, Int16 nValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt2Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // short aliases Int16, so the wrapped array has the element type that the array
                // overload expects.
                retVal = m_pXGemProc.SetInt2Item(nObjectID, new short[1] { nValue });
            }
            ReleaseData("XGem.SetInt2Item");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected; an empty Int32 array is forwarded.
        /// </summary>
        public Int64 SetInt4Item(Int64 nObjectID, Int32[] plValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (plValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetInt4Item(nObjectID, plValue);
            }
            ReleaseData("XGem.SetInt4Item");
            return retVal;
        }

        public Int64 SetInt4Item(Int64 nObjectID, Int32 lValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // int aliases Int32, so this single value takes the same route as a one-element
                // array.
                retVal = m_pXGemProc.SetInt4Item(nObjectID, new int[1] { lValue });
            }
            ReleaseData("XGem.SetInt4Item");
            return retVal;
        }

        /// <summary>
        /// The array form takes Int64[], the same element type as the count arrays elsewhere in
        /// this file. Negative elements are allowed; only a null array is rejected.
        /// </summary>
        public Int64 SetInt8Item(Int64 nObjectID, Int64[] plValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (plValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetInt8Item(nObjectID, plValue);
            }
            ReleaseData("XGem.SetInt8Item");
            return retVal;
        }

        public Int64 SetInt8Item(Int64 nObjectID, Int64 lValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetInt8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // long aliases Int64, so the single value is forwarded as a one-element array of
                // the same type.
                retVal = m_pXGemProc.SetInt8Item(nObjectID, new long[1] { lValue });
            }
            ReleaseData("XGem.SetInt8Item");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected. The float values are not range-checked, so NaN or
        /// infinity entries are forwarded unchanged.
        /// </summary>
        public Int64 SetFloat4Item(Int64 nObjectID, float[] prValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetFloat4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (prValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetFloat4Item(nObjectID, prValue);
            }
            ReleaseData("XGem.SetFloat4Item");
            return retVal;
        }

        public Int64 SetFloat4Item(Int64 nObjectID, float rValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetFloat4Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The single float is wrapped in a one-element array; as with the array form, NaN
                // passes.
                retVal = m_pXGemProc.SetFloat4Item(nObjectID, new float[1] { rValue });
            }
            ReleaseData("XGem.SetFloat4Item");
            return retVal;
        }

        /// <summary>
        /// Only a null array is rejected; double values, NaN and infinity included, are forwarded
        /// as given.
        /// </summary>
        public Int64 SetFloat8Item(Int64 nObjectID, double[] prValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetFloat8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (prValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetFloat8Item(nObjectID, prValue);
            }
            ReleaseData("XGem.SetFloat8Item");
            return retVal;
        }

        public Int64 SetFloat8Item(Int64 nObjectID, double rValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetFloat8Item");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The single double is wrapped in a one-element array so it reaches the same
                // m_pXGemProc method as the array form.
                retVal = m_pXGemProc.SetFloat8Item(nObjectID, new double[1] { rValue });
            }
            ReleaseData("XGem.SetFloat8Item");
            return retVal;
        }

        /// <summary>
        /// pszValue must be non-null, and an empty string is forwarded. Unlike the numeric setters,
        /// this setter has only one overload, with no array or scalar pair.
        /// </summary>
        public Int64 SetStringItem(Int64 nObjectID, string pszValue)
        {
            Int64 retVal = 0;
            AccessData("XGem.SetStringItem");
            if (m_pXGemProc == null)
            {
                retVal = Global.EHI_NOT_INITIALIZED;
            }
            else if (nObjectID < 0)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else if (pszValue == null)
            {
                retVal = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                retVal = m_pXGemProc.SetStringItem(nObjectID, pszValue);
            }
            ReleaseData("XGem.SetStringItem");
            return retVal;
        }
    }
}
