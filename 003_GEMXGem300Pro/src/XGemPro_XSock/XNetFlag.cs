namespace XGemPro_XSock
{
    // Assign a class-safe Flag to prevent runtime synchronization
    // issues in a multi-threaded environment
    class XNetFlag<T>
    {
        /// <summary>
        /// Every read and write goes through the lock on this instance.
        /// </summary>
        T m_flag;

        // Constructor
        public XNetFlag(T t) 
        {
            m_flag = t;
        }

        // Property
        public T Value
        {
            get
            { 
                T ret;
                // Locks the wrapper object itself, so outside code that locks the same instance
                // contends with it.
                lock (this)
                {
                    ret = m_flag;
                }
                return ret;
            }

            set 
            {
                lock (this)
                {
                    m_flag = value;
                }
            }
        }
    }
}
