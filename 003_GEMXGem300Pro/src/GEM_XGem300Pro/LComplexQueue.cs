/*
 * Keeps a first-in-first-out queue of LComplex items that several threads can share. Push adds an
 * item at the tail and returns the new count. Pop and Peek copy the head into an LComplex the
 * caller supplies, using SetComplex, and return -1 when the queue is empty. GetArraySize and
 * GetCurrentCount measure the head item without removing it. The id and tick values are plain
 * fields kept beside the queue and never touch it.
 */
using System.Collections;

namespace GEM_XGem300Pro
{
    class LComplexQueue
    {
        private long m_nObjectId;
        private int m_nTick;

        /// <summary>
        /// The Synchronized wrapper guards each single Queue call; the lock(this) blocks keep a
        /// count check and the Dequeue or Peek that follows it together.
        /// </summary>
        private Queue m_Queue = Queue.Synchronized(new Queue());

        public LComplexQueue()
        {
            m_nObjectId = 0;
            m_nTick = 0;

        }
        /// <summary>
        /// The finalizer empties the queue when the object is collected.
        /// </summary>
        ~LComplexQueue()
        {
            m_Queue.Clear();
        }
        /// <summary>
        /// 排列数量.
        /// </summary>
        public int GetCount()
        {
            int nCount;
            lock (this)
            {
                nCount = m_Queue.Count;
            };
            return nCount;

        }
        /// <summary>
        /// 排列过多放到队列中.
        /// </summary>
        public int Push(LComplex pComplex)
        {
            int nCount;
            lock (this)
            {
                m_Queue.Enqueue(pComplex);
                // Returns the count after the add, so the first Push onto an empty queue returns
                // 1.
                nCount = m_Queue.Count;
            };
            return nCount;
        }
        /// <summary>
        /// 弹出队列.
        /// </summary>
        public int Pop(ref LComplex pComplex)
        {

            int nCount = 0;
            lock (this)
            {

                LComplex pComplexCopy;
                // An empty queue returns -1 so it cannot be confused with 0, which Pop returns
                // after taking the last item; pComplex is left unchanged in that case.
                if (m_Queue.Count == 0) // 没队列直接返回.
                {
                    nCount = -1;
                }
                else
                {
                    pComplexCopy = (LComplex)m_Queue.Dequeue();
                    // pComplex must already hold an object, because SetComplex overwrites its
                    // contents rather than replacing the reference.
                    pComplex.SetComplex(pComplexCopy);
                    nCount = m_Queue.Count;
                }
            }
            return nCount;
        }
        public long GetArraySize()
        {
            long nSize = 0;
            LComplex pComplex;
            lock (this)
            {
                if (m_Queue.Count == 0)
                {
                    nSize = 0;
                }
                else
                {
                    // Only the head item is measured; items behind it are not counted.
                    pComplex = (LComplex)m_Queue.Peek();
                    nSize = pComplex.GetArrayCount();
                }
            }
            return nSize;
        }

        /// <summary>
        /// The id and tick accessors take no lock, unlike the queue methods.
        /// </summary>
        public void SetId(long nObjectid)
        {
            m_nObjectId = nObjectid;
        }
        public long GetId()
        {
            return m_nObjectId;
        }
        public void SetTickCount(int nTick)
        {
            m_nTick = nTick;
        }
        public int GetTickCount()
        {
            return m_nTick;
        }
        public int Peek(ref LComplex pComplex)
        {

            int nCount = 0;
            lock (this)
            {

                LComplex pComplexCopy;
                if (m_Queue.Count == 0) // 没队列直接返回.
                {
                    nCount = -1;
                }
                else
                {
                    pComplexCopy = (LComplex)m_Queue.Peek();
                    pComplex.SetComplex(pComplexCopy);
                    // Unlike Pop, the count includes the head item because nothing was removed:
                    // with one item queued, Peek returns 1 and Pop returns 0.
                    nCount = m_Queue.Count;
                }
            }
            return nCount;
        }
        public long GetCurrentCount()
        {
            lock (this)
            {
                long nType;
                long nSize = 0;
                if (m_Queue.Count == 0)
                {
                    nSize = 0;
                }
                else
                {
                    LComplex pComplex;

                    pComplex = (LComplex)m_Queue.Peek();
                    // The method type is cast to int and then widened to long for the switch
                    // below.
                    nType = (int)(pComplex.GetMethodType());
                    switch (nType)
                    {
                        case 0: // list
                            nSize = pComplex.GetListCount();
                            break;
                        case 13: // ascii
                            nSize = pComplex.GetStringValue().Length;
                            break;
                        default:
                            // Every other type reports its array count, as GetArraySize does.
                            nSize = pComplex.GetArrayCount();
                            break;
                    }
                }

                return nSize;
            }
        }
    }
}
