using System;
using System.Linq;
using System.Text;


namespace GEM_XGem300Pro
{
    /// <summary>
    /// API 를 구성하는 클래스.
    /// </summary>
    public partial class XGem300ProNet
    {
        /// <summary>
        /// LL 에게 CarrierIn 을 보고할 때 사용하는 함수이다.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// This function used to report 'Carrier In' to LL.
        /// </summary>
        /// <param name="sLocID">
        /// PORT ID[1~9999],(1~10 for XStockerNet).
        /// Range : 1 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// PORT ID.
        /// </param>
        /// <param name="sCarrierID">
        /// FOUP ID(8)<br/>
        /// <b>[EnglishWay]</b><br/>
        /// FOUP ID.
        /// </param>
        /// <returns>
        /// 0 : 성공<br/>
        /// Minus : 실패<br/>
        /// <b>[EnglishWay]</b><br/>
        /// runtime result.
        /// </returns>
        public long CMSReqCarrierIn(string sLocID, string sCarrierID)
        {
            // Each public call brackets its work between AccessData and ReleaseData with the same
            // name string, so a new early exit must still reach the ReleaseData call below.
            long lRet = 0;
            this.AccessData("XGem.CMSReqCarrierIn");
            // The engine check comes first, so a missing engine always returns -10009, even when
            // the arguments are also bad.
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The engine's own result is returned unchanged, so callers can get codes other
                // than -10009 and -10020 from this line.
                lRet = m_pXGemProc.CMSReqCarrierIn(sLocID, sCarrierID);
            }
            // This runs on every path, including the rejected ones, so each AccessData has exactly
            // one matching ReleaseData.
            this.ReleaseData("XGem.CMSReqCarrierIn");
            return lRet;
        }

        /// <summary>
        /// LL 에게 Carrier Recipe Parameter Setup Operation 을 보고할 때<br/>
        /// 사용하는 함수이다.
        /// </summary>
        /// <param name="sLocID">
        /// PORT ID<br/>
        /// Range : PORT ID[1~9999],(1~10 for XStockerNet)
        /// </param>
        /// <param name="sCarrierID">
        /// Carrier ID(8)
        /// </param>
        /// <param name="sSlotMap">
        /// Slot Map
        /// </param>
        /// <param name="nCount">
        /// Contents Count
        /// </param>
        /// <param name="psLotID">
        /// Lot ID(10)
        /// </param>
        /// <param name="psSubstrateID">
        /// Substrate ID(20)
        /// </param>
        /// <param name="sUsage">
        /// Usage
        /// </param>
        public long CMSReqProceedCarrier(string sLocID, string sCarrierID, string sSlotMap, long nCount, string[] psLotID,
                                string[] psSubstrateID, string sUsage)
        {
            // Checks run in order and the first failure decides the result; every argument failure
            // gives the same -10020, so the code does not say which argument was wrong.
            long lRet = 0;
            this.AccessData("XGem.CMSReqProceedCarrier");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sSlotMap == null)
            {
                // The slot map and usage are tested only for null; an empty string is accepted and
                // forwarded.
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sUsage == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nCount of 0 the lot and substrate arrays are never examined, and null
                // arrays are passed to the engine as they are.
                if (nCount > 0)
                {
                    if (psLotID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        // The goto skips the engine call but lands on BEFORE_RET, so ReleaseData
                        // still runs and the paired AccessData is released.
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Arrays may be longer than nCount but not shorter; for example nCount 3 with
                    // a lot array of length 2 returns -10020, while length 5 is accepted.
                    if (psLotID.Length < nCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID.Length < nCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // The element check runs only after the length checks, so it is only reached
                    // when each array holds at least nCount entries.
                    if (Global.IsNullString(nCount, psLotID) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nCount, psSubstrateID) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // Reached only when every check above has passed, or when nCount is 0 and the
                // array checks were skipped.
                lRet = m_pXGemProc.CMSReqProceedCarrier(sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage);
            }
// Every goto in this method jumps here, so the ReleaseData call below is the single exit for both
// success and rejection.
BEFORE_RET:
            this.ReleaseData("XGem.CMSReqProceedCarrier");
            return lRet;
        }

        /// <summary>
        /// LL 에게 Carrier 의 상태를 보고할 때 사용하는 함수이다.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// This function can be used to report the 'Carrier status' to LL.
        /// </summary>
        /// <param name="sLocID">
        /// PORT ID[1~9999],(1~10 for XStockerNet).<br/>
        /// Range : 1 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// PORT ID.
        /// </param>
        /// <param name="nState">
        /// Carrier 의 서비스 상태[CS_0(Out Of Service), CS_1(In Service)]<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Service status of PORT[CS_0(Out Of Service), CS_1(In Service)]
        /// </param>
        /// <returns>
        /// 0 : 성공<br/>
        /// Minus : 실패<br/>
        /// <b>[EnglishWay]</b><br/>
        /// runtime result.
        /// </returns>
        public long CMSReqChangeServiceStatus(string sLocID, long nState)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSReqChangeServiceStatus");
            // Here only the port ID is checked; nState is forwarded without any range check.
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The engine decides what nState values mean and what to do with them.
                lRet = m_pXGemProc.CMSReqChangeServiceStatus(sLocID, nState);
            }
            this.ReleaseData("XGem.CMSReqChangeServiceStatus");
            return lRet;
        }

        /// <summary>
        /// LL 에게 CarrierOut 을 보고할 때 사용하는 함수이다.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// This function can be used to report the 'Carrier Out' to LL.
        /// </summary>
        /// <param name="sLocID">
        /// PORT ID[1~9999],(1~10 for XStockerNet).<br/>
        /// Range : 1 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// PORT ID.
        /// </param>
        /// <param name="sCarrierID">
        /// FOUP ID(8).<br/>
        /// <b>[EnglishWay]</b><br/>
        /// FOUP ID.
        /// </param>
        /// <returns>
        /// 0 : 성공<br/>
        /// Minus : 실패<br/>
        /// <b>[EnglishWay]</b><br/>
        /// runtime result.
        /// </returns>
        public long CMSReqCarrierOut(string sLocID, string sCarrierID)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSReqCarrierOut");
            // Same checks as CMSReqCarrierIn: engine present, then port ID and carrier ID both
            // non-null and non-empty.
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSReqCarrierOut(sLocID, sCarrierID);
            }
            this.ReleaseData("XGem.CMSReqCarrierOut");
            return lRet;
        }

        /// <summary>
        /// <b>[EnglishWay]</b><br/>
        /// This function used to notify result of 'Carrier Out'.
        /// </summary>
        /// <param name="nMsgId">
        /// 처리할 메시지의 ID<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Message ID to be handled.
        /// </param>
        /// <param name="sLocID">
        /// Port ID의 decimal representation.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Decimal representation of Port ID.
        /// </param>
        /// <param name="sCarrierID">
        /// Carrier ID<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Carrier ID
        /// </param>
        /// <param name="nResult">
        /// 결과<br/>
        /// Range : 0,-1<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Result
        /// </param>
        /// <param name="nErrCount">
        /// Error Count<br/>
        /// Range : 0 이상<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Error Count
        /// </param>
        /// <param name="pnErrCode">
        /// Error Code<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Error Code
        /// </param>
        /// <param name="psErrText">
        /// Error Code 에 대한 설명.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Error Text for error code
        /// </param>
        public long CMSRspCarrierOut(long nMsgId, string sLocID, string sCarrierID, long nResult, long nErrCount, long[] pnErrCode,
                                string[] psErrText)
        {
            // The message ID is forwarded without any check; only the strings, the error count and
            // the error arrays are validated.
            long lRet = 0;
            this.AccessData("XGem.CMSRspCarrierOut");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nErrCount of 0 the error arrays may be null; they are not checked and are
                // forwarded as given.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Both error arrays must hold at least nErrCount entries; for example
                    // nErrCount 2 with one error code returns -10020.
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Both Global checks compare their result against -10020, so any other return
                    // value from them lets the call go on.
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // The result code is checked only after the error arrays pass, so a malformed
                // error list is reported first; both cases return -10020.
                if (nResult < -1)
                {
                    // An nResult below -1 returns -10020 and nothing is sent to the engine.
                    lRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    lRet = m_pXGemProc.CMSRspCarrierOut(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText);
                }
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCarrierOut");
            return lRet;
        }

        /// <summary>
        /// LL 에게 PortAccessMode Change 을 보고할 때 사용하는 함수이다.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// This function used to report ‘Port Access Mode Change’ to LL.
        /// </summary>
        /// <param name="nMode">
        /// Access Mode  [0(Manual), 1(Auto)].<br/>
        /// Range : 0 or 1<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Access Mode [0(Manual), 1(Auto)].
        /// </param>
        /// <param name="sLocID">
        /// Port ID[1~9999],(1~10 for XStockerNet).<br/>
        /// Range : 1 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Port ID.
        /// </param>
        /// <returns>
        /// 0 : 성공<br/>
        /// Minus : 실패<br/>
        /// <b>[EnglishWay]</b><br/>
        /// runtime result.
        /// </returns>
        public long CMSReqChangeAccess(long nMode, string sLocID)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSReqChangeAccess");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nMode != 0 && nMode != 1)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSReqChangeAccess(nMode, sLocID);
            }
            this.ReleaseData("XGem.CMSReqChangeAccess");
            return lRet;
        }

        /// <summary>
        /// Answers a host access-mode request for a list of ports; psLocID must be non-null even
        /// when nErrCount is 0.
        /// </summary>
        public long CMSRspChangeAccess(long nMsgId, long nMode, long nResult, long nErrCount, string[] psLocID, long[] pnErrCode,
                                string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspChangeAccess");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if ((nMode != 0 && nMode != 1))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (psLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nErrCount of 0 only psLocID is required, and its length and entries are not
                // checked.
                if (nErrCount > 0)
                {
                    if (psLocID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // psLocID, pnErrCode and psErrText must each hold at least nErrCount entries;
                    // for example nErrCount 3 needs three port IDs, three codes and three texts.
                    if (psLocID.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Each port ID entry goes through the same Global string check as the error
                    // texts.
                    if (Global.IsNullString(nErrCount, psLocID) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // nResult is forwarded here without any range check, unlike CMSRspCarrierOut.
                lRet = m_pXGemProc.CMSRspChangeAccess(nMsgId, nMode, nResult, nErrCount, psLocID, pnErrCode, psErrText);
            }

BEFORE_RET:
            this.ReleaseData("XGem.CMSRspChangeAccess");
            return lRet;
        }

        /// <summary>
        /// Answers a host service-status request for one port; nState must be 0 to 3, and nResult
        /// is forwarded without a check.
        /// </summary>
        public long CMSRspChangeServiceStatus(long nMsgId, string sLocID, long nState, long nResult, long nErrCount, long[] pnErrCode,
                                string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspChangeServiceStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if ((nState != 0 && nState != 1 && nState != 2 && nState != 3))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // Reached only after the state, the port ID and any error arrays have passed.
                lRet = m_pXGemProc.CMSRspChangeServiceStatus(nMsgId, sLocID, nState, nResult, nErrCount, pnErrCode,
                                       psErrText);
            }

// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspChangeServiceStatus");
            return lRet;
        }
        /// <summary>
        /// Returns all carrier info maintained in XGem300.
        /// </summary>
        /// <remarks>
        /// <b>[Note]</b>
        /// Must be paired with GetCarrierClose()<br/>  
        /// </remarks>  
        /// <param name="pnMsgId">
        /// The output parameter through which the unique identifier for the message is returned
        /// that can be used to read the output carrier info from the server.
        /// </param>
        /// <param name="pnCount">
        /// The output parameter through which the count of all carrier info is returned
        /// </param>
        /// <returns>
        /// runtime result.
        /// 0 : View Success
        /// Minus or 0x10000000 : Failed
        /// </returns>
        public long CMSGetAllCarrierInfo(ref long pnMsgId, ref long pnCount)
        {
            // No argument checks: both outputs are ref parameters, filled by the engine.
            long lRet = 0;
            this.AccessData("XGem.CMSGetAllCarrierInfo");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // The returned message ID is then passed to the GetCarrier... readers and must
                // later be handed to GetCarrierClose.
                lRet = m_pXGemProc.CMSGetAllCarrierInfo(ref pnMsgId, ref pnCount);
            }
            this.ReleaseData("XGem.CMSGetAllCarrierInfo");
            return lRet;
        }
        /// <summary>
        /// Deletes the carrier information corresponding to a given Carrier ID
        ///  </summary>  
        ///  <param name = "sCarrierID" >
        /// The Carrier ID as a character string
        /// </param>  
        ///  <returns> 
        /// runtime result.
        /// 0 : View Success
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long CMSDelCarrierInfo(string sCarrierID)
        {
            // Deletes one stored carrier record; the carrier ID must be non-null and non-empty.
            long lRet = 0;
            this.AccessData("XGem.CMSDelCarrierInfo");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSDelCarrierInfo(sCarrierID);
            }
            this.ReleaseData("XGem.CMSDelCarrierInfo");
            return lRet;
        }
        /// <summary>
        /// Retrieves the Carrier ID.
        /// </summary>
        /// <remarks>
        /// <b>[Prerequisites]</b> 
        /// Can be called for carrier info messages after receiving a message from the
        /// host.
        /// </remarks>
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'.
        /// </param>
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>
        /// <param name="psCarrierID">
        /// The Carrier info as a string
        /// </param>
        /// <returns>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>
        public long GetCarrierID(long nMsgId, long nIndex, ref string psCarrierID)
        {
            // nMsgId and nIndex are forwarded without range checks; the engine alone decides
            // whether they are valid.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierID");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // psCarrierID is a ref output, so its value on entry is not checked.
                lRet = m_pXGemProc.GetCarrierID(nMsgId, nIndex, ref psCarrierID);
            }
            this.ReleaseData("XGem.GetCarrierID");
            return lRet;
        }
        /// <summary>
        /// Retrieves the LocationID.
        /// </summary>  
        /// <remarks>
        /// <b>[Note]</b>  
        /// Can be called for carrier info messages after receiving a message from the host. 
        /// </remarks>  
        ///  <param name = "nMsgId" >
        /// The message ID used to reference the collected location info
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding location info sequentially from multiple
        /// returned locations
        /// </param>  
        ///   <param name = "psLocID" >
        /// The Location ID
        /// </param>  
        /// <returns>
        /// 0 : Normal  
        /// Minus or 0x10000000 : Failed 
        /// </returns>  
        public long GetCarrierLocID(long nMsgId, long nIndex, ref string psLocID)
        {
            // Same pattern as GetCarrierID: nMsgId and nIndex are not checked here.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierLocID");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierLocID(nMsgId, nIndex, ref psLocID);
            }
            this.ReleaseData("XGem.GetCarrierLocID");
            return lRet;
        }
        /// <summary>
        /// Retrieves the Carrier ID state.
        /// </summary>
        /// <remarks>
        /// <b>[Note]</b> 
        /// Can be called for carrier info messages after receiving a message from the
        /// host.
        /// </remarks>  
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'.
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="pnState">
        /// The Carrier id state as a numeric code[SS_0(Configured),SS_1(Participant Provided,SS_2(Workstation
        /// Provided),
        ///   SS_3(External Provided)]
        /// </param>  
        ///   <returns> 
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierIDStatus(long nMsgId, long nIndex, ref long pnState)
        {
            // pnState is an output; its value on entry is not used by these checks.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierIDStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierIDStatus(nMsgId, nIndex, ref pnState);
            }
            this.ReleaseData("XGem.GetCarrierIDStatus");
            return lRet;
        }
        /// <summary>
        /// Retrieves the Slot map state.
        /// </summary>
        /// <remarks>
        /// <b>[Prerequisites]</b> 
        /// Can be called for carrier info messages after receiving a message from the
        /// host.
        /// </remarks>  
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'.
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="pnState">
        /// The Slot map state as a numeric code[MS_0(Not Read),MS_1(Wrong Ids),MS_2(Ids Verification 
        /// OK),MS_3(Filled Without II)] [Done]
        /// </param>  
        ///  <returns>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierSlotMapStatus(long nMsgId, long nIndex, ref long pnState)
        {
            // Neither the message ID nor the index is checked before the call goes to the engine.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierSlotMapStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierSlotMapStatus(nMsgId, nIndex, ref pnState);
            }
            this.ReleaseData("XGem.GetCarrierSlotMapStatus");
            return lRet;
        }
        /// <summary>
        /// Retrieves the carrier status.
        /// </summary>
        /// <remarks>
        /// <b>[Note]</b> 
        /// Can be called for carrier info messages after receiving a message from
        /// the host.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Can be called for carrier info messages after receiving a message from
        /// the host.</remarks>  
        ///  <param name = "nMsgId" >
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="pnState">
        /// The Carrier access state as a numeric code[CA_0(Carrier NotAccessed)
        ///  CA_1(Carrier InAccess),CA_2(Carrier CompleteAccessed)]
        /// </param>  
        /// <returns>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierAccessingStatus(long nMsgId, long nIndex, ref long pnState)
        {
            // Neither the message ID nor the index is checked before the call goes to the engine.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierAccessingStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierAccessingStatus(nMsgId, nIndex, ref pnState);
            }
            this.ReleaseData("XGem.GetCarrierAccessingStatus");
            return lRet;
        }
        /// <summary>
        /// Retrieves the total number of Substrates contained in a specific Carrier.
        /// </summary>  
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'.
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="pnCount">
        /// The total number of Substrates contained in a specific Carrier
        /// </param>  
        /// <returns> 
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierContentsMapCount(long nMsgId, long nIndex, ref long pnCount)
        {
            // The count returned here is the size a caller would use for nCount in
            // GetCarrierContentsMap.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierContentsMapCount");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierContentsMapCount(nMsgId, nIndex, ref pnCount);
            }
            this.ReleaseData("XGem.GetCarrierContentsMapCount");
            return lRet;
        }
        /// <summary>
        /// Retrieves the substrate ID and LOT ID contained in a specific Carrier.
        /// </summary>  
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="nCount">
        /// The total number of substrate and LOT ID contained in a specific Carrier<br/>
        /// <b>[EnglishWay]</b><br/>
        /// The total number of substrate and LOT ID contained in a specific Carrier
        /// </param>  
        /// <param name="psSubstrateID">
        /// Substrate ID in the given index.<br/>
        /// Range : 20 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Substrate ID in the given index.
        /// </param>  
        /// <param name="psLotID">
        /// LOT ID in the given index.<br/>
        /// Range : 10 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// LOT ID in the given index.
        /// </param>  
        /// <returns>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierContentsMap(long nMsgId, long nIndex, long nCount, ref string[] psLotID, ref string[] psSubstrateID)
        {
            // The lot and substrate arrays are ref outputs: only their size is checked, not their
            // entries.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierContentsMap");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nCount of 0 null arrays are allowed and forwarded to the engine.
                if (nCount > 0)
                {
                    if (psLotID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Both arrays must be created by the caller with at least nCount slots; for
                    // example nCount 25 needs arrays of length 25 or more.
                    if (psLotID.Length < nCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID.Length < nCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // Passed by ref, so the engine may fill these arrays or replace them with new
                // ones.
                lRet = m_pXGemProc.GetCarrierContentsMap(nMsgId, nIndex, nCount, ref psLotID, ref psSubstrateID);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.GetCarrierContentsMap");
            return lRet;
        }
        /// <summary>
        /// Retrieves the Slot map.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Retrieves the Slot map.
        /// </summary>  
        /// <param name="nMsgId">
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="psSlotMap">
        /// Carrier의 Slot Map<br/>
        /// Range : 25 Byte Ascii<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Slot Map of Carrier.
        /// </param>  
        /// <returns>
        /// 0 : View Success<br/>
        /// <b>[EnglishWay]</b><br/>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierSlotMap(long nMsgId, long nIndex, ref string psSlotMap)
        {
            // psSlotMap is a ref output; its value on entry is not checked.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierSlotMap");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierSlotMap(nMsgId, nIndex, ref psSlotMap);
            }
            this.ReleaseData("XGem.GetCarrierSlotMap");
            return lRet;
        }
        /// <summary>
        /// Retrieves the Carrier use as a character string.
        /// </summary>  ///   <param name = "nMsgId" >
        /// Identifier to handle the message from the host received in the format retrieved
        /// by such EventCB as receiving a 'get carrier info'
        /// </param>  
        /// <param name="nIndex">
        /// The index used to get the corresponding carrier sequentially from multiple returned
        /// carriers
        /// </param>  
        /// <param name="psUsage">
        /// The Carrier use as a character string
        /// </param>  
        ///      <returns>
        /// 0 : View Success
        /// 그 외 Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierUsage(long nMsgId, long nIndex, ref string psUsage)
        {
            // psUsage is a ref output; its value on entry is not checked.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierUsage");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierUsage(nMsgId, nIndex, ref psUsage);
            }
            this.ReleaseData("XGem.GetCarrierUsage");
            return lRet;
        }
        /// <summary>
        /// Releases the message handle memory.
        /// </summary>  
        /// <param name="nMsgId">
        /// Message ID to release the memory from the memory pool.
        /// </param>  
        /// <returns>
        /// 0 : Normal processing
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long GetCarrierClose(long nMsgId)
        {
            // Releases a message ID obtained from CMSGetAllCarrierInfo.
            long lRet = 0;
            this.AccessData("XGem.GetCarrierClose");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nMsgId < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.GetCarrierClose(nMsgId);
            }
            this.ReleaseData("XGem.GetCarrierClose");
            return lRet;
        }
        /// <summary>
        /// Deletes the information of all carriers stored in XGem300.
        ///  </summary> 
        ///  <returns>
        /// runtime result.
        /// 0 : View Success
        /// Minus or 0x10000000 : Failed
        /// </returns>  
        public long CMSDelAllCarrierInfo()
        {
            // No arguments, so the only local failure is a missing engine.
            long lRet = 0;
            this.AccessData("XGem.CMSDelAllCarrierInfo");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                lRet = m_pXGemProc.CMSDelAllCarrierInfo();
            }
            this.ReleaseData("XGem.CMSDelAllCarrierInfo");
            return lRet;
        }
        /// <summary>
        /// Registers the Carrier Info in the XGem300.
        /// </summary>
        /// <remarks>
        /// Carrier Info delivered by the host can be registered in the XGem300<br/>
        /// and used by CMSRspProceedCarrier<br/>
        /// <b>[Note]</b><br/>
        /// 'CarrierID' and 'LocationID' are mandatory.
        /// </remarks>
        /// <param name="sCarrierID">
        /// Carrier ID(8)
        /// </param>
        /// <param name="sLocID">
        /// PORT ID[1~9999],(1~10 for XStockerNet).
        /// Range : 1 Byte Ascii
        /// </param>
        /// <param name="nIdStatus">
        /// Carrier Id Status``0(Not Read),1(Wrong Ids),2(Ids Verification OK),3(Filled Without Id)``
        /// </param>
        /// <param name="nSlotMapStatus">
        /// Slot Map Status``MS_0(Not Read),MS_1(Wrong Ids),MS_2(Ids Verification OK),MS_3(Filled Without
        /// II)``
        /// </param>
        /// <param name="nAccessingStatus">
        /// Accessing 'CarrierAccessingStatus'``0(Not CarrierAccessing),1(CarrierAccessingInProgress),
        /// 2(CarrierAccessingFinished
        /// </param>
        /// <param name="sSlotMap">
        /// Slot Map(25)
        /// </param>
        /// <param name="nContentsMapCount">
        /// Contents Count
        /// </param>
        /// <param name="psLotID">
        /// LOT ID
        /// </param>
        /// <param name="psSubstrateID">
        /// Substrate ID(20)
        /// </param>
        /// <param name="sUsage">
        /// Usage
        /// </param>
        public long CMSSetCarrierInfo(string sCarrierID, string sLocID, long nIdStatus, long nSlotMapStatus,
                                long nAccessingStatus, string sSlotMap, long nContentsMapCount, string[] psLotID,
                                string[] psSubstrateID, string sUsage)
        {
            // Of the strings, only the carrier ID must be non-empty; the port ID, slot map and
            // usage need only be non-null.
            long lRet = 0;
            this.AccessData("XGem.CMSSetCarrierInfo");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sSlotMap == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sUsage == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nContentsMapCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With a contents count of 0 the lot and substrate arrays may be null.
                if (nContentsMapCount > 0)
                {
                    if (psLotID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Both arrays must hold at least nContentsMapCount entries; longer arrays are
                    // accepted.
                    if (psLotID.Length < nContentsMapCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psSubstrateID.Length < nContentsMapCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nContentsMapCount, psLotID) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nContentsMapCount, psSubstrateID) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // Reached only after the strings and, when the count is above 0, both arrays have
                // passed.
                lRet = m_pXGemProc.CMSSetCarrierInfo(sCarrierID, sLocID, nIdStatus, nSlotMapStatus, nAccessingStatus,
                                       sSlotMap, nContentsMapCount, psLotID, psSubstrateID, sUsage);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSSetCarrierInfo");
            return lRet;
        }
        /// <summary>
        /// Answers a host tag-read request; the port ID, the carrier ID and the data must be
        /// non-null, but empty strings are accepted.
        /// </summary>
        public long CMSRspCarrierTagReadData(long nMsgId, string sLocID, string sCarrierID, string sData,
                                long nResult, long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspCarrierTagReadData");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sData == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nErrCount of 0 the error arrays are not examined.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // nResult is forwarded without a range check.
                lRet = m_pXGemProc.CMSRspCarrierTagReadData(nMsgId, sLocID, sCarrierID, sData, nResult, nErrCount, pnErrCode,
                                          psErrText);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCarrierTagReadData");
            return lRet;
        }

        /// <summary>
        /// Same checks as CMSRspCarrierTagReadData, without the data string; empty port and carrier
        /// IDs are accepted.
        /// </summary>
        public long CMSRspCarrierTagWriteData(long nMsgId, string sLocID, string sCarrierID, long nResult,
                                long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspCarrierTagWriteData");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                // nResult is forwarded without a range check.
                lRet = m_pXGemProc.CMSRspCarrierTagWriteData(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode,
                                           psErrText);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCarrierTagWriteData");
            return lRet;
        }

        /// <summary>
        /// Unlike the tag responses, this one also rejects empty port and carrier IDs.
        /// </summary>
        public long CMSRspCarrierRelease(long nMsgId, string sLocID, string sCarrierID, long nResult,
                                long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspCarrierRelease");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                lRet = m_pXGemProc.CMSRspCarrierRelease(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode,
                                    psErrText);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCarrierRelease");
            return lRet;
        }

        /// <summary>
        /// Only the two strings are checked for null; the three capacity values, including negative
        /// ones, are forwarded as given.
        /// </summary>
        public long CMSSetBufferCapacityChanged(string sPartID, string sPartType, long nAPPCapacity,
                                long nPCapacity, long nUnPCapacity)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetBufferCapacityChanged");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPartID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPartType == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetBufferCapacityChanged(sPartID, sPartType, nAPPCapacity, nPCapacity, nUnPCapacity);
            }
            this.ReleaseData("XGem.CMSSetBufferCapacityChanged");
            return lRet;
        }
        /// <summary>
        /// Used by the host to notify the result of 'Carrier In' originally requested by the equipment.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Used by the host to notify the result of 'Carrier In' originally requested by the equipment.<br/>
        /// 'Carrier In' : Report notifying that Carrier has been loaded to the port
        /// </summary>
        /// <param name="nMsgId">
        /// Message ID to be handled.
        /// </param>
        /// <param name="sLocID">
        /// PORT ID[1~9999],(1~10 for XStockerNet).<br/>
        /// Range : 1 Byte Ascii
        /// </param> 
        /// <param name="sCarrierID">
        /// FOUP ID(8).
        /// </param>
        /// <param name="nResult">
        /// Result(0Success,-1Failed)
        /// </param>
        /// <param name="nErrCount">
        /// Error Count<br/>
        /// Range : 0 이상
        /// </param>
        /// <param name="pnErrCode">
        /// Error Code
        /// </param>
        /// <param name="psErrText">
        /// The description for the Error code.
        /// </param>
        /// <returns>
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        /// <code>
        ///  m_pXGem300ProNet.CMSRspCarrierIn(lMsgId, "1", "USE000003", 0, 0, null, null);
        /// </code>
        public long CMSRspCarrierIn(long nMsgId, string sLocID, string sCarrierID, long nResult,
                                long nErrCount, long[] pnErrCode, string[] psErrText)
        {
            // nMsgId and nResult are forwarded without checks; the strings and the error list are
            // validated as in CMSRspCarrierRelease.
            long lRet = 0;
            this.AccessData("XGem.CMSRspCarrierIn");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // The documented sample call passes 0 errors with null arrays, which this branch
                // allows because it is skipped.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    // Both error arrays must hold at least nErrCount entries; shorter arrays
                    // return -10020 before any element check.
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                lRet = m_pXGemProc.CMSRspCarrierIn(nMsgId, sLocID, sCarrierID, nResult, nErrCount, pnErrCode, psErrText);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCarrierIn");
            return lRet;
        }
        /// <summary>
        /// Reports to LL the RFID max write count is exceeded. (Report Carrier Re-create)
        /// </summary>
        /// <param name="sLocID"> 
        /// Port ID[1~9999],(1~10 for XStockerNet).</param>
        /// <param name="sCarrierID"> 
        /// Carrier ID(8).</param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSReqCarrierReCreate(string sLocID, string sCarrierID)
        {
            // Same checks as CMSReqCarrierIn: both IDs must be non-null and non-empty.
            long lRet = 0;
            this.AccessData("XGem.CMSReqCarrierReCreate");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSReqCarrierReCreate(sLocID, sCarrierID);
            }
            this.ReleaseData("XGem.CMSReqCarrierReCreate");
            return lRet;
        }

        /// <summary>
        /// Only a non-null, non-empty material ID is required.
        /// </summary>
        public long CMSSetMaterialArrived(string sMaterialID)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetMaterialArrived");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sMaterialID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMaterialID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetMaterialArrived(sMaterialID);
            }
            this.ReleaseData("XGem.CMSSetMaterialArrived");
            return lRet;
        }
        /// <summary>
        /// Changes the Carrier ID status and notifies the corresponding LL of this change.
        /// </summary>
        /// <param name="sCarrierID"> 
        /// FOUP ID(8)
        /// </param>
        /// <param name="nState"> 
        /// CarrierIDState``0(Configured),1(Participant Provided),2(Workstation Provided),3(External Provided)``
        /// </param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSSetCarrierIDStatus(string sCarrierID, long nState)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetCarrierIDStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if ((nState != 0 && nState != 1 && nState != 2 && nState != 3))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetCarrierIDStatus(sCarrierID, nState);
            }
            this.ReleaseData("XGem.CMSSetCarrierIDStatus");
            return lRet;
        }
        /// <summary>
        /// Sets the Slot Map status of a particular Carrier.
        /// </summary>
        /// <param name="sCarrierID"> 
        /// FOUP ID(8)
        /// </param>
        /// <param name="nState"> 
        /// Set 'SlotMapStatus' state.<br/>
        /// 'SlotMapState::0(Not Read),1(Wrong Ids),2(Ids Verification OK),3(Filled Without Id)'<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Set 'SlotMapStatus' state.<br/>
        /// 'SlotMapState::0(Not Read),1(Wrong Ids),2(Ids Verification OK),3(Filled Without Id)'
        /// </param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSSetSlotMapStatus(string sCarrierID, long nState)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetSlotMapStatus");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if ((nState != 0 && nState != 1 && nState != 2 && nState != 3))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetSlotMapStatus(sCarrierID, nState);
            }
            this.ReleaseData("XGem.CMSSetSlotMapStatus");
            return lRet;
        }

        /// <summary>
        /// The below function is used to Set the E87 Loadport State.
        /// </summary>
        /// <remarks>
        /// It changes the specific port status and informs that port's Host of port status.<br/>
        /// <b>[EnglishWay]</b><br/>
        /// It changes the specific port status and informs that port's Host of port status.<br/>
        /// This function sets multiple related values in one function..
        /// </remarks>
        /// <param name="sLocID">
        /// PORT ID<br/>
        /// Range : PORT ID[1~9999],(1~10 for XStockerNet)<br/>
        /// <b>[EnglishWay]</b><br/>
        /// PORT ID<br/>
        /// Range : PORT ID[1~9999],(1~10 for XStockerNet)
        /// </param>
        /// <param name="nTransferState">
        /// LPTransferState(0: Out of Service / 1: Transfer Ready /
        /// 2 : Transfer Blocked / 3 : Read to Unload)<br/>
        /// <b>[EnglishWay]</b><br/>
        /// LPTransferState(0: Out of Service / 1: Transfer Ready /
        /// 2 : Transfer Blocked / 3 : Read to Unload)
        /// </param>
        /// <param name="nAccessMode">
        /// LPAccessMode(0: Manual / 1: Auto)<br/>
        /// <b>[EnglishWay]</b><br/>
        /// LPAccessMode(0: Manual / 1: Auto)
        /// </param>
        /// <param name="nReservationState">
        /// Reserved<br/>
        /// -> This indicates the user's desire to use the port.<br/>
        /// Range : 0 or 1<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Reserved<br/>
        /// -> This indicates the user's desire to use the port.<br/>
        /// Range : 0 or 1
        /// </param>
        /// <param name="nAssociationState">
        /// 0 or 1<br/>
        /// <b>[EnglishWay]</b><br/>
        /// 0 or 1
        /// </param>
        /// <param name="sCarrierID">
        /// Carrier ID(8)<br/>
        /// <b>[EnglishWay]</b><br/>
        /// Carrier ID(8)
        /// </param>
        /// <returns>
        /// 0 : Normal processing<br/>
        /// <b>[EnglishWay]</b><br/>
        /// 0 : Normal processing
        /// </returns>
        public long CMSSetLPInfo(string sLocID, long nTransferState, long nAccessMode, long nReservationState,
                                 long nAssociationState, string sCarrierID)
        {
            // Every numeric state is limited to the listed codes, and the port ID must be
            // non-empty, before anything is sent.
            long lRet = 0;
            this.AccessData("XGem.CMSSetLPInfo");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (
                 (nTransferState != 0 && nTransferState != 1 && nTransferState != 2 &&
                  nTransferState != 3))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if ((nAccessMode != 0 && nAccessMode != 1))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if ((nReservationState != 0 && nReservationState != 1))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if ((nAssociationState != 0 && nAssociationState != 1))
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetLPInfo(sLocID, nTransferState, nAccessMode, nReservationState, nAssociationState,
                                  sCarrierID);
            }
            this.ReleaseData("XGem.CMSSetLPInfo");
            return lRet;
        }

        /// <summary>
        /// Sets the number of substrates of a Carrier and notifies the corresponding LL of this change.
        /// </summary>
        /// <param name="sCarrierID"> 
        /// FOUP ID(8)
        /// </param>
        /// <param name="nSubstCount">
        /// The number of Contents of Carrier<br/>
        /// <b>[EnglishWay]</b><br/>
        /// The number of Contents of Carrier
        /// </param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSSetSubstrateCount(string sCarrierID, long nSubstCount)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetSubstrateCount");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nSubstCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetSubstrateCount(sCarrierID, nSubstCount);
            }
            this.ReleaseData("XGem.CMSSetSubstrateCount");
            return lRet;
        }

        /// <summary>
        /// Sets the Port's Carrier usage information for Port which is currently connected to Carrier.
        /// Reports respectively to LL and Hosts of setting of Carrier usage information for Port.
        /// </summary>
        /// <param name="sCarrierID"> 
        /// FOUP ID(8)
        /// </param>
        /// <param name="sUsage"> 
        /// Ex>>> Product, Test, Engineer, Monitor, Mixed, Fixed, Dirty
        /// </param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSSetUsage(string sCarrierID, string sUsage)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetUsage");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sUsage == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetUsage(sCarrierID, sUsage);
            }
            this.ReleaseData("XGem.CMSSetUsage");
            return lRet;
        }

        /// <summary>
        /// Used by the host to notify that the LL Carrier Receiving has started.
        /// </summary>
        /// <param name="sLocID"> 
        /// Port ID[1~9999],(1~10 for XStockerNet).</param>
        /// <param name="sCarrierID"> 
        /// FOUP ID(8).</param>
        /// <returns> 
        /// 0 : Normal processing
        /// Minus : Failed
        /// </returns>
        public long CMSSetCarrierOutStart(string sLocID, string sCarrierID)
        {
            // Same checks as CMSReqCarrierOut: both IDs must be non-null and non-empty.
            long lRet = 0;
            this.AccessData("XGem.CMSSetCarrierOutStart");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetCarrierOutStart(sLocID, sCarrierID);
            }
            this.ReleaseData("XGem.CMSSetCarrierOutStart");
            return lRet;
        }

        /// <summary>
        /// This response carries no port ID; only the carrier ID and the error list are validated,
        /// and nResult is forwarded as given.
        /// </summary>
        public long CMSRspCancelCarrierOut(long nMsgId, string sCarrierID, long nResult, long nErrCount,
                                long[] pnErrCode, string[] psErrText)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSRspCancelCarrierOut");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCarrierID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCarrierID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nErrCount < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                // With nErrCount of 0 the error arrays may be null and are not checked.
                if (nErrCount > 0)
                {
                    if (pnErrCode == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText == null)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (pnErrCode.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (psErrText.Length < nErrCount)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullLong(nErrCount, pnErrCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                    if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER)
                    {
                        lRet = Global.EHI_INVALID_PARAMETER;
                        goto BEFORE_RET;
                    }
                }
                lRet = m_pXGemProc.CMSRspCancelCarrierOut(nMsgId, sCarrierID, nResult, nErrCount, pnErrCode,
                                      psErrText);
            }
// Every goto in this method jumps here, so ReleaseData runs on each path.
BEFORE_RET:
            this.ReleaseData("XGem.CMSRspCancelCarrierOut");
            return lRet;
        }

        public long CMSSetTransferReady(string sLocID, long nState)
        {
            long lRet = 0;
            this.AccessData("XGem.CMSSetTransferReady");
            if (this.m_pXGemProc == null)
            {
                lRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sLocID == null)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sLocID.CompareTo("") == 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nState < 0)
            {
                lRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                lRet = m_pXGemProc.CMSSetTransferReady(sLocID, nState);
            }
            this.ReleaseData("XGem.CMSSetTransferReady");
            return lRet;
        }
    }
}
