using System.Collections.Generic;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// The item objects of the library: each object id (MakeObject, or an object made for a
    /// received message) owns one LComplexQueue of items. Every access locks the table, so the
    /// decoder threads and the application may use it at the same time.
    /// </summary>
    class LComplexList
    {
        private LXGemProc m_pXGemProc;
        private Dictionary<long, LComplexQueue> m_mpObjects = new Dictionary<long, LComplexQueue>();
        private long m_nLastObjectId = 0;

        public LComplexList(LXGemProc pXGemProc)
        {
            m_pXGemProc = pXGemProc;
        }

        /// <summary>
        /// Makes an empty object under the next unused id (1, 2, 3, ... then from 1 again after
        /// int.MaxValue) and returns its queue; nObjectID receives the id.
        /// </summary>
        public LComplexQueue CreateObject(ref long nObjectID)
        {
            LComplexQueue pcConQueue = new LComplexQueue();

            lock (m_mpObjects)
            {
                do
                {
                    m_nLastObjectId = (m_nLastObjectId >= int.MaxValue) ? 1 : m_nLastObjectId + 1;
                }
                while (m_mpObjects.ContainsKey(m_nLastObjectId));

                nObjectID = m_nLastObjectId;
                pcConQueue.SetId(nObjectID);
                m_mpObjects.Add(nObjectID, pcConQueue);
            }
            return pcConQueue;
        }

        /// <summary>
        /// The queue of nObjectID, or null when there is no such object.
        /// </summary>
        public LComplexQueue GetObjectById(long nObjectID)
        {
            LComplexQueue pcConQueue = null;

            lock (m_mpObjects)
            {
                m_mpObjects.TryGetValue(nObjectID, out pcConQueue);
            }
            return pcConQueue;
        }

        /// <summary>
        /// Removes nObjectID with the items it still holds; false when there is no such object.
        /// </summary>
        public bool DeleteObjectById(long nObjectID)
        {
            lock (m_mpObjects)
            {
                return m_mpObjects.Remove(nObjectID);
            }
        }

        /// <summary>
        /// Called once a pass of the RunEx loop with its pass counter. An object whose last stamp
        /// (made when it was created and at each push) is more than Global.TIME_OUT passes old is
        /// removed, so objects nobody closes do not pile up.
        /// </summary>
        public void DoCheckTimeout(int nTickCount)
        {
            List<long> lstExpired = new List<long>();

            lock (m_mpObjects)
            {
                foreach (KeyValuePair<long, LComplexQueue> it in m_mpObjects)
                {
                    if (nTickCount - it.Value.GetTickCount() > Global.TIME_OUT)
                    {
                        lstExpired.Add(it.Key);
                    }
                }
                foreach (long nObjectID in lstExpired)
                {
                    m_mpObjects.Remove(nObjectID);
                }
            }

            foreach (long nObjectID in lstExpired)
            {
                m_pXGemProc.WriteStateLog("LComplexList", "ObjectID({0}) is removed by timeout.", nObjectID);
            }
        }
    }
}
