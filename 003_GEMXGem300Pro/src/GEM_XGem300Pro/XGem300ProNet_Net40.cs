/*
 * Wraps the process-job and control-job calls of the engine held in m_pXGemProc, checking every
 * argument before anything reaches it. Each method runs the same sequence: AccessData with a tag
 * naming the method, then checks whose first failure sets lRes to a Global EHI code, then at most
 * one forwarding call whose result becomes lRes, then ReleaseData with the same tag. The
 * engine-null check always comes first. Nested checks in the larger methods leave through the
 * XGEM_PJ_EXIT label, so ReleaseData still runs. Count-plus-array arguments are checked as pairs:
 * a count of zero skips the array checks, and a positive count requires arrays at least that long.
 */
using System;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        /// <summary>
        /// Forwards a process-job command for one job id. Only the id is checked: nCommand is
        /// passed through without a range check, so any value reaches the engine and the engine's
        /// result is returned unchanged.
        /// </summary>
        public Int64 PJReqCommand(Int64 nCommand, String sPJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            // The tag passed to AccessData is the same literal later passed to ReleaseData.
            // Renaming one without the other would break that pairing, so edit both together.
            AccessData("XGem.PJReqCommand");

            // The engine check comes before the argument checks, so a null engine wins. For
            // example, a call with sPJobID null and no engine returns EHI_NOT_INITIALIZED, not
            // EHI_INVALID_PARAMETER. An empty id is rejected just like a null one.
            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJReqCommand(nCommand, sPJobID);
            }

            // Reached on every path, because the if/else chain has no early return. This keeps
            // each AccessData matched by exactly one ReleaseData.
            ReleaseData("XGem.PJReqCommand");

            return lRes;
        }

        /// <summary>
        /// Asks the engine for one process job by id. The id must be non-null and non-empty;
        /// nothing else is checked.
        /// </summary>
        public Int64 PJReqGetJob(String sPJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJReqGetJob");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJReqGetJob(sPJobID);
            }

            ReleaseData("XGem.PJReqGetJob");

            return lRes;
        }

        /// <summary>
        /// Takes no arguments, so the engine-null test is the only check before forwarding.
        /// </summary>
        public Int64 PJReqGetAllJobID()
        {
            Int64 lRes = 0;

            AccessData("XGem.PJReqGetAllJobID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.PJReqGetAllJobID();
            }

            ReleaseData("XGem.PJReqGetAllJobID");

            return lRes;
        }

        /// <summary>
        /// Builds a new process job from three groups of input: scalar settings, a material list of
        /// nMtrlCount entries, and a recipe with nRcpParCount name/value pairs. The string-valued
        /// recipe form is checked here; PJReqCreateEx takes numeric values instead.
        /// </summary>
        public Int64 PJReqCreate(
            String sPJobID/*[IN]*/, Int64 nMtrlFormat/*[IN]*/, Int64 nAutoStart/*[IN]*/,
            Int64 nMtrlOrder/*[IN]*/, Int64 nMtrlCount/*[IN]*/, String[] psMtrlID/*[IN]*/, String[] psSlotInfo/*[IN]*/,
            Int64 nRcpMethod/*[IN]*/, String sRcpID/*[IN]*/, Int64 nRcpParCount/*[IN]*/, String[] psRcpParName/*[IN]*/, String[] psRcpParValue/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJReqCreate");

            // The scalar checks run in order and accept only these values: nMtrlFormat 13 or 14,
            // nAutoStart 0 or 1, nMtrlOrder 1, 2 or 3, and nMtrlCount zero or more. nRcpMethod is
            // never checked. Example: nMtrlFormat 13, nAutoStart 2 fails on the second test and
            // returns EHI_INVALID_PARAMETER without reaching the engine.
            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nMtrlFormat != 13 && nMtrlFormat != 14) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nAutoStart != 0 && nAutoStart != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlOrder != 1 && nMtrlOrder != 2 && nMtrlOrder != 3) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // With nMtrlCount 0 this block is skipped, so psMtrlID and psSlotInfo may be null
                // and are still forwarded as they are.
                if (nMtrlCount > 0)
                {
                    // Null and length are tested before IsNullString sees the arrays, so the first
                    // nMtrlCount entries exist when it is handed that count.
                    if (psMtrlID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    // Slot info is demanded only for format 13. With format 14, psSlotInfo is
                    // never examined and goes to the engine as given, including null.
                    if (nMtrlFormat == 13 && psSlotInfo == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    // Arrays longer than the count pass this test. Example: nMtrlCount 3 with a
                    // psMtrlID of length 2 gives 2 < 3, so the call fails; with length 5,
                    // validation continues.
                    if (psMtrlID.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (nMtrlFormat == 13 && psSlotInfo.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    // Only a return of EHI_INVALID_PARAMETER from IsNullString stops the call. Any
                    // other return value lets validation continue.
                    if (Global.IsNullString(nMtrlCount, psMtrlID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    if (nMtrlFormat == 13 && Global.IsNullString(nMtrlCount, psSlotInfo) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // sRcpID is rejected only when null, so an empty recipe id is accepted here. This
                // check runs only after the whole material block has passed.
                if (sRcpID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
                else if (nRcpParCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    // Mirrors the material block for recipe parameters. Both the name array and
                    // the value array must be non-null, at least nRcpParCount long, and pass
                    // IsNullString.
                    if (nRcpParCount > 0)
                    {
                        if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParValue == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParName.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (psRcpParValue.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (Global.IsNullString(nRcpParCount, psRcpParName) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                        if (Global.IsNullString(nRcpParCount, psRcpParValue) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    }

                    // The arrays are forwarded whole, together with their counts. The engine
                    // therefore receives any entries beyond the counts as well, and its return
                    // value becomes the method's result.
                    lRes = m_pXGemProc.PJReqCreate(
                        sPJobID, nMtrlFormat, nAutoStart,
                        nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo,
                        nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue
                    );
                }
            }

        // This label is reached two ways: by fall-through after the engine call or after a
        // top-level rejection, and by a goto from a nested check. In the goto case, lRes was
        // already set to EHI_INVALID_PARAMETER just before the jump.
        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJReqCreate");

            return lRes;
        }

        /// <summary>
        /// Sends a verify reply for a message id. It carries a list of process-job ids, a result
        /// flag, and an optional list of error code and error text pairs. nMsgID is forwarded
        /// without checks.
        /// </summary>
        public Int64 PJRspVerify(
            Int64 nMsgID/*[IN]*/, Int64 nPJobCount/*[IN]*/, String[] psPJobID/*[IN]*/,
            Int64 nResult/*[IN]*/, Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJRspVerify");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nPJobCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // The job list is validated before nResult is looked at. A bad list therefore
                // exits through the goto, even when nResult would also be rejected.
                if (nPJobCount > 0)
                {
                    if (psPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psPJobID.Length < nPJobCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullString(nPJobCount, psPJobID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // nResult accepts only 0 or 1. Any other value, for example 2, yields
                // EHI_INVALID_PARAMETER once the job list has passed.
                if (nResult != 0 && nResult != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
                else if (nErrCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    // Error codes and texts form parallel arrays. Both must hold at least
                    // nErrCount entries, so nErrCount 2 with a pnErrCode of length 1 is rejected.
                    if (nErrCount > 0)
                    {
                        if (pnErrCode == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psErrText == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (pnErrCode.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (psErrText.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        // IsNullLong screens the numeric error codes the same way IsNullString
                        // screens strings. Only its EHI_INVALID_PARAMETER return stops the call.
                        if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                        if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    }

                    // Reached only when nResult is 0 or 1 and both lists passed. With nPJobCount 0
                    // and nErrCount 0, all three arrays may be null.
                    lRes = m_pXGemProc.PJRspVerify(nMsgID, nPJobCount, psPJobID, nResult, nErrCount, pnErrCode, psErrText);
                }
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJRspVerify");

            return lRes;
        }

        /// <summary>
        /// Requires a non-empty job id. nState is forwarded without any range check.
        /// </summary>
        public Int64 PJSetState(String sPJobID, Int64 nState)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJSetState");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJSetState(sPJobID, nState);
            }

            ReleaseData("XGem.PJSetState");

            return lRes;
        }

        /// <summary>
        /// Same guard as PJSettingUpStart: a null engine is rejected, then a null or empty id, and
        /// otherwise the single id is forwarded.
        /// </summary>
        public Int64 PJSettingUpCompt(String sPJobID)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJSettingUpCompt");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJSettingUpCompt(sPJobID);
            }

            ReleaseData("XGem.PJSettingUpCompt");

            return lRes;
        }

        /// <summary>
        /// pnObjID and pnPJobCount are written only by the engine call through ref. When the engine
        /// is null they keep the values the caller passed in.
        /// </summary>
        public Int64 PJGetAllJobInfo(ref Int64 pnObjID, ref Int64 pnPJobCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJGetAllJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.PJGetAllJobInfo(ref pnObjID, ref pnPJobCount);
            }

            ReleaseData("XGem.PJGetAllJobInfo");

            return lRes;
        }

        /// <summary>
        /// Reads the id of the entry at nIndex under object nObjID. Only nObjID is checked, and
        /// only for being non-negative; nIndex goes through unchecked. psPJobID is left untouched
        /// unless the engine is called.
        /// </summary>
        public Int64 GetPRJobID(Int64 nObjID, Int64 nIndex, ref String psPJobID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobID(nObjID, nIndex, ref psPJobID);
            }

            ReleaseData("XGem.GetPRJobID");

            return lRes;
        }

        /// <summary>
        /// Same guard as GetPRJobID: nObjID must be zero or more and nIndex is unchecked. pnState
        /// changes only if the engine writes it.
        /// </summary>
        public Int64 GetPRJobState(Int64 nObjID, Int64 nIndex, ref Int64 pnState)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobState");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobState(nObjID, nIndex, ref pnState);
            }

            ReleaseData("XGem.GetPRJobState");

            return lRes;
        }

        /// <summary>
        /// Same guard as the other GetPRJob readers. pnAutoStart keeps the caller's value on a
        /// rejected call.
        /// </summary>
        public Int64 GetPRJobAutoStart(Int64 nObjID, Int64 nIndex, ref Int64 pnAutoStart)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobAutoStart");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobAutoStart(nObjID, nIndex, ref pnAutoStart);
            }

            ReleaseData("XGem.GetPRJobAutoStart");

            return lRes;
        }

        /// <summary>
        /// nObjID -1 returns EHI_INVALID_PARAMETER, while nObjID 0 is forwarded. pnMtrlOrder is
        /// written only through the engine call.
        /// </summary>
        public Int64 GetPRJobMtrlOrder(Int64 nObjID, Int64 nIndex, ref Int64 pnMtrlOrder)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobMtrlOrder");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobMtrlOrder(nObjID, nIndex, ref pnMtrlOrder);
            }

            ReleaseData("XGem.GetPRJobMtrlOrder");

            return lRes;
        }

        /// <summary>
        /// Same pattern: a non-negative nObjID, an unchecked nIndex, and a ref output filled by the
        /// engine.
        /// </summary>
        public Int64 GetPRJobMtrlFormat(Int64 nObjID, Int64 nIndex, ref Int64 pnMtrlFormat)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobMtrlFormat");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobMtrlFormat(nObjID, nIndex, ref pnMtrlFormat);
            }

            ReleaseData("XGem.GetPRJobMtrlFormat");

            return lRes;
        }

        /// <summary>
        /// Reports a count through pnCount. A caller can use that number to size the arrays passed
        /// to GetPRJobCarrier.
        /// </summary>
        public Int64 GetPRJobCarrierCount(Int64 nObjID, Int64 nIndex, ref Int64 pnCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobCarrierCount");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobCarrierCount(nObjID, nIndex, ref pnCount);
            }

            ReleaseData("XGem.GetPRJobCarrierCount");

            return lRes;
        }

        /// <summary>
        /// The caller supplies the output arrays, and each must hold at least nCount entries.
        /// Because they are passed by ref, the engine call may fill them or replace them. Unlike
        /// the creation methods, the entries are not screened with IsNullString, since they are
        /// outputs.
        /// </summary>
        public Int64 GetPRJobCarrier(
            Int64 nObjID, Int64 nIndex, Int64 nCount,
            ref String[] psCarrierID, ref String[] psSlotInfo
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobCarrier");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // With nCount 0 the arrays are neither required nor measured, so null arrays reach
                // the engine. With nCount 4, both arrays must exist and have a length of at least
                // 4.
                if (nCount > 0)
                {
                    if (psCarrierID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psSlotInfo == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psCarrierID.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psSlotInfo.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                }

                // Either array reference may differ after this call, because both are passed
                // through ref.
                lRes = m_pXGemProc.GetPRJobCarrier(nObjID, nIndex, nCount, ref psCarrierID, ref psSlotInfo);
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.GetPRJobCarrier");

            return lRes;
        }

        /// <summary>
        /// Reads the recipe id. Apart from the engine check, the guard is only that nObjID is not
        /// negative.
        /// </summary>
        public Int64 GetPRJobRcpID(Int64 nObjID, Int64 nIndex, ref String psRcpID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobRcpID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobRcpID(nObjID, nIndex, ref psRcpID);
            }

            ReleaseData("XGem.GetPRJobRcpID");

            return lRes;
        }

        /// <summary>
        /// Supplies the count a caller can use to size the arrays for GetPRJobRcpParam or
        /// GetPRJobRcpParamEx.
        /// </summary>
        public Int64 GetPRJobRcpParamCount(Int64 nObjID, Int64 nIndex, ref Int64 pnCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobRcpParamCount");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobRcpParamCount(nObjID, nIndex, ref pnCount);
            }

            ReleaseData("XGem.GetPRJobRcpParamCount");

            return lRes;
        }

        /// <summary>
        /// Output counterpart to the string-valued recipe parameters. Both arrays must be at least
        /// nCount long when nCount is positive, and their contents are not screened before the
        /// engine fills them.
        /// </summary>
        public Int64 GetPRJobRcpParam(
            Int64 nObjID, Int64 nIndex, Int64 nCount,
            ref String[] psRcpParName, ref String[] psRcpParValue
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobRcpParam");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCount > 0)
                {
                    if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psRcpParValue == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psRcpParName.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psRcpParValue.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                }

                lRes = m_pXGemProc.GetPRJobRcpParam(nObjID, nIndex, nCount, ref psRcpParName, ref psRcpParValue);
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.GetPRJobRcpParam");

            return lRes;
        }

        /// <summary>
        /// Takes only the object id, which must be zero or more. It forwards no index and no
        /// outputs.
        /// </summary>
        public Int64 GetPRJobClose(Int64 nObjID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobClose");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetPRJobClose(nObjID);
            }

            ReleaseData("XGem.GetPRJobClose");

            return lRes;
        }

        /// <summary>
        /// Removes one job by id after the usual null and empty checks on that id.
        /// </summary>
        public Int64 PJDelJobInfo(string sPJobID)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJDelJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJDelJobInfo(sPJobID);
            }

            ReleaseData("XGem.PJDelJobInfo");

            return lRes;
        }
        /// <summary>
        /// Takes no arguments, so the only precondition is that the engine exists.
        /// </summary>
        public Int64 PJDelAllJobInfo()
        {
            Int64 lRes = 0;

            AccessData("XGem.PJDelAllJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.PJDelAllJobInfo();
            }

            ReleaseData("XGem.PJDelAllJobInfo");

            return lRes;
        }

        /// <summary>
        /// Validates like PJReqCreate with one difference: nMtrlOrder is forwarded without a range
        /// check, while PJReqCreate accepts only 1, 2 or 3. Format, auto-start and the counts
        /// follow the same rules.
        /// </summary>
        public Int64 PJSetJobInfo(
            string sPJobID/*[IN]*/, Int64 nMtrlFormat/*[IN]*/, Int64 nAutoStart/*[IN]*/,
            Int64 nMtrlOrder/*[IN]*/, Int64 nMtrlCount/*[IN]*/, String[] psMtrlID/*[IN]*/, String[] psSlotInfo/*[IN]*/,
            Int64 nRcpMethod/*[IN]*/, String sRcpID/*[IN]*/, Int64 nRcpParCount/*[IN]*/, String[] psRcpParName/*[IN]*/, String[] psRcpParVal/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJSetJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nMtrlFormat != 13 && nMtrlFormat != 14) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nAutoStart != 0 && nAutoStart != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // As in PJReqCreate, a zero material count lets null material and slot arrays
                // through to the engine.
                if (nMtrlCount > 0)
                {
                    if (psMtrlID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    // Slot info is required only for format 13. With format 14 it is forwarded
                    // unchecked.
                    if (nMtrlFormat == 13 && psSlotInfo == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psMtrlID.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (nMtrlFormat == 13 && psSlotInfo.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullString(nMtrlCount, psMtrlID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    if (nMtrlFormat == 13 && Global.IsNullString(nMtrlCount, psSlotInfo) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // An empty sRcpID passes; only null is rejected.
                if (sRcpID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
                else if (nRcpParCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    if (nRcpParCount > 0)
                    {
                        if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParVal == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParName.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (psRcpParVal.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (Global.IsNullString(nRcpParCount, psRcpParName) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                        if (Global.IsNullString(nRcpParCount, psRcpParVal) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    }

                    // Receives the same twelve arguments as PJReqCreate, in the same order, with
                    // the arrays passed whole.
                    lRes = m_pXGemProc.PJSetJobInfo(
                        sPJobID, nMtrlFormat, nAutoStart,
                        nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo,
                        nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParVal
                    );
                }
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJSetJobInfo");

            return lRes;
        }

        /// <summary>
        /// Needs only a non-null, non-empty job id. The id is forwarded alone.
        /// </summary>
        public Int64 PJSettingUpStart(String sPJobID)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJSettingUpStart");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.PJSettingUpStart(sPJobID);
            }

            ReleaseData("XGem.PJSettingUpStart");

            return lRes;
        }

        /// <summary>
        /// Replies to a command message for a single job, with an optional list of errors. nMsgID,
        /// nCommand and nResult are forwarded unchecked; only the id and the error list are
        /// validated.
        /// </summary>
        public Int64 PJRspCommand(
            Int64 nMsgID, Int64 nCommand, String sPJobID, Int64 nResult,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJRspCommand");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nErrCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // Zero errors skips this block, so pnErrCode and psErrText may be null. A negative
                // nErrCount has already been rejected above.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psErrText == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (pnErrCode.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psErrText.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // Reached only after the id is non-empty and the error arrays, when needed, are at
                // least nErrCount long.
                lRes = m_pXGemProc.PJRspCommand(nMsgID, nCommand, sPJobID, nResult, nErrCount, pnErrCode, psErrText);
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJRspCommand");

            return lRes;
        }

        /// <summary>
        /// Same checks as PJRspCommand, but without a command argument. A non-empty job id plus a
        /// consistent error list is all that is required.
        /// </summary>
        public Int64 PJRspSetRcpVariable(
            Int64 nMsgID, String sPJobID, Int64 nResult,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJRspSetRcpVariable");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nErrCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // Error codes are screened with IsNullLong and texts with IsNullString, in that
                // order. A failure in either jumps to the exit label.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psErrText == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (pnErrCode.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psErrText.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                lRes = m_pXGemProc.PJRspSetRcpVariable(nMsgID, sPJobID, nResult, nErrCount, pnErrCode, psErrText);
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJRspSetRcpVariable");

            return lRes;
        }

        /// <summary>
        /// Validates a job-id list and an error list, but unlike PJRspVerify it does not restrict
        /// nResult. Any nResult value is forwarded.
        /// </summary>
        public Int64 PJRspSetStartMethod(
            Int64 nMsgID, Int64 nPJobCount, String[] psPJobID, Int64 nResult,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJRspSetStartMethod");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nPJobCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                // The job list is checked first. With nPJobCount 2 and a psPJobID of length 1, the
                // call exits before nErrCount is examined.
                if (nPJobCount > 0)
                {
                    if (psPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psPJobID.Length < nPJobCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullString(nPJobCount, psPJobID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // A negative nErrCount is caught here, after the job list has already passed.
                if (nErrCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    if (nErrCount > 0)
                    {
                        if (pnErrCode == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psErrText == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (pnErrCode.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (psErrText.Length < nErrCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                        if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    }

                    // Both counts travel with their arrays, so the engine sees nPJobCount and
                    // nErrCount alongside arrays that may be longer.
                    lRes = m_pXGemProc.PJRspSetStartMethod(nMsgID, nPJobCount, psPJobID, nResult, nErrCount, pnErrCode, psErrText);
                }
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJRspSetStartMethod");

            return lRes;
        }

        /// <summary>
        /// Forwards the message id and result without checks; the engine-null test is the only
        /// guard.
        /// </summary>
        public Int64 PJRspSetMtrlOrder(Int64 nMsgID, Int64 nResult)
        {
            Int64 lRes = 0;

            AccessData("XGem.PJRspSetMtrlOrder");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.PJRspSetMtrlOrder(nMsgID, nResult);
            }

            ReleaseData("XGem.PJRspSetMtrlOrder");

            return lRes;
        }

        /// <summary>
        /// Variant of PJReqCreate whose recipe values are Int64 rather than strings. It also
        /// applies stricter material rules, because slot info is required whatever the format is.
        /// </summary>
        public Int64 PJReqCreateEx(
            String sPJobID/*[IN]*/, Int64 nMtrlFormat/*[IN]*/, Int64 nAutoStart/*[IN]*/,
            Int64 nMtrlOrder/*[IN]*/, Int64 nMtrlCount/*[IN]*/,
            String[] psMtrlID/*[IN]*/, String[] psSlotInfo/*[IN]*/,
            Int64 nRcpMethod/*[IN]*/, String sRcpID/*[IN]*/, Int64 nRcpParCount/*[IN]*/,
            String[] psRcpParName/*[IN]*/, Int64[] pnRcpParValue/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJReqCreateEx");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nMtrlFormat != 13 && nMtrlFormat != 14) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nAutoStart != 0 && nAutoStart != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlOrder != 1 && nMtrlOrder != 2 && nMtrlOrder != 3) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nMtrlCount > 0)
                {
                    if (psMtrlID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    // Unlike PJReqCreate, psSlotInfo must be non-null whenever nMtrlCount is
                    // positive, even with format 14.
                    if (psSlotInfo == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psMtrlID.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psSlotInfo.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullString(nMtrlCount, psMtrlID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    // Slot entries go through IsNullString for both formats here, whereas
                    // PJReqCreate does this only for format 13.
                    if (Global.IsNullString(nMtrlCount, psSlotInfo) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                if (sRcpID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
                else if (nRcpParCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    if (nRcpParCount > 0)
                    {
                        if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        // The numeric value array replaces psRcpParValue. It must still be
                        // non-null and at least nRcpParCount long.
                        if (pnRcpParValue == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParName.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (pnRcpParValue.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (Global.IsNullString(nRcpParCount, psRcpParName) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                        // Numeric values are screened by IsNullLong instead of IsNullString. A
                        // failure leaves via the exit label like the other checks.
                        if (Global.IsNullLong(nRcpParCount, pnRcpParValue) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                    }

                    // The same argument order as PJReqCreate, with pnRcpParValue in the last
                    // position.
                    lRes = m_pXGemProc.PJReqCreateEx(
                        sPJobID, nMtrlFormat, nAutoStart,
                        nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo,
                        nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParValue
                    );
                }
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJReqCreateEx");

            return lRes;
        }

        /// <summary>
        /// Numeric-value counterpart to GetPRJobRcpParam. Both ref arrays must be at least nCount
        /// long when nCount is positive, and the engine may fill or replace them.
        /// </summary>
        public Int64 GetPRJobRcpParamEx(
            Int64 nObjID, Int64 nIndex, Int64 nCount,
            ref String[] psRcpParName, ref Int64[] pnRcpParValue
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.GetPRJobRcpParamEx");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCount > 0)
                {
                    if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (pnRcpParValue == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psRcpParName.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (pnRcpParValue.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                }

                lRes = m_pXGemProc.GetPRJobRcpParamEx(nObjID, nIndex, nCount, ref psRcpParName, ref pnRcpParValue);
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.GetPRJobRcpParamEx");

            return lRes;
        }

        /// <summary>
        /// Numeric-value counterpart to PJSetJobInfo. Like that method it leaves nMtrlOrder
        /// unchecked, and like PJReqCreateEx it requires slot info for any positive material count.
        /// </summary>
        public Int64 PJSetJobInfoEx(
            string sPJobID/*[IN]*/, Int64 nMtrlFormat/*[IN]*/, Int64 nAutoStart/*[IN]*/,
            Int64 nMtrlOrder/*[IN]*/, Int64 nMtrlCount/*[IN]*/,
            String[] psMtrlID/*[IN]*/, String[] psSlotInfo/*[IN]*/,
            Int64 nRcpMethod/*[IN]*/, String sRcpID/*[IN]*/, Int64 nRcpParCount/*[IN]*/,
            String[] psRcpParName/*[IN]*/, Int64[] pnRcpParVal/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.PJSetJobInfoEx");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sPJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sPJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nMtrlFormat != 13 && nMtrlFormat != 14) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nAutoStart != 0 && nAutoStart != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nMtrlCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nMtrlCount > 0)
                {
                    if (psMtrlID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    // Required for both formats whenever nMtrlCount is above zero, which matches
                    // PJReqCreateEx.
                    if (psSlotInfo == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                    if (psMtrlID.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (psSlotInfo.Length < nMtrlCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                    if (Global.IsNullString(nMtrlCount, psMtrlID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                    if (Global.IsNullString(nMtrlCount, psSlotInfo) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                }

                // The recipe checks start only after the material block has passed. An empty
                // sRcpID is still allowed.
                if (sRcpID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
                else if (nRcpParCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
                else
                {
                    if (nRcpParCount > 0)
                    {
                        if (psRcpParName == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (pnRcpParVal == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Input parameter is null. */
                        if (psRcpParName.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (pnRcpParVal.Length < nRcpParCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; }
                        if (Global.IsNullString(nRcpParCount, psRcpParName) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* String parameter is empty. */
                        if (Global.IsNullLong(nRcpParCount, pnRcpParVal) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_PJ_EXIT; } /* Long parameter is empty. */
                    }

                    // The arrays are forwarded whole, with the Int64 value array in the last
                    // position.
                    lRes = m_pXGemProc.PJSetJobInfoEx(
                        sPJobID, nMtrlFormat, nAutoStart,
                        nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo,
                        nRcpMethod, sRcpID, nRcpParCount, psRcpParName, pnRcpParVal
                    );
                }
            }

        XGEM_PJ_EXIT:

            ReleaseData("XGem.PJSetJobInfoEx");

            return lRes;
        }
        //==============================================
        public Int64 CJReqCommand(
            String sCJobID/*[IN]*/, Int64 nCommand/*[IN]*/, String sCPName/*[IN]*/, String sCPVal/*[IN]*/
        )
        {
            // CJReqCommand sends a command for one control job. sCJobID must be non-empty, and
            // nCommand must be one of the integers 1 through 8, so 0 or 9 is rejected. sCPName and
            // sCPVal only need to be non-null, which means empty strings are forwarded.
            Int64 lRes = 0;

            AccessData("XGem.CJReqCommand");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nCommand != 1 && nCommand != 2 && nCommand != 3 && nCommand != 4 &&
                        nCommand != 5 && nCommand != 6 && nCommand != 7 && nCommand != 8) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (sCPName == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCPVal == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                // Reached only after all four arguments have passed. The engine's return value
                // becomes the method's result.
                lRes = m_pXGemProc.CJReqCommand(sCJobID, nCommand, sCPName, sCPVal);
            }

            ReleaseData("XGem.CJReqCommand");

            return lRes;
        }

        /// <summary>
        /// Control-job counterpart to PJReqGetJob: a non-empty id is the only argument check.
        /// </summary>
        public Int64 CJReqGetJob(String sCJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.CJReqGetJob");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                // Forwards the single id. Any failure reported by the engine comes back unchanged
                // as the method's result.
                lRes = m_pXGemProc.CJReqGetJob(sCJobID);
            }

            ReleaseData("XGem.CJReqGetJob");

            return lRes;
        }
    }
}
