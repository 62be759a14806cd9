/*
 * WriteLog formats the arguments and writes them as one StartLog/EndLog pair, and does nothing
 * while m_log is null.
 */
namespace XGemPro_XSock
{
    class XSockLogBase
    {
        public XSockLog m_log;

        public XSockLogBase()
        {
        }

        public void WriteLog(XSockLogTarget target, string format, params object[] args)
        {
            if (m_log != null)
            {
                m_log.StartLog(target, string.Format(format, args));
                m_log.EndLog();
            }
        }
    }
}
