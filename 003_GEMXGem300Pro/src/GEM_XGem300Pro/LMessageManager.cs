/*
 * Keeps a list of pending messages, each keyed by a numeric id and also findable by function name
 * or list position, with a timestamp from Environment.TickCount. Callers insert or update entries
 * with SetMessageById, read copies into an object they supply through the Get methods, and delete
 * entries by id, name or index. DoCheckTimeout drops entries older than the interval set through
 * SetInterval, counted in whole seconds. Every accessor except the interval pair and the count
 * takes the monitor on this instance, so calls from several threads do not interleave on the list.
 */
using System;
using System.Collections.Generic;
using System.Threading;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Plain record stored by LMessageManager; m_dwTime is compared against Environment.TickCount
    /// in DoCheckTimeout, so callers should stamp it in TickCount milliseconds.
    /// </summary>
    class _tMessage
    {
        public long m_nMsgId;
        public string m_sFuncName;
        public string m_sMsg;
        public int m_dwTime;

        public _tMessage()
        {
            m_nMsgId = 0;
            m_sFuncName = "";
            m_sMsg = "";
            m_dwTime = 0;
        }
    };
    class LMessageManager
    {
        /// <summary>
        /// Timeout in seconds used by DoCheckTimeout; it stays 0 until SetInterval is called.
        /// </summary>
        private short m_nInterval;
        private List<_tMessage> m_aLstMsg = new List<_tMessage>();

        public void SetInterval(short nValue)
        {
            m_nInterval = nValue;
        }

        public short GetInterval()
        {
            return m_nInterval;
        }

        /// <summary>
        /// Reads the count without taking the lock, so the value can be stale while another thread
        /// adds or removes entries.
        /// </summary>
        public short GetCountMessage()
        {
            return (short)(m_aLstMsg.Count);
        }

        /// <summary>
        /// pValue must be an existing object, because its fields are filled in place rather than
        /// replaced. The first entry with a matching id wins. Returns 0 on a hit, or
        /// EHI_INVALID_MSGID with pValue untouched.
        /// </summary>
        public short GetMessageById(long nId, ref _tMessage pValue)
        {
            short nRtn = 0;

            Monitor.Enter(this);
            try
            {
                nRtn = (short)Global.EHI_INVALID_MSGID;

                foreach (_tMessage i in m_aLstMsg)
                {
                    if (i.m_nMsgId == nId)
                    {
                        pValue.m_nMsgId = i.m_nMsgId;
                        pValue.m_sFuncName = i.m_sFuncName;
                        pValue.m_sMsg = i.m_sMsg;
                        pValue.m_dwTime = i.m_dwTime;
                        nRtn = 0;
                        break;
                    }
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Copies the entry at list position nIndex into pValue. A negative or too-large index
        /// returns EHI_INVALID_MSGID and leaves pValue unchanged.
        /// </summary>
        public short GetMessageByIn(short nIndex, ref _tMessage pValue)
        {
            short nRtn = 0;
            short nCount = 0;

            Monitor.Enter(this);
            try
            {
                nCount = (short)m_aLstMsg.Count;

                if ((nIndex >= 0) && (nIndex < (nCount)))
                {
                    pValue.m_nMsgId = m_aLstMsg[nIndex].m_nMsgId;
                    pValue.m_sFuncName = m_aLstMsg[nIndex].m_sFuncName;
                    pValue.m_sMsg = m_aLstMsg[nIndex].m_sMsg;
                    pValue.m_dwTime = m_aLstMsg[nIndex].m_dwTime;
                }
                else
                {
                    nRtn = (short)Global.EHI_INVALID_MSGID;
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same as GetMessageById but matches m_sFuncName by ordinal string equality; the first
        /// match wins.
        /// </summary>
        public short GetMessageByNm(string sName, ref _tMessage pValue)
        {
            short nRtn = 0;

            Monitor.Enter(this);
            try
            {
                nRtn = (short)Global.EHI_INVALID_MSGID;

                foreach (_tMessage i in m_aLstMsg)
                {
                    if (i.m_sFuncName == sName)
                    {
                        pValue.m_nMsgId = i.m_nMsgId;
                        pValue.m_sFuncName = i.m_sFuncName;
                        pValue.m_sMsg = i.m_sMsg;
                        pValue.m_dwTime = i.m_dwTime;
                        nRtn = 0;
                        break;
                    }
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Acts as an upsert: an entry with the same id is overwritten, otherwise a new copy is
        /// appended. Either way the result is 0. Copying into a separate object means later changes
        /// to pValue do not alter the stored entry.
        /// </summary>
        public short SetMessageById(_tMessage pValue)
        {
            short nRtn = 0;
            bool isFind = false;

            Monitor.Enter(this);
            try
            {
                for (int i = 0; i < m_aLstMsg.Count; i++)
                {
                    if (m_aLstMsg[i].m_nMsgId == (pValue.m_nMsgId))
                    {
                        m_aLstMsg[i].m_nMsgId = pValue.m_nMsgId;
                        m_aLstMsg[i].m_sFuncName = pValue.m_sFuncName;
                        m_aLstMsg[i].m_sMsg = pValue.m_sMsg;
                        m_aLstMsg[i].m_dwTime = pValue.m_dwTime;
                        isFind = true;
                        break;
                    }
                }

                if (!isFind)
                {
                    _tMessage p = new _tMessage();

                    p.m_nMsgId = pValue.m_nMsgId;
                    p.m_sFuncName = pValue.m_sFuncName;
                    p.m_sMsg = pValue.m_sMsg;
                    p.m_dwTime = pValue.m_dwTime;

                    m_aLstMsg.Add(p);
                }
                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public short DelMessageById(long nId)
        {
            short nRtn = 0;

            Monitor.Enter(this);
            try
            {
                nRtn = (short)Global.EHI_INVALID_MSGID;

                foreach (_tMessage i in m_aLstMsg)
                {
                    if (i.m_nMsgId == nId)
                    {
                        // The break right after Remove is required, because resuming the foreach
                        // over a modified List throws InvalidOperationException.
                        m_aLstMsg.Remove(i);
                        nRtn = 0;
                        break;
                    }
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }


        /// <summary>
        /// Removes by position; later entries shift down one index.
        /// </summary>
        public short DelMessageByIn(short nIndex)
        {
            short nRtn = 0;

            Monitor.Enter(this);
            try
            {
                nRtn = (short)Global.EHI_INVALID_MSGID;

                if ((nIndex >= 0) && (nIndex < m_aLstMsg.Count))
                {
                    m_aLstMsg.RemoveAt(nIndex);
                    nRtn = 0;
                }
                else
                {
                    nRtn = (short)Global.EHI_INVALID_MSGID;
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }


        public short DelMessageByNm(string sName)
        {
            short nRtn = 0;

            Monitor.Enter(this);
            try
            {
                nRtn = (short)Global.EHI_INVALID_MSGID;

                foreach (_tMessage i in m_aLstMsg)
                {
                    if (i.m_sFuncName == sName)
                    {
                        // As in DelMessageById, leaving the loop immediately after Remove keeps
                        // the enumerator from being advanced over the changed list.
                        m_aLstMsg.Remove(i);
                        nRtn = 0;
                        break;
                    }
                }

                return nRtn;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }


        /// <summary>
        /// Walking from the last index down lets RemoveAt run without shifting entries not yet
        /// visited. Worked case with an interval of 5: an entry stamped at 1000 ms and checked at
        /// 7500 ms has 6500 elapsed, 6500/1000 = 6 &gt; 5, so it is removed. Checked at 6000 ms it
        /// has 5000 elapsed, 5 is not &gt; 5, so it stays. Integer division means an entry lasts
        /// until at least (interval+1)*1000 ms have elapsed. Always returns 0.
        /// </summary>
        public short DoCheckTimeout()
        {
            short nRszCode = 0;
            short i = 0;
            short nSize = 0;
            long dwCurrentTime = 0;

            Monitor.Enter(this);
            try
            {
                nSize = (short)(m_aLstMsg.Count);

                //역 iteration
                for (i = (short)(nSize - 1); i >= 0; i--)
                {
                    dwCurrentTime = Environment.TickCount - m_aLstMsg[i].m_dwTime;
                    if (dwCurrentTime / 1000 > m_nInterval)
                    {
                        m_aLstMsg.RemoveAt(i);
                    }
                }

                return nRszCode;
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
