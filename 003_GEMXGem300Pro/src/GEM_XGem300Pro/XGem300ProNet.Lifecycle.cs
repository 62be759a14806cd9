/*
 * Wraps an LXGemProc instance in a public API: the constructor creates the processor and the
 * finalizer stops and closes it. Nearly every GEM call has the same shape. It calls AccessData
 * with a key naming the method, checks that the processor exists and that the arguments pass local
 * checks, forwards to the LXGemProc method of the same name, then calls ReleaseData with the same
 * key and returns a long status. A failed check yields Global.EHI_NOT_INITIALIZED when the
 * processor is null, or Global.EHI_INVALID_PARAMETER otherwise, and nothing is forwarded. The
 * event accessors only add handlers to, and remove them from, matching m_on delegate fields.
 */
using System;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        /// <summary>
        /// Adding and removing use delegate += and -=, so the invocation list lives in the
        /// m_onSTSRspDeleteSubstrate field. Removing a handler that was never added leaves the list
        /// as it was. Every event in this file follows this pattern, each with its own field.
        /// </summary>
        public event OnSTSRspDeleteSubstrate OnSTSRspDeleteSubstrate
        {
            add { m_onSTSRspDeleteSubstrate += value; }
            remove { m_onSTSRspDeleteSubstrate -= value; }
        }
        public event OnSTSSubstrateCreated OnSTSSubstrateCreated
        {
            add { m_onSTSSubstrateCreated += value; }
            remove { m_onSTSSubstrateCreated -= value; }
        }
        public event OnSTSSubstrateDeleted OnSTSSubstrateDeleted
        {
            add { m_onSTSSubstrateDeleted += value; }
            remove { m_onSTSSubstrateDeleted -= value; }
        }
        public event OnSTSConfirmSucceeded OnSTSConfirmSucceeded
        {
            add { m_onSTSConfirmSucceeded += value; }
            remove { m_onSTSConfirmSucceeded -= value; }
        }
        public event OnSTSConfirmFailed OnSTSConfirmFailed
        {
            add { m_onSTSConfirmFailed += value; }
            remove { m_onSTSConfirmFailed -= value; }
        }
        public event OnSTSConfirmDisplay OnSTSConfirmDisplay
        {
            add { m_onSTSConfirmDisplay += value; }
            remove { m_onSTSConfirmDisplay -= value; }
        }

        public event OnPJRspGetJobEx OnPJRspGetJobEx
        {
            add { m_onPJRspGetJobEx += value; }
            remove { m_onPJRspGetJobEx -= value; }
        }
        public event OnPJReqVerifyEx OnPJReqVerifyEx
        {
            add { m_onPJReqVerifyEx += value; }
            remove { m_onPJReqVerifyEx -= value; }
        }
        public event OnPJCreatedEx OnPJCreatedEx
        {
            add { m_onPJCreatedEx += value; }
            remove { m_onPJCreatedEx -= value; }
        }
        public event OnPJReqSetRecipeVariableEx OnPJReqSetRecipeVariableEx
        {
            add { m_onPJReqSetRecipeVariableEx += value; }
            remove { m_onPJReqSetRecipeVariableEx -= value; }
        }

        public event OnEPTStateChanged OnEPTStateChanged
        {
            add { m_onEPTStateChanged += value; }
            remove { m_onEPTStateChanged -= value; }
        }

        /// <summary>
        /// The processor is given this instance, so it holds a reference back to its owner. Every
        /// other member treats a null m_pXGemProc as not initialized, and this is the only place
        /// here that gives it a non-null value.
        /// </summary>
        public XGem300ProNet()
        {
            m_pXGemProc = new LXGemProc(this);
        }

        /// <summary>
        /// Stop runs before Close so the connection is halted before the processor is closed. The
        /// null test keeps the finalizer from calling into an absent processor. The field is
        /// cleared afterwards, and GC.Collect then asks the runtime for a collection from inside
        /// the finalizer.
        /// </summary>
        ~XGem300ProNet()
        {
            if (m_pXGemProc != null)
            {
                m_pXGemProc.Stop();
                m_pXGemProc.Close();
                m_pXGemProc = null;
            }
            GC.Collect();
        }

        /// <summary>
        /// Returns null rather than an empty string when there is no processor; otherwise it
        /// returns the processor's value.
        /// </summary>
        public string GetIP()
        {
            string sIP = null;

            if (m_pXGemProc == null) return sIP;

            sIP = m_pXGemProc.GetIP();

            return sIP;
        }

        /// <summary>
        /// A null or empty address is dropped without any status, so the processor keeps its
        /// earlier address. For example, SetIP("") forwards nothing. Null is tested before
        /// CompareTo, which would throw on a null reference.
        /// </summary>
        public void SetIP(string sNewValue)
        {
            if (m_pXGemProc == null) return;

            if (sNewValue != null && sNewValue.CompareTo("") != 0)
            {
                m_pXGemProc.SetIP(sNewValue);
            }
        }

        /// <summary>
        /// Returns 0 when there is no processor; otherwise it returns the processor's port.
        /// </summary>
        public long GetPort()
        {
            if (m_pXGemProc == null) return 0;
            return m_pXGemProc.GetPort();
        }

        /// <summary>
        /// These getters and setters do no range checks and, unlike the GEM calls, skip AccessData
        /// and ReleaseData; with no processor the setters return silently.
        /// </summary>
        public void SetPort(long nNewValue)
        {
            if (m_pXGemProc == null) return;
            m_pXGemProc.SetPort(nNewValue);
        }

        public bool GetActive()
        {
            if (m_pXGemProc == null) return false;
            return m_pXGemProc.GetActive();
        }

        public void SetActive(bool bNewValue)
        {
            if (m_pXGemProc == null) return;
            m_pXGemProc.SetActive(bNewValue);
        }

        /// <summary>
        /// bEnabled is passed through as given; there is no 0-or-1 check here like the one
        /// GEMSetEstablish makes.
        /// </summary>
        public long GEMEnableLog(long bEnabled)
        {
            long nResult = 0;
            // The status is kept in nResult instead of being returned early, so ReleaseData runs
            // on every branch with the same key that AccessData received.
            AccessData("XGem.GEMEnableLog");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.GEMEnableLog(bEnabled);
            }
            ReleaseData("XGem.GEMEnableLog");
            return nResult;
        }

        /// <summary>
        /// The directory, prefix and extension must each be non-null and non-empty. All three null
        /// tests come first so that CompareTo is never called on null. nKeepDay and both flag
        /// arguments are forwarded unchecked. For example, an empty sPrefix returns
        /// EHI_INVALID_PARAMETER and nothing reaches the processor.
        /// </summary>
        public long GEMSetLogOption(string sDriectory, string sPrefix, string sExtension, long nKeepDay, long bMakeDailyLog, long bMakeSubDirectory)
        {
            long nResult = 0;
            AccessData("XGem.GEMSetLogOption");

            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sDriectory == null || sPrefix == null || sExtension == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sDriectory.CompareTo("") == 0 || sPrefix.CompareTo("") == 0 || sExtension.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMSetLogOption(sDriectory, sPrefix, sExtension, nKeepDay, bMakeDailyLog, bMakeSubDirectory);
            }
            ReleaseData("XGem.GEMSetLogOption");
            return nResult;
        }

        //XGem300Pro 초기화
        public long Initialize(string sCfg)
        {
            // sCfg must be non-null and non-empty; it is the configuration string passed to the
            // processor's Initialize, and any other value returns EHI_INVALID_PARAMETER.
            long nResult = 0;
            AccessData("XGem.Initialize");
            if (sCfg == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCfg.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.Initialize(sCfg);
            }
            ReleaseData("XGem.Initialize");
            return nResult;
        }

        //Host와 연결을 시작한다.
        public long Start()
        {
            // Forwards the start request; the status is the processor's result, or
            // EHI_NOT_INITIALIZED when there is no processor.
            long nResult = 0;
            AccessData("XGem.Start");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.Start();
            }
            ReleaseData("XGem.Start");
            return nResult;
        }

        //Host와 연결을 중지한다.
        public long Stop()
        {
            long nResult = 0;
            AccessData("XGem.Stop");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.Stop();
            }
            ReleaseData("XGem.Stop");
            return nResult;
        }

        /// <summary>
        /// Close forwards to the processor but leaves m_pXGemProc set, so later calls still reach
        /// that processor; only the finalizer clears the field.
        /// </summary>
        public long Close()
        {
            long nResult = 0;
            AccessData("XGem.Close");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.Close();
            }
            ReleaseData("XGem.Close");
            return nResult;
        }

        /// <summary>
        /// nObjectID goes by ref straight to the processor, so the caller's variable gets whatever
        /// the processor writes. When there is no processor, it keeps its incoming value.
        /// </summary>
        public long MakeObject(ref long nObjectID)
        {
            long nResult = 0;
            AccessData("XGem.MakeObject");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.MakeObject(ref nObjectID);
            }
            ReleaseData("XGem.MakeObject");
            return nResult;
        }

        //XGem300Pro 설정값 변경
        public long GEMSetParam(string sPName, string sPValue)
        {
            // Both the name and the value must be non-null and non-empty. The four checks return
            // the same code, so the caller cannot tell which one failed. For example, a non-empty
            // name with an empty value is rejected before the processor sees it.
            long nResult = 0;
            AccessData("XGem.GEMSetParam");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPName == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPValue == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPName.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPValue.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMSetParam(sPName, sPValue);
            }
            ReleaseData("XGem.GEMSetParam");
            return nResult;
        }

        public long GEMGetParam(string sPName, ref string sPValue)
        {
            // Only the name is checked. sPValue is passed by ref and may come in null to receive
            // the processor's value; on any rejection it is left as the caller passed it.
            long nResult = 0;
            AccessData("XGem.GEMGetParam");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPName == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPName.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMGetParam(sPName, ref sPValue);
            }
            ReleaseData("XGem.GEMGetParam");
            return nResult;
        }

        public long GEMSetEstablish(long bState)
        {
            // bState is a long used as a flag and must be exactly 0 or 1; values such as 2 or -1
            // return EHI_INVALID_PARAMETER.
            long nResult = 0;
            AccessData("XGem.GEMSetEstablish");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (bState != 0 && bState != 1)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMSetEstablish(bState);
            }
            ReleaseData("XGem.GEMSetEstablish");
            return nResult;
        }

        public long GEMReqOffline()
        {
            // The offline, local and remote requests take no arguments, so their only local check
            // is whether the processor exists.
            long nResult = 0;
            AccessData("XGem.GEMReqOffline");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.GEMReqOffline();
            }
            ReleaseData("XGem.GEMReqOffline");
            return nResult;
        }

        public long GEMReqLocal()
        {
            long nResult = 0;
            AccessData("XGem.GEMReqLocal");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.GEMReqLocal();
            }
            ReleaseData("XGem.GEMReqLocal");
            return nResult;
        }

        public long GEMReqRemote()
        {
            long nResult = 0;
            AccessData("XGem.GEMReqRemote");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nResult = m_pXGemProc.GEMReqRemote();
            }
            ReleaseData("XGem.GEMReqRemote");
            return nResult;
        }

        public long GEMSetAlarm(long nID, long nState)
        {
            // The ID test is nID < 0, so ID 0 is accepted, and the state must be 0 or 1. For
            // example, (5, 1) is forwarded, while (5, 2) and (-1, 0) return EHI_INVALID_PARAMETER.
            long nResult = 0;
            AccessData("XGem.GEMSetAlarm");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (nID < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nState != 0 && nState != 1)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMSetAlarm(nID, nState);
            }
            ReleaseData("XGem.GEMSetAlarm");
            return nResult;
        }

        public long GEMRspRemoteCommand(long nMsgId, string sCmd, long nHCAck, long nCount, string[] psCpName, long[] pnCpAck)
        {
            // sCmd must be non-empty and nCount must not be negative. With a positive count, both
            // parameter arrays must be non-null and hold at least nCount entries. Longer arrays
            // are accepted: nCount 2 with three-element arrays passes the length tests. The arrays
            // then go through Global.IsNullString and Global.IsNullLong with nCount, and a result
            // equal to EHI_INVALID_PARAMETER rejects the call.
            long nResult = 0;
            AccessData("XGem.GEMRspRemoteCommand");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sCmd == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sCmd.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                // The null tests come before the Length tests because reading Length on a null
                // array would throw.
                if (psCpName == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnCpAck == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psCpName.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnCpAck.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullString(nCount, psCpName) == Global.EHI_INVALID_PARAMETER)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullLong(nCount, pnCpAck) == Global.EHI_INVALID_PARAMETER)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    nResult = m_pXGemProc.GEMRspRemoteCommand(nMsgId, sCmd, nHCAck, nCount, psCpName, pnCpAck);
                }
            }
            else
            {
                // With nCount 0 the arrays are forwarded as given, including null or non-empty
                // arrays, and none of their contents are inspected.
                nResult = m_pXGemProc.GEMRspRemoteCommand(nMsgId, sCmd, nHCAck, nCount, psCpName, pnCpAck);
            }
            ReleaseData("XGem.GEMRspRemoteCommand");
            return nResult;
        }

        public long GEMRspChangeECV(long nMsgId, long nResult)
        {
            // The status local is named iRet because the parameter already uses the name nResult.
            // nResult is the caller's answer and goes to the processor unchecked; iRet is the
            // status this method returns.
            long iRet = 0;
            AccessData("XGem.GEMRspChangeECV");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                iRet = m_pXGemProc.GEMRspChangeECV(nMsgId, nResult);
            }
            ReleaseData("XGem.GEMRspChangeECV");
            return iRet;
        }

        public long GEMSetPPChanged(long nMode, string sPpid, long nSize, byte[] baBody)
        {
            // nMode must be 1, 2 or 3, and sPpid must be non-empty. With a positive nSize, the
            // body must be non-null and exactly nSize bytes long. For example, nSize 4 with a
            // 5-byte array is rejected, unlike the count checks elsewhere here, which accept
            // longer arrays. A negative size is rejected.
            long iRet = 0;
            AccessData("XGem.GEMSetPPChanged");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nMode != 1 && nMode != 2 && nMode != 3)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid == null)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nSize < 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nSize > 0)
            {
                if (baBody == null)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else if (baBody.Length != nSize)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    iRet = m_pXGemProc.GEMSetPPChanged(nMode, sPpid, nSize, baBody);
                }
            }
            else
            {
                // With nSize 0 the body is forwarded without inspection, whether it is null or
                // holds bytes.
                iRet = m_pXGemProc.GEMSetPPChanged(nMode, sPpid, nSize, baBody);
            }
            ReleaseData("XGem.GEMSetPPChanged");
            return iRet;
        }

        public long GEMSetPPFmtChanged(long nMode, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            // nMode must be 1, 2 or 3, and sPpid must be non-empty. sMdln and sSoftRev are only
            // tested for null, so empty strings pass. With a positive count, the code and
            // parameter-count arrays must be non-null and at least nCount long. psParamNames must
            // be non-null, but its length is not compared with nCount here.
            long nResult = 0;
            AccessData("XGem.GEMSetPPFmtChanged");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (nMode != 1 && nMode != 2 && nMode != 3)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMdln == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sSoftRev == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (psCCode == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psParamNames == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psCCode.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // nLen starts at 0 and is set by Global.IsParamNamesLength from pnParamCount
                    // and psParamNames. That value, not nCount, is the count used for the null
                    // check on psParamNames, so the names array is checked against a count taken
                    // from pnParamCount. IsParamNamesLength runs before the per-element checks on
                    // the code and count arrays.
                    long nLen = 0;
                    if (Global.IsParamNamesLength(pnParamCount, psParamNames, ref nLen) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psCCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnParamCount) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nLen, psParamNames) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        nResult = m_pXGemProc.GEMSetPPFmtChanged(nMode, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
                    }
                }
            }
            else
            {
                // With nCount 0 the code, count and name arrays are forwarded as given and none of
                // them is inspected.
                nResult = m_pXGemProc.GEMSetPPFmtChanged(nMode, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
            }
            ReleaseData("XGem.GEMSetPPFmtChanged");
            return nResult;
        }

        //When EC value is changed
        public long GEMSetECVChanged(long nCount, long[] pnEcIds, string[] psEcVals)
        {
            // IDs and values are paired by position. With a positive count, both arrays must be
            // non-null and at least nCount long, and they must pass the Global null checks over
            // nCount entries. After that, RangeCheck scans pnEcIds, and a result below zero
            // rejects the call. A zero count forwards both arrays unchecked.
            long nResult = 0;
            AccessData("XGem.GEMSetECVChanged");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (pnEcIds == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psEcVals == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnEcIds.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psEcVals.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullLong(nCount, pnEcIds) == Global.EHI_INVALID_PARAMETER)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullString(nCount, psEcVals) == Global.EHI_INVALID_PARAMETER)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (RangeCheck(pnEcIds) < 0)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    nResult = m_pXGemProc.GEMSetECVChanged(nCount, pnEcIds, psEcVals);
                }
            }
            else
            {
                nResult = m_pXGemProc.GEMSetECVChanged(nCount, pnEcIds, psEcVals);
            }
            ReleaseData("XGem.GEMSetECVChanged");
            return nResult;
        }

        public long RangeCheck(long[] pnIds)
        {
            // Scans every element of the array, not only the first nCount, and stops at the first
            // negative value. It returns 0 when no value is negative, otherwise
            // EHI_INVALID_PARAMETER. For example, IDs {3, 8, -1} give EHI_INVALID_PARAMETER even
            // when the caller's count is 2. A null array would make foreach throw, so the caller
            // tests for null first.
            long nResult = 0;
            foreach (long value in pnIds)
            {
                if (value < 0)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                    break;
                }
            }
            return nResult;
        }

        public long GEMRspPPDelete(long nMsgId, long nCount, string[] psPpids, long nResult)
        {
            // nResult is the caller's answer and is forwarded unchecked. psPpids must be non-null,
            // hold at least nCount entries and pass Global.IsNullString over that count. A zero
            // count forwards the array as given, null included.
            long iRet = 0;
            AccessData("XGem.GEMRspPPDelete");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (psPpids == null)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else if (psPpids.Length < nCount)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullString(nCount, psPpids) == Global.EHI_INVALID_PARAMETER)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    iRet = m_pXGemProc.GEMRspPPDelete(nMsgId, nCount, psPpids, nResult);
                }
            }
            else
            {
                iRet = m_pXGemProc.GEMRspPPDelete(nMsgId, nCount, psPpids, nResult);
            }
            ReleaseData("XGem.GEMRspPPDelete");
            return iRet;
        }

        public long GEMRspPPList(long nMsgId, long nCount, string[] psPpids)
        {
            // The PPID list follows the same count rules as GEMRspPPDelete. A negative count is
            // rejected, a positive count needs a non-null array at least that long that passes the
            // Global null check, and zero forwards the array unchecked.
            long iRet = 0;
            AccessData("XGem.GEMRspPPList");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (nCount < 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (psPpids == null)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else if (psPpids.Length < nCount)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else if (Global.IsNullString(nCount, psPpids) == Global.EHI_INVALID_PARAMETER)
                {
                    iRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    iRet = m_pXGemProc.GEMRspPPList(nMsgId, nCount, psPpids);
                }
            }
            else
            {
                iRet = m_pXGemProc.GEMRspPPList(nMsgId, nCount, psPpids);
            }
            ReleaseData("XGem.GEMRspPPList");
            return iRet;
        }

        public long GEMRspPPFmt(long nMsgId, string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            // Unlike GEMSetPPFmtChanged and GEMReqPPFmtSend, this reply only tests sPpid for null,
            // so an empty PPID is forwarded. There is no mode argument. The array checks,
            // including the nLen count taken from the parameter counts for psParamNames, match
            // those methods.
            long nResult = 0;
            AccessData("XGem.GEMRspPPFmt");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMdln == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sSoftRev == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (psCCode == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psParamNames == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psCCode.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    long nLen = 0;
                    if (Global.IsParamNamesLength(pnParamCount, psParamNames, ref nLen) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psCCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnParamCount) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nLen, psParamNames) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        nResult = m_pXGemProc.GEMRspPPFmt(nMsgId, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
                    }
                }
            }
            else
            {
                nResult = m_pXGemProc.GEMRspPPFmt(nMsgId, sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
            }
            ReleaseData("XGem.GEMRspPPFmt");
            return nResult;
        }

        public long GEMReqPPLoadInquire(string sPpid, long nLength)
        {
            // sPpid must be non-empty. nLength may be 0 but not negative; for example, a length of
            // -1 returns EHI_INVALID_PARAMETER before the processor is called.
            long nResult = 0;
            AccessData("XGem.GEMReqPPLoadInquire");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nLength < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                nResult = m_pXGemProc.GEMReqPPLoadInquire(sPpid, nLength);
            }
            ReleaseData("XGem.GEMReqPPLoadInquire");
            return nResult;
        }

        public long GEMReqPPFmtSend(string sPpid, string sMdln, string sSoftRev, long nCount, string[] psCCode, long[] pnParamCount, string[] psParamNames)
        {
            // Applies the same checks as GEMSetPPFmtChanged apart from the mode. sPpid must be
            // non-empty, sMdln and sSoftRev only non-null, and with a positive count the three
            // arrays must pass the null, length and Global checks.
            long nResult = 0;
            AccessData("XGem.GEMReqPPFmtSend");
            if (m_pXGemProc == null)
            {
                nResult = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sMdln == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (sSoftRev == null)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount < 0)
            {
                nResult = Global.EHI_INVALID_PARAMETER;
            }
            else if (nCount > 0)
            {
                if (psCCode == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psParamNames == null)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (psCCode.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else if (pnParamCount.Length < nCount)
                {
                    nResult = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    long nLen = 0;
                    if (Global.IsParamNamesLength(pnParamCount, psParamNames, ref nLen) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nCount, psCCode) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullLong(nCount, pnParamCount) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else if (Global.IsNullString(nLen, psParamNames) == Global.EHI_INVALID_PARAMETER)
                    {
                        nResult = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        nResult = m_pXGemProc.GEMReqPPFmtSend(sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
                    }
                }
            }
            else
            {
                nResult = m_pXGemProc.GEMReqPPFmtSend(sPpid, sMdln, sSoftRev, nCount, psCCode, pnParamCount, psParamNames);
            }
            ReleaseData("XGem.GEMReqPPFmtSend");
            return nResult;
        }

        public long GEMRspPPLoadInquire(long nMsgId, string sPpid, long nResult)
        {
            // Only sPpid is checked, for null and then for emptiness. nResult is the caller's
            // answer and reaches the processor unchecked, while iRet carries the status back.
            long iRet = 0;
            AccessData("XGem.GEMRspPPLoadInquire");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                iRet = m_pXGemProc.GEMRspPPLoadInquire(nMsgId, sPpid, nResult);
            }
            ReleaseData("XGem.GEMRspPPLoadInquire");
            return iRet;
        }

        public long GEMRspPPFmtSend(long nMsgId, string sPpid, long nResult)
        {
            // Uses the same checks as GEMRspPPLoadInquire: a non-empty sPpid, with nResult
            // forwarded unchecked and the status returned in iRet.
            long iRet = 0;
            AccessData("XGem.GEMRspPPFmtSend");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                iRet = m_pXGemProc.GEMRspPPFmtSend(nMsgId, sPpid, nResult);
            }
            ReleaseData("XGem.GEMRspPPFmtSend");
            return iRet;
        }

        public long GEMReqPPFmt(string sPpid)
        {
            // The PPID must be non-null and non-empty; the only other check is whether the
            // processor exists.
            long iRet = 0;
            AccessData("XGem.GEMReqPPFmt");
            if (m_pXGemProc == null)
            {
                iRet = Global.EHI_NOT_INITIALIZED;
            }
            else if (sPpid == null)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else if (sPpid.CompareTo("") == 0)
            {
                iRet = Global.EHI_INVALID_PARAMETER;
            }
            else
            {
                iRet = m_pXGemProc.GEMReqPPFmt(sPpid);
            }
            ReleaseData("XGem.GEMReqPPFmt");
            return iRet;
        }
    }
}
