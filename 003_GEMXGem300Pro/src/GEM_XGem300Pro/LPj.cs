/*
 * A data holder with public scalar fields and four lists that the constructor creates empty.
 * Operator copies another instance into this one. It copies scalars directly and refills each list
 * element by element, so the two objects never end up sharing a list instance.
 */
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    class LPj
    {
        public long m_nMsgId;
        public List<string> m_vtMtrlID = null;
        public long m_nOrder;
        public List<string> m_vtSlotInfo = null;
        public string m_sPJobId;
        public long m_nState;
        public long m_nMtrlFormat;
        public long m_nAutoStart;
        public long m_nMtrlOrder;
        public long m_nMtrlCount;
        public List<string> m_vtRcpParName = null;
        public List<XValue> m_vtRcpParValue = null;

        public long m_nRcpMethod;
        public string m_sRcpID;
        public long m_nRcpParCount;

        public LPj()
        {
            // The lists start empty rather than null, so Operator can always call Clear and Add on
            // this object's side.
            m_vtMtrlID = new List<string>();
            m_vtSlotInfo = new List<string>();
            m_vtRcpParName = new List<string>();
            m_vtRcpParValue = new List<XValue>();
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
        /// Every scalar is overwritten. If a list on Value is null, the matching list here is left
        /// as it was rather than cleared. Elements are appended in source order. Returns this
        /// object.
        /// </summary>
        public LPj Operator(LPj Value)
        {
            m_nMsgId = Value.m_nMsgId;
            m_nOrder = Value.m_nOrder;

            m_sPJobId = Value.m_sPJobId;
            m_nState = Value.m_nState;

            m_nMtrlFormat = Value.m_nMtrlFormat;
            m_nAutoStart = Value.m_nAutoStart;

            m_nMtrlOrder = Value.m_nMtrlOrder;
            m_nMtrlCount = Value.m_nMtrlCount;
            if (Value.m_vtMtrlID != null)
            {
                m_vtMtrlID.Clear();
                foreach (string temp in Value.m_vtMtrlID)
                    m_vtMtrlID.Add(temp);
            }
            if (Value.m_vtSlotInfo != null)
            {
                m_vtSlotInfo.Clear();
                foreach (string temp in Value.m_vtSlotInfo)
                    m_vtSlotInfo.Add(temp);
            }

            m_nRcpMethod = Value.m_nRcpMethod;
            m_sRcpID = Value.m_sRcpID;
            // The parameter count is copied as a stored number and is not recomputed from the
            // lengths of the name or value lists.
            m_nRcpParCount = Value.m_nRcpParCount;
            if (Value.m_vtRcpParName != null)
            {
                m_vtRcpParName.Clear();
                foreach (string temp in Value.m_vtRcpParName)
                    m_vtRcpParName.Add(temp);
            }
            if (Value.m_vtRcpParValue != null)
            {
                m_vtRcpParValue.Clear();
                foreach (XValue temp in Value.m_vtRcpParValue)
                    m_vtRcpParValue.Add(temp);
            }

            return this;
        }
    }
}
