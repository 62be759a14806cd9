/*
 * Wraps GEM messaging and Carrier Management calls on the XGem300ProNet partial class: each public
 * method checks its arguments and forwards them to m_pXGemProc, returning an Int64 status code.
 * Every public method follows one pattern. It calls AccessData with a tag string and returns
 * EHI_NOT_INITIALIZED when m_pXGemProc is null. Otherwise it checks arguments in a fixed order,
 * setting EHI_INVALID_PARAMETER on the first failure, or returns whatever the processor call
 * returns. It calls ReleaseData with the same tag before returning. Array arguments are inspected
 * only when their count is positive: each must be non-null, at least count long, then passed to a
 * Global content helper. Two internal Fire methods invoke the offline and online request callbacks
 * when a handler is attached.
 */
using System;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        //----------------------------------------------------------------------
        //  GEM Functions : Host -> Equipment.
        //----------------------------------------------------------------------

        //S7F4(Host->Equip), Process Program Data Send/Req
        //S7F6(Equip->Host), Process Program Data Rsp
        public Int64 GEMRspPPSendEx(Int64 nMsgId,
                                         string sPpid,
                                         string sRecipePath,
                                         Int64 nResult)

        {
            // Answers a host's process program send, forwarding the message id, the program id
            // sPpid, the path sRecipePath and nResult. nRet is assigned on every path below, so
            // the starting 0 is never what gets returned.
            Int64 nRet = 0;

            // AccessData here and ReleaseData at the end bracket the whole body. No branch returns
            // early, so every outcome, success or error, passes through the ReleaseData call
            // before the return.
            AccessData("XGem.GEMRspPPSendEx");

            // A null processor is checked before any argument, so an uninitialized object reports
            // EHI_NOT_INITIALIZED even when the arguments are also bad.
            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // The null test has to come before CompareTo, because calling CompareTo on a null
                // string would throw instead of producing an error code.
                if(sPpid == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // CompareTo returning 0 against "" rejects an empty program id; a non-empty id
                    // moves on to the path check.
                    if(sPpid.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // sRecipePath only has to be non-null; unlike sPpid, an empty path is not
                        // rejected here and is forwarded as it is.
                        if(sRecipePath == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // nMsgId and nResult get no range check in this method; the
                            // processor's return value becomes this method's result unchanged.
                            nRet = m_pXGemProc.GEMRspPPSendEx(nMsgId,sPpid,sRecipePath,nResult);
                        }
                    }
                }
            }

            ReleaseData("XGem.GEMRspPPSendEx");

            return nRet;
        }

        //S7F5(Host->Equip), Process Program Data Request
        //S7F6(Equip->Host), Process Program Data
        public Int64 GEMReqPPEx(string sPpid,
                                     string sRecipePath)
        {
            // Requests a process program by sPpid, with sRecipePath as the path argument. The
            // checks match GEMRspPPSendEx minus the message id and result: an initialized
            // processor, a non-empty sPpid, then a non-null sRecipePath.
            Int64 nRet = 0;

            AccessData("XGem.GEMReqPPEx");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // Null is tested first so that CompareTo below is only ever called on a real
                // string.
                if(sPpid == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // An empty program id is rejected the same way as a null one, with
                    // EHI_INVALID_PARAMETER.
                    if(sPpid.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // An empty sRecipePath passes this check; only null is refused.
                        if(sRecipePath == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // Reached only after all three checks pass; the processor's code is
                            // returned as is.
                            nRet = m_pXGemProc.GEMReqPPEx(sPpid,sRecipePath);
                        }
                    }
                }
            }

            ReleaseData("XGem.GEMReqPPEx");

            return nRet;
        }
        
        /// <summary>
        /// Forwards an object id and a variable id. Both must be zero or more: 0 is accepted, while
        /// -1 in either argument returns EHI_INVALID_PARAMETER without calling the processor.
        /// </summary>
        public Int64 GEMSetVariableEx(Int64 nObjectID, Int64 nVid)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMSetVariableEx");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // nObjectID is tested before nVid; when both are negative the outcome is the same
                // error code either way.
                if(nObjectID < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if(nVid < 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }    
                    else
                    {
                        // Only non-negative ids reach the processor.
                        nRet = m_pXGemProc.GEMSetVariableEx(nObjectID,nVid);
                    }
                }
            }

            ReleaseData("XGem.GEMSetVariableEx");

            return nRet;
        }

        /// <summary>
        /// Sends a loopback request carrying nCount values from pnAbs. A count of 0 skips every
        /// array check, so pnAbs may then be null and is forwarded as it is. A negative count is
        /// rejected outright.
        /// </summary>
        public Int64 GEMReqLoopback(Int64 nCount, Int64[] pnAbs)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMReqLoopback");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // All pnAbs checks sit inside this block, so they run only for a positive
                    // count.
                    if(nCount > 0)
                    {
                        if(pnAbs == null)
                        {
                            // goto Err_Exit is used instead of return so that ReleaseData below
                            // still runs on this error path.
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                        else
                        {
                            // The array may be longer than nCount; only a shortfall fails. For
                            // example, nCount 3 with a 2-element array gives
                            // EHI_INVALID_PARAMETER, while a 5-element array passes and the extra
                            // entries are simply carried along.
                            if(pnAbs.Length < nCount)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                                goto Err_Exit;
                            }

                            // Global.IsNullLong receives the count and the array. A result equal
                            // to EHI_INVALID_PARAMETER rejects the call, and any other result lets
                            // it continue.
                            if(Global.IsNullLong(nCount,pnAbs) == Global.EHI_INVALID_PARAMETER)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                                goto Err_Exit;
                            }
                        }
                    }

                    // Reached both when nCount is 0 and when every check on pnAbs passed.
                    nRet = m_pXGemProc.GEMReqLoopback(nCount,pnAbs);
                }
            }
            
            // Target of the array-check failures. It sits just above ReleaseData, so failing paths
            // fall through to the same release and return as the normal path.
            Err_Exit:

            ReleaseData("XGem.GEMReqLoopback");

            return nRet;
        }

        //S2F37(Host->Equip), Enable/Disable Event Report
        //S2F38(Equip->Host), Enable/Disable Event Report Acknowledge
        public Int64 GEMSetEventEnable(Int64 nCount,
                                            Int64[] pnCEIDs,
                                            Int64 nEnable)
        {
            // Enables or disables event reports for nCount event ids in pnCEIDs. The list checks
            // run first and jump to Err_Exit on failure. Then nEnable must be exactly 0 or 1, so
            // an enable value of 2 is rejected even when the list is valid. With nCount 0 the list
            // is not inspected and a null pnCEIDs is forwarded.
            Int64 nRet = 0;

            AccessData("XGem.GEMSetEventEnable");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // The list must be non-null, at least nCount long and pass IsNullLong, in that
                    // order, before nEnable is looked at.
                    if(nCount > 0)
                    {
                        if(pnCEIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                        else
                        {
                            if(pnCEIDs.Length < nCount)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                                goto Err_Exit;
                            }

                            if(Global.IsNullLong(nCount,pnCEIDs) == Global.EHI_INVALID_PARAMETER)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                                goto Err_Exit;
                            }
                        }
                    }
                    
                    // Only 0 and 1 pass. For example, nEnable 2 or -1 returns
                    // EHI_INVALID_PARAMETER without calling the processor.
                    if( (nEnable != 0) && (nEnable != 1) )
                    {                        
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // Runs for a valid list, or an empty one, together with a valid flag.
                        nRet = m_pXGemProc.GEMSetEventEnable(nCount,pnCEIDs,nEnable);
                    }
                }
            }
            
            
            
            // Reached by the goto statements above; ReleaseData still runs before the return.
            Err_Exit:

            ReleaseData("XGem.GEMSetEventEnable");

            return nRet;
        }

        /// <summary>
        /// Reads the enable state of nCount event ids into nEnable. When nCount is positive, the
        /// caller must supply an nEnable array with at least nCount entries. Because nEnable goes
        /// to the processor by ref, the caller's reference afterwards is whatever the processor
        /// leaves in it. On any error return the processor is never called, and the caller's array
        /// is untouched.
        /// </summary>
        public Int64 GEMGetEventEnable(Int64 nCount,
                                            Int64[] pnCEIDs,
                                            ref Int64[] nEnable)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMGetEventEnable");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if(nCount > 0)
                    {
                        if(pnCEIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // The output array is checked like the input list. With nCount 0 neither
                        // is checked, and both may be null.
                        if(nEnable == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Both the id list and the output array must hold at least nCount entries.
                        // For example, nCount 4 with a 3-element nEnable fails here.
                        if(pnCEIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(nEnable.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Only pnCEIDs goes through IsNullLong; the contents of the output array
                        // are not inspected.
                        if(Global.IsNullLong(nCount,pnCEIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }
                    
                    // The output array is passed by ref, so the processor may fill it or replace
                    // it.
                    nRet = m_pXGemProc.GEMGetEventEnable(nCount,pnCEIDs,ref nEnable);
                }
            }
            

            Err_Exit:

            ReleaseData("XGem.GEMGetEventEnable");

            return nRet;
        }

        //S5F3(Host->Equip), Enable/Disable Alarm Send
        //S5F4(Equip->Host), Enable/Disable Alarm Acknowledge
        public Int64 GEMSetAlarmEnable(Int64 nCount,
                                           Int64[] pnALIDs,
                                           Int64 nEnable)
        {
            // Follows the same steps as GEMSetEventEnable, applied to alarm ids in pnALIDs. When
            // nCount is positive, the list must be non-null, long enough and pass IsNullLong.
            // After that, nEnable is limited to 0 or 1.
            Int64 nRet = 0;
            
            AccessData("XGem.GEMSetAlarmEnable");            

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // A zero count skips every check on pnALIDs, so a null list is forwarded.
                    if(nCount > 0)
                    {
                        if(pnALIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(pnALIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Rejects the list when Global.IsNullLong reports EHI_INVALID_PARAMETER
                        // for the first nCount entries it is given.
                        if(Global.IsNullLong(nCount,pnALIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }
                    

                    // The flag is checked only after the list passed, so a bad list is reported
                    // through Err_Exit before the flag is ever examined.
                    if( (nEnable !=0) && (nEnable != 1))
                    {                        
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // The processor's return code for the alarm enable request is returned
                        // unchanged.
                        nRet = m_pXGemProc.GEMSetAlarmEnable(nCount,pnALIDs,nEnable);
                    }
                }
            }
            
            
            Err_Exit:

            ReleaseData("XGem.GEMSetAlarmEnable");            

            return nRet;            
        }

        //S5F7 (Host->Equip), List Alarm request
        //S5F8 (Equip->Host), List Alarm Data
        public Int64 GEMGetAlarmEnable(Int64 nCount,Int64[] pnALIDs,ref Int64[] nEnable)
        {
            // Reads the enable state of nCount alarm ids into the caller's nEnable array, which is
            // passed by ref to the processor. Here the output length is checked before the id
            // length; every failing check returns the same error code, so the order does not
            // change the result.
            Int64 nRet = 0;

            AccessData("XGem.GEMGetAlarmEnable");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // With nCount 0, both pnALIDs and nEnable may be null and go straight to the
                    // processor.
                    if(nCount > 0)
                    {
                        if(pnALIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(nEnable == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(nEnable.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(pnALIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // The contents of the id list are checked last, after both null tests and
                        // both length tests passed.
                        if(Global.IsNullLong(nCount,pnALIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }
                    
                    // The processor writes the results through the ref array.
                    nRet = m_pXGemProc.GEMGetAlarmEnable(nCount,pnALIDs,ref nEnable);
                }
            }
            

            Err_Exit:

            ReleaseData("XGem.GEMGetAlarmEnable");

            return nRet;            
        }

        /// <summary>
        /// Looks up nCount alarm ids and fills two parallel output arrays, pnALCDs and psALTXs,
        /// which are passed by ref. When nCount is positive, all three arrays must be non-null and
        /// at least nCount long. All null tests run before any length test.
        /// </summary>
        public Int64 GEMGetAlarmInfo(Int64 nCount,
                                         Int64[] pnALIDs,
                                         ref Int64[] pnALCDs,
                                         ref string[] psALTXs)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMGetAlarmInfo");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if(nCount > 0)
                    {
                        if(pnALIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // The output arrays must exist before the call even though the processor
                        // fills them, because their lengths are checked against nCount.
                        if(pnALCDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psALTXs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // For example, nCount 2 with pnALIDs of length 2, pnALCDs of length 2 and
                        // psALTXs of length 1 fails at the third length test.
                        if(pnALIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(pnALCDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psALTXs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Only the id array's contents are checked; the two output arrays are
                        // checked for length alone.
                        if(Global.IsNullLong(nCount,pnALIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }	
                    
                    // Both output arrays go by ref, so the caller sees whatever the processor puts
                    // in them.
                    nRet = m_pXGemProc.GEMGetAlarmInfo(nCount,pnALIDs,ref pnALCDs,ref psALTXs);
                }
            }
            

            Err_Exit:

            ReleaseData("XGem.GEMGetAlarmInfo");

            return nRet;
        }

        public Int64 GEMGetSVInfo(Int64 nCount,
                                       Int64[] pnVIDs,
                                       ref string[] psMins,
                                       ref string[] psMaxs)
        {
            // Fetches min and max strings for nCount variable ids into psMins and psMaxs, which
            // are passed by ref. When nCount is positive, each of the three arrays must be
            // non-null and hold at least nCount entries. For example, nCount 4 with a 3-element
            // psMaxs fails before the processor is called.
            Int64 nRet = 0;

            AccessData("XGem.GEMGetSVInfo");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // A zero count bypasses all array checks and forwards whatever references were
                    // given, including null.
                    if(nCount > 0)
                    {
                        if(pnVIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMins == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMaxs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(pnVIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMins.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMaxs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Only pnVIDs goes through IsNullLong; the string outputs are checked for
                        // null and length only.
                        if(Global.IsNullLong(nCount,pnVIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }
                    
                    // The processor fills psMins and psMaxs through their ref parameters.
                    nRet = m_pXGemProc.GEMGetSVInfo(nCount,pnVIDs,ref psMins,ref psMaxs);
                }
            }
            

            Err_Exit:

            ReleaseData("XGem.GEMGetSVInfo");

            return nRet;
        }

        //S2F29(Host->Equip), Equipment Constant Namelist Request
        //S2F30(Equip->Host), Equipment Constant Namelist
        public Int64 GEMGetECVInfo(Int64 nCount,
                                        Int64[] pnECIDs,
                                        ref string[] psNames,
                                        ref string[] psDefs,
                                        ref string[] psMins,
                                        ref string[] psMaxs,
                                        ref string[] psUnits)
        {
            // Fetches five parallel string arrays for nCount equipment constant ids: names,
            // defaults, mins, maxs and units. Checks run in passes: every null test first, then
            // every length test, then IsNullLong on the ids. A null psUnits is therefore caught
            // before a too-short psNames, and both yield the same code.
            Int64 nRet = 0;

            AccessData("XGem.GEMGetECVInfo");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nCount < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // With nCount 0 none of the six arrays is inspected.
                    if(nCount > 0)
                    {
                        if(pnECIDs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psNames == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psDefs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMins == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMaxs == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psUnits == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // Each of the six arrays must hold at least nCount entries. A longer array
                        // is accepted, and its extra slots are passed along.
                        if(pnECIDs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psNames.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psDefs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMins.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psMaxs.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        if(psUnits.Length < nCount)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }

                        // The content check covers only the id array.
                        if(Global.IsNullLong(nCount,pnECIDs) == Global.EHI_INVALID_PARAMETER)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                            goto Err_Exit;
                        }
                    }
                    
                    // All five output arrays are passed by ref, so the processor may fill them in
                    // place or swap in new arrays.
                    nRet = m_pXGemProc.GEMGetECVInfo(nCount,pnECIDs,ref psNames,ref psDefs,ref psMins,ref psMaxs,ref psUnits);
                }
            }

            Err_Exit:

            ReleaseData("XGem.GEMGetECVInfo");

            return nRet;
        }
        
        /// <summary>
        /// Invokes the offline request callback with the message id and the from and to states. If
        /// no handler is attached, the notification is dropped and nothing reports that it was
        /// missed.
        /// </summary>
        internal void FireeGEMReqOffline(Int64 nMsgId, Int64 nFromState, Int64 nToState)
        {	
            // Testing the delegate for null avoids a NullReferenceException when nobody has
            // subscribed.
            if( m_onGEMReqOffline != null)
            {	
                m_onGEMReqOffline(nMsgId, nFromState,nToState);
            }
        }

        /// <summary>
        /// Invokes the online request callback with the same three values and the same no-handler
        /// behaviour as the offline version above.
        /// </summary>
        internal void FireeGEMReqOnline(Int64 nMsgId, Int64 nFromState, Int64 nToState)
        {	
            // Invoking a null delegate would throw, so the call is made only when a handler
            // exists.
            if( m_onGEMReqOnline != null)
            {	
                m_onGEMReqOnline(nMsgId, nFromState,nToState);
            }	
        }

        //--------------------------------------------------------------------
        //  GEM Implement : Equipment -> Host
        //--------------------------------------------------------------------

        public Int64 GEMRspOffline(Int64 nMsgId, Int64 nAck)
        {
            // Replies to an offline request with a message id and an acknowledge code. Neither
            // value is checked here, so the only failure decided by this method is
            // EHI_NOT_INITIALIZED.
            Int64 nRet = 0;

            AccessData("XGem.GEMRspOffline");

            // When the processor is missing, nothing is sent and the error code is returned after
            // ReleaseData.
            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nRet = m_pXGemProc.GEMRspOffline(nAck,nMsgId);

            }

            ReleaseData("XGem.GEMRspOffline");

            return nRet;
        }
        
        public Int64 GEMRspOnline(Int64 nMsgId, Int64 nAck)
        {
            // Replies to an online request. As in GEMRspOffline, nMsgId and nAck reach the
            // processor unchecked, and any rejection of them comes from the processor's return
            // code.
            Int64 nRet = 0;

            AccessData("XGem.GEMRspOnline");

            // The only local failure is a missing processor.
            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nRet = m_pXGemProc.GEMRspOnline(nAck,nMsgId);
            }

           ReleaseData("XGem.GEMRspOnline");

            return nRet;
        }

        public Int64 GEMReqHostOffline()
        {
            // Takes no arguments, so the only failure decided here is EHI_NOT_INITIALIZED; any
            // other code comes from the processor.
            Int64 nRet = 0;

            AccessData("XGem.GEMReqHostOffline");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                nRet = m_pXGemProc.GEMReqHostOffline();
            }

            ReleaseData("XGem.GEMReqHostOffline");

            return nRet;
        }

        /// <summary>
        /// Starts polling under the name sName with the interval nScanTime. The name must be
        /// non-null and non-empty. nScanTime is forwarded without any range check, so a value of 0
        /// or a negative value reaches the processor as given.
        /// </summary>
        public Int64 GEMReqStartPolling(string sName, Int64 nScanTime)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMReqStartPolling");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(sName == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // An empty name is rejected like a null one.
                    if(sName.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // The processor's code for the start request is returned unchanged.
                        nRet = m_pXGemProc.GEMReqStartPolling(sName,nScanTime);
                    }
                }
            }

            ReleaseData("XGem.GEMReqStartPolling");

            return nRet;
        }

        /// <summary>
        /// Stops the polling entry named sName, using the same name rule as GEMReqStartPolling. A
        /// name that was never started is not detected here; any such outcome comes from the
        /// processor's return code.
        /// </summary>
        public Int64 GEMReqStopPolling(string sName)
        {
            Int64 nRet = 0;

            AccessData("XGem.GEMReqStopPolling");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(sName == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // The empty-name check runs only after the null check, which keeps CompareTo
                    // off a null reference.
                    if(sName.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        nRet = m_pXGemProc.GEMReqStopPolling(sName);
                    }
                }
            }
            

            ReleaseData("XGem.GEMReqStopPolling");

            return nRet;
        }

        //S7F23(Equip->Host), Formatted Process Program Send
        //S7F24(Host->Equip), Formatted Process Program Acknowledge
        public Int64 GEMReqPPFmtSend2(string sPpid,
                                         string sMdln,
                                         string sSoftRev,
                                         Int64 nCount,
                                         string[] psCCode,
                                         Int64[] pnParamCount,
                                         string[] psParamNames,
                                         string[] psParamValues)
        {
            // Sends a formatted process program. The header is sPpid, sMdln and sSoftRev, followed
            // by nCount command codes in psCCode. pnParamCount, psParamNames and psParamValues
            // describe the parameters. sPpid must be non-empty, while sMdln and sSoftRev only need
            // to be non-null, so empty strings pass for those two.
            Int64 nRet = 0;

            AccessData("XGem.GEMReqPPFmtSend2");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(sPpid == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if(sPpid.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if(sMdln == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if(sSoftRev == null)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // A negative nCount is rejected before any array is looked at.
                                if(nCount < 0)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    // With nCount 0 all four arrays skip their checks and are
                                    // forwarded as they are, possibly null.
                                    if(nCount > 0)
                                    {
                                        // Each of the four arrays is tested for null in turn; the
                                        // first null one ends the call through Err_Exit.
                                        if(psCCode == null)
                                        {
                                            nRet = Global.EHI_INVALID_PARAMETER;
                                            goto Err_Exit;
                                        }
                                        else
                                        {
                                            if(pnParamCount == null)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }
                                            else
                                            {
                                                if(psParamNames == null)
                                                {
                                                    nRet = Global.EHI_INVALID_PARAMETER;
                                                    goto Err_Exit;
                                                }
                                                else
                                                {
                                                    if(psParamValues == null)
                                                    {
                                                        nRet = Global.EHI_INVALID_PARAMETER;
                                                        goto Err_Exit;
                                                    }
                                                    else
                                                    {

                                                        // psCCode and pnParamCount must each hold at least
                                                        // nCount entries. For example, nCount 2 with a
                                                        // 1-element pnParamCount fails here.
                                                        if(psCCode.Length < nCount)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(pnParamCount.Length < nCount)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        // Both counts are written by IsParamNamesLength and
                                                        // then used as the number of entries IsNullString
                                                        // inspects in psParamNames and psParamValues, so the
                                                        // calls that fill them must run before the content
                                                        // checks that use them.
                                                        Int64 nSumParamCount = 0;
                                                        Int64 nValueParamCount = 0;

                                                        // pnParamCount is checked against psParamNames here;
                                                        // the count written back to nSumParamCount is needed
                                                        // by the name check further down.
                                                        if(Global.IsParamNamesLength(pnParamCount,psParamNames,ref nSumParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        // The same helper is applied to the values array,
                                                        // producing a separate count, so names and values
                                                        // are checked independently of each other.
                                                        if(Global.IsParamNamesLength(pnParamCount,psParamValues,ref nValueParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        // The content checks follow: psCCode and
                                                        // pnParamCount over nCount entries, then
                                                        // psParamNames and psParamValues over the counts
                                                        // computed above.
                                                        if(Global.IsNullString(nCount,psCCode) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullLong(nCount,pnParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullString(nSumParamCount,psParamNames) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullString(nValueParamCount,psParamValues) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }
                                                        

                                                    }//else
                                                }//else
                                            }//else
                                        }//else
                                    }

                                        // Reached when nCount is 0 or every check passed; every
                                        // failing check jumps past this call to Err_Exit.
                                        nRet = m_pXGemProc.GEMReqPPFmtSend2(sPpid,
                                                                             sMdln,
                                                                             sSoftRev,
                                                                             nCount,
                                                                             psCCode,
                                                                             pnParamCount,
                                                                             psParamNames,
                                                                             psParamValues);
                                }
                            }
                        }
                    }
                }
            }
            
            // The array-check failures land here and still reach ReleaseData.
            Err_Exit:

            ReleaseData("XGem.GEMReqPPFmtSend2");

            return nRet;
        }

        //S7F25(Host->Equip), Formatted Process Program Request
        //S7F23(Equip->Host), Formatted Process Program Send
        public Int64 GEMRspPPFmt2(Int64 nMsgId,
                                     string sPpid,
                                     string sMdln,
                                     string sSoftRev,
                                     Int64 nCount,
                                     string[] psCCode,
                                     Int64[] pnParamCount,
                                     string[] psParamNames,
                                     string[] psParamValues)
        {
            // Replies to a formatted process program request. It takes the message id plus the
            // same header and parameter arrays as GEMReqPPFmtSend2, and runs the identical
            // sequence of checks. nMsgId itself is not checked.
            Int64 nRet = 0;

            AccessData("XGem.GEMRspPPFmt");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(sPpid == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if(sPpid.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if(sMdln == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if(sSoftRev == null)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // Same count rule as the send variant: negative values fail, 0
                                // skips the array checks, and positive values trigger them.
                                if(nCount < 0)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    if(nCount > 0)
                                    {
                                        if(psCCode == null)
                                        {
                                            nRet = Global.EHI_INVALID_PARAMETER;
                                            goto Err_Exit;
                                        }
                                        else
                                        {
                                            if(pnParamCount == null)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }
                                            else
                                            {
                                                if(psParamNames == null)
                                                {
                                                    nRet = Global.EHI_INVALID_PARAMETER;
                                                    goto Err_Exit;
                                                }
                                                else
                                                {
                                                    if(psParamValues == null)
                                                    {
                                                        nRet = Global.EHI_INVALID_PARAMETER;
                                                        goto Err_Exit;
                                                    }
                                                    else
                                                    {

                                                        if(psCCode.Length < nCount)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(pnParamCount.Length < nCount)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        // These are filled by IsParamNamesLength below and
                                                        // then bound the IsNullString checks on the name and
                                                        // value arrays.
                                                        Int64 nSumParamCount = 0;
                                                        Int64 nValueParamCount = 0;

                                                        // The count computed here is used by the
                                                        // IsNullString check on psParamNames, so this call
                                                        // has to run first.
                                                        if(Global.IsParamNamesLength(pnParamCount,psParamNames,ref nSumParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsParamNamesLength(pnParamCount,psParamValues,ref nValueParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {	
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        // The content checks run only after every null and
                                                        // length test passed.
                                                        if(Global.IsNullString(nCount,psCCode) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullLong(nCount,pnParamCount) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullString(nSumParamCount,psParamNames) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }

                                                        if(Global.IsNullString(nValueParamCount,psParamValues) == Global.EHI_INVALID_PARAMETER)
                                                        {
                                                            nRet = Global.EHI_INVALID_PARAMETER;
                                                            goto Err_Exit;
                                                        }
                                                    }//else
                                                }//else
                                            }//else
                                        }//else
                                    }//if(nCount > 0)

                                    // Reached for a zero count or a fully checked set of arrays;
                                    // the processor's code is returned after ReleaseData.
                                    nRet = m_pXGemProc.GEMRspPPFmt2(nMsgId,
                                                                     sPpid,
                                                                     sMdln,
                                                                     sSoftRev,
                                                                     nCount,
                                                                     psCCode,
                                                                     pnParamCount,
                                                                     psParamNames,
                                                                     psParamValues);
                                }
                            }
                        }
                    }
                }
            }
            
            Err_Exit:

            ReleaseData("XGem.GEMRspPPFmt");

            return nRet;
        }

        /// <summary>
        /// Sends sCommand for object nObjectID under transaction nTransID. Both ids must be zero or
        /// more, and sCommand must be non-empty; the checks run in that order. For example,
        /// nObjectID 0, nTransID 0 and a non-empty command all pass.
        /// </summary>
        public Int64 SendUserMessage(Int64 nObjectID, string sCommand , Int64 nTransID)
        {
            Int64 nRet = 0;

            AccessData("XGem.SendUserMessage");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                if(nObjectID < 0)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // nTransID follows the same non-negative rule as nObjectID, so 0 is allowed.
                    if(nTransID < 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if(sCommand == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // An empty command is rejected; a command made only of spaces is not
                            // caught here.
                            if(sCommand.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                nRet = m_pXGemProc.SendUserMessage(nObjectID,sCommand,nTransID);
                            }
                        }
                    }
                }
            }

            ReleaseData("XGem.SendUserMessage");

            return nRet;
        }

        /// <summary>
        /// Asks for the type and count of the current item of nObjectID, returned through the two
        /// ref arguments. No argument is checked. When m_pXGemProc is null, the ref values stay as
        /// the caller passed them, so callers should test the return code before reading them.
        /// </summary>
        public Int64 GetCurrentItemInfo(Int64 nObjectID,ref Int64 pnItemType,ref Int64 pnItemCount)
        {
            Int64 nRet = 0;
            
            AccessData("XGem.GEMGetCurrentItemInfo");

            if(m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {
                // Both outputs are written only by the processor; this method never sets them
                // itself.
                nRet = m_pXGemProc.GetCurrentItemInfo(nObjectID,ref pnItemType,ref pnItemCount);
            }

            

            ReleaseData("XGem.GEMGetCurrentItemInfo");

            return nRet;
        }


        //CMS: Carrier Management Subsystem
        public Int64 CMSSetCarrierLocationInfo(string sLocID, string sCarrierID)
        {
            // Forwards a location id and a carrier id. Both must be non-null and non-empty, and
            // the location is checked first. Every CMS method below starts with this same location
            // check.
            Int64 nRet = 0;            

            AccessData("XGem.CMSSetCarrierLocationInfo");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    // An empty location id fails before the carrier id is examined.
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // The carrier id needs the same non-empty rule as the location.
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                nRet = m_pXGemProc.CMSSetCarrierLocationInfo(sLocID,sCarrierID);
                            }
                        }
                    }
                }
            }

            

            ReleaseData("XGem.CMSSetCarrierLocationInfo");

            return nRet;
        }

        //nState 값은 0:Not Occupied(Empty) 1:Occupied(Full)
        public Int64 CMSSetPresenceSensor(string sLocID, Int64 nState)
        {
            // Reports the presence state for location sLocID, using the 0 and 1 meanings noted
            // above. Any other nState, such as 2, is rejected before the processor is called.
            Int64 nRet = 0;

            AccessData("XGem.CMSSetPresenceSensor");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // The state is checked only after the location passed both of its checks.
                        if ((nState != 0) && (nState != 1) )
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            nRet = m_pXGemProc.CMSSetPresenceSensor(sLocID,nState);
                        }
                    }
                }
            }

            ReleaseData("XGem.CMSSetPresenceSensor");

            return nRet;
        }

        public Int64 CMSSetCarrierOnOff(string sLocID, Int64 nState)
        {
            // Uses the same checks as CMSSetPresenceSensor: a non-empty location, then nState of
            // exactly 0 or 1.
            Int64 nRet = 0;
            
            AccessData("XGem.CMSSetCarrierOnOff");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // For example, nState 1 passes while -1 or 2 returns
                        // EHI_INVALID_PARAMETER.
                        if ((nState != 0) && (nState != 1))
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            nRet = m_pXGemProc.CMSSetCarrierOnOff(sLocID,nState);
                        }
                    }
                }
            }
            
            

            ReleaseData("XGem.CMSSetCarrierOnOff");
            
            return nRet;
        }

        /// <summary>
        /// Sets one numbered signal for location sLocID to an on or off state. The location is
        /// checked first, then the signal number, then the state.
        /// </summary>
        public Int64 CMSSetPIOSignalState(string sLocID, Int64 nSignal,Int64 nState)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSSetPIOSignalState");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // nSignal must lie in 1 through 12 inclusive: 1 and 12 pass, while 0 and
                        // 13 fail.
                        if ((nSignal <1) || (nSignal > 12))
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // nState is limited to 0 or 1, like the other two-state CMS calls.
                            if ((nState != 0) && (nState != 1))
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                               nRet = m_pXGemProc.CMSSetPIOSignalState(sLocID,nSignal,nState);
                            }

                        }

                    }

                }

            }

            

            ReleaseData("XGem.CMSSetPIOSignalState");

            return nRet;
        }

        //S3F11(Equip->Host), CMSVarUpdate, Carrier At Load Port
        //S3F12(Host->Equip), CMSVarUpdate, Acknowledge
        public Int64 CMSSetReadyToLoad(string sLocID)
        {
            // Needs only a non-empty location id; a valid one goes straight to the processor.
            Int64 nRet = 0;

            AccessData("XGem.CMSSetReadyToLoad");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // The processor's code for the ready-to-load request is returned
                        // unchanged.
                        nRet = m_pXGemProc.CMSSetReadyToLoad(sLocID);
                    }
                }
            }
            

            ReleaseData("XGem.CMSSetReadyToLoad");

            return nRet;
        }

        //S3F11(Equip->Host), CMSVarUpdate, Unload Request
        //S3F12(Host->Equip), CMSVarUpdate, Acknowledge
        public Int64 CMSSetReadyToUnload(string sLocID)
        {
            // Mirrors CMSSetReadyToLoad: the only requirement is a non-empty location id.
            Int64 nRet = 0;

            AccessData("XGem.CMSSetReadyToUnload");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        // The processor's code for the ready-to-unload request is returned
                        // unchanged.
                        nRet = m_pXGemProc.CMSSetReadyToUnload(sLocID);
                    }
                }
            }

            ReleaseData("XGem.CMSSetReadyToUnload");

            return nRet;
        }

        /// <summary>
        /// Forwards a location and a carrier id, both of which must be non-empty. The location is
        /// tested before the carrier.
        /// </summary>
        public Int64 CMSSetCarrierMovement(string sLocID, string sCarrierID)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSSetCarrierMovement");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // Reached only with two non-empty ids.
                                nRet = m_pXGemProc.CMSSetCarrierMovement(sLocID,sCarrierID);
                            }
                        }
                    }
                }
            }

            ReleaseData("XGem.CMSSetCarrierMovement");

            return nRet;
        }

        /// <summary>
        /// Forwards a location, an access state and a carrier id. Both strings are checked before
        /// nState, so a bad string is reported even when the state is also out of range.
        /// </summary>
        public Int64 CMSSetCarrierAccessing(string sLocID, Int64 nState, string sCarrierID)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSSetCarrierAccessing");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // nState must be 0, 1, 2 or 3. For example, 4 or -1 returns
                                // EHI_INVALID_PARAMETER.
                                if ((nState !=0) && (nState !=1) && (nState!=2) && nState!=3)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    nRet = m_pXGemProc.CMSSetCarrierAccessing(sLocID,nState,sCarrierID);
                                }

                            }

                        }

                    }

                }
            }

            ReleaseData("XGem.CMSSetCarrierAccessing");

            return nRet;
        }

        /// <summary>
        /// Forwards a location, a carrier id and a result flag. The two ids must be non-empty, and
        /// nResult must be 0 or 1.
        /// </summary>
        public Int64 CMSSetCarrierID(string sLocID, string sCarrierID, Int64 nResult)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSSetCarrierID");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // The result flag is checked last; any value other than 0 or 1
                                // fails.
                                if ( (nResult != 0) && (nResult != 1) )
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    nRet = m_pXGemProc.CMSSetCarrierID(sLocID,sCarrierID,nResult);
                                }
                            }
                        }
                    }
                }

            }

            ReleaseData("XGem.CMSSetCarrierID");

            return nRet;
        }

        /// <summary>
        /// Forwards a location, a slot map string, a carrier id and a result flag. The checks run
        /// in that order: location, slot map, carrier, then nResult limited to 0 or 1. The slot
        /// map's content is not inspected beyond being non-empty.
        /// </summary>
        public Int64 CMSSetSlotMap(string sLocID, string sSlotMap, string sCarrierID, Int64 nResult)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSSetSlotMap");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sSlotMap == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            // An empty slot map is rejected like a null one.
                            if( sSlotMap.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                if (sCarrierID == null)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    if (sCarrierID.CompareTo("") == 0)
                                    {
                                        nRet = Global.EHI_INVALID_PARAMETER;
                                    }
                                    else
                                    {
                                        // For example, nResult 1 passes while 2 fails.
                                        if ((nResult != 0) && (nResult != 1))
                                        {
                                            nRet = Global.EHI_INVALID_PARAMETER;
                                        }
                                        else
                                        {
                                            nRet = m_pXGemProc.CMSSetSlotMap(sLocID, sSlotMap, sCarrierID, nResult);
                                        }

                                    }
                                }
                            }
                        }
                    }
                }
            }
            
            

            ReleaseData("XGem.CMSSetSlotMap");

            return nRet;
        }

        /// <summary>
        /// Forwards a location, a carrier id and a slot map, all three of which must be non-empty.
        /// The location and carrier are checked with nested tests, and the slot map with a single
        /// combined condition.
        /// </summary>
        public Int64 CMSReqBind(string sLocID, string sCarrierID, string sSlotMap)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSReqBind");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // The || short-circuits, so CompareTo runs only when sSlotMap is
                                // non-null.
                                if (sSlotMap == null || sSlotMap.CompareTo("") == 0)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    nRet = m_pXGemProc.CMSReqBind(sLocID, sCarrierID, sSlotMap);
                                }

                            }
                        }
                    }
                }
            }

            ReleaseData("XGem.CMSReqBind");

            return nRet;
        }

        /// <summary>
        /// Forwards a location and a carrier id, both non-empty, with the same checks as
        /// CMSSetCarrierMovement.
        /// </summary>
        public Int64 CMSReqCancelBind(string sLocID, string sCarrierID)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSReqCancelBind");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // Reached only when both ids are non-empty.
                                nRet = m_pXGemProc.CMSReqCancelBind(sLocID, sCarrierID);
                            }
                        }
                    }
                }
            }

            ReleaseData("XGem.CMSReqCancelBind");

            return nRet;
        }

        /// <summary>
        /// Uses the same two-id checks as CMSReqCancelBind. The processor's return code is passed
        /// back unchanged.
        /// </summary>
        public Int64 CMSReqCancelCarrier(string sLocID, string sCarrierID)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSReqCancelCarrier");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                nRet = m_pXGemProc.CMSReqCancelCarrier(sLocID, sCarrierID);
                            }
                        }
                    }
                }
            }

            ReleaseData("XGem.CMSReqCancelCarrier");

            return nRet;
        }

        /// <summary>
        /// Answers a cancel carrier request with nResult in 0 to 6 and an optional error list of
        /// nErrCount codes and texts. The strings are checked first, then nResult, then nErrCount.
        /// With nErrCount 0, the error arrays are not inspected and may be null when forwarded.
        /// </summary>
        public Int64 CMSRspCancelCarrier(Int64 nMsgId, string sLocID, string sCarrierID, Int64 nResult, Int64 nErrCount, Int64[] pnErrCode, string[] psErrText)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSRspCancelCarrier");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {
                        if (sCarrierID == null)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (sCarrierID.CompareTo("") == 0)
                            {
                                nRet = Global.EHI_INVALID_PARAMETER;
                            }
                            else
                            {
                                // Seven values are accepted, 0 through 6. For example, 7 or -1
                                // returns EHI_INVALID_PARAMETER.
                                if ((nResult != 0) && (nResult != 1) && (nResult != 2) && (nResult != 3) && (nResult != 4) && (nResult != 5) && (nResult != 6))
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                }
                                else
                                {
                                    // A negative error count is rejected; zero means no error
                                    // list.
                                    if (nErrCount < 0)
                                    {
                                        nRet = Global.EHI_INVALID_PARAMETER;
                                    }
                                    else
                                    {
                                        if (nErrCount > 0)
                                        {
                                            if (pnErrCode == null)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                            if (psErrText == null)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                            // Both error arrays must hold at least nErrCount
                                            // entries. For example, nErrCount 2 needs two codes
                                            // and two texts.
                                            if (pnErrCode.Length < nErrCount)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                            if (psErrText.Length < nErrCount)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                            // Codes go through IsNullLong and texts through
                                            // IsNullString, each given nErrCount.
                                            if (Global.IsNullLong(nErrCount,pnErrCode) == Global.EHI_INVALID_PARAMETER)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                            if (Global.IsNullString(nErrCount,psErrText) == Global.EHI_INVALID_PARAMETER)
                                            {
                                                nRet = Global.EHI_INVALID_PARAMETER;
                                                goto Err_Exit;
                                            }

                                        }

                                        // nMsgId is forwarded unchecked along with the checked
                                        // values.
                                        nRet = m_pXGemProc.CMSRspCancelCarrier(nMsgId,
                                                                                    sLocID,
                                                                                    sCarrierID,
                                                                                    nResult,
                                                                                    nErrCount,
                                                                                    pnErrCode,
                                                                                    psErrText);


                                    }
                                    
                                }
                            }
                        }
                    }
                }

            }

            // Error-list failures jump here so that ReleaseData still runs.
            Err_Exit:

            ReleaseData("XGem.CMSRspCancelCarrier");

            return nRet;
        }

        /// <summary>
        /// Works like CMSRspCancelCarrier without a carrier id. Here nResult is forwarded with no
        /// range check, while the location and the error list follow the same rules.
        /// </summary>
        public Int64 CMSRspCancelCarrierAtPort(Int64 nMsgId,string sLocID, Int64 nResult, Int64 nErrCount, Int64[] pnErrCode, string[] psErrText)
        {
            Int64 nRet = 0;

            AccessData("XGem.CMSRspCancelCarrierAtPort");

            if (m_pXGemProc == null)
            {
                nRet = Global.EHI_NOT_INITIALIZED;
            }
            else
            {

                if (sLocID == null)
                {
                    nRet = Global.EHI_INVALID_PARAMETER;
                }
                else
                {
                    if (sLocID.CompareTo("") == 0)
                    {
                        nRet = Global.EHI_INVALID_PARAMETER;
                    }
                    else
                    {

                        // The error count is checked right after the location, since there is no
                        // result check in this method.
                        if (nErrCount < 0)
                        {
                            nRet = Global.EHI_INVALID_PARAMETER;
                        }
                        else
                        {
                            if (nErrCount > 0)
                            {
                                if (pnErrCode == null)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                                if (psErrText == null)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                                if (pnErrCode.Length < nErrCount)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                                if (psErrText.Length < nErrCount)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                                if (Global.IsNullLong(nErrCount,pnErrCode) == Global.EHI_INVALID_PARAMETER)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                                if (Global.IsNullString(nErrCount,psErrText) == Global.EHI_INVALID_PARAMETER)
                                {
                                    nRet = Global.EHI_INVALID_PARAMETER;
                                    goto Err_Exit;
                                }

                            }

                            // Runs for an empty error list or one that passed every check.
                            nRet = m_pXGemProc.CMSRspCancelCarrierAtPort(nMsgId, sLocID, nResult, nErrCount, pnErrCode, psErrText);
                        }
                    }
                }

            }

            // The same release and return as the normal path follow this label.
            Err_Exit:

            ReleaseData("XGem.CMSRspCancelCarrierAtPort");

            return nRet;
        }

    }
}
