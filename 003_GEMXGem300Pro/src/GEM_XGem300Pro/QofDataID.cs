using System;
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Static registry of pending data identifiers, at most one per message type, plus a rolling
    /// counter that hands out new numbers.
    /// </summary>
    class QofDataID
    {
        static List<LDataID> m_plstDataID;
        static long m_nDataID;
        static readonly object m_oDataIDLock = new object();

        static QofDataID()
        {
            m_plstDataID = new List<LDataID>();
            m_nDataID = 1;
        }

        ~QofDataID()
        {

        }

        /// <summary>
        /// Records the reply value on the first entry matching the identifier. The entry stays in
        /// the list; only GetDataID(string) removes it.
        /// </summary>
        public static bool CheckDataID(string sDataID, long nRetVal)
        {
            bool bResult = false;


            lock (m_plstDataID)
            {
                foreach (LDataID it in m_plstDataID)
                {
                    if (it.sDataID == sDataID)
                    {
                        bResult = true;
                        it.nRetVal = nRetVal;
                        break;
                    }
                }
            }

            return bResult;
        }

        /// <summary>
        /// Consumes a pending identifier: returns 1 and removes the entry if found, otherwise
        /// -20023. Removing inside the foreach is allowed only because the loop breaks right after.
        /// </summary>
        public static long GetDataID(string sDataID)
        {
            long nRetVal = -20023;
            lock (m_plstDataID)
            {
                foreach (LDataID it in m_plstDataID)
                {
                    if (it.sDataID == sDataID)
                    {
                        nRetVal = 0x00000001;
                        m_plstDataID.Remove(it);
                        break;
                    }
                }
            }

            return nRetVal;
        }

        /// <summary>
        /// Numbers run 1..65535 and then wrap back to 1; 0 is never returned. For example, after
        /// 65535 is handed out the counter is 65536, so the next call resets it and returns 1. This
        /// path takes its own lock, so concurrent callers receive distinct numbers.
        /// </summary>
        public static long GetDataID()
        {
            lock (m_oDataIDLock)
            {
                if (m_nDataID > 65535)
                {
                    m_nDataID = 1;
                }

                return m_nDataID++;
            }
        }

        /// <summary>
        /// Returns the next number to be handed out, not the last one issued, and it may be 65536
        /// until the next GetDataID call wraps it.
        /// </summary>
        public static long GetCurrDataID()
        {
            return m_nDataID;
        }


        /// <summary>
        /// Replaces any earlier entry of the same message type, so only the latest identifier per
        /// type is awaited. The loop runs backwards so RemoveAt does not shift entries still to be
        /// visited.
        /// </summary>
        public static bool AddDataID(string sMsgType, long nDataID)
        {
            bool bResult = false;
            Int32 nCnt = 0;

            lock (m_plstDataID)
            {
                LDataID pDataID;
                Int32 i;
                nCnt = 0;
                i = 0;
                nCnt = m_plstDataID.Count;

                for (i = nCnt - 1; i >= 0; i--)
                {
                    if (m_plstDataID[i].sMsgType == sMsgType)
                    {
                        m_plstDataID.RemoveAt(i);
                    }
                }


                pDataID = new LDataID();
                pDataID.sDataID = String.Format("{0}", nDataID);
                pDataID.sMsgType = sMsgType;


                m_plstDataID.Add(pDataID);
                bResult = true;
            }
            return bResult;
        }


        public static bool AddDataID(string sMsgType, string sDataID)
        {
            bool bResult = false;
            Int32 nCnt = 0;

            lock (m_plstDataID)
            {
                LDataID pDataID;
                Int32 i;
                nCnt = 0;
                i = 0;
                nCnt = m_plstDataID.Count;

                for (i = nCnt - 1; i >= 0; i--)
                {
                    if (m_plstDataID[i].sMsgType == sMsgType)
                    {
                        m_plstDataID.RemoveAt(i);
                    }
                }

                pDataID = new LDataID();
                pDataID.sDataID = sDataID;
                pDataID.sMsgType = sMsgType;

                m_plstDataID.Add(pDataID);
                bResult = true;
            }
            return bResult;
        }

        /// <summary>
        /// After this the list is null until CreateInstance makes it again; a call that locks or
        /// iterates the list in between throws.
        /// </summary>
        public static void DeleteInstance()
        {
            if (m_plstDataID != null)
            {
                m_plstDataID.Clear();
                m_plstDataID = null;
            }
        }

        /// <summary>
        /// Makes the list again after DeleteInstance, so a link set up anew can record identifiers.
        /// </summary>
        public static void CreateInstance()
        {
            if (m_plstDataID == null)
            {
                m_plstDataID = new List<LDataID>();
            }
        }

    }
}
