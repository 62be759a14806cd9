/*
 * Keeps a registry of variable definitions, each stored by numeric ID and by name, and answers
 * lookups only for variables of one memory type. SetVById copies entries into both dictionaries,
 * rejects duplicates, and writes state or error logs through the LXGemProc given to the
 * constructor. GetV4File and ChkV4File then query by either key. Initialize, Start and Stop only
 * return success, while Terminate, which the finalizer also calls, empties both dictionaries.
 */
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    class LDataManager
    {
        /// <summary>
        /// Memory type that marks a variable as retrievable through GetV4File and ChkV4File; a
        /// variable of any other type is reported as inconsistent or false.
        /// </summary>
        private const short MEMORY_TYPE_V4_FILE = 3;

        private LXGemProc m_pXGemProc = null;
        /// <summary>
        /// Both dictionaries hold the same registered entries, one keyed by numeric ID and one by
        /// name, so lookups work by either key.
        /// </summary>
        private Dictionary<long, _tV> m_mpVs1 = new Dictionary<long, _tV>();
        private Dictionary<string, _tV> m_mpVs2 = new Dictionary<string, _tV>();

        public LDataManager(LXGemProc pXGemProc)
        {
            m_pXGemProc = pXGemProc;
        }
        ~LDataManager()
        {
            Terminate();
        }

        public int Initialize()
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            return nResult;
        }
        public int Start()
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            return nResult;
        }
        public int Stop()
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            return nResult;
        }
        public int Terminate()
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            m_mpVs1.Clear();
            m_mpVs2.Clear();
            return nResult;
        }
        /// <summary>
        /// Registers the first nCount entries of pVs, which must hold at least that many. An entry
        /// whose name or ID is already in either dictionary is logged and skipped: IDs 1 and 2 both
        /// named A keep only ID 1. The return value stays success even when entries are skipped,
        /// and a null name throws from the dictionary.
        /// </summary>
        public int SetVById(long nCount, _tV[] pVs)
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            for (long ii = 0; ii < nCount; ii++)
            {
                _tV Vdata = pVs[ii].Clone();
                // duplication check.
                if (m_mpVs2.ContainsKey(pVs[ii].m_szName) || m_mpVs1.ContainsKey(pVs[ii].m_nVid))
                {
                    m_pXGemProc.WriteErrorLog(nResult, "LDataManager", "failed to add variable({0}:{1}). duplicated!", pVs[ii].m_nVid, pVs[ii].m_szName);
                    continue;
                }
                m_mpVs1.Add(pVs[ii].m_nVid, Vdata);
                m_mpVs2.Add(pVs[ii].m_szName, Vdata);
                m_pXGemProc.WriteStateLog("LDataManager", "success to add variable({0}:{1}).", pVs[ii].m_nVid, pVs[ii].m_szName);
            }
            return nResult;
        }
        /// <summary>
        /// Returns the not-defined code for an unknown ID and the inconsistent code for a known ID
        /// of another memory type. pV is written only on success, so on failure it keeps whatever
        /// the caller passed in.
        /// </summary>
        public int GetV4File(long nVid, ref _tV pV)
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            if (!m_mpVs1.ContainsKey(nVid))
            {
                nResult = (int)LErrorCode.X_ERR_FAIL_VID_NOT_DEFINED;
            }
            else
            {
                _tV V1 = m_mpVs1[nVid];
                if (V1.m_nMemoryType != MEMORY_TYPE_V4_FILE)
                {
                    nResult = (int)LErrorCode.X_ERR_FAIL_INCONSISTENT_VAR;
                }
                else
                {
                    pV = V1;
                }
            }
            return nResult;
        }
        /// <summary>
        /// Name-keyed version of the ID lookup, with the same result codes and the same rule that
        /// pV changes only on success.
        /// </summary>
        public int GetV4File(string pszName, ref _tV pV)
        {
            int nResult = (int)LErrorCode.X_ERR_SUCCESS;
            if (!m_mpVs2.ContainsKey(pszName))
            {
                nResult = (int)LErrorCode.X_ERR_FAIL_VID_NOT_DEFINED;
            }
            else
            {
                _tV V1 = m_mpVs2[pszName];
                if (V1.m_nMemoryType != MEMORY_TYPE_V4_FILE)
                {
                    nResult = (int)LErrorCode.X_ERR_FAIL_INCONSISTENT_VAR;
                }
                else
                {
                    pV = V1;
                }
            }
            return nResult;
        }
        /// <summary>
        /// Returns false both for an unknown ID and for an ID of another memory type, so unlike
        /// GetV4File it cannot tell the two cases apart.
        /// </summary>
        public bool ChkV4File(long nVid)
        {
            bool bResult = false;
            if (!m_mpVs1.ContainsKey(nVid))
            {
                return bResult;
            }
            _tV V1 = m_mpVs1[nVid];
            if (V1.m_nMemoryType == MEMORY_TYPE_V4_FILE)
            {
                bResult = true;
            }
            return bResult;
        }
        public bool ChkV4File(string pszName)
        {
            bool bResult = false;
            if (!m_mpVs2.ContainsKey(pszName))
            {
                return bResult;
            }
            _tV V1 = m_mpVs2[pszName];
            if (V1.m_nMemoryType == MEMORY_TYPE_V4_FILE)
            {
                bResult = true;
            }
            return bResult;
        }
    }
}
