/*
 * Holds one control job's state: its id, message id, order, state, start method and the process
 * job IDs it lists. Operator copies another instance's values into this one field by field and
 * returns this, so calls can be chained.
 */
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    class LCj
    {
        public long m_nMsgId;
        public long m_nOrder;
        public long m_nState;
        public long m_nStartMethod;
        public long m_nCountPRJob;
        public string m_sCJobId = "";
        public List<string> m_vtPRJobID = new List<string>();

        public LCj()
        {
            m_nMsgId = 0;
            m_nOrder = 0;
            m_sCJobId = "";
            m_nState = 0;
            m_nStartMethod = 0;
            m_nCountPRJob = 0;
            m_vtPRJobID.Clear();
        }

        public long GetMsgId()
        {
            return m_nMsgId;
        }

        public long GetOrder()
        {
            return m_nOrder;
        }

        /// <summary>
        /// Scalar fields are overwritten, but Value's process job IDs are appended to the existing
        /// list without clearing it first. On a freshly built LCj the result therefore matches
        /// Value. m_nCountPRJob is copied as is and not recomputed from the list length.
        /// </summary>
        public LCj Operator(LCj Value)
        {
            m_nMsgId = Value.m_nMsgId;
            m_nOrder = Value.m_nOrder;
            m_sCJobId = Value.m_sCJobId;
            m_nState = Value.m_nState;
            m_nStartMethod = Value.m_nStartMethod;
            m_nCountPRJob = Value.m_nCountPRJob;
            if (Value.m_vtPRJobID != null)
            {
                foreach (string i in Value.m_vtPRJobID)
                {
                    m_vtPRJobID.Add(i);
                }
            }
            return this;
        }
    }
}
