using System;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        //==============================================
        // CJ: Control Job
        //==============================================

        /// <summary>
        /// Asks for a control job to be created. The start method must be 0 (user start) or 1
        /// (auto start), and psPRJobID must hold nCountPRJob non-null IDs. Any failure gives
        /// -10020.
        /// </summary>
        public Int64 CJReqCreate(
            String sCJobID/*[IN]*/, Int64 nStartMethod/*[IN]*/, Int64 nCountPRJob/*[IN]*/, String[] psPRJobID/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.CJReqCreate");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nStartMethod != 0 && nStartMethod != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCountPRJob < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCountPRJob > 0)
                {
                    if (psPRJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; } /* Input parameter is null. */
                    if (psPRJobID.Length < nCountPRJob) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; }
                    if (Global.IsNullString(nCountPRJob, psPRJobID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; } /* String parameter is empty. */
                }

                lRes = m_pXGemProc.CJReqCreate(sCJobID, nStartMethod, nCountPRJob, psPRJobID);
            }

        XGEM_CJ_EXIT:

            ReleaseData("XGem.CJReqCreate");

            return lRes;
        }

        /// <summary>
        /// Asks for one control job to be selected. Null and empty IDs give -10020.
        /// </summary>
        public Int64 CJReqSelect(String sCJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.CJReqSelect");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.CJReqSelect(sCJobID);
            }

            ReleaseData("XGem.CJReqSelect");

            return lRes;
        }

        /// <summary>
        /// Asks for one control job to be moved to the head of the queue. The answer arrives in
        /// OnCJRspHOQJob.
        /// </summary>
        public Int64 CJReqHOQJob(String sCJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.CJReqHOQJob");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.CJReqHOQJob(sCJobID);
            }

            ReleaseData("XGem.CJReqHOQJob");

            return lRes;
        }

        /// <summary>
        /// Takes no input, so the only local failure is the missing Gem object. The IDs arrive in
        /// OnCJRspGetAllJobID.
        /// </summary>
        public Int64 CJReqGetAllJobID()
        {
            Int64 lRes = 0;

            AccessData("XGem.CJReqGetAllJobID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.CJReqGetAllJobID();
            }

            ReleaseData("XGem.CJReqGetAllJobID");

            return lRes;
        }

        /// <summary>
        /// Stores full control job information. The state must be 0 to 6 (Queued to Canceled), the
        /// start method 0 or 1, and psPRJobID must hold nCountPRJob non-null IDs. Any failure gives
        /// -10020.
        /// </summary>
        public Int64 CJSetJobInfo(
            String sCJobID/*[IN]*/, Int64 nState/*[IN]*/, Int64 nStartMethod/*[IN]*/,
            Int64 nCountPRJob/*[IN]*/, String[] psPRJobID/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.CJSetJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nState < 0 || nState > 6) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nStartMethod != 0 && nStartMethod != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCountPRJob < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCountPRJob > 0)
                {
                    if (psPRJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; } /* Input parameter is null. */
                    if (psPRJobID.Length < nCountPRJob) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; }
                    if (Global.IsNullString(nCountPRJob, psPRJobID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; } /* String parameter is empty. */
                }

                lRes = m_pXGemProc.CJSetJobInfo(sCJobID, nState, nStartMethod, nCountPRJob, psPRJobID);
            }

        XGEM_CJ_EXIT:

            ReleaseData("XGem.CJSetJobInfo");

            return lRes;
        }

        /// <summary>
        /// Deletes stored information for one control job. Null and empty IDs give -10020.
        /// </summary>
        public Int64 CJDelJobInfo(String sCJobID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.CJDelJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sCJobID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sCJobID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.CJDelJobInfo(sCJobID);
            }

            ReleaseData("XGem.CJDelJobInfo");

            return lRes;
        }

        /// <summary>
        /// Takes no input, so the only local failure is the missing Gem object.
        /// </summary>
        public Int64 CJDelAllJobInfo()
        {
            Int64 lRes = 0;

            AccessData("XGem.CJDelAllJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.CJDelAllJobInfo();
            }

            ReleaseData("XGem.CJDelAllJobInfo");

            return lRes;
        }

        /// <summary>
        /// Asks which control job is at the head of the queue. The ID arrives in OnCJGetHOQJob.
        /// </summary>
        public Int64 CJGetHOQJob()
        {
            Int64 lRes = 0;

            AccessData("XGem.CJGetHOQJob");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.CJGetHOQJob();
            }

            ReleaseData("XGem.CJGetHOQJob");

            return lRes;
        }

        /// <summary>
        /// Both ref arguments are passed straight through to be filled in. pnObjID is then handed
        /// to the GetCtrlJob readers and must finally go to GetCtrlJobClose.
        /// </summary>
        public Int64 CJGetAllJobInfo(ref Int64 pnObjID, ref Int64 pnCJobCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.CJGetAllJobInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.CJGetAllJobInfo(ref pnObjID, ref pnCJobCount);
            }

            ReleaseData("XGem.CJGetAllJobInfo");

            return lRes;
        }

        /// <summary>
        /// Only a negative object ID is rejected. nIndex is forwarded without a range check. The
        /// same rule holds for the other GetCtrlJob readers below.
        /// </summary>
        public Int64 GetCtrlJobID(Int64 nObjID, Int64 nIndex, ref String psCJobID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetCtrlJobID(nObjID, nIndex, ref psCJobID);
            }

            ReleaseData("XGem.GetCtrlJobID");

            return lRes;
        }

        public Int64 GetCtrlJobState(Int64 nObjID, Int64 nIndex, ref Int64 pnState)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobState");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetCtrlJobState(nObjID, nIndex, ref pnState);
            }

            ReleaseData("XGem.GetCtrlJobState");

            return lRes;
        }

        public Int64 GetCtrlJobStartMethod(Int64 nObjID, Int64 nIndex, ref Int64 pnStartMethod)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobStartMethod");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetCtrlJobStartMethod(nObjID, nIndex, ref pnStartMethod);
            }

            ReleaseData("XGem.GetCtrlJobStartMethod");

            return lRes;
        }

        /// <summary>
        /// The count returned here is what a caller can use to size the array for
        /// GetCtrlJobPRJobIDs.
        /// </summary>
        public Int64 GetCtrlJobPRJobCount(Int64 nObjID, Int64 nIndex, ref Int64 pnCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobPRJobCount");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetCtrlJobPRJobCount(nObjID, nIndex, ref pnCount);
            }

            ReleaseData("XGem.GetCtrlJobPRJobCount");

            return lRes;
        }

        /// <summary>
        /// The caller supplies the output array with at least nCount slots. It is passed by ref,
        /// so the callee may replace it.
        /// </summary>
        public Int64 GetCtrlJobPRJobIDs(Int64 nObjID, Int64 nIndex, Int64 nCount, ref String[] psPRJobIDs)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobPRJobIDs");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCount > 0)
                {
                    if (psPRJobIDs == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; } /* Input parameter is null. */
                    if (psPRJobIDs.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_CJ_EXIT; }
                }

                lRes = m_pXGemProc.GetCtrlJobPRJobIDs(nObjID, nIndex, nCount, ref psPRJobIDs);
            }

        XGEM_CJ_EXIT:

            ReleaseData("XGem.GetCtrlJobPRJobIDs");

            return lRes;
        }

        /// <summary>
        /// Closes the object by ID. Only a negative ID is rejected.
        /// </summary>
        public Int64 GetCtrlJobClose(Int64 nObjID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetCtrlJobClose");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetCtrlJobClose(nObjID);
            }

            ReleaseData("XGem.GetCtrlJobClose");

            return lRes;
        }

        //==============================================
        // GEM object attributes
        //==============================================

        /// <summary>
        /// Opens one GEM object (for example "Carrier", "ProcessJob", "ControlJob" or "Substrate")
        /// by type and ID. pnObjID is filled in and is then handed to GetAttrData; it must finally
        /// go to CloseGEMObject. Null and empty strings give -10020.
        /// </summary>
        public Int64 OpenGEMObject(ref Int64 pnObjID, String sObjType/*[IN]*/, String sObjID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.OpenGEMObject");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sObjType == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sObjType.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sObjID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sObjID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.OpenGEMObject(ref pnObjID, sObjType, sObjID);
            }

            ReleaseData("XGem.OpenGEMObject");

            return lRes;
        }

        /// <summary>
        /// Puts the value of one attribute of an opened GEM object into a new object, whose ID is
        /// returned in pnObjectID. Its items are then read in order with GetListItem,
        /// GetStringItem, GetUint1Item and the other item readers.
        /// </summary>
        public Int64 GetAttrData(ref Int64 pnObjectID, Int64 nGEMObjID, String sAttrName/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetAttrData");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nGEMObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else if (sAttrName == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sAttrName.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.GetAttrData(ref pnObjectID, nGEMObjID, sAttrName);
            }

            ReleaseData("XGem.GetAttrData");

            return lRes;
        }

        /// <summary>
        /// Closes the object opened by OpenGEMObject. Only a negative ID is rejected.
        /// </summary>
        public Int64 CloseGEMObject(Int64 nGEMObjID)
        {
            Int64 lRes = 0;

            AccessData("XGem.CloseGEMObject");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nGEMObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.CloseGEMObject(nGEMObjID);
            }

            ReleaseData("XGem.CloseGEMObject");

            return lRes;
        }

        //==============================================
        // STS: Substrate Tracking
        //==============================================

        /// <summary>
        /// Reports that a substrate is now at a substrate location. Both IDs must be non-null and
        /// non-empty.
        /// </summary>
        public Int64 STSSetSubstLocationInfo(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetSubstLocationInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetSubstLocationInfo(sSubstLocID, sSubstrateID);
            }

            ReleaseData("XGem.STSSetSubstLocationInfo");

            return lRes;
        }

        /// <summary>
        /// Same checks as STSSetSubstLocationInfo, for a batch location.
        /// </summary>
        public Int64 STSSetBatchLocationInfo(String sBatchLocID/*[IN]*/, String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetBatchLocationInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sBatchLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sBatchLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetBatchLocationInfo(sBatchLocID, sSubstrateID);
            }

            ReleaseData("XGem.STSSetBatchLocationInfo");

            return lRes;
        }

        /// <summary>
        /// Reports a transport state change of the substrate at a location. Both IDs must be
        /// non-empty; the state is forwarded as given.
        /// </summary>
        public Int64 STSSetTransport(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nTransportState/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetTransport");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetTransport(sSubstLocID, sSubstrateID, nTransportState);
            }

            ReleaseData("XGem.STSSetTransport");

            return lRes;
        }

        /// <summary>
        /// Reports one transport state for nCount location/substrate pairs. Both arrays must hold
        /// at least nCount non-null IDs.
        /// </summary>
        public Int64 STSSetBatchTransport(Int64 nCount/*[IN]*/, String[] psSubstLocID/*[IN]*/, String[] psSubstrateID/*[IN]*/, Int64 nTransportState/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetBatchTransport");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCount > 0)
                {
                    if (psSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* Input parameter is null. */
                    if (psSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* Input parameter is null. */
                    if (psSubstLocID.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; }
                    if (psSubstrateID.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; }
                    if (Global.IsNullString(nCount, psSubstLocID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* String parameter is empty. */
                    if (Global.IsNullString(nCount, psSubstrateID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* String parameter is empty. */
                }

                lRes = m_pXGemProc.STSSetBatchTransport(nCount, psSubstLocID, psSubstrateID, nTransportState);
            }

        XGEM_STS_EXIT:

            ReleaseData("XGem.STSSetBatchTransport");

            return lRes;
        }

        /// <summary>
        /// Same checks as STSSetTransport, for the processing state.
        /// </summary>
        public Int64 STSSetProcessing(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nProcessingState/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetProcessing");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetProcessing(sSubstLocID, sSubstrateID, nProcessingState);
            }

            ReleaseData("XGem.STSSetProcessing");

            return lRes;
        }

        /// <summary>
        /// Same checks as STSSetBatchTransport, for the processing state.
        /// </summary>
        public Int64 STSSetBatchProcessing(Int64 nCount/*[IN]*/, String[] psSubstLocID/*[IN]*/, String[] psSubstrateID/*[IN]*/, Int64 nProcessingState/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetBatchProcessing");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nCount < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                if (nCount > 0)
                {
                    if (psSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* Input parameter is null. */
                    if (psSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* Input parameter is null. */
                    if (psSubstLocID.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; }
                    if (psSubstrateID.Length < nCount) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; }
                    if (Global.IsNullString(nCount, psSubstLocID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* String parameter is empty. */
                    if (Global.IsNullString(nCount, psSubstrateID) == Global.EHI_INVALID_PARAMETER) { lRes = Global.EHI_INVALID_PARAMETER; goto XGEM_STS_EXIT; } /* String parameter is empty. */
                }

                lRes = m_pXGemProc.STSSetBatchProcessing(nCount, psSubstLocID, psSubstrateID, nProcessingState);
            }

        XGEM_STS_EXIT:

            ReleaseData("XGem.STSSetBatchProcessing");

            return lRes;
        }

        /// <summary>
        /// Deletes the information of every substrate. Takes no input.
        /// </summary>
        public Int64 STSDelAllSubstrateInfo()
        {
            Int64 lRes = 0;

            AccessData("XGem.STSDelAllSubstrateInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.STSDelAllSubstrateInfo();
            }

            ReleaseData("XGem.STSDelAllSubstrateInfo");

            return lRes;
        }

        /// <summary>
        /// Deletes the information of one substrate. Null and empty IDs give -10020.
        /// </summary>
        public Int64 STSDelSubstrateInfo(String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSDelSubstrateInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSDelSubstrateInfo(sSubstrateID);
            }

            ReleaseData("XGem.STSDelSubstrateInfo");

            return lRes;
        }

        /// <summary>
        /// Stores one full substrate record. Both IDs must be non-empty; the three states are
        /// forwarded as given.
        /// </summary>
        public Int64 STSSetSubstrateInfo(
            String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/,
            Int64 nTransportState/*[IN]*/, Int64 nProcessingState/*[IN]*/, Int64 nReadingState/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetSubstrateInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetSubstrateInfo(sSubstLocID, sSubstrateID, nTransportState, nProcessingState, nReadingState);
            }

            ReleaseData("XGem.STSSetSubstrateInfo");

            return lRes;
        }

        /// <summary>
        /// Only a non-null, non-empty substrate ID is required.
        /// </summary>
        public Int64 STSSetMaterialArrived(String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetMaterialArrived");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSSetMaterialArrived(sSubstrateID);
            }

            ReleaseData("XGem.STSSetMaterialArrived");

            return lRes;
        }

        /// <summary>
        /// Asks the host to create a substrate. The answer arrives in OnSTSRspCreateSubstrate.
        /// </summary>
        public Int64 STSReqCreateSubstrate(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSReqCreateSubstrate");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSReqCreateSubstrate(sSubstLocID, sSubstrateID);
            }

            ReleaseData("XGem.STSReqCreateSubstrate");

            return lRes;
        }

        /// <summary>
        /// Asks the host to cancel a substrate. The answer arrives in OnSTSRspCancelSubstrate.
        /// </summary>
        public Int64 STSReqCancelSubstrate(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSReqCancelSubstrate");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSReqCancelSubstrate(sSubstLocID, sSubstrateID);
            }

            ReleaseData("XGem.STSReqCancelSubstrate");

            return lRes;
        }

        /// <summary>
        /// Asks the host whether to proceed with a substrate whose read ID is sReadSubstID. All
        /// three IDs must be non-empty.
        /// </summary>
        public Int64 STSReqProceedSubstrate(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, String sReadSubstID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSReqProceedSubstrate");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sReadSubstID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sReadSubstID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSReqProceedSubstrate(sSubstLocID, sSubstrateID, sReadSubstID);
            }

            ReleaseData("XGem.STSReqProceedSubstrate");

            return lRes;
        }

        /// <summary>
        /// Asks the host to delete a substrate. The answer arrives in OnSTSRspDeleteSubstrate.
        /// </summary>
        public Int64 STSReqDeleteSubstrate(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSReqDeleteSubstrate");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else
            {
                lRes = m_pXGemProc.STSReqDeleteSubstrate(sSubstLocID, sSubstrateID);
            }

            ReleaseData("XGem.STSReqDeleteSubstrate");

            return lRes;
        }

        /// <summary>
        /// Reports the result of reading a substrate ID: nResult 0 is a read success and 1 a read
        /// failure. The location and expected IDs must be non-empty; the read ID may be empty when
        /// the read failed.
        /// </summary>
        public Int64 STSSetSubstrateID(String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, String sReadSubstrateID/*[IN]*/, Int64 nResult/*[IN]*/)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSSetSubstrateID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (sSubstLocID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstLocID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sSubstrateID.CompareTo("") == 0) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (sReadSubstrateID == null) { lRes = Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            else if (nResult != 0 && nResult != 1) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.STSSetSubstrateID(sSubstLocID, sSubstrateID, sReadSubstrateID, nResult);
            }

            ReleaseData("XGem.STSSetSubstrateID");

            return lRes;
        }

        /// <summary>
        /// Replies to OnSTSReqCreateSubstrate. nMsgID is the one the event carried. The error
        /// arrays must hold at least nErrCount entries when nErrCount is above zero.
        /// </summary>
        public Int64 STSRspCreateSubstrate(
            Int64 nMsgID/*[IN]*/, String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nResult/*[IN]*/,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.STSRspCreateSubstrate");

            lRes = CheckSTSRsp(sSubstLocID, sSubstrateID, nErrCount, pnErrCode, psErrText);
            if (lRes == 0)
            {
                lRes = m_pXGemProc.STSRspCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
            }

            ReleaseData("XGem.STSRspCreateSubstrate");

            return lRes;
        }

        /// <summary>
        /// Replies to OnSTSReqCancelSubstrate, with the same checks as STSRspCreateSubstrate.
        /// </summary>
        public Int64 STSRspCancelSubstrate(
            Int64 nMsgID/*[IN]*/, String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nResult/*[IN]*/,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.STSRspCancelSubstrate");

            lRes = CheckSTSRsp(sSubstLocID, sSubstrateID, nErrCount, pnErrCode, psErrText);
            if (lRes == 0)
            {
                lRes = m_pXGemProc.STSRspCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
            }

            ReleaseData("XGem.STSRspCancelSubstrate");

            return lRes;
        }

        /// <summary>
        /// Replies to OnSTSReqDeleteSubstrate, with the same checks as STSRspCreateSubstrate.
        /// </summary>
        public Int64 STSRspDeleteSubstrate(
            Int64 nMsgID/*[IN]*/, String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nResult/*[IN]*/,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.STSRspDeleteSubstrate");

            lRes = CheckSTSRsp(sSubstLocID, sSubstrateID, nErrCount, pnErrCode, psErrText);
            if (lRes == 0)
            {
                lRes = m_pXGemProc.STSRspDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
            }

            ReleaseData("XGem.STSRspDeleteSubstrate");

            return lRes;
        }

        /// <summary>
        /// Replies to OnSTSReqUpdateSubstrate, with the same checks as STSRspCreateSubstrate.
        /// </summary>
        public Int64 STSRspUpdateSubstrate(
            Int64 nMsgID/*[IN]*/, String sSubstLocID/*[IN]*/, String sSubstrateID/*[IN]*/, Int64 nResult/*[IN]*/,
            Int64 nErrCount/*[IN]*/, Int64[] pnErrCode/*[IN]*/, String[] psErrText/*[IN]*/
        )
        {
            Int64 lRes = 0;

            AccessData("XGem.STSRspUpdateSubstrate");

            lRes = CheckSTSRsp(sSubstLocID, sSubstrateID, nErrCount, pnErrCode, psErrText);
            if (lRes == 0)
            {
                lRes = m_pXGemProc.STSRspUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nResult, nErrCount, pnErrCode, psErrText);
            }

            ReleaseData("XGem.STSRspUpdateSubstrate");

            return lRes;
        }

        /// <summary>
        /// Checks shared by the four STSRsp replies, in the order of CMSRspCarrierOut: the Gem
        /// object, both IDs, then the error count and arrays. Returns 0 when the reply may be sent.
        /// </summary>
        private Int64 CheckSTSRsp(String sSubstLocID, String sSubstrateID, Int64 nErrCount, Int64[] pnErrCode, String[] psErrText)
        {
            if (m_pXGemProc == null) { return Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            if (sSubstLocID == null) { return Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            if (sSubstLocID.CompareTo("") == 0) { return Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            if (sSubstrateID == null) { return Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            if (sSubstrateID.CompareTo("") == 0) { return Global.EHI_INVALID_PARAMETER; /* Input parameter is null. */ }
            if (nErrCount < 0) { return Global.EHI_INVALID_PARAMETER; }
            if (nErrCount > 0)
            {
                if (pnErrCode == null) { return Global.EHI_INVALID_PARAMETER; } /* Input parameter is null. */
                if (psErrText == null) { return Global.EHI_INVALID_PARAMETER; } /* Input parameter is null. */
                if (pnErrCode.Length < nErrCount) { return Global.EHI_INVALID_PARAMETER; }
                if (psErrText.Length < nErrCount) { return Global.EHI_INVALID_PARAMETER; }
                if (Global.IsNullString(nErrCount, psErrText) == Global.EHI_INVALID_PARAMETER) { return Global.EHI_INVALID_PARAMETER; } /* String parameter is empty. */
            }
            return 0;
        }

        /// <summary>
        /// Both ref arguments are passed straight through to be filled in. pnObjID is then handed
        /// to the GetSubstrate readers and must finally go to GetSubstrateClose.
        /// </summary>
        public Int64 STSGetAllSubstrateInfo(ref Int64 pnObjID, ref Int64 pnCount)
        {
            Int64 lRes = 0;

            AccessData("XGem.STSGetAllSubstrateInfo");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else
            {
                lRes = m_pXGemProc.STSGetAllSubstrateInfo(ref pnObjID, ref pnCount);
            }

            ReleaseData("XGem.STSGetAllSubstrateInfo");

            return lRes;
        }

        /// <summary>
        /// Only a negative object ID is rejected. nIndex is forwarded without a range check. The
        /// same rule holds for the other GetSubstrate readers below.
        /// </summary>
        public Int64 GetSubstrateID(Int64 nObjID, Int64 nIndex, ref String psSubstrateID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetSubstrateID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetSubstrateID(nObjID, nIndex, ref psSubstrateID);
            }

            ReleaseData("XGem.GetSubstrateID");

            return lRes;
        }

        public Int64 GetSubstrateLocID(Int64 nObjID, Int64 nIndex, ref String psSubstLocID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetSubstrateLocID");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetSubstrateLocID(nObjID, nIndex, ref psSubstLocID);
            }

            ReleaseData("XGem.GetSubstrateLocID");

            return lRes;
        }

        /// <summary>
        /// Returns the transport, processing and reading states of one substrate in one call.
        /// </summary>
        public Int64 GetSubstrateState(Int64 nObjID, Int64 nIndex, ref Int64 pnTransportState, ref Int64 pnProcessingState, ref Int64 pnReadingState)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetSubstrateState");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetSubstrateState(nObjID, nIndex, ref pnTransportState, ref pnProcessingState, ref pnReadingState);
            }

            ReleaseData("XGem.GetSubstrateState");

            return lRes;
        }

        /// <summary>
        /// Closes the object by ID. Only a negative ID is rejected.
        /// </summary>
        public Int64 GetSubstrateClose(Int64 nObjID)
        {
            Int64 lRes = 0;

            AccessData("XGem.GetSubstrateClose");

            if (m_pXGemProc == null) { lRes = Global.EHI_NOT_INITIALIZED; /* Gem does not exist. */ }
            else if (nObjID < 0) { lRes = Global.EHI_INVALID_PARAMETER; }
            else
            {
                lRes = m_pXGemProc.GetSubstrateClose(nObjID);
            }

            ReleaseData("XGem.GetSubstrateClose");

            return lRes;
        }
    }
}
