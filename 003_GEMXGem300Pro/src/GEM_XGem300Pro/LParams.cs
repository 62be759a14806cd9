/*
 * Holds one parsed command: an id, a value string, a type, a command name, a key and a list of
 * LArg arguments. Numeric ids and values are stored from or converted to strings through
 * Global.Convert_long. The indexed getters check the index against the argument count and return
 * null or 0 when it is too large. SetData copies another instance into a new set of LArg objects.
 */
using System;
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    class LParams
    {
        long m_nId = 0;
        string m_szVal;
        string m_szType;
        string m_szCmd;
        Int16 m_nKey = 0;

        List<LArg> m_vtArgs = new List<LArg>();

        /// <summary>
        /// Clears this list before copying, so any earlier arguments are dropped. Each source
        /// argument is filled into a new LArg, so the two lists do not share LArg objects.
        /// </summary>
        public void SetData(LParams o)
        {
            m_nId = o.m_nId;
            m_szVal = o.m_szVal;
            m_szType = o.m_szType;
            m_szCmd = o.m_szCmd;
            m_nKey = o.m_nKey;

            m_vtArgs.Clear();

            LArg pTmp;
            foreach (LArg it in o.m_vtArgs)
            {
                pTmp = new LArg();
                pTmp.SetData(it);
                m_vtArgs.Add(pTmp);
            }
        }

        public long GetId()
        {
            return m_nId;
        }

        /// <summary>
        /// The value is kept as a string and parsed on every call, with 0 passed to
        /// Global.Convert_long as its second argument.
        /// </summary>
        public long GetVal()
        {
            return Global.Convert_long(m_szVal, 0);
        }

        public string GetTypeStr()
        {
            return m_szType;
        }

        public string GetCmd()
        {
            return m_szCmd;
        }

        public void SetId(long nId)
        {
            m_nId = nId;
        }


        public void SetId(string sId)
        {
            m_nId = Global.Convert_long(sId, 0);
        }


        public void SetVal(string sVal)
        {
            m_szVal = sVal;
        }


        public void SetVal(long nVal)
        {
            m_szVal = nVal.ToString();
        }

        public void SetType(string sType)
        {
            m_szType = sType;
        }

        public void SetCmd(string sCmd)
        {
            m_szCmd = sCmd;
        }

        public Int16 GetParamCounts()
        {
            return (Int16)m_vtArgs.Count;
        }

        /// <summary>
        /// Returns 0 when nIndex is not below the argument count.
        /// </summary>
        public Int16 GetArgCounts(Int16 nIndex)
        {
            Int16 nId = 0;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    nId = (Int16)m_vtArgs[nIndex].GetCountValues();
                }
            }
            return nId;
        }

        /// <summary>
        /// Reads value 0 of the chosen argument, or returns null when the index is past the end.
        /// </summary>
        public string GetArgAsciiBySingle(Int16 nIndex)
        {
            string sTmp = null;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    sTmp = m_vtArgs[nIndex].GetAsciiByIn(0);
                }
            }
            return sTmp;
        }


        public long GetArgValueBySingle(Int16 nIndex)
        {
            long nTmp = 0;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    nTmp = m_vtArgs[nIndex].GetValueByIn(0);
                }
            }
            return nTmp;
        }


        public string GetArgAsciiByIn(Int16 nIndex, Int16 nValIndex)
        {
            string sTmp = null;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    sTmp = m_vtArgs[nIndex].GetAsciiByIn(nValIndex);
                }
            }
            return sTmp;
        }


        public long GetArgValueByIn(Int16 nIndex, Int16 nValIndex)
        {
            long nTmp = 0;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    nTmp = m_vtArgs[nIndex].GetValueByIn(nValIndex);
                }
            }
            return nTmp;
        }

        public string GetArgAttriByIn(Int16 nIndex)
        {
            string sTmp = null;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    sTmp = m_vtArgs[nIndex].GetAttriName();
                }
            }
            return sTmp;
        }

        public long GetArgSizeByIn(Int16 nIndex, Int16 nValIndex)
        {
            long nTmp = 0;
            if (m_vtArgs.Count > 0)
            {
                if (m_vtArgs.Count > nIndex)
                {
                    nTmp = m_vtArgs[nIndex].GetSizeByIn(nValIndex);
                }
            }
            return nTmp;
        }

        /// <summary>
        /// Stores the caller's LArg itself rather than a copy, so later changes to it show up here.
        /// </summary>
        public void SetArgByVl(LArg pSender)
        {
            m_vtArgs.Add(pSender);
        }
    }
}
