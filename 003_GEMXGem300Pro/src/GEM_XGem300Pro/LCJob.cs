/*
 * Holds one control job record: a message ID, order, control-job ID string, state, start method
 * and a list of process-job ID strings sized by a count. SetPRJobCount must run before any
 * process-job IDs can be stored, because it allocates the slots that SetPRJobByIn and GetPRJobByIn
 * check their index against. SetData copies every field from another record.
 */
namespace GEM_XGem300Pro
{
    class LCJob
    {
        private long m_nMsgId;
        private long m_nOrder;
        private string m_sCtrlJobID = "";
        private long m_nState;
        private long m_nStartMethod;
        private long m_nPRJobCount;
        private string[] m_psPRJobs;

        public LCJob()
        {
        }

        public void SetData(LCJob o)
        {
            m_nMsgId = o.m_nMsgId;
            m_nOrder = o.m_nOrder;
            m_sCtrlJobID = o.m_sCtrlJobID;
            m_nState = o.m_nState;
            m_nStartMethod = o.m_nStartMethod;
            m_nPRJobCount = o.m_nPRJobCount;
            // Copies the array so the two jobs do not share process-job slots; a source with
            // no process jobs set leaves this job with none as well.
            m_psPRJobs = o.m_psPRJobs == null ? null : (string[])o.m_psPRJobs.Clone();
        }

        // set function
        public void SetMsgID(long nValue) { m_nMsgId = nValue; }
        public void SetOrder(long nValue) { m_nOrder = nValue; }
        public void SetCtrlJobID(string sValue) { m_sCtrlJobID = sValue; }
        public void SetState(long nValue) { m_nState = nValue; }
        public void SetStartMethod(long nValue) { m_nStartMethod = nValue; }
        /// <summary>
        /// Non-positive counts are ignored, so the old count and slots stay. A positive count
        /// replaces the slot array with a fresh one of null entries, which drops IDs stored
        /// earlier. For example, count 3 followed by count 2 leaves two empty slots.
        /// </summary>
        public void SetPRJobCount(long nValue)
        {
            if (nValue > 0)
            {
                m_nPRJobCount = nValue;
                m_psPRJobs = new string[nValue];
            }
        }
        /// <summary>
        /// Indexes outside 0 to count minus one are silently ignored. This includes any index used
        /// before a count is set, since the count is then 0.
        /// </summary>
        public void SetPRJobByIn(long nIndex, string sValue)
        {
            if (nIndex < 0 || nIndex >= m_nPRJobCount)
            {
                return;
            }
            m_psPRJobs[nIndex] = sValue;
        }

        // get function
        public long GetMsgID() { return m_nMsgId; }
        public long GetOrder() { return m_nOrder; }
        public string GetCtrlJobID() { return m_sCtrlJobID; }
        public long GetState() { return m_nState; }
        public long GetStartMethod() { return m_nStartMethod; }
        public long GetPRJobCount() { return m_nPRJobCount; }
        /// <summary>
        /// An out-of-range index returns an empty string, while an in-range slot that was never
        /// filled returns null.
        /// </summary>
        public string GetPRJobByIn(long nIndex)
        {
            if (nIndex < 0 || nIndex >= m_nPRJobCount)
            {
                return "";
            }

            return m_psPRJobs[nIndex];
        }

    }
}
